<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroPermissaoMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbPerfil = New System.Windows.Forms.ComboBox()
        Me.tvMenus = New System.Windows.Forms.TreeView()
        Me.btSalvar = New System.Windows.Forms.Button()
        Me.btFechar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Perfil:"
        '
        'cbPerfil
        '
        Me.cbPerfil.AccessibleDescription = "Perfil"
        Me.cbPerfil.Location = New System.Drawing.Point(60, 12)
        Me.cbPerfil.MaxLength = 100
        Me.cbPerfil.Name = "cbPerfil"
        Me.cbPerfil.Size = New System.Drawing.Size(332, 23)
        Me.cbPerfil.TabIndex = 0
        '
        'tvMenus
        '
        Me.tvMenus.CheckBoxes = True
        Me.tvMenus.Location = New System.Drawing.Point(12, 45)
        Me.tvMenus.Name = "tvMenus"
        Me.tvMenus.Size = New System.Drawing.Size(380, 420)
        Me.tvMenus.TabIndex = 1
        '
        'btSalvar
        '
        Me.btSalvar.Location = New System.Drawing.Point(206, 475)
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(90, 28)
        Me.btSalvar.TabIndex = 2
        Me.btSalvar.Text = "&Salvar"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.Location = New System.Drawing.Point(302, 475)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Size = New System.Drawing.Size(90, 28)
        Me.btFechar.TabIndex = 3
        Me.btFechar.Text = "&Fechar"
        '
        'frmCadastroPermissaoMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(404, 515)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbPerfil)
        Me.Controls.Add(Me.tvMenus)
        Me.Controls.Add(Me.btSalvar)
        Me.Controls.Add(Me.btFechar)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmCadastroPermissaoMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Permissão de Menus"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbPerfil As System.Windows.Forms.ComboBox
    Friend WithEvents tvMenus As System.Windows.Forms.TreeView
    Friend WithEvents btSalvar As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMySqlConfig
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
        Me.txtServidor = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPorta = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSenha = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBanco = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBancoContab = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBancoPlanoContas = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBancoAlmox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPastaAtualizacao = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSenhaAdmin = New System.Windows.Forms.TextBox()
        Me.btTestar = New System.Windows.Forms.Button()
        Me.btSalvar = New System.Windows.Forms.Button()
        Me.btFechar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Servidor:"
        '
        'txtServidor
        '
        Me.txtServidor.Location = New System.Drawing.Point(160, 15)
        Me.txtServidor.Name = "txtServidor"
        Me.txtServidor.Size = New System.Drawing.Size(250, 23)
        Me.txtServidor.TabIndex = 0
        Me.txtServidor.Tag = "servidor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Porta:"
        '
        'txtPorta
        '
        Me.txtPorta.Location = New System.Drawing.Point(160, 48)
        Me.txtPorta.Name = "txtPorta"
        Me.txtPorta.Size = New System.Drawing.Size(250, 23)
        Me.txtPorta.TabIndex = 1
        Me.txtPorta.Tag = "porta"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Usuário:"
        '
        'txtUsuario
        '
        Me.txtUsuario.Location = New System.Drawing.Point(160, 81)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(250, 23)
        Me.txtUsuario.TabIndex = 2
        Me.txtUsuario.Tag = "usuario"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Senha:"
        '
        'txtSenha
        '
        Me.txtSenha.Location = New System.Drawing.Point(160, 114)
        Me.txtSenha.Name = "txtSenha"
        Me.txtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSenha.Size = New System.Drawing.Size(250, 23)
        Me.txtSenha.TabIndex = 3
        Me.txtSenha.Tag = "senha"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Banco:"
        '
        'txtBanco
        '
        Me.txtBanco.Location = New System.Drawing.Point(160, 147)
        Me.txtBanco.Name = "txtBanco"
        Me.txtBanco.Size = New System.Drawing.Size(250, 23)
        Me.txtBanco.TabIndex = 4
        Me.txtBanco.Tag = "banco"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Banco Contábil:"
        '
        'txtBancoContab
        '
        Me.txtBancoContab.Location = New System.Drawing.Point(160, 180)
        Me.txtBancoContab.Name = "txtBancoContab"
        Me.txtBancoContab.Size = New System.Drawing.Size(250, 23)
        Me.txtBancoContab.TabIndex = 5
        Me.txtBancoContab.Tag = "banco_contab"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 216)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Banco Plano de Contas:"
        '
        'txtBancoPlanoContas
        '
        Me.txtBancoPlanoContas.Location = New System.Drawing.Point(160, 213)
        Me.txtBancoPlanoContas.Name = "txtBancoPlanoContas"
        Me.txtBancoPlanoContas.Size = New System.Drawing.Size(250, 23)
        Me.txtBancoPlanoContas.TabIndex = 6
        Me.txtBancoPlanoContas.Tag = "banco_planocontas"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 249)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Banco Almoxarifado:"
        '
        'txtBancoAlmox
        '
        Me.txtBancoAlmox.Location = New System.Drawing.Point(160, 246)
        Me.txtBancoAlmox.Name = "txtBancoAlmox"
        Me.txtBancoAlmox.Size = New System.Drawing.Size(250, 23)
        Me.txtBancoAlmox.TabIndex = 7
        Me.txtBancoAlmox.Tag = "banco_almox"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 282)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Pasta de Atualização:"
        '
        'txtPastaAtualizacao
        '
        Me.txtPastaAtualizacao.Location = New System.Drawing.Point(160, 279)
        Me.txtPastaAtualizacao.Name = "txtPastaAtualizacao"
        Me.txtPastaAtualizacao.Size = New System.Drawing.Size(250, 23)
        Me.txtPastaAtualizacao.TabIndex = 8
        Me.txtPastaAtualizacao.Tag = "pasta_atualizacao"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 315)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Senha Admin:"
        '
        'txtSenhaAdmin
        '
        Me.txtSenhaAdmin.Location = New System.Drawing.Point(160, 312)
        Me.txtSenhaAdmin.Name = "txtSenhaAdmin"
        Me.txtSenhaAdmin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSenhaAdmin.Size = New System.Drawing.Size(250, 23)
        Me.txtSenhaAdmin.TabIndex = 9
        Me.txtSenhaAdmin.Tag = "senha_admin"
        '
        'btTestar
        '
        Me.btTestar.Location = New System.Drawing.Point(128, 350)
        Me.btTestar.Name = "btTestar"
        Me.btTestar.Size = New System.Drawing.Size(90, 28)
        Me.btTestar.TabIndex = 10
        Me.btTestar.Text = "&Testar"
        '
        'btSalvar
        '
        Me.btSalvar.Location = New System.Drawing.Point(224, 350)
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(90, 28)
        Me.btSalvar.TabIndex = 11
        Me.btSalvar.Text = "&Salvar"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.Location = New System.Drawing.Point(320, 350)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Size = New System.Drawing.Size(90, 28)
        Me.btFechar.TabIndex = 12
        Me.btFechar.Text = "&Fechar"
        '
        'frmMySqlConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(422, 390)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtServidor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPorta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSenha)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtBanco)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBancoContab)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtBancoPlanoContas)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtBancoAlmox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPastaAtualizacao)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtSenhaAdmin)
        Me.Controls.Add(Me.btTestar)
        Me.Controls.Add(Me.btSalvar)
        Me.Controls.Add(Me.btFechar)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMySqlConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configurar Conexão"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtServidor As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPorta As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSenha As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtBanco As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBancoContab As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBancoPlanoContas As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtBancoAlmox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPastaAtualizacao As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtSenhaAdmin As System.Windows.Forms.TextBox
    Friend WithEvents btTestar As System.Windows.Forms.Button
    Friend WithEvents btSalvar As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
End Class

Imports ADODB
Imports Modulos

''' <summary>
''' Edits which main-menu items each profile enables. The tree mirrors the MenuStrip given to the
''' constructor, a profile's permissao_menu_det rows set the check marks, and saving writes one row
''' per node for the current system id.
''' </summary>
Public Class frmCadastroPermissaoMenu
    ''' <summary>
    ''' Kept from the constructor for Load, which builds the tree from it.
    ''' </summary>
    Private menuPrincipal As MenuStrip

    ''' <summary>pMenu: the main window's menu, whose items are listed by Name to be turned on or off.</summary>
    Public Sub New(ByVal pMenu As MenuStrip)
        InitializeComponent()
        menuPrincipal = pMenu
    End Sub

    Private Sub frmCadastroPermissaoMenu_Load(sender As Object, e As EventArgs) Handles Me.Load
        For Each item As ToolStripItem In menuPrincipal.Items
            AdicionarNo(Me.tvMenus.Nodes, item)
        Next
        Me.tvMenus.ExpandAll()
        If Me.tvMenus.Nodes.Count > 0 Then Me.tvMenus.Nodes(0).EnsureVisible()
        Call CarregarPerfis(Me.cbPerfil)
        If classPrincipal.usuario.perfil_menus = IdConsulta Then Me.btSalvar.Enabled = False
    End Sub

    Private Sub AdicionarNo(pNos As TreeNodeCollection, pItem As ToolStripItem)
        ' The node key is the item's Name, which Find and GravarNos rely on. Separators show as
        ' dashes, "&" markers are stripped from the text, and every node starts checked.
        Dim no As TreeNode = pNos.Add(pItem.Name, If(TypeOf pItem Is ToolStripSeparator, "----------", pItem.Text.Replace("&", "")))
        no.Checked = True
        ' Only drop-down items have children; recursion follows the menu to any depth.
        If TypeOf pItem Is ToolStripDropDownItem Then
            For Each filho As ToolStripItem In CType(pItem, ToolStripDropDownItem).DropDownItems
                AdicionarNo(no.Nodes, filho)
            Next
        End If
    End Sub

    ''' <summary>Fills the combo with the menu profiles as "001 - DESCRIÇÃO" (also for the users' form).</summary>
    Public Shared Sub CarregarPerfis(ByVal pCombo As ComboBox)
        Dim rs As New Recordset
        pCombo.Items.Clear()
        If classMySQL.Consultar("select id, descricao from selteza.permissao_menu order by id", rs, True) Then
            Do While Not rs.EOF
                ' The id is padded to three digits (e.g. 5 becomes "005 - ...") because the
                ' profile id is read back from the first three characters.
                pCombo.Items.Add(Format(rs.Fields("id").Value, "000") & " - " & rs.Fields("descricao").Value.ToString)
                rs.MoveNext()
            Loop
        End If
        rs.Close()
    End Sub

    ''' <summary>Marks each item as the chosen profile has it; items without a row stay on.</summary>
    Private Sub cbPerfil_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbPerfil.SelectedIndexChanged
        ' SelectedIndex is -1 after the combo is cleared or text is typed, leaving nothing to
        ' load.
        If Me.cbPerfil.SelectedIndex < 0 Then Exit Sub
        Dim rs As New Recordset
        ' Everything is reset to checked first, so the previous profile's unchecked items do not
        ' carry over.
        MarcarNos(Me.tvMenus.Nodes)
        If classMySQL.Consultar("select name, habilitado from selteza.permissao_menu_det where id_permissao = @p0 and id_sistema = @p1 order by id_detalhe",
                                rs, True, CInt(Mid(Me.cbPerfil.Text, 1, 3)), intIdSistema) Then
            Do While Not rs.EOF
                ' With searchAllChildren set to True, Find matches the name at any depth, and
                ' every node with that key takes the stored state.
                For Each no As TreeNode In Me.tvMenus.Nodes.Find(rs.Fields("name").Value.ToString, True)
                    no.Checked = rs.Fields("habilitado").Value
                Next
                rs.MoveNext()
            Loop
        End If
        rs.Close()
    End Sub

    Private Sub MarcarNos(pNos As TreeNodeCollection)
        For Each no As TreeNode In pNos
            no.Checked = True
            MarcarNos(no.Nodes)
        Next
    End Sub

    ''' <summary>Saves the chosen profile (a name typed that is not in the list becomes a new profile) and each item's state.</summary>
    Private Sub btSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        Dim strMsg As String = classPrincipal.TestarCampos(New Control() {Me.cbPerfil})
        Dim idPerfil As Integer

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        ' An exact match to a listed entry means an existing profile; any other text is inserted
        ' as a new description and its id is read back.
        If Me.cbPerfil.FindStringExact(Me.cbPerfil.Text) >= 0 Then
            idPerfil = CInt(Mid(Me.cbPerfil.Text, 1, 3))
        Else
            If Not classMySQL.Executar("insert into selteza.permissao_menu (descricao) values (@p0)", True, True, 0, Trim(Me.cbPerfil.Text)) Then Exit Sub
            idPerfil = classPrincipal.GetLastInsertID("permissao_menu")
        End If

        ' If any row fails, the save stops before reloading; rows written so far stay.
        If Not GravarNos(Me.tvMenus.Nodes, idPerfil) Then Exit Sub

        ' Reloading shows a new profile, which is then reselected by its "000 - " prefix.
        Call CarregarPerfis(Me.cbPerfil)
        Me.cbPerfil.SelectedIndex = Me.cbPerfil.FindString(Format(idPerfil, "000") & " - ")
        MsgBox("Registro salvo com sucesso." & vbNewLine & "As permissões valem a partir do próximo login.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Salvo.")
    End Sub

    Private Function GravarNos(pNos As TreeNodeCollection, pIdPerfil As Integer) As Boolean
        For Each no As TreeNode In pNos
            ' Nodes are written parent first, depth-first; an existing row for the same profile,
            ' system and name only has habilitado changed.
            If Not classMySQL.Executar("insert into selteza.permissao_menu_det (id_permissao, id_sistema, name, habilitado) values (@p0, @p1, @p2, @p3) " &
                                       "on duplicate key update habilitado = @p3", True, True, 0, pIdPerfil, intIdSistema, no.Name, no.Checked) Then Return False
            If Not GravarNos(no.Nodes, pIdPerfil) Then Return False
        Next
        Return True
    End Function

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

End Class

' Stand-in for the maker's shared library Modulos (not available here): records the menu tree of this
' system in selteza.menus_sistema, which the menu-permission screen lists.
Public Module modPermissaoMenu
    ''' <summary>Writes every menu item (name, text, parent, order); pRecriar first removes the system's old rows.</summary>
    Public Sub GravaMenusSistema(pMenu As MenuStrip, pRecriar As Boolean)
        If pRecriar Then Executar("DELETE FROM selteza.menus_sistema WHERE id_sistema = @p0", True, True, 0, intIdSistema)
        Dim ordem As Integer = 0
        For Each item As ToolStripItem In pMenu.Items
            GravaItem(item, "", ordem)
        Next
    End Sub

    Private Sub GravaItem(pItem As ToolStripItem, pPai As String, ByRef pOrdem As Integer)
        pOrdem += 1
        Executar("INSERT INTO selteza.menus_sistema (id_sistema, name, texto, name_pai, ordem) VALUES (@p0, @p1, @p2, @p3, @p4) " &
                 "ON DUPLICATE KEY UPDATE texto = @p2, name_pai = @p3, ordem = @p4",
                 True, True, 0, intIdSistema, pItem.Name, pItem.Text, pPai, pOrdem)
        If TypeOf pItem Is ToolStripDropDownItem Then
            For Each filho As ToolStripItem In CType(pItem, ToolStripDropDownItem).DropDownItems
                GravaItem(filho, pItem.Name, pOrdem)
            Next
        End If
    End Sub
End Module

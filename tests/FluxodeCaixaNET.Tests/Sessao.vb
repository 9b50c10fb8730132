Imports FluxodeCaixa.NET

''' <summary>Logs in through the program's login window, as a user does, and hands back the main window.</summary>
Public Module Sessao
    Public Function Entrar(Optional login As String = "admin", Optional senha As String = "admin", Optional d As Dialogos = Nothing) As frmPrincipal
        Preparar()
        FecharTudo()
        Dim proprio As Boolean = d Is Nothing
        If proprio Then d = New Dialogos()
        ' Every login starts from the first company, whatever an earlier test chose.
        FluxodeCaixa.NET.modLocal.intIdEmpresa = 0
        d.Ao(Of frmSelecionarRegional)(Sub(f) f.btSelecionar.PerformClick())
        Dim lg As frmLogin = FluxodeCaixa.NET.My.MyProject.Forms.frmLogin
        lg.Show()
        lg.txtLogin.Text = login
        lg.txtSenha.Text = senha
        lg.btEntrar.PerformClick()
        If proprio Then d.Dispose()
        Return Aberto(Of frmPrincipal)()
    End Function
End Module

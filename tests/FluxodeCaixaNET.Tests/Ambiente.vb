Imports System.IO
Imports System.Reflection
Imports MySqlConnector

''' <summary>
''' The test run's database and session: FluxodeCaixa.ini beside the tests points at the MariaDB of
''' scripts/mariadb-start.sh (port MDB_PORT, default 3307); the databases are made anew once per run.
''' </summary>
Public Module Ambiente
    Private preparado As Boolean

    Public ReadOnly Property Porta As String
        Get
            Return If(Environment.GetEnvironmentVariable("MDB_PORT"), "3307")
        End Get
    End Property

    Private ReadOnly Property Senha As String
        Get
            Return If(Environment.GetEnvironmentVariable("MDB_ROOT_PW"), "rootpw")
        End Get
    End Property

    Public Sub Preparar()
        If preparado Then Return
        File.WriteAllLines(Path.Combine(classMySQL.PastaPrograma, classMySQL.ArquivoConfiguracao),
            {"servidor=127.0.0.1", "porta=" & Porta, "usuario=root", "senha=" & Senha,
             "banco=fin", "senha_admin=admin", "pasta_atualizacao=" & Path.Combine(classMySQL.PastaPrograma, "atualizacao")})
        ' A child run (LoginTests) uses the databases its parent made.
        If Environment.GetEnvironmentVariable("FLUXO_FILHO") = "1" Then preparado = True : Return
        Using cn As New MySqlConnection("Server=127.0.0.1;Port=" & Porta & ";User ID=root;Password=" & Senha & ";SslMode=None")
            cn.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS fin; DROP DATABASE IF EXISTS selteza; CREATE DATABASE fin; CREATE DATABASE selteza;", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        classMySQL.Conectar()
        classPrincipal.atualizaBancoDeDados(Nothing)
        preparado = True
    End Sub

    ''' <summary>One value of the program's database.</summary>
    Public Function Valor(sql As String, ParamArray valores() As Object) As Object
        Dim rs As New Recordset
        Preparar()
        Assert.True(classMySQL.Consultar(sql, rs, False, valores), sql)
        Return If(rs.EOF, Nothing, rs.Fields(0).Value)
    End Function

    Public Sub Executar(sql As String, ParamArray valores() As Object)
        Preparar()
        Assert.True(classMySQL.Executar(sql, False, False, 0, valores), sql)
    End Sub

    ''' <summary>Runs a control's event handler as a click or key would (Button, ToolStripItem, menu item).</summary>
    Public Sub Clicar(c As Object)
        If TypeOf c Is ToolStripItem Then CType(c, ToolStripItem).PerformClick() Else CType(c, Button).PerformClick()
    End Sub

    Public Sub Tecla(c As Control, k As Keys)
        c.GetType.GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
    End Sub

    Public Sub DuploClique(c As Control)
        c.GetType.GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>The open form of type T (the newest one).</summary>
    Public Function Aberto(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault
    End Function

    ''' <summary>Lets the window messages (timers, background results) run until the condition holds (10 s at most).</summary>
    Public Sub Esperar(condicao As Func(Of Boolean))
        Dim limite = Now.AddSeconds(10)
        Do Until condicao() OrElse Now > limite
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Public Sub FecharTudo()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
    End Sub
End Module

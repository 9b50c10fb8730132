Imports System.IO
Imports FluxodeCaixa.NET

''' <summary>
''' Each test here works in the atualizacao folder under the program folder. Dispose deletes that
''' folder after each test, and the tests also call Dispose first so they start from an empty
''' folder.
''' </summary>
Public Class AtualizacaoTests
    Implements IDisposable
    Private ReadOnly pasta As String = Path.Combine(classMySQL.PastaPrograma, "atualizacao")

    ' No update folder outside these tests, so no other login is offered an update.
    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
    End Sub

    ''' <summary>
    ''' Clicks the update check and pumps window messages until at least one message is captured,
    ''' for at most 10 s, then returns the last one. respostas supplies the answers to any questions
    ''' raised along the way.
    ''' </summary>
    Private Function Verificar(p As frmPrincipal, ParamArray respostas() As DialogResult) As String
        Using d As New Dialogos(respostas)
            Clicar(p.VerificarAtualizaçõesToolStripMenuItem)
            Esperar(Function() d.Mensagens.Count > 0)
            Return d.Ultima
        End Using
    End Function

    <Fact>
    Public Sub Gerar_update_dat_e_verificar_sem_versao_nova()
        Dim p = Entrar()
        Dispose()
        Directory.CreateDirectory(pasta)
        File.WriteAllText(Path.Combine(pasta, "FluxodeCaixaNET.exe"), "x")
        File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(pasta, "db")).FullName, "schema.sql"), "xy")
        Using d As New Dialogos
            Clicar(p.GerarUpdatedatToolStripMenuItem)
        End Using
        ' update.dat has one line per file: the relative path and the size in bytes, separated by
        ' a semicolon ("x" is 1 byte, "xy" is 2). The lines are sorted because the file
        ' enumeration order is not fixed.
        Assert.Equal({Path.Combine("db", "schema.sql") & ";2", "FluxodeCaixaNET.exe;1"}, File.ReadAllLines(Path.Combine(pasta, "update.dat")).OrderBy(Function(l) l))
        ' version.dat receives the entry assembly's own version, so the check finds nothing newer.
        Assert.Equal(Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString, File.ReadAllText(Path.Combine(pasta, "version.dat")))
        Assert.Equal("O sistema já está atualizado!", Verificar(p))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Pasta_inacessivel_mostra_o_erro()
        Dim p = Entrar()
        ' The folder does not exist here, because Dispose deletes it after every test.
        Assert.Contains("Pasta de atualização não encontrada", Verificar(p))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Versao_nova_e_oferecida_e_aplicada()
        Dim p = Entrar()
        Dispose()
        Directory.CreateDirectory(pasta)
        Dim nome = Path.Combine("novidades", "leiame-nova-versao.txt")
        File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(pasta, "novidades")).FullName, "leiame-nova-versao.txt"), "nova")
        File.WriteAllLines(Path.Combine(pasta, "update.dat"), {nome & ";4"})
        File.WriteAllText(Path.Combine(pasta, "version.dat"), "99.0.0.0")
        Assert.StartsWith("Existem atualizações disponíveis!", Verificar(p, DialogResult.No))
        Dim copia = Path.Combine(classMySQL.PastaPrograma, nome)
        ' The copy from any earlier run is removed so the file read afterwards can only come from
        ' this update.
        If Directory.Exists(Path.GetDirectoryName(copia)) Then Directory.Delete(Path.GetDirectoryName(copia), True)
        Dim frm As New AutoUpdate.frmAtualizacaoAutomatica
        frm.Show(p)
        Using d As New Dialogos
            frm.ExecutarAtualizacao()
        End Using
        Assert.Equal("nova", File.ReadAllText(copia))
        FecharTudo()
    End Sub
End Class

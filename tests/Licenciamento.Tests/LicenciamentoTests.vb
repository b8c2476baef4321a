Imports System.IO
Imports Xunit

Public Class LicenciamentoTests

    ' The key store sits in CommonApplicationData; Mono can't set the folder's ACL the first time,
    ' so the folder is made beforehand, as a second run would find it.
    Private Function NovaLicenca() As Licenciamento
        ' The folder is named after the test assembly; deleting config.xml gives each test a
        ' licence with no saved key.
        Dim Pasta = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "EVMEVELPT", GetType(LicenciamentoTests).Assembly.GetName.Name)
        Directory.CreateDirectory(Pasta)
        File.Delete(Path.Combine(Pasta, "config.xml"))
        Return New Licenciamento(GetType(LicenciamentoTests).Assembly, "utilizador")
    End Function

    ''' <summary>
    ''' With no key the state is SemChave; with a key but no licence server to confirm it the state
    ''' is anything but Ok, and each state comes with a message.
    ''' </summary>
    <Fact>
    Public Sub EstadoSemServidorDeLicencasNaoEOk()
        Dim Lic = NovaLicenca()
        Assert.Equal(Util.EstadoLicencaEnum.SemChave, Lic.Estado())
        Assert.NotEmpty(Lic.MensagemEstado)
        Lic.Chave = "CHAVE-DE-TESTE"
        Dim Estado = Lic.Estado()
        Assert.NotEqual(Util.EstadoLicencaEnum.Ok, Estado)
        Assert.NotEmpty(Lic.MensagemEstado)
    End Sub

    ''' <summary>
    ''' A key saved by one instance is read by a new instance for the same assembly, even under
    ''' another user, and lies in config.xml under the product's folder.
    ''' </summary>
    <Fact>
    Public Sub ChaveGuardadaEmConfigXml()
        Dim Lic = NovaLicenca()
        Assert.Equal("", Lic.Chave)
        Assert.True(Lic.GuardarChave("ABC-123"))
        Assert.Equal("ABC-123", New Licenciamento(GetType(LicenciamentoTests).Assembly, "").Chave)
        Dim Pasta = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "EVMEVELPT", Lic.NomeProduto)
        Assert.Contains("ABC-123", File.ReadAllText(Path.Combine(Pasta, "config.xml")))
    End Sub

    ''' <summary>
    ''' A feed that lists only these versions reports no update for the Licenciamento assembly; the
    ''' temporary file is deleted afterwards.
    ''' </summary>
    <Theory>
    <InlineData("0.9.0.0")>
    <InlineData("1.0.0.0")>
    Public Sub SemVersaoMaisRecenteNaoHaAtualizacao(Versao As String)
        Dim Ficheiro = Path.GetTempFileName()
        File.WriteAllText(Ficheiro, "<rss><channel><item><title>x</title><version>" & Versao & "</version><url>http://localhost/x</url><mandatory>false</mandatory></item></channel></rss>")
        Assert.False(Util.VerificaAtualizacoes("Teste", Ficheiro, GetType(Licenciamento).Assembly))
        File.Delete(Ficheiro)
    End Sub

End Class

Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Addons.ERP.Primavera.Partilhado
Imports Interop
Imports Xunit

''' <summary>
''' Each test works on a copy of the sample company DEMO in a folder of its own.
''' </summary>
Public Class PartilhadoTests
    Implements IDisposable

    Private ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), "Partilhado.Tests." & Guid.NewGuid().ToString("N"))
    Private ReadOnly Erp As ErpBS900.ErpBS
    Private ReadOnly Plataforma As New StdPlatBS900.StdBSInterfPub

    Public Sub New()
        Directory.CreateDirectory(Pasta)
        ' The DEMO file is copied from the folder Nucleo.Empresa.Pasta names before that setting
        ' is repointed. Swapping these two lines would copy the file from the new folder onto
        ' itself.
        File.Copy(Path.Combine(Nucleo.Empresa.Pasta, "DEMO.xml"), Path.Combine(Pasta, "DEMO.xml"))
        Nucleo.Empresa.Pasta = Pasta
        ' AbreEmpresa runs after the repoint, so Erp opens the private copy and every write a test
        ' makes lands in this instance's folder only.
        Erp = AbreEmpresa()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The shared setting is cleared first. The folder is then deleted recursively, together
        ' with everything the test wrote into the copy.
        Nucleo.Empresa.Pasta = Nothing
        Directory.Delete(Pasta, True)
    End Sub

    Private Shared Function AbreEmpresa() As ErpBS900.ErpBS
        Dim Empresa As New ErpBS900.ErpBS
        ' Opens company DEMO on a new ErpBS. The tests call this a second time to get an
        ' independent connection, which must see what the first one saved.
        Empresa.AbreEmpresaTrabalho(1, "DEMO", "utilizador", "")
        Return Empresa
    End Function

    ''' <summary>Runs an action, answering with OK the message boxes it shows; returns their texts.</summary>
    Private Shared Function RespondeMensagens(Accao As Action) As List(Of String)
        Dim Mensagens As New List(Of String)
        ' A Windows Forms timer ticks on this thread's message loop. A modal message box keeps
        ' pumping that loop, so the handler runs every 100 ms while Accao is blocked inside the
        ' box.
        Using Relogio As New Timer With {.Interval = 100}
            AddHandler Relogio.Tick,
                Sub()
                    ' ToList takes a snapshot of OpenForms before any box is closed. Boxes are
                    ' matched only by the type name MessageBoxForm and by being visible.
                    For Each Janela As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.GetType().Name = "MessageBoxForm" AndAlso F.Visible).ToList()
                        ' The text comes by reflection from the non-public field msgbox_text. If
                        ' the field is absent, GetField returns Nothing and the GetValue call
                        ' throws.
                        Mensagens.Add(CStr(Janela.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Janela)))
                        ' Setting DialogResult on a modal form closes it, which returns control to
                        ' Accao.
                        Janela.DialogResult = DialogResult.OK
                    Next
                End Sub
            Relogio.Start()
            ' Accao runs synchronously here. Leaving the Using disposes the timer, so no tick
            ' fires after the action ends.
            Accao()
        End Using
        Return Mensagens
    End Function

    <Fact>
    Public Sub ObterParametroLeOuCriaOParametroComOValorPorDefeito()
        Dim Parametros As New Parametros(Erp)
        ' The test expects Barbal and not the default BalTeste, so a stored value wins over the
        ' default.
        Assert.Equal("Barbal", Parametros.ObterParametro("ConfigBalanca1Modelo", "BalTeste"))
        Assert.Equal("9600", Parametros.ObterParametro("ConfigBalanca2BaudRate", "9600"))
        ' A second connection asks with a different default and still gets 9600. This shows the
        ' previous call wrote its default to the table.
        Assert.Equal("9600", New Parametros(AbreEmpresa()).ObterParametro("ConfigBalanca2BaudRate", "4800"))
    End Sub

    <Fact>
    Public Sub GuardarParametroActualizaOuInsereOParametro()
        Dim Parametros As New Parametros(Erp)
        ' One call for each branch the test name gives, update and insert. Both are read back
        ' through a fresh connection.
        Parametros.GuardarParametro("ConfigBalanca1Port", "/dev/ttyUSB0")
        Parametros.GuardarParametro("ConfigBalanca3Modelo", "BalTeste")
        Dim Guardados As New Parametros(AbreEmpresa())
        Assert.Equal("/dev/ttyUSB0", Guardados.ObterParametro("ConfigBalanca1Port"))
        Assert.Equal("BalTeste", Guardados.ObterParametro("ConfigBalanca3Modelo"))
        ' The result must be a one-element list, so saving the key did not leave a second row for
        ' it.
        Assert.Equal({"/dev/ttyUSB0"}, QueryParaLista(Erp, "SELECT CDU_Valor FROM TDU_Addons_Evmevel_Parametros WHERE CDU_Chave = 'ConfigBalanca1Port'"))
    End Sub

    <Fact>
    Public Sub QueryParaListaEQueryParaDataTableLeemUmaTabelaDaEmpresa()
        ' The expected order is the order the query returns; no ORDER BY is given.
        Assert.Equal({"PT", "ES", "FR", "DE"}, QueryParaLista(Erp, "SELECT [Pais] FROM [Paises]"))
        Dim Tabela As DataTable = QueryParaDataTable(Erp, "SELECT [Cliente], [Nome], AutoFacturacao FROM [Clientes] WHERE Pais = 'PT'")
        Assert.Equal({"Cliente", "Nome", "AutoFacturacao"}, Tabela.Columns.Cast(Of DataColumn).Select(Function(C) C.ColumnName))
        Assert.Equal({"C001", "C002"}, Tabela.Rows.Cast(Of DataRow).Select(Function(L) CStr(L("Cliente"))))
        ' The AutoFacturacao column arrives typed Boolean in the DataTable rather than as a
        ' number.
        Assert.Equal(GetType(Boolean), Tabela.Columns("AutoFacturacao").DataType)
    End Sub

    <Fact>
    Public Sub SemBalancaConfiguradaOPesoEMenosUm()
        Dim Peso As Double
        Dim Mensagens As List(Of String) = RespondeMensagens(Sub() Peso = ObterPesoBalancaConfigurada(Erp, Plataforma))
        ' With no scale set up the result is -1, and exactly one message box is expected.
        Assert.Equal(-1, Peso)
        Assert.Equal({"Não tem balança configurada"}, Mensagens)
        ' The call also stores 00 under this computer's posto key, read back here through a fresh
        ' connection.
        Assert.Equal("00", New Parametros(AbreEmpresa()).ObterParametro("ConfigBalancaPosto" & Plataforma.UtilAPIs.DaNomeComputador()))
    End Sub

    ''' <summary>Over a socat pty pair, with the serial-line stand-in (stubs/LinhaSerie) preloaded.</summary>
    <Theory>
    <InlineData("1250", 1250)>
    <InlineData("12.5", 12.5)>
    Public Sub ObterPesoBalancaConfiguradaLeOPesoDaBalanca(Lido As String, Esperado As Double)
        ' These are the two ends of a pseudo-terminal pair: the ERP opens Ligacao and the device
        ' program uses Dispositivo.
        Dim Ligacao As String = Path.Combine(Pasta, "balanca-erp")
        Dim Dispositivo As String = Path.Combine(Pasta, "balanca-dispositivo")
        Dim Balanca As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(PartilhadoTests).Assembly.CodeBase).LocalPath), "Balanca.exe")
        Using Linha As Process = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Ligacao & " pty,raw,echo=0,link=" & Dispositivo) With {.UseShellExecute = False})
            Try
                ' Waits up to 50 × 100 ms = 5 s for socat to create the device link. If it never
                ' appears the loop still falls through, and the later steps fail.
                For Espera As Integer = 1 To 50
                    If File.Exists(Dispositivo) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                ' The paths are quoted so they survive spaces. Lido is passed unquoted as the last
                ' argument.
                Using Dispositivo_ As Process = Process.Start(New ProcessStartInfo("mono", """" & Balanca & """ """ & Dispositivo & """ " & Lido) With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    Try
                        ' Blocks until the device program prints its first line, so the weight
                        ' query is not sent before it is ready.
                        Dispositivo_.StandardOutput.ReadLine()
                        Dim Parametros As New Parametros(Erp)
                        ' Posto value 1 selects scale 1, whose port is set to the ERP end of the
                        ' pair.
                        Parametros.GuardarParametro("ConfigBalancaPosto" & Plataforma.UtilAPIs.DaNomeComputador(), "1")
                        Parametros.GuardarParametro("ConfigBalanca1Port", Ligacao)
                        Dim Peso As Double
                        ' On success no message box may appear. For example, the reading 12.5 must
                        ' come back as the double 12.5.
                        Assert.Empty(RespondeMensagens(Sub() Peso = ObterPesoBalancaConfigurada(Erp, Plataforma)))
                        Assert.Equal(Esperado, Peso)
                    Finally
                        ' Both processes are killed in Finally blocks, inner before outer, so a
                        ' failed assertion leaves nothing running.
                        Dispositivo_.Kill()
                    End Try
                End Using
            Finally
                Linha.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub MoradaParteUmaMoradaLongaNumEspaco()
        Dim Morada1 As String = "", Morada2 As String = "anterior"
        ' Worked example: the first 48 characters end at "1234,", and the next character is a
        ' space. The cut falls there, and Morada2 keeps the leading space.
        Assert.True(Util.Morada("Rua Doutor António José de Almeida, número 1234, Bloco B, 3.º andar esquerdo", Morada1, Morada2))
        Assert.Equal("Rua Doutor António José de Almeida, número 1234,", Morada1)
        Assert.Equal(" Bloco B, 3.º andar esquerdo", Morada2)
        ' The trimmed text fits, so Morada1 takes it and Morada2 keeps the value from the previous
        ' call.
        Assert.True(Util.Morada("  Rua Curta, 1  ", Morada1, Morada2))
        Assert.Equal("Rua Curta, 1", Morada1)
        Assert.Equal(" Bloco B, 3.º andar esquerdo", Morada2)
        ' A space right after the first 50 characters, and no space at all.
        Assert.True(Util.Morada(New String("a"c, 45) & " 1234 Bloco C", Morada1, Morada2))
        Assert.Equal({New String("a"c, 45) & " 1234", " Bloco C"}, {Morada1, Morada2})
        ' With no space at all the text is cut hard at 50 characters, leaving 5 for Morada2.
        Assert.True(Util.Morada(New String("b"c, 55), Morada1, Morada2))
        Assert.Equal({New String("b"c, 50), "bbbbb"}, {Morada1, Morada2})
    End Sub

    <Theory>
    <InlineData("123456789", True)>
    <InlineData("500000000", True)>
    <InlineData("123456788", False)>
    <InlineData("412345678", False)>
    <InlineData("12345678", False)>
    <InlineData("999999990", False)>
    <InlineData(Nothing, False)>
    Public Sub ValidaNIFVerificaPrefixoTamanhoEDigitoDeControlo(NIF As String, Valido As Boolean)
        ' The cases cover valid numbers, a changed last digit, another first digit, eight digits
        ' and Nothing. All the invalid ones must give False rather than throw.
        Assert.Equal(Valido, Util.ValidaNIF(NIF))
    End Sub

    <Theory>
    <InlineData("geral@empresa.example", True)>
    <InlineData("geral.empresa.example", False)>
    <InlineData("", False)>
    Public Sub ValidaEmailAceitaApenasEnderecosValidos(Email As String, Valido As Boolean)
        Assert.Equal(Valido, Util.ValidaEmail(Email))
    End Sub

End Class

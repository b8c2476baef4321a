Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

Public Class GrelhaRegistoTests

    <Fact>
    Public Sub GrelhaMostraAsEntradasDoRegistoELimparEsvazia()
        ' The grid lives in a real form so that Show creates window handles; entries added after
        ' that go through the window queue.
        Using Janela As New Form, Grelha As New GrelhaRegisto With {.Dock = DockStyle.Fill}
            Janela.Controls.Add(Grelha)
            Dim R As New Registo("1")
            Grelha.Registo = R
            ' Before the window exists the entry is added at once; after, it is queued to the window.
            R.AdicionaEntrada(EventLogEntryType.Information, "Cat", "Primeira", "Detalhe 1")
            Janela.Show()
            R.AdicionaEntrada(EventLogEntryType.Warning, "Cat", "Segunda", "Detalhe 2")
            R.AdicionaEntrada(EventLogEntryType.Error, "Cat", "Terceira", "Detalhe 3")
            ' DoEvents lets the two queued entries be added before any rows are counted.
            Application.DoEvents()

            Dim Vista = Grelha.GridViewLog
            Assert.Equal(3, Vista.RowCount)
            ' Newest first: the view sorts by DataHora and Id, descending.
            Assert.Equal({"Terceira", "Segunda", "Primeira"}, Enumerable.Range(0, 3).Select(Function(h) CStr(Vista.GetDataRow(h)("Descricao"))).ToArray)
            ' After the descending sort, row 1 is the Warning entry, which colTipo displays as
            ' Aviso.
            Assert.Equal("Aviso", Vista.GetRowCellDisplayText(1, Grelha.colTipo))
            Vista.FocusedRowHandle = 1
            ' The row's Id column is the key into R.Entradas, and the detail box must hold that
            ' entry's ParaTexto.
            Assert.Equal(R.Entradas(CInt(Vista.GetDataRow(1)("Id"))).ParaTexto, Grelha.TextBoxDetalhe.Text)
            Assert.Contains("Detalhe 2", Grelha.TextBoxDetalhe.Text)

            Grelha.Limpar()
            Application.DoEvents()
            ' Unlike R.Limpar(False) in RegistoTests, even the Error entry is gone here: only the
            ' clearing notice remains.
            Assert.Equal(1, Vista.RowCount)
            Assert.Equal("O Registo foi limpo", Vista.GetDataRow(0)("Descricao"))
        End Using
    End Sub

    <Fact>
    Public Sub EnviarEmailEntregaOTextoAoServidorSmtp()
        ' Port 0 lets the system pick a free port; the real number is read back from LocalEndpoint
        ' for the settings.
        Dim Servidor As New TcpListener(IPAddress.Loopback, 0)
        Servidor.Start()
        Dim Recebido = ""
        Dim Certificado = CertificadoDoServidor()
        ' The server runs on its own thread because accepting and reading block while EnviarEmail
        ' runs here. Recebido is read only after Join.
        Dim Conversa As New Thread(Sub() Recebido = ServirUmaMensagem(Servidor, Certificado))
        Conversa.Start()
        ' These settings belong to the whole process, and the test points them at the local
        ' server.
        Dim Definicoes = Global.Registo.My.MySettings.Default
        Definicoes.SmtpServidor = "127.0.0.1"
        Definicoes.SmtpPorta = CType(Servidor.LocalEndpoint, IPEndPoint).Port
        ' The client trusts this server's own certificate, and no other.
        ServicePointManager.ServerCertificateValidationCallback = Function(s, c, cadeia, erros) c.GetCertHashString = Certificado.GetCertHashString
        Try
            Global.Registo.Util.EnviarEmail("suporte@empresa.example", "Registo - 1", "Texto do registo")
            ' Join returns False if the server thread is still running after 10 s.
            Assert.True(Conversa.Join(10000))
        Finally
            ' The callback is cleared so later code in the process does not inherit this trust
            ' rule.
            ServicePointManager.ServerCertificateValidationCallback = Nothing
            Servidor.Stop()
        End Try
        ' The message goes only after the connection is encrypted.
        Assert.InRange(Recebido.IndexOf("STARTTLS"), 0, Recebido.IndexOf("MAIL FROM"))
        Assert.Contains("RCPT TO:<suporte@empresa.example>", Recebido)
        Assert.Contains("Subject: Registo - 1", Recebido)
        Assert.Contains("Texto do registo", Recebido)
    End Sub

    ''' <summary>
    ''' A minimal SMTP server for one message, with STARTTLS: returns what the client sent.
    ''' </summary>
    Private Shared Function ServirUmaMensagem(Servidor As TcpListener, Certificado As X509Certificate2) As String
        Dim Texto As New Text.StringBuilder
        Using Cliente = Servidor.AcceptTcpClient()
            ' With a 10 s receive timeout, a stalled client makes ReadLine throw instead of
            ' hanging the thread.
            Cliente.ReceiveTimeout = 10000
            Dim Fluxo As Stream = Cliente.GetStream()
            Dim Leitor As New StreamReader(Fluxo), Escritor As New StreamWriter(Fluxo) With {.AutoFlush = True, .NewLine = vbCrLf}
            Escritor.WriteLine("220 localhost")
            Dim EmDados = False
            Do
                Dim Linha = Leitor.ReadLine()
                ' ReadLine gives Nothing once the client closes the connection.
                If Linha Is Nothing Then Exit Do
                ' Every line is recorded, including those read after the upgrade, which arrive
                ' decrypted.
                Texto.AppendLine(Linha)
                If EmDados Then
                    If Linha = "." Then EmDados = False : Escritor.WriteLine("250 OK")
                ElseIf Linha.StartsWith("EHLO", StringComparison.OrdinalIgnoreCase) Then
                    ' In the two-line EHLO reply, "250-" continues and "250 " ends. The last line
                    ' advertises STARTTLS so the client can upgrade.
                    Escritor.WriteLine("250-localhost") : Escritor.WriteLine("250 STARTTLS")
                ElseIf Linha.StartsWith("STARTTLS", StringComparison.OrdinalIgnoreCase) Then
                    ' The 220 goes out in clear, and the handshake starts only after the client
                    ' reads it.
                    Escritor.WriteLine("220 Ready")
                    Dim Seguro As New SslStream(Fluxo)
                    Seguro.AuthenticateAsServer(Certificado)
                    Fluxo = Seguro
                    ' The reader and writer are rebuilt over the SslStream. The old ones would
                    ' keep working on the raw encrypted bytes.
                    Leitor = New StreamReader(Fluxo) : Escritor = New StreamWriter(Fluxo) With {.AutoFlush = True, .NewLine = vbCrLf}
                ElseIf Linha.StartsWith("DATA", StringComparison.OrdinalIgnoreCase) Then
                    ' After DATA, lines are only collected until the lone "." that ends the
                    ' message.
                    EmDados = True : Escritor.WriteLine("354 Go on")
                ElseIf Linha.StartsWith("QUIT", StringComparison.OrdinalIgnoreCase) Then
                    Escritor.WriteLine("221 Bye") : Exit Do
                Else
                    ' Any other command, such as MAIL FROM or RCPT TO, is simply accepted.
                    Escritor.WriteLine("250 OK")
                End If
            Loop
            ' Disposes the last stream in use, which is the SslStream once the connection has been
            ' upgraded.
            Fluxo.Dispose()
        End Using
        Return Texto.ToString
    End Function

    ''' <summary>A new self-signed certificate with its key, made by openssl in a folder it then removes.</summary>
    Private Shared Function CertificadoDoServidor() As X509Certificate2
        Dim Pasta = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(Pasta)
        ' The first command makes an unencrypted 2048-bit RSA key and a self-signed certificate
        ' for localhost, valid one day. The second bundles them into PKCS#12 with an empty
        ' password and explicit SHA1/3DES protection.
        For Each Argumentos In {"req -x509 -newkey rsa:2048 -noenc -days 1 -subj /CN=localhost -keyout chave.pem -out certificado.pem",
                                "pkcs12 -export -in certificado.pem -inkey chave.pem -out certificado.pfx -passout pass: -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1"}
            Using Processo = Process.Start(New ProcessStartInfo("openssl", Argumentos) With {.WorkingDirectory = Pasta, .UseShellExecute = False, .RedirectStandardError = True})
                ' Reading stderr to the end before WaitForExit keeps a full pipe from stalling
                ' openssl.
                Processo.StandardError.ReadToEnd()
                Processo.WaitForExit()
            End Using
        Next
        ' The empty password matches the export. The certificate is loaded before its folder is
        ' deleted.
        Dim Certificado As New X509Certificate2(Path.Combine(Pasta, "certificado.pfx"), "")
        Directory.Delete(Pasta, True)
        Return Certificado
    End Function

End Class

' Provides two helpers. One appends an exception's text to a file in the temp directory named with
' the current time to the second, so calls within the same second share a file. The other sends a
' plain-text message over SSL SMTP, with host and port from application settings and a fixed
' sender, and drops any failure.
Imports System.Net.Mail
Imports System.IO

Public Module Util
    ''' <summary>
    ''' A dashed line with two line breaks on each side.
    ''' </summary>
    Friend Property ConstSeparadorTextoEmail As String = vbCrLf & vbCrLf & "----------------------------------------------------------------" & vbCrLf & vbCrLf
    Friend Sub EscreverExcepcao(ex As System.Exception)
        Dim SWExcepcao As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.Temp, "excepcao-" & Now.ToString("yyyyMMddHHmmss") & ".log"), True)
        SWExcepcao.WriteLine(ex.ToString)
        SWExcepcao.Close()
    End Sub
    Friend Sub EnviarEmail(Endereco As String, Assunto As String, Texto As String)
        Try
            Dim SmtpMail As New SmtpClient()
            Dim Enviar As New MailMessage()
            SmtpMail.UseDefaultCredentials = False
            SmtpMail.Credentials = New System.Net.NetworkCredential("copiasseguranca@empresa.example", "<SMTP_PASSWORD>")
            SmtpMail.Port = My.Settings.SmtpPorta
            SmtpMail.EnableSsl = True
            SmtpMail.Host = My.Settings.SmtpServidor
            Enviar = New MailMessage()
            Enviar.From = New MailAddress("copiasseguranca@empresa.example")
            Enviar.To.Add(Endereco)
            Enviar.Subject = Assunto
            Enviar.IsBodyHtml = False
            Enviar.Body = Texto
            SmtpMail.Send(Enviar)
        Catch ex As Exception
        End Try
    End Sub
End Module

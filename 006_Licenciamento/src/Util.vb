Imports System.Xml

Public Module Util

    Public Enum EstadoLicencaEnum
        Ok
        SemLigacaoInternet
        SemChave
        Expirada
        LimiteInstalacoesAtingido
        ChaveInvalida
        FalhaServidorLicencas
        PostoNaoAtivo
        ErroNaoDefinido
        DataInvalida
    End Enum

    ''' <summary>
    ''' Reads an update feed from XmlUrl and compares its version with the given assembly's version.
    ''' It returns True only when the online version is newer and the update dialog has been shown.
    ''' Every other outcome, including errors, returns False, with a message box only when
    ''' IndicaEstado is set.
    ''' </summary>
    Public Function VerificaAtualizacoes(ByVal Titulo As String, ByVal XmlUrl As String, ByVal Assembly As Reflection.Assembly, Optional ByVal IndicaEstado As Boolean = False, Optional ByVal Logo As Image = Nothing) As Boolean

        Dim XmlReader As XmlTextReader = Nothing
        Try

            XmlReader = New XmlTextReader(XmlUrl)
            ' Ignoring the DTD lets a feed that declares a DOCTYPE be parsed without processing
            ' it.
            XmlReader.DtdProcessing = DtdProcessing.Ignore

            Dim sVersao As String = ""
            Dim sURL As String = ""

            XmlReader.MoveToContent()
            ' Every branch advances the reader, so the loop always progresses until the first
            ' closing item tag or end of file; the last version and url seen before then win.
            While True

                If XmlReader.Name = "item" And XmlReader.IsStartElement Then
                    XmlReader.Read()
                ElseIf XmlReader.Name = "item" And XmlReader.NodeType = XmlNodeType.EndElement Then
                    Exit While
                ElseIf XmlReader.EOF Then
                    Exit While
                ElseIf XmlReader.IsEmptyElement Then
                    XmlReader.Read()
                ElseIf XmlReader.Name = "version" Then
                    ' ReadInnerXml returns the element content and moves past its end tag.
                    sVersao = XmlReader.ReadInnerXml()
                ElseIf XmlReader.Name = "url" Then
                    sURL = XmlReader.ReadInnerXml()
                ElseIf XmlReader.Name = "mandatory" Then
                    ' The mandatory value is read only to skip the element and is not used.
                    Dim sMandatory As String = XmlReader.ReadInnerXml()
                Else
                    XmlReader.Read()
                End If
            End While

            ' A missing or malformed version text makes this constructor throw, which the catch
            ' turns into False.
            Dim vVersaoOnline As New Version(sVersao)
            Dim iComparacao As Integer = Assembly.GetName.Version.CompareTo(vVersaoOnline)

            'iComparacao > 0 : versão local mais recente que a versão online (situação de teste)
            'iComparacao < 0 : versão local mais antiga que a versão online (situação de desatualização)
            'iComparacao = 0 : versão local igual à versão online

            If iComparacao > 0 Then
                If IndicaEstado Then
                    MsgBox("Esta versão é mais recente, que a versão online (" + sVersao + ").")
                End If
                Return False
            ElseIf iComparacao < 0 Then
                Dim _
                    FormularioAtualizacao As _
                        New FormAtualizacao
                If Not IsNothing(Logo) Then
                    FormularioAtualizacao.PictureBoxLogo.Image = Logo
                End If
                FormularioAtualizacao.URL = sURL
                FormularioAtualizacao.Versao = sVersao
                FormularioAtualizacao.ShowDialog()
                ' ShowDialog blocks until the form closes, and True is returned whatever the user
                ' chose there.
                Return True
            Else
                If IndicaEstado Then
                    MsgBox("Esta versão é a mais recente (" + sVersao + ").")
                End If
                Return False
            End If
        Catch ex As Exception
            If IndicaEstado Then
                MsgBox(ex.Message)
            End If
            Return False
        Finally
            ' Runs on every path, including the early returns, so the feed connection is always
            ' released.
            If XmlReader IsNot Nothing Then
                XmlReader.Close()
            End If
        End Try
    End Function

End Module

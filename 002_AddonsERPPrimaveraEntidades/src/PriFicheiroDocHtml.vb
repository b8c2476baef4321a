' Reads per-field help from an HTML documentation file loaded with HtmlAgilityPack. ObterAjuda
' asks ObterTabela for the table of a given name and then scans that table's rows for the field.
' ObterTabela finds an anchor named after the table inside an h2 and accepts it only when that h2
' sits directly in a table. Tables that are found are cached by name, so later lookups skip the
' XPath search. Errors are shown in a message box and turned into a Nothing result.
Imports HtmlAgilityPack

''' <summary>
''' Holds the first four cells of the matching documentation row, kept as inner HTML.
''' </summary>
Class AjudaCampo
    Public Nome As String
    Public TipoDados As String
    Public Descricao As String
    Public ValorPorDefeito As String
End Class
Class PriFicheiroDocHtml

    Protected htmlDoc As HtmlDocument
    Protected Style As HtmlNode = Nothing
    Protected Tabelas As New Dictionary(Of String, HtmlNode)
    Protected TabelasCampos As New Dictionary(Of String, AjudaCampo)

    ''' <summary>
    ''' When the file is missing, htmlDoc stays Nothing, so a later ObterTabela call fails inside
    ''' its Try, shows the error and returns Nothing.
    ''' </summary>
    Public Sub New(Ficheiro As String)
        If My.Computer.FileSystem.FileExists(Ficheiro) = True Then
            htmlDoc = New HtmlDocument()
            htmlDoc.Load(Ficheiro)
        Else
            ' ERRO - Ficheiro não existe
        End If

    End Sub
    Protected Function ObterTabela(Tabela As String) As HtmlNode
        Try
            If IsNothing(Style) Then
                Style = htmlDoc.DocumentNode.SelectSingleNode(".//style")
            End If
            If Tabelas.ContainsKey(Tabela) Then
                Return Tabelas.Item(Tabela)
            End If
            htmlDoc.OptionOutputAsXml = True
            ' The table name is placed into the XPath exactly as given, e.g. Clientes gives
            ' .//h2/a[@name='Clientes'].
            Dim NodeTabela = htmlDoc.DocumentNode.SelectSingleNode(".//h2/a[@name='" & Tabela & "']")
            If Not IsNothing(NodeTabela) Then
                ' Climbs from the anchor to its h2 and then to the h2's parent, which must be the
                ' table for the match to be cached and returned.
                NodeTabela = NodeTabela.ParentNode.ParentNode
            Else
                Return (Nothing)
            End If
            If NodeTabela.Name = "table" Then
                Tabelas.Add(Tabela, NodeTabela)
                Return NodeTabela
            End If
            Return (Nothing)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return (Nothing)
        End Try
    End Function
    Public Function ObterAjuda(Tabela As String, Campo As String) As AjudaCampo
        Try
            Dim aResult As New AjudaCampo
            If TabelasCampos.ContainsKey(Tabela & "|" & Campo) Then
                Return TabelasCampos(Tabela & "|" & Campo)
            End If
            Dim tabelaNode = ObterTabela(Tabela)
            If IsNothing(tabelaNode) Then
                Return (aResult)
            End If
            ' Only direct tr children are scanned, and rows without td cells (such as th headers)
            ' are skipped. The trimmed first cell must equal Campo exactly, and a match needs at
            ' least four cells. A field that is not found gives an empty AjudaCampo; Nothing comes
            ' back only after an exception.
            For Each row In tabelaNode.SelectNodes("tr")
                Dim cells = row.SelectNodes("td")
                If Not IsNothing(cells) Then
                    If cells.Item(0).InnerText.Trim = Campo Then
                        aResult.Nome = cells.Item(0).InnerHtml
                        aResult.TipoDados = cells.Item(1).InnerHtml

                        ' Wraps the description cell as a full HTML document, with the configured
                        ' CSS setting inside head, so a viewer can render it on its own.
                        aResult.Descricao = "<html><head>" & My.Settings.AjudaCSS & "</head><body>" & cells.Item(2).InnerHtml & "</body></html>"
                        aResult.ValorPorDefeito = cells.Item(3).InnerHtml
                        Return (aResult)
                    End If
                End If
            Next
            Return (aResult)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return (Nothing)
        End Try
    End Function

End Class

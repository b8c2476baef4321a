' Adapts the shared stock-movement importer to sales documents, storing them in CabecDoc and
' LinhasDoc and working through the ERP's sales service. It keeps the same seven row-key columns
' and six-column document key as the purchase and internal importers. Saving and validating wrap
' the sales service and turn exceptions into the Erros string. Reading loads an existing document
' and passes each line with its header to the base class, while building turns an import row into
' a header with code "V" or appends a line and returns it.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop
Friend Class IDVendas
    Inherits IDComMovimentoDeStock

    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Vendas")
        RegistarColunaChave(NomeColunaFilial)
        RegistarColunaChave(NomeColunaTipoDoc)
        RegistarColunaChave(NomeColunaSerie)
        RegistarColunaChave(NomeColunaTipoEntidade)
        RegistarColunaChave(NomeColunaEntidade)
        RegistarColunaChave(NomeColunaNumDoc)
        RegistarColunaChave(NomeColunaArtigo)
        ' The document key is the row key minus the article, so rows that differ only by article
        ' share one document key.
        RegistarColunaChaveDocumento(New String() {NomeColunaFilial,
                                                NomeColunaTipoDoc,
                                                NomeColunaSerie,
                                                NomeColunaTipoEntidade,
                                                NomeColunaEntidade,
                                                NomeColunaNumDoc})
        RegistarNomeTabelaSQLCabecalho("CabecDoc")
        RegistarNomeTabelaSQLLinhas("LinhasDoc")

        ' Unlike the other two importers, these entities are created from the types without the
        ' Class suffix.
        CabecalhoDocumento = New GcpBE900.GcpBEDocumentoVenda
        LinhaDocumento = New GcpBE900.GcpBELinhaDocumentoVenda
        DefCamposUtilCabecalho = ERP.Comercial.Vendas.DaDefCamposUtil
        DefCamposUtilLinhas = ERP.Comercial.Vendas.DaDefCamposUtilLinhas
    End Sub


    Protected ReadOnly Property Gestor As IGcpBS900.IGcpBSVendas
        Get
            Return Erp.Comercial.Vendas
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(documentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' The sales save gets Avisos plus two empty strings; any exception ends as its message
            ' in Erros.
            Gestor.Actualiza(documentoCache.Documento, Avisos, "", "")
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Sub ValidoInterno(documentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, Avisos As String)
        Try
            MyBase.ValidoInterno(documentoCache, Erros, Avisos)
            ' The sales table record for the document's type is loaded and passed to
            ' ValidaActualizacao, with Nothing in the third and fifth positions and Erros in the
            ' fourth.
            Dim td As GcpBE900.GcpBETabVenda = Erp.Comercial.TabVendas.Edita(documentoCache.Documento.TipoDoc)
            Gestor.ValidaActualizacao(documentoCache.Documento, td, Nothing, Erros, Nothing)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Overrides Function TiposDocumento() As List(Of Tuple(Of String))
        Return ObterListaTupple(New String() {"Documento"}, "DocumentosVenda", "")
    End Function

    Public Overrides Function TiposDocumentoSeries() As List(Of Tuple(Of String, String))
        Return ObterListaTupple(New String() {"Tipodoc", "Serie"}, "SeriesVendas", "")
    End Function

    Protected Overrides Function ObterDoERPInterno(TipoDocumento As String, Serie As String, NumDoc As Integer) As Boolean
        Try

            Dim linha As GcpBE900.GcpBELinhaDocumentoVenda = Nothing

            ' Opened by "000", type, series and number as in purchases; a Nothing result returns
            ' True with no rows, and an exception is shown in a message box before False is
            ' returned.
            Dim cab As GcpBE900.GcpBEDocumentoVenda = Gestor.Edita("000", TipoDocumento, Serie, NumDoc)

            If Not IsNothing(cab) Then

                ' One base-class call per document line, 1-based, each with its header and the
                ' header and line prefixes.
                For i = 1 To cab.Linhas.NumItens
                    linha = cab.Linhas.Edita(i)
                    AdicionarLinhaAPartirDeObjecto(New Object() {cab, linha}, False, New String() {PrefixoCabecalho, PrefixoLinha})
                Next


            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

    Protected Overrides Function ObterObjectoCabecalho(Linha As DataRow) As Object
        Return NovoCabecalho(Linha, "V")
    End Function

    Protected Overrides Function ObterObjectoLinha(Linha As DataRow, Cabecalho As Object) As Object
        Try

            Dim cab As GcpBE900.GcpBEDocumentoVenda = Cabecalho
            ' Taken before the add so it points at the line about to be appended: a header with 0
            ' lines gives 1.
            Dim iNumLinha = cab.Linhas.NumItens + 1

            ' DBNull, Nothing or empty L_Artigo becomes a comment special line with quantity 0 and
            ' no text; OrElse keeps the string comparison from running on DBNull.
            If IsDBNull(Linha("L_Artigo")) OrElse IsNothing(Linha("L_Artigo")) OrElse Linha("L_Artigo") = "" Then
                ' – Insere uma linha especial no documento.
                ' Params: Documento, Linha Especial, Quantidade, Mensagem
                ' Returns: void
                Gestor.AdicionaLinhaEspecial(Cabecalho, GcpBE900.vdTipoLinhaEspecial.vdLinhaEspecialComentario, 0, "")
            Else
                ' – Insere uma linha de artigo/serviço no documento.
                ' Params: Documento, Artigo, quantidade, descrição, armazem, unidade, preço, desconto1,
                ' desconto2, desconto3, iva, motivo isenção, taxa retenção, base iva incluido, usa margem
                ' (Bool), valor margem (double)
                ' Returns : LinhaDoc
                Dim art As String = Linha("L_Artigo")
                ' Quantity 1 and the same arguments as in purchases, except positions nine to
                ' eleven, which are 0 here.
                Gestor.AdicionaLinha(Cabecalho, art, 1, "", "", -1, -1, "", 0, 0, 0, 0, 0, 0, 0, True, False, 0)
            End If

            ' The appended line is fetched by the index computed before the add and returned as
            ' the line object.
            Return cab.Linhas.Edita(iNumLinha)
        Catch ex As Exception
            ' Errors are written to the row's Estado_ and Mensagem_ columns and Nothing is
            ' returned, so the row, not an exception, carries the failure.
            Linha("Estado_") = Importador.EnumEstado.Erro
            Linha("Mensagem_") = ex.Message
            Return Nothing
        End Try
    End Function
End Class

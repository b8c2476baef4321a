' Adapts the shared stock-movement importer to internal documents, with the same row and document
' keys as the purchase and sales importers but the CabecInternos and LinhasInternos tables,
' internal entities and the ERP's internal-documents service. The overrides save and validate a
' cached document, list types and series, read an existing document line by line back into the
' base class, and build headers and lines from import rows. Errors in save, validation and line
' building end up as message strings.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop
Friend Class IDDocumentosInternos
    Inherits IDComMovimentoDeStock

    ''' <summary>
    ''' Rows are keyed by all seven columns including the article, while the document key leaves the
    ''' article out, so rows differing only in article share one document key.
    ''' </summary>
    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Internos")
        RegistarColunaChave(NomeColunaFilial)
        RegistarColunaChave(NomeColunaTipoDoc)
        RegistarColunaChave(NomeColunaSerie)
        RegistarColunaChave(NomeColunaTipoEntidade)
        RegistarColunaChave(NomeColunaEntidade)
        RegistarColunaChave(NomeColunaNumDoc)
        RegistarColunaChave(NomeColunaArtigo)
        RegistarColunaChaveDocumento(New String() {NomeColunaFilial,
                                                NomeColunaTipoDoc,
                                                NomeColunaSerie,
                                                NomeColunaTipoEntidade,
                                                NomeColunaEntidade,
                                                NomeColunaNumDoc})
        RegistarNomeTabelaSQLCabecalho("CabecInternos")
        RegistarNomeTabelaSQLLinhas("LinhasInternos")


        CabecalhoDocumento = New GcpBE900.GcpBEDocumentoInternoClass
        LinhaDocumento = New GcpBE900.GcpBELinhaDocumentoInternoClass
        DefCamposUtilCabecalho = ERP.Comercial.Internos.DaDefCamposUtil
        ' Line user-field definitions come from DaDefCamposUtilLinha, where purchases and sales
        ' use DaDefCamposUtilLinhas.
        DefCamposUtilLinhas = ERP.Comercial.Internos.DaDefCamposUtilLinha
    End Sub


    Protected ReadOnly Property Gestor As IGcpBS900.IGcpBSInternos
        Get
            Return Erp.Comercial.Internos
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(documentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' The internal service's save takes only the document and Avisos; an exception leaves
            ' its message in Erros.
            Gestor.Actualiza(documentoCache.Documento, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Sub ValidoInterno(documentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, Avisos As String)
        Try
            MyBase.ValidoInterno(documentoCache, Erros, Avisos)
            ' Unlike purchases and sales, no document-type table record is loaded: after the base
            ' checks the service validates the document alone, given Erros.
            Gestor.ValidaActualizacao(documentoCache.Documento, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    Public Overrides Function TiposDocumento() As List(Of Tuple(Of String))
        Return ObterListaTupple(New String() {"Documento"}, "DocumentosInternos", "")
    End Function

    Public Overrides Function TiposDocumentoSeries() As List(Of Tuple(Of String, String))
        Return ObterListaTupple(New String() {"Tipodoc", "Serie"}, "SeriesInternos", "")
    End Function

    Protected Overrides Function ObterDoERPInterno(TipoDocumento As String, Serie As String, NumDoc As Integer) As Boolean
        Try

            Dim linha As GcpBE900.GcpBELinhaDocumentoInterno = Nothing

            ' Edita here takes type, number, series and then "000", a different argument order
            ' from the purchase and sales services; a Nothing header yields no rows yet True.
            Dim cab As GcpBE900.GcpBEDocumentoInterno = Gestor.Edita(TipoDocumento, NumDoc, Serie, "000")

            If Not IsNothing(cab) Then

                ' Lines are read by 1-based index and each goes to the base class with its header
                ' and both field prefixes.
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
        ' NovoCabecalho builds the header from the row with the code "N".
        Return NovoCabecalho(Linha, "N")
    End Function

    Protected Overrides Function ObterObjectoLinha(Linha As DataRow, Cabecalho As Object) As Object
        Try

            Dim cab As GcpBE900.GcpBEDocumentoInterno = Cabecalho
            ' Taken before the add since the new line lands after the existing ones: 4 lines give
            ' index 5.
            Dim iNumLinha = cab.Linhas.NumItens + 1

            ' With no article, AdicionaLinha is still called, with an empty article, instead of
            ' adding a special comment line; both branches pass the same other arguments.
            If IsDBNull(Linha("L_Artigo")) OrElse IsNothing(Linha("L_Artigo")) OrElse Linha("L_Artigo") = "" Then
                Gestor.AdicionaLinha(Cabecalho, "", "", "", "", 0, 0, 1, 1, 1, 1)
            Else
                ' – Insere uma linha de artigo/serviço no documento.
                Dim Artigo As String = Linha("L_Artigo")
                Gestor.AdicionaLinha(Cabecalho, Artigo, "", "", "", 0, 0, 1, 1, 1, 1)
            End If

            Return cab.Linhas.Edita(iNumLinha)
        Catch ex As Exception
            ' Failures mark the row with the error state and message and return Nothing instead of
            ' propagating.
            Linha("Estado_") = Importador.EnumEstado.Erro
            Linha("Mensagem_") = ex.Message
            Return Nothing
        End Try

    End Function
End Class

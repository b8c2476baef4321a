' Adapts the shared stock-movement importer to purchase documents of the ERP. The constructor
' registers key columns, the CabecCompras and LinhasCompras tables, empty purchase entities and
' the user-field definitions. The overrides route saving, validation, reading and line building
' through the purchases service exposed by Gestor. Reading loads an existing document and feeds
' each of its lines back to the base class; building turns an import row into a header or appends
' a line to one. Exceptions in save, validation and line building become message strings.
Imports Addons.ERP.Primavera.Partilhado

Friend Class IDCompras
    Inherits IDComMovimentoDeStock

    ''' <summary>
    ''' Seven columns, ending with the article, are registered as row keys, while the document key
    ''' is the same list without the article, so rows that differ only by article share one document
    ''' key.
    ''' </summary>
    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Compras")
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
        RegistarNomeTabelaSQLCabecalho("CabecCompras")
        RegistarNomeTabelaSQLLinhas("LinhasCompras")

        ' These fresh entity instances and the purchases service's user-field definitions go into
        ' base-class members; only they and the table names differ between the three importers,
        ' while the key registration above is the same in all of them.
        CabecalhoDocumento = New Interop.GcpBE900.GcpBEDocumentoCompraClass
        LinhaDocumento = New Interop.GcpBE900.GcpBELinhaDocumentoCompraClass
        DefCamposUtilCabecalho = ERP.Comercial.Compras.DaDefCamposUtil
        DefCamposUtilLinhas = ERP.Comercial.Compras.DaDefCamposUtilLinhas
    End Sub


    ''' <summary>
    ''' Purchase-service calls in this class go through this property, which reads
    ''' Erp.Comercial.Compras on each access.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSCompras
        Get
            Return Erp.Comercial.Compras
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(documentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Any exception from the save is reduced to its message in Erros, so failure is
            ' reported only through that string; Avisos and the two empty strings go to the ERP
            ' call as they stand.
            Gestor.Actualiza(documentoCache.Documento, Avisos, "", "")
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Sub ValidoInterno(documentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, Avisos As String)
        Try
            ' Base checks run first; the purchase table record for the document's type is then
            ' loaded and handed to ValidaActualizacao with Erros, and an exception anywhere here
            ' replaces Erros with its message.
            MyBase.ValidoInterno(documentoCache, Erros, Avisos)
            Dim comp As Interop.GcpBE900.GcpBETabCompra = Erp.Comercial.TabCompras.Edita(documentoCache.Documento.TipoDoc)
            Gestor.ValidaActualizacao(documentoCache.Documento, comp, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Overrides Function TiposDocumento() As List(Of Tuple(Of String))
        Return ObterListaTupple(New String() {"Documento"}, "DocumentosCompra", "")
    End Function

    Public Overrides Function TiposDocumentoSeries() As List(Of Tuple(Of String, String))
        Return ObterListaTupple(New String() {"Tipodoc", "Serie"}, "SeriesCompras", "")
    End Function

    Protected Overrides Function ObterDoERPInterno(TipoDocumento As String, Serie As String, NumDoc As Integer) As Boolean
        Try

            Dim linha As Interop.GcpBE900.GcpBELinhaDocumentoCompra = Nothing

            ' The header is opened by "000", type, series and number; a Nothing result adds no
            ' rows yet still returns True, so only an exception reports failure, shown in a
            ' message box and then by False.
            Dim cab As Interop.GcpBE900.GcpBEDocumentoCompra = Gestor.Edita("000", TipoDocumento, Serie, NumDoc)

            If Not IsNothing(cab) Then

                ' ERP lines are indexed from 1 to NumItens; each is passed with its header and the
                ' header and line prefixes, so a document with three lines yields three calls to
                ' the base class.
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
        ' The shared NovoCabecalho builds the header from the row with the code "C"; the sales and
        ' internal importers pass "V" and "N".
        Return NovoCabecalho(Linha, "C")
    End Function

    Protected Overrides Function ObterObjectoLinha(Linha As DataRow, Cabecalho As Object) As Object
        Try

            Dim cab As Interop.GcpBE900.GcpBEDocumentoCompra = Cabecalho
            ' The index is taken before the add because the new line is appended last: a header
            ' with 2 lines gives 3, the line fetched and returned below.
            Dim iNumLinha = cab.Linhas.NumItens + 1

            ' DBNull, Nothing or an empty L_Artigo turns the row into a comment special line with
            ' quantity 0 and no text; OrElse stops the string comparison from running on DBNull.
            If IsDBNull(Linha("L_Artigo")) OrElse IsNothing(Linha("L_Artigo")) OrElse Linha("L_Artigo") = "" Then
                ' – Insere uma linha especial no documento.
                ' Params: Documento, Linha Especial, Quantidade, Mensagem
                ' Returns: void
                Gestor.AdicionaLinhaEspecial(Cabecalho, Interop.GcpBE900.compTipoLinhaEspecial.compLinhaEspecialComentario, 0, "")
            Else
                ' – Insere uma linha de artigo/serviço no documento.
                ' Params: Documento, Artigo, quantidade, descrição, armazem, unidade, preço, desconto1,
                ' desconto2, desconto3, iva, motivo isenção, taxa retenção, base iva incluido, usa margem
                ' (Bool), valor margem (double)
                ' Returns : LinhaDoc
                Dim Artigo As String = Linha("L_Artigo")
                ' Quantity is 1; positions nine to eleven are 1 here, where the sales importer
                ' passes 0.
                Gestor.AdicionaLinha(Cabecalho, Artigo, 1, "", "", -1, -1, "", 1, 1, 1, 0, 0, 0, 0, True, False, 0)
            End If


            Return cab.Linhas.Edita(iNumLinha)
        Catch ex As Exception
            ' On failure the row itself gets the error state and message and Nothing is returned,
            ' so the error is recorded per row instead of being thrown.
            Linha("Estado_") = Importador.EnumEstado.Erro
            Linha("Mensagem_") = ex.Message
            Return Nothing
        End Try
    End Function
End Class

' Imports stock documents from pasted text and loads existing ones into the grid, building on
' IDComMovimentoDeStock for the shared paste and validation flow. The constructor turns on the
' existence checks for warehouse, location and article and registers the key columns, tables and
' user-field definitions. Headers come from NovoCabecalho with "S". Lines are created through
' Gestor.AdicionaLinha and then read back from the header's Linhas by position.
' RegraPrecoUnitarioIgual0 is exposed as a browsable setting.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop
Imports Interop.BasBE900
Imports Interop.GcpBE900
Imports Interop.IGcpBS900
Imports Microsoft.SqlServer.Management.Smo
Imports System.ComponentModel
Friend Class IDStock
    Inherits IDComMovimentoDeStock

    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        ' Flags read by the base class to decide which existence checks apply to imported rows.
        VerificaArmazemExiste = True
        VerificaArmazemLocalizacaoExiste = True
        VerificaArtigoExiste = True

        RegistarNome("Stocks")

        ' Artigo is a row key but not part of the document key, so lines with different articles
        ' still group into one document.
        RegistarColunaChave(NomeColunaFilial)
        RegistarColunaChave(NomeColunaTipoDoc)
        RegistarColunaChave(NomeColunaSerie)
        RegistarColunaChave(NomeColunaNumDoc)
        RegistarColunaChave(NomeColunaArtigo)

        RegistarColunaChaveDocumento(NomeColunaFilial, NomeColunaTipoDoc, NomeColunaSerie, NomeColunaNumDoc)

        RegistarNomeTabelaSQLCabecalho("CabecSTK")
        RegistarNomeTabelaSQLLinhas("LinhasSTK")

        CabecalhoDocumento = New GcpBEDocumentoStock
        LinhaDocumento = New GcpBELinhaDocumentoStock

        DefCamposUtilCabecalho = Erp.Comercial.Stocks.DaDefCamposUtil
        DefCamposUtilLinhas = Erp.Comercial.Stocks.DaDefCamposUtilLinhas

    End Sub

    Protected ReadOnly Property Gestor As IGcpBSStocks
        Get
            Return Erp.Comercial.Stocks
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as the other importers: ERP warnings come back through Avisos, and an exception
    ''' message replaces Erros.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(DocumentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(DocumentoCache.Documento, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Runs the base validation and turns any exception it raises into the Erros message.
    ''' </summary>
    Protected Overrides Sub ValidoInterno(DocumentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, Avisos As String)
        Try
            MyBase.ValidoInterno(DocumentoCache, Erros, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Built by ObterListaTupple: Documento from DocumentosSTK, and Tipodoc with Serie from
    ''' SeriesStocks.
    ''' </summary>
    Public Overrides Function TiposDocumento() As List(Of Tuple(Of String))
        Return ObterListaTupple({"Documento"}, "DocumentosSTK")
    End Function

    Public Overrides Function TiposDocumentoSeries() As List(Of Tuple(Of String, String))
        Return ObterListaTupple({"Tipodoc", "Serie"}, "SeriesStocks")
    End Function

    Protected Overrides Function ObterDoERPInterno(TipoDocumento As String, Serie As String, NumDoc As Integer) As Boolean
        Try

            Dim objDocumento As GcpBEDocumentoStock
            Dim objLinha As GcpBELinhaDocumentoStock

            ' The same "S" is passed here as to NovoCabecalho. Nothing returned means no rows are
            ' added, and the method still returns True.
            objDocumento = Gestor.Edita("000", "S", TipoDocumento, Serie, NumDoc)

            If Not IsNothing(objDocumento) Then

                For i As Integer = 1 To objDocumento.Linhas.NumItens
                    objLinha = objDocumento.Linhas.Edita(i)
                    AdicionarLinhaAPartirDeObjecto(New Object() {objDocumento, objLinha}, False, {PrefixoCabecalho, PrefixoLinha})
                Next
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function


    Protected Overrides Function ObterObjectoCabecalho(Linha As DataRow) As Object
        Return NovoCabecalho(Linha, "S")
    End Function

    Protected Overrides Function ObterObjectoLinha(Linha As DataRow, Cabecalho As Object) As Object
        Try
            'Cabecalho
            Dim objCab As GcpBEDocumentoStock = CType(Cabecalho, GcpBEDocumentoStock)
            ' The position is taken before AdicionaLinha appends the new line at the end. Example:
            ' with 2 lines, Posicao is 3, and Edita(3) returns the line just added.
            Dim Posicao As Integer = objCab.Linhas.NumItens + 1


            ' A missing or empty L_Artigo adds a line with an empty article code. Otherwise the
            ' article from the row is used, in both cases with quantity 1.
            If IsDBNull(Linha("L_Artigo")) OrElse IsNothing(Linha("L_Artigo")) OrElse Linha("L_Artigo") = "" Then
                Gestor.AdicionaLinha(Cabecalho, "", "", 1, "", 0, 0, "", "", 0, 0, 0)
            Else
                Dim ArtigoInserir = CType(Linha("L_Artigo"), String)
                Gestor.AdicionaLinha(Cabecalho, ArtigoInserir, "", 1, "", 0, 0, "", "", 0, 0, 0)
            End If


            Return objCab.Linhas.Edita(Posicao)

        Catch ex As Exception
            Linha("Estado_") = EnumEstado.Erro
            Linha("Mensagem_") = ex.Message
            Return Nothing
        End Try
    End Function

#Region "Propriedades"

    ''' <summary>
    ''' Values start at 1. The Description attributes give the text shown for each choice.
    ''' </summary>
    Public Enum RegraPrecoUnitarioIgual0Enum
        <Description("Manter o valor")> Mantem = 1
        <Description("Usa PCM")> PCM = 2
        <Description("Usa PCUltimo")> PCUltimo = 3
    End Enum

    ''' <summary>
    ''' Defaults to Mantem. The attributes show the property, with this label and description, in a
    ''' property grid.
    ''' </summary>
    Private _RegraPrecoUnitarioIgual0 As RegraPrecoUnitarioIgual0Enum = RegraPrecoUnitarioIgual0Enum.Mantem
    <DisplayName("No caso de o Preço Unitário = 0")>
    <Description("No caso de o preço unitário = 0")>
    <Browsable(True)>
    Public Property RegraPrecoUnitarioIgual0() As RegraPrecoUnitarioIgual0Enum
        Get
            Return _RegraPrecoUnitarioIgual0
        End Get
        Set(ByVal value As RegraPrecoUnitarioIgual0Enum)
            _RegraPrecoUnitarioIgual0 = value
        End Set
    End Property


#End Region




End Class

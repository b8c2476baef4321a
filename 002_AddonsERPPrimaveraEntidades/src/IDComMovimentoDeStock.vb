' Adds optional checks to stock-movement import documents that the item, warehouse and warehouse
' location on each line exist in the ERP. Each check runs only when its Boolean property is set.
' The inherited validation hook applies the enabled checks to every row of a cached document and
' returns the failures as one newline-separated string.
Imports Addons.ERP.Primavera.Partilhado
Imports System.ComponentModel
Imports System.Configuration.Install

Friend MustInherit Class IDComMovimentoDeStock
    Inherits IDLogistica
#Region "Construtor"
    Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
    End Sub
#End Region
#Region "Propriedades"
    <DisplayName("Verifica que o Armazém existe")>
    <Description("Verifica que o Armazém existe")>
    <Browsable(True)>
    Public Property VerificaArmazemExiste As Boolean = False
    <DisplayName("Verifica que a Localização no armazém existe")>
    <Description("Verifica que a Localização no armazém existe")>
    <Browsable(True)>
    Public Property VerificaArmazemLocalizacaoExiste As Boolean = False
    <DisplayName("Verifica que o Artigo existe")>
    <Description("Verifica que o Artigo existe")>
    <Browsable(True)>
    Public Property VerificaArtigoExiste As Boolean = False
#End Region
#Region "Metodos Privados"
    ''' <summary>
    ''' Visits every DataRow of the document in turn and runs the enabled checks in a fixed order:
    ''' warehouse, then location, then item. A blank, DBNull or unknown value adds one message per
    ''' row and per check, so several failing rows produce repeated identical messages. An exception
    ''' stops the remaining rows and its message becomes the last error.
    ''' </summary>
    Protected Overrides Sub ValidoInterno(ByVal DocumentoCache As DocumentoCache, ByRef Erros As String, ByVal Avisos As String)
        'Verifica campos ComMovimentoDeStock
        Dim ListaErros As New List(Of String)
        Dim ArmazemExiste As Boolean, ArmazemLocalizacaoExiste As Boolean, ArtigoExiste As Boolean
        Try
            For Each DataRow In DocumentoCache.DataRows.Values
                Dim NomeColuna As String
                'Armazem
                NomeColuna = "L_Armazem"
                If VerificaArmazemExiste Then
                    If IsDBNull(DataRow(NomeColuna)) = False AndAlso DataRow(NomeColuna) <> "" Then
                        ArmazemExiste = Erp.Comercial.Armazens.Existe(DataRow(NomeColuna))
                        ' On success the jump skips the error line. On failure the code falls
                        ' through to the error and then reaches the same label, so a failed
                        ' warehouse check never prevents the location and item checks.
                        If ArmazemExiste Then GoTo LabelArmazemLocalizacaoExiste
                    End If
                    ListaErros.Add("Armazém Inválido")
                End If
LabelArmazemLocalizacaoExiste:
                'Localizacao
                NomeColuna = "L_Localizacao"
                If VerificaArmazemLocalizacaoExiste Then
                    If IsDBNull(DataRow(NomeColuna)) = False AndAlso DataRow(NomeColuna) <> "" Then
                        ArmazemLocalizacaoExiste = Erp.Comercial.ArmazemLocalizacao.Existe(DataRow(NomeColuna))
                        If ArmazemLocalizacaoExiste Then GoTo LabelArtigoExiste
                    End If
                    ListaErros.Add("Localização Inválida")
                End If
LabelArtigoExiste:
                'ConstArtigo
                NomeColuna = "L_Artigo"
                If VerificaArtigoExiste Then
                    If IsDBNull(DataRow(NomeColuna)) = False AndAlso DataRow(NomeColuna) <> "" Then
                        ArtigoExiste = Erp.Comercial.Artigos.Existe(DataRow(NomeColuna))
                        ' Ends the checks for this row on success. The item check is last, so
                        ' leaving the loop body normally has the same effect.
                        If ArtigoExiste Then Continue For
                    End If
                    ListaErros.Add("ConstArtigo Inválida")
                End If
            Next
        Catch ex As Exception
            ListaErros.Add(ex.Message)
        End Try
        ' The errors are always reassigned, so a clean run leaves Erros empty. Any earlier value
        ' is replaced.
        Erros = Join(ListaErros.ToArray, vbNewLine)
    End Sub
#End Region
End Class

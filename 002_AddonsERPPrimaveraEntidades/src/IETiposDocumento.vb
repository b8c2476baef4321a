' Maps accounting document types between DataRow-based import rows and the ERP TiposDocumento
' manager through the ImportadorEntidade hooks. Rows are keyed by Ano, Documento and
' TipoLancamento. Lista builds those triples from the DocumentosCBL table joined to
' NumeradoresDocumentosCBL. ObterDoERPInterno and ObterObjecto load records by all three values,
' whereas Existe, ValidaRemocao and Remove use Documento alone. Manager exceptions become Erros
' text on save and validation, and a message box with a False or Nothing result elsewhere.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.CblBE900
Imports Interop.ICblBS900
Imports Interop.ErpBS900
Imports Interop.StdBE900
Imports Microsoft.SqlServer.Management.Smo
Imports System.Data.SqlClient

Friend Class IETiposDocumento
    Inherits ImportadorEntidade
    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)
        ' The order of these three registrations fixes the key column order.
        RegistarColunaChave("Ano")
        RegistarColunaChave("Documento")
        RegistarColunaChave("TipoLancamento")
        RegistarNome("Tipos Documento")
        RegistarNomePai("Contabilidade")
        RegistarNomeTabelaSQL("DocumentosCBL")
        Entidade = New CblBETipoDocumento()
        GestorEntidade = ERP.Contabilidade.TiposDocumento
        DefCamposUtil = CType(ERP.Contabilidade.TiposDocumento, Interop.ICblBS900.ICblBSTiposDocumento).DaDefCamposUtil
    End Sub
    Protected ReadOnly Property Gestor As ICblBSTiposDocumento
        Get
            Return CType(GestorEntidade, ICblBSTiposDocumento)
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Unlike the account-group importer, Avisos is passed to Actualiza so the ERP's
            ' warnings reach the caller. An exception still becomes the Erros text.
            Gestor.Actualiza(CType(Objecto, CblBETipoDocumento), Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Function Lista() As List(Of Tuple(Of String, String, String))
        ' The inner join yields one tuple per distinct document/year/launch-type combination that
        ' has a numerator row. A document with no numerator rows is not listed at all.
        Return ObterListaTupple({"Ano", "Documento", "TipoLancamento"}, NomeTabelaSQL, "SELECT DISTINCT DocumentosCBL.Documento, NumeradoresDocumentosCBL.Ano, NumeradoresDocumentosCBL.TipoLancamento " &
                                " FROM DocumentosCBL INNER JOIN NumeradoresDocumentosCBL ON DocumentosCBL.Documento = NumeradoresDocumentosCBL.Documento")
    End Function

    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional ByVal Max As Integer = 999999) As Boolean
        Try
            Dim i As Integer
            Dim DadosOrigem = Me.Lista
            Dim Continuar As Boolean
            For Each Obj In DadosOrigem
                i += 1
                RaiseProgresso(i, DadosOrigem.Count, Continuar)
                If Not Continuar Then Return False
                ' Item1 is converted to Short and passed as the year, with Item2 and Item3 as the
                ' next two arguments. A non-numeric Item1 throws, which aborts the whole load with
                ' False.
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(CShort(Obj.Item1), Obj.Item2, Obj.Item3), ParaDiff)
                If i = Max Then
                    Return True
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            ' Existence is checked by document code only, so a row for a year or launch type not
            ' yet stored still counts as existing when its document does.
            Return Gestor.Existe(Linha("Documento"))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(CType(Objecto, CblBETipoDocumento), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' The three key columns are passed to Edita as their raw row values, without the Short
            ' conversion used during the ERP load.
            If Existe(Linha) Then Return Gestor.Edita(Linha("Ano"), Linha("Documento"), Linha("TipoLancamento"))
            Return Activator.CreateInstance(EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Validation and removal use only the document code, not the year or launch type in
            ' the row.
            If Gestor.ValidaRemocao(Linha("Documento"), Erros) Then
                Gestor.Remove(Linha("Documento"))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

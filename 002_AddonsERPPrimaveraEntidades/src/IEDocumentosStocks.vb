' Moves the ERP's stock document types (GcpBETabStock records managed by ERP.Comercial.TabStocks)
' between the ERP and the row-based importer inherited from ImportadorEntidade, with "Documento"
' as the key column. The constructor registers the key, names and SQL table, then sets the entity
' and its handler. All overrides use the Gestor property to reach the ERP. Reading iterates
' Lista() and opens each record with Edita. Updates go through ValidaActualizacao and Actualiza,
' and removal happens only after ValidaRemocao succeeds.
Imports Interop.ErpBS900
Imports Interop.StdPlatBS900
Imports Interop.GcpBE900
Imports Interop.CrmBE900
Imports Interop.IGcpBS900
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo

Friend Class IEDocumentosStocks
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        RegistarColunaChave("Documento")

        RegistarNome("Stock")
        RegistarNomePai({"Documentos & Séries", "Documentos"})
        RegistarNomeTabelaSQL("DocumentosSTK")

        Entidade = New GcpBETabStock
        ' The handler and DefCamposUtil are both taken from TabStocks, keeping records and field
        ' definitions on the same table.
        GestorEntidade = ERP.Comercial.TabStocks
        DefCamposUtil = ERP.Comercial.TabStocks.DaDefCamposUtil
    End Sub
    ''' <summary>
    ''' Casts GestorEntidade to the stock-table interface so the overrides can call its methods
    ''' directly; it relies on the constructor's assignment.
    ''' </summary>
    Protected ReadOnly Property Gestor() As IGcpBSTabStocks
        Get
            Return GestorEntidade
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Actualiza may write warnings into Avisos; if it throws, Erros receives just the
            ' exception message.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim i As Integer
        Try
            Dim Tabela = Lista()
            i = 0
            Dim Continuar As Boolean
            ' Item1 of every entry is the document code passed to Edita; progress is reported as i
            ' of Tabela.Count, and a False Continuar ends the read with False before this entry is
            ' added.
            For Each Stock In Tabela
                i += 1
                RaiseProgresso(i, Tabela.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Stock.Item1), ParaDiff)
                ' The check runs after adding, so with Max = 2 exactly two documents are added
                ' before True is returned.
                If i >= Max Then
                    Return True
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' A code that exists is edited so the row is applied to the stored document; a new code yields
    ''' a fresh EntidadeType instance, and any failure yields Nothing.
    ''' </summary>
    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function
    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove is reached only when ValidaRemocao returns True; otherwise Erros carries its
            ' explanation and the method returns False.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

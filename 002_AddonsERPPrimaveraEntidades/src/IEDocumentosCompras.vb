' Moves the ERP's purchase document types (GcpBETabCompra records managed by
' ERP.Comercial.TabCompras) between the ERP and the row-based importer inherited from
' ImportadorEntidade, keyed by the "Documento" column. The constructor registers the key, names
' and SQL table, then sets the entity and its handler. Every override reaches the ERP through the
' Gestor property. Reading walks Lista() and opens each record with Edita. Writing pairs
' ValidaActualizacao with Actualiza, and removal deletes only after ValidaRemocao agrees.
Imports Interop.ErpBS900
Imports Interop.StdPlatBS900
Imports Interop.GcpBE900
Imports Interop.CrmBE900
Imports Interop.IGcpBS900
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo

Friend Class IEDocumentosCompras
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        RegistarColunaChave("Documento")

        RegistarNome("Compras")
        RegistarNomePai({"Documentos & Séries", "Documentos"})
        RegistarNomeTabelaSQL("DocumentosCompra")

        ' DefCamposUtil is read from the same TabCompras handler that GestorEntidade points to, so
        ' field definitions come from the table being imported.
        Entidade = New GcpBETabCompra
        GestorEntidade = ERP.Comercial.TabCompras
        DefCamposUtil = ERP.Comercial.TabCompras.DaDefCamposUtil
    End Sub
    ''' <summary>
    ''' Gives GestorEntidade the purchase-table interface type so calls such as Edita and
    ''' ValidaRemocao bind to it; it depends on the constructor having set GestorEntidade.
    ''' </summary>
    Protected ReadOnly Property Gestor() As IGcpBSTabCompras
        Get
            Return GestorEntidade
        End Get
    End Property
    ''' <summary>
    ''' Actualiza can fill Avisos, while an exception replaces Erros with only its message.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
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
            ' Item1 of each list entry is the document code handed to Edita; progress runs from 1
            ' of N to N of N, and if Continuar comes back False the method stops with False before
            ' reading the current record.
            For Each Compra In Tabela
                i += 1
                RaiseProgresso(i, Tabela.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Compra.Item1), ParaDiff)
                ' With Max = 3 the third record is added and True is returned at once; the default
                ' lets lists of up to 999999 entries be read in full.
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
    ''' An existing document is loaded with Edita so the row's values are applied over the stored
    ''' ones; otherwise a new EntidadeType instance is created, and an error yields Nothing.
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
            ' Remove runs only when ValidaRemocao returns True; otherwise Erros holds the
            ' validation text and False is returned.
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

' Moves the ERP's internal document types (GcpBETabInterno records managed by
' ERP.Comercial.TabInternos) between the ERP and the row-based importer inherited from
' ImportadorEntidade, using "Documento" as the key column. The constructor registers the key,
' names and SQL table before it sets the entity and its handler. Every override talks to the ERP
' through the Gestor property. Export walks Lista() and opens each entry with Edita. Saving pairs
' ValidaActualizacao with Actualiza, and deletion waits for ValidaRemocao to approve.
Imports Interop.ErpBS900
Imports Interop.StdPlatBS900
Imports Interop.GcpBE900
Imports Interop.CrmBE900
Imports Interop.IGcpBS900
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo

Friend Class IEDocumentosInternos
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        RegistarColunaChave("Documento")

        RegistarNome("Internos")
        RegistarNomePai({"Documentos & Séries", "Documentos"})
        RegistarNomeTabelaSQL("DocumentosInternos")

        Entidade = New GcpBETabInterno
        ' GestorEntidade and DefCamposUtil both come from TabInternos, so records and field
        ' definitions belong to the same table.
        GestorEntidade = ERP.Comercial.TabInternos
        DefCamposUtil = ERP.Comercial.TabInternos.DaDefCamposUtil
    End Sub
    ''' <summary>
    ''' Exposes GestorEntidade as the internal-table interface for the overrides below; it is only
    ''' usable once the constructor has assigned it.
    ''' </summary>
    Protected ReadOnly Property Gestor() As IGcpBSTabInternos
        Get
            Return GestorEntidade
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Warnings from Actualiza land in Avisos, and a thrown exception overwrites Erros with
            ' its message.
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
            ' Each entry's Item1 is the document code opened with Edita; the 1-based counter is
            ' reported against the list total, and cancellation through Continuar returns False
            ' before the current entry is read.
            For Each Interno In Tabela
                i += 1
                RaiseProgresso(i, Tabela.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Interno.Item1), ParaDiff)
                ' Max counts rows already added, so Max = 1 returns True right after the first
                ' document.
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
    ''' Existing codes are edited so the row updates the stored document; unknown codes get a fresh
    ''' EntidadeType instance, and any exception returns Nothing after a message box.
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
            ' Only a True result from ValidaRemocao leads to Remove; a False result leaves its
            ' reasons in Erros.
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

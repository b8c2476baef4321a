' Connects the generic entity importer to the ERP's sales document table. The constructor
' registers the single key column "Documento", the display names and the SQL table name, then
' binds the entity object, its manager and the user field definitions. Each override then sends
' one importer step through that manager: loading records into rows, checking existence by key,
' validating and saving an object, and validating before removal. Update and validation failures
' come back as text in Erros, while failures in loading, existence checks and removal show a
' message box and return False or Nothing.
Imports System.Data
Imports Addons.ERP.Primavera.Partilhado
Imports Interop
Imports Interop.GcpBE900
Imports Interop.IGcpBS900

Friend Class IEDocumentosVenda
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarColunaChave("Documento")
        RegistarNome("Venda")
        RegistarNomePai("Documentos & Séries", "Documentos")
        RegistarNomeTabelaSQL("DocumentosVenda")
        Entidade = New GcpBETabVendaClass()
        GestorEntidade = ERP.Comercial.TabVendas
        DefCamposUtil = ERP.Comercial.TabVendas.DaDefCamposUtil
    End Sub

    ''' <summary>
    ''' Typed view of GestorEntidade, so it only works after the constructor has assigned the sales
    ''' table manager.
    ''' </summary>
    Protected ReadOnly Property Gestor As IGcpBSTabVendas
        Get
            Return CType(GestorEntidade, IGcpBSTabVendas)
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(CType(Objecto, GcpBETabVenda), Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Edits each record from Lista by its first key and adds one row per record. It stops with
    ''' False when the progress callback leaves Continuar False, and with True once Max records are
    ''' added: with 10 records and Max = 3, it stops after the third.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim I As Integer
            Dim Registos = Lista()
            For Each registo In Registos
                I = I + 1
                Dim Continuar As Boolean
                RaiseProgresso(I, Registos.Count, Continuar)
                If Continuar = False Then Return False
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(registo.Item1), ParaDiff)
                If I >= Max Then Return True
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
            Gestor.ValidaActualizacao(CType(Objecto, GcpBETabVenda), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' An existing key returns the stored record for editing; otherwise it builds a new
    ''' EntidadeType instance. An exception inside Existe is shown there and counts as not found, so
    ''' it also leads to a new object.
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
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) = True Then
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

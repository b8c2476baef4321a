' Maps the ERP's other third parties to rows of an "OutrosTerceiros" table keyed by the "Terceiro"
' column. It follows the same importer pattern as the other entities: the constructor registers
' names, the key and the table with the base class and sets the entity, manager and user-field
' definitions, and the overrides read every record, test existence, validate, save, load or create
' and remove. This manager's Actualiza takes no warnings argument, so Avisos is never filled here.
Imports System.Data
Imports Interop.ErpBS900

Friend Class IEOutrosTerceiros

    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarNome("Outros Terceiros")
        RegistarNomePai("Gerais", "Terceiros")
        RegistarColunaChave("Terceiro")
        RegistarNomeTabelaSQL("OutrosTerceiros")
        Entidade = New Interop.GcpBE900.GcpBEOutroTerceiro
        GestorEntidade = ERP.Comercial.OutrosTerceiros
        DefCamposUtil = ERP.Comercial.OutrosTerceiros.DaDefCamposUtil
    End Sub

    ''' <summary>
    ''' Typed view of the shared manager for other third parties.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSOutrosTerceiros
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Only the object is passed, so ERP warnings are not collected into Avisos. Errors
            ' still come back as the exception message in Erros.
            Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim todos = Me.Lista
            Dim i = 0
            Dim continuar As Boolean

            ' Rows are added in listing order until the list ends, the user cancels through the
            ' progress callback (returns False), or Max rows have been added (returns True).
            For Each n In todos
                i += 1
                RaiseProgresso(i, todos.Count, continuar)
                If continuar = False Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(n.Item1), ParaDiff)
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
            ' This manager's Existe takes a second argument after the key. The key comes from the
            ' first key column, the same value that ColunasChave.First gives elsewhere.
            Return Gestor.Existe(Linha(ColunasChave(0)), "")
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Validation messages are written by the ERP into Erros.
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            ' Existing records are loaded by key for editing. A missing record gets a new instance
            ' of the entity type.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave(0)))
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
            ' ValidaRemocao gates the delete, and its failure text stays in Erros.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
                Return True
            End If

            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

' Handles the ERP's currencies, under Gerais / Outras Tabelas, as rows of a "Moedas" table keyed
' by the "Moeda" column. The constructor registers these settings, and the currency entity,
' manager and user-field definitions, with the base importer. The overrides perform the per-entity
' ERP calls: list and load every currency into rows, test whether a row's key exists, validate and
' save an object, obtain the object for a row, and remove a row's currency once removal validates.
Imports System.Data
Imports Interop.ErpBS900

Friend Class IEMoedas

    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarColunaChave("Moeda")
        RegistarNome("Moedas")
        RegistarNomePai("Gerais", "Outras Tabelas")
        RegistarNomeTabelaSQL("Moedas")
        Entidade = New Interop.GcpBE900.GcpBEMoeda
        GestorEntidade = ERP.Comercial.Moedas
        DefCamposUtil = ERP.Comercial.Moedas.DaDefCamposUtil
    End Sub

    ''' <summary>
    ''' Shared manager typed as the currency interface.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSMoedas
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Avisos receives ERP warnings, and an exception replaces whatever is in Erros with
            ' its message.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim todos = Me.Lista
            Dim i = 0
            Dim continuar As Boolean

            ' Worked example: with 5 currencies and no cancellation, progress is raised as 1/5
            ' through 5/5 and five rows are added. If the handler leaves continuar False at step
            ' 2, the method returns False after one row.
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
            ' The first key column supplies the currency code. A failure shows a message box and
            ' returns False.
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Validation text lands in Erros through the ByRef argument.
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            ' Existing currencies are edited in place, and new ones start as a new instance of the
            ' entity type.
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
            ' Removal happens only when ValidaRemocao returns True.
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

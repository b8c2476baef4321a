' Moves chart-of-accounts entries between the ERP accounting PlanoContas manager and rows of a
' PlanoContas table, keyed by the pair Ano and Conta. The constructor registers both key columns,
' the names and the table, and binds the CblBEConta prototype and its manager, which Gestor
' exposes through its interface. Export iterates the two-string tuples from Lista and loads each
' account by year and code. The lookup, validation, update and removal overrides read Ano and
' Conta from the row by name, and they hand problems back through Erros and Avisos.
Imports Microsoft.SqlServer.Management.Smo

Imports Interop.CblBE900
Imports Interop.ErpBS900
Imports Interop.ICblBS900
Imports System.Linq


Class IEPlanoContas
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        ' Ano and Conta are registered in this order, and Edita, Existe, ValidaRemocao and Remove
        ' all take the year first and the account second.
        RegistarColunaChave("Ano")
        RegistarColunaChave("Conta")
        RegistarNome("Plano Contas")
        RegistarNomePai({"Contabilidade", "Planos"})
        RegistarNomeTabelaSQL("PlanoContas")

        Entidade = New CblBEConta
        GestorEntidade = ERP.Contabilidade.PlanoContas
        DefCamposUtil = ERP.Contabilidade.PlanoContas.DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor() As ICblBSPlanoContas
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' If Actualiza throws, its message overwrites Erros, and the manager's warnings come
            ' back in Avisos.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Function Lista() As List(Of Tuple(Of String, String))
        ' No column or table is named here. ObterDoERPInterno uses Item1 of each tuple as the year
        ' and Item2 as the account.
        Return ObterListaTupple()
    End Function


    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        ' EVITO O WITHEVENT PQ NAO É DECLARADO, MAS PASSA A VARIAVEL CONTINUAR PARA OS COMMANDS DAS LISTAS
        Dim NumVezes As Integer
        ' Continuar starts as False, so export stops with False after the first progress call
        ' unless RaiseProgresso sets it to True.
        Dim Continuar As Boolean

        Try
            Dim Lista = Me.Lista
            For Each R In Lista
                NumVezes += 1
                RaiseProgresso(NumVezes, Lista.Count, Continuar)
                If Continuar = False Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(R.Item1, R.Item2), ParaDiff)

                ' PARA NAO IMPORTAR MAIS QUE UM NUMERO DE LIHAS DEFINIO EM (MAX)
                If NumVezes = Max Then
                    ' Because the test is =, a Max of 0 or less never matches and every account is
                    ' exported. A Max of 2 stops after the second row.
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
            ' Both key columns are read by name rather than through ColunasChave, and an exception
            ' is shown and counted as not found.
            Return Gestor.Existe(Linha.Item("Ano"), Linha.Item("Conta"))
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

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            ' If the account is missing, or the lookup failed, the result is a new empty entity.
            ' Nothing is returned only when this block itself throws.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha.Item("Ano"), Linha.Item("Conta"))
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
            ' Remove is called only after ValidaRemocao approves the same year and account.
            ' Otherwise its reasons remain in Erros.
            If (Gestor.ValidaRemocao(Linha.Item("Ano"), Linha.Item("Conta"), Erros)) = True Then
                Gestor.Remove(Linha.Item("Ano"), Linha.Item("Conta"))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function
End Class

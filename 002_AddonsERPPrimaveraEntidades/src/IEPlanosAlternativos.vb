' Moves alternative accounting plans between the ERP PlanoAlternativo manager and rows of a
' PlanosAlternativos table, with Codigo as the single key. The constructor registers the key, the
' names, a three-level parent path and the SQL table, and it binds the CblBEPlanoAlternativo
' prototype; Gestor gives the interface view of the stored manager. Export loads each code yielded
' by Lista. The lookup, validation, update and removal overrides read Codigo from the row and
' report problems through Erros and Avisos.
Imports Interop.CblBE900
Imports Interop.ErpBS900
Imports Interop.ICblBS900

Imports Microsoft.SqlServer.Management.Smo
Imports System.Linq


Class IEPlanosAlternativos
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        RegistarColunaChave("Codigo")
        RegistarNome("Planos Alternativos")
        RegistarNomePai({"Contabilidade", "Planos", "Contas Planos Alternativos"})
        RegistarNomeTabelaSQL("PlanosAlternativos")
        Entidade = New CblBEPlanoAlternativo
        GestorEntidade = ERP.Contabilidade.PlanoAlternativo
        DefCamposUtil = ERP.Contabilidade.PlanoAlternativo.DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor() As ICblBSPlanoAlternativo
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' If Actualiza throws, its message replaces Erros, and warnings from the manager
            ' arrive in Avisos.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        ' EVITO O WITHEVENT PQ NAO É DECLARADO, MAS PASSA A VARIAVEL CONTINUAR PARA OS COMMANDS DAS LISTAS
        Dim NumVezes As Integer
        ' Continuar starts as False, so unless RaiseProgresso sets it to True the export returns
        ' False at the first item.
        Dim Continuar As Boolean

        Try
            ' Only Item1 of each tuple from Lista is used, as the plan code given to Edita.
            Dim Lista = Me.Lista
            For Each R In Lista
                NumVezes += 1
                RaiseProgresso(NumVezes, Lista.Count, Continuar)
                If Continuar = False Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(R.Item1), ParaDiff)

                ' PARA NAO IMPORTAR MAIS QUE UM NUMERO DE LIHAS DEFINIO EM (MAX)
                If NumVezes = Max Then
                    ' An equality test means a Max of 0 or less exports every plan. A Max of 5 on
                    ' 8 plans adds five rows and returns True.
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
            ' Codigo is read by name. A lookup that throws is shown to the user and treated as a
            ' missing plan.
            Return Gestor.Existe(Linha.Item("Codigo"))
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
            ' When Existe returns False, including when it swallowed an error, a blank entity is
            ' created, so an update then works on a new plan.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha.Item("Codigo"))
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
            ' Remove only follows a True from ValidaRemocao on the same code. A refusal leaves the
            ' explanation in Erros and returns False.
            If (Gestor.ValidaRemocao(Linha.Item("Codigo"), Erros)) = True Then
                Gestor.Remove(Linha.Item("Codigo"))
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

' Handles each employee's other deduction movements, whose records are keyed by the employee and
' the deduction together. The constructor registers both key columns in that order and binds the
' deductions entity, its manager and its user-field definitions. Every lookup and load passes the
' pair of keys to the manager. During reads, Item1 of each tuple from Lista is the employee and
' Item2 is the deduction. Validation and saving report their failures through Erros.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.IRhpBS900
Imports Interop.RhpBE900

Friend Class IEFuncionariosOutrosMovimentosDescontos
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarNome("Outros Movimentos - Descontos")
        Me.RegistarNomePai({
                               "Recursos Humanos",
                               "Salários e Honorários",
                               "Funcionários"})
        Me.RegistarNomeTabelaSQL("FuncDesc")

        Me.RegistarColunaChave("Funcionario")
        ' Registration order makes Funcionario the first key and Desconto the second, which
        ' matches the argument order used in Existe and Edita.
        Me.RegistarColunaChave("Desconto")

        MyBase.Entidade = New Interop.RhpBE900.RhpBEDescontoFunc
        MyBase.GestorEntidade = ERP.RecursosHumanos.DescontosFunc
        MyBase.DefCamposUtil = ERP.RecursosHumanos.DescontosFunc.DaDefCamposUtil()
    End Sub
    Protected ReadOnly Property Gestor As Interop.IRhpBS900.IRhpBSDescontosFunc
        Get
            Return MyBase.GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Me.Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' ValidaActualizacao fills Erros, and an exception replaces that text with only its
            ' message.
            Me.Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Function Lista() As List(Of Tuple(Of String, String))
        ' Calls the base with no arguments and expects two-string tuples, one for each employee
        ' and deduction pair.
        Return Me.ObterListaTupple()
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Dim Tmp = Me.Gestor.Existe(Linha("Funcionario"), Linha("Desconto"))
            Return Tmp
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try

            Dim Numerador = 0

            Dim Lista = Me.Lista()

            For Each Cli In Lista

                Numerador += 1

                Dim Continuar As Boolean
                MyBase.RaiseProgresso(Numerador, Lista.Count, Continuar)
                If Continuar = False Then Return False

                Dim ToAdd = Me.Gestor.Edita(Cli.Item1, Cli.Item2)
                MyBase.AdicionarLinhaAPartirDeObjecto(ToAdd, ParaDiff)

                ' Because the test is >=, Max = 0 stops after the first row is added, and Max = 5
                ' stops after the fifth.
                If Numerador >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' For this Boolean return, Nothing is False, the same result as a cancelled read.
            Return Nothing
        End Try
    End Function

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Me.Existe(Linha) = True Then
                ' Loads the existing record, so the save that follows updates it rather than
                ' creating a new one.
                Return Me.Gestor.Edita(Linha("Funcionario"), Linha("Desconto"))
            End If
            Return Activator.CreateInstance(Me.EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        MsgBox("Não implementado")
        Return False
    End Function

End Class

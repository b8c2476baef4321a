' Moves time units of the production module through its time-unit manager, keyed by the single
' Unidade column. The constructor binds the production entity, its manager and its user-field
' definitions. Every keyed call reads that key through ColunasChave.First rather than by column
' name. Saving passes Avisos to the manager so its warnings reach the caller, while errors go into
' Erros. Reading walks the Lista entries, and removal first asks the manager to validate.
Imports Addons.ERP.Primavera.Partilhado
Imports GcpBE900
Imports StdBE900
Imports GprBE900
Imports Interop.IGcpBS900
Imports Interop.IRhpBS900
Imports IGprBS900
Imports Interop.RhpBE900

Friend Class IEUnidadesTempo
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarNome("Unidades Tempo")
        Me.RegistarNomePai({"Produção", "Outras Tabelas"})
        Me.RegistarNomeTabelaSQL("GPR_UnidadesTempo")
        Me.RegistarColunaChave("Unidade")

        MyBase.Entidade = New GprBE900.GprBEUnidadeTempo
        MyBase.GestorEntidade = ERP.Producao.UnidadesTempo
        MyBase.DefCamposUtil = ERP.Producao.UnidadesTempo.DaDefCamposUtil()
    End Sub

    Protected ReadOnly Property Gestor As IGprBS900.IGprBSUnidadesTempo
        Get
            Return MyBase.GestorEntidade
        End Get
    End Property


    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' The manager also receives Avisos, so warnings from the save come back to the caller;
            ' an exception sets Erros to its message only.
            Me.Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try

            Dim Numerador = 0

            ' Each entry's Item1 is a unit key, which is passed to Edita below.
            Dim Lista = Me.Lista()

            For Each Cli In Lista

                Numerador += 1

                Dim Continuar As Boolean
                MyBase.RaiseProgresso(Numerador, Lista.Count, Continuar)
                If Continuar = False Then Return False

                Dim ToAdd = Me.Gestor.Edita(Cli.Item1)
                MyBase.AdicionarLinhaAPartirDeObjecto(ToAdd, ParaDiff)

                ' With the default Max of 999999, every unit is read unless there are more than
                ' that; Max = 1 stops after the first row is added.
                If Numerador >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' An exception returns False here, the same result as a cancelled read.
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            ' ColunasChave.First is Unidade, the only key registered in the constructor.
            Dim Tmp = Me.Gestor.Existe(Linha(Me.ColunasChave.First))
            Return Tmp
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Me.Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Me.Existe(Linha) = True Then
                Return Me.Gestor.Edita(Linha(Me.ColunasChave.First))
            End If
            ' When no unit with this key exists, a new instance of EntidadeType is returned, so
            ' the row is saved as a new record.
            Return Activator.CreateInstance(Me.EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only when ValidaRemocao returns True, and the reasons for a refusal stay
            ' in Erros; an exception shows a message box and returns False.
            If Me.Gestor.ValidaRemocao(Linha(Me.ColunasChave.First), Erros) Then
                Me.Gestor.Remove(Linha(Me.ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

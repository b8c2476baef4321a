' Moves employee records between the ERP's human resources module and rows of a registered SQL
' table. The constructor registers the display name, menu path, table, key column and a combo
' lookup, then binds the employee entity, its manager and its user-field definitions for the base
' class. Reading walks the codes from Lista, loads each record through the manager with Edita and
' adds it as a row. Writing builds an object with ObterObjecto, checks it in ValidoInterno and
' saves it in AtualizaInterno. Write failures go into the ByRef Erros text, while failed lookups
' and reads show a message box.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.IRhpBS900
Imports Interop.RhpBE900
Friend Class IEFuncionarios
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarNome("Funcionários")
        Me.RegistarNomePai({"Recursos Humanos", "Salários e Honorários", "Funcionários"})
        Me.RegistarNomeTabelaSQL("Funcionarios")
        Me.RegistarColunaChave("Funcionario")
        ' The Seguro column is registered as a combo built from IDApolice, Apolice and Apolices.
        Me.RegistarColunaCombo("Seguro", New Combo("IDApolice", "Apolice", "Apolices"))
        MyBase.Entidade = New Interop.RhpBE900.RhpBEFuncionario
        MyBase.GestorEntidade = ERP.RecursosHumanos.Funcionarios
        MyBase.DefCamposUtil = ERP.RecursosHumanos.Funcionarios.DaDefCamposUtil()
    End Sub

    ''' <summary>
    ''' Returns the generic GestorEntidade under the employee-manager interface, so that Existe,
    ''' Edita, Actualiza and the validation calls bind to that type.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IRhpBS900.IRhpBSFuncionarios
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

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Dim Tmp = Me.Gestor.Existe(Linha("Funcionario"))
            Return Tmp
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' For this Boolean return, Nothing becomes False, so a failed lookup makes
            ' ObterObjecto build a new record.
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
                ' Progress is reported as Numerador out of Lista.Count, and the read stops with
                ' False unless Continuar is True after the event.
                MyBase.RaiseProgresso(Numerador, Lista.Count, Continuar)
                If Continuar = False Then Return False

                Dim ToAdd = Me.Gestor.Edita(Cli.Item1)
                MyBase.AdicionarLinhaAPartirDeObjecto(ToAdd, ParaDiff)
                ' The check is for equality, so with Max = 3 the third row is added and True is
                ' returned; a Max of 0 or below never matches, and every code is read.
                If Numerador = Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Public Function Lista() As List(Of Tuple(Of String))
        Try
            ' Asks for one-item tuples from the Codigo column of the registered table, and
            ' ObterDoERPInterno passes each Item1 to Edita.
            Return Me.ObterListaTupple({"Codigo"}, Me.NomeTabelaSQL, "")
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object

        Try

            If Me.Existe(Linha) = True Then
                Dim cab As Interop.RhpBE900.RhpBEFuncionario = Me.Gestor.Edita(Linha("Funcionario"))


                Return cab
            End If
            Return Activator.CreateInstance(Me.EntidadeType)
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

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean

        Try
            ' ValidaRemocao writes its reasons into Erros, and Remove runs only when it returns
            ' True; an exception shows a message box and returns False.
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

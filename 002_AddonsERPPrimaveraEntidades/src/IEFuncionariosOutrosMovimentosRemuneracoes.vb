' Synchronises employee remuneration movements (table FuncRem) between DataRow-based import rows
' and the ERP's human-resources remuneration manager. Each record is identified by a six-part key:
' employee, remuneration, initial year and period, and final year and period. The constructor
' gives the inherited ImportadorEntidade the entity, the manager and its user-field definitions.
' Reads fetch key tuples from Lista and load each record through Gestor.Edita. For a row,
' ObterObjecto returns the stored record or a new entity, which ValidoInterno and AtualizaInterno
' pass to the manager, while RemoverInterno removes directly by the same six columns.
Imports Interop.RhpBE900
Imports Interop.IRhpBS900

Friend Class IEFuncionariosOutrosMovimentosRemuneracoes
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Outros Movimentos - Remunerações")
        RegistarNomePai({"Recursos Humanos", "Salários e Honorários", "Funcionários"})
        RegistarNomeTabelaSQL("FuncRem")
        RegistarColunaChave("Funcionario")
        RegistarColunaChave("Remuneracao")
        RegistarColunaChave("AnoInicial")
        RegistarColunaChave("PeriodoInicial")
        RegistarColunaChave("AnoFinal")
        RegistarColunaChave("PeriodoFinal")
        ' IdFuncRemCBL is registered both as a hidden column and as the GUID key column, while the
        ' six business columns above stay the registered key.
        RegistarColunaOculta("IdFuncRemCBL")
        RegistarColunaChaveGUID("IdFuncRemCBL")
        Me.Entidade = New RhpBERemuneracaoFuncClass
        Me.GestorEntidade = DirectCast(ERP.RecursosHumanos, Interop.IRhpBS900._IRhpBS).RemuneracoesFunc
        Me.DefCamposUtil = DirectCast(DirectCast(ERP.RecursosHumanos, Interop.IRhpBS900._IRhpBS).RemuneracoesFunc, Interop.IRhpBS900._IRhpBSRemuneracoesFunc).DaDefCamposUtil
    End Sub

    ''' <summary>
    ''' Typed view of GestorEntidade; the cast only succeeds because the constructor stored the
    ''' RemuneracoesFunc manager.
    ''' </summary>
    Protected ReadOnly Property Gestor As IRhpBSRemuneracoesFunc
        Get
            Return CType(MyBase.GestorEntidade, IRhpBSRemuneracoesFunc)
        End Get
    End Property

    ''' <summary>
    ''' Save failures are reported by setting Erros to the exception message rather than by
    ''' throwing; Avisos is never written here.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Goes through Me.Erp.RecursosHumanos rather than Gestor; any exception shows a message box
    ''' and reports False, so ObterObjecto then builds a new entity instead of loading one.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try

            Return Me.Erp.RecursosHumanos.RemuneracoesFunc.Existe(Linha("Funcionario"), Linha("Remuneracao"), Linha("AnoInicial"), Linha("PeriodoInicial"), Linha("AnoFinal"), Linha("PeriodoFinal"))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ObterDoERPInterno passes Item1 to Item6 to Gestor.Edita in that order, so each tuple must
    ''' follow the Edita argument order.
    ''' </summary>
    Public Function Lista() As List(Of Tuple(Of String, String, String, String, String, String))
        Return MyBase.ObterListaTupple
    End Function

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Lista As List(Of Tuple(Of String, String, String, String, String, String)) = Me.Lista
            Dim Contador As Integer

            Dim Continuar As Boolean
            For Each Chave As Tuple(Of String, String, String, String, String, String) In Lista

                Contador += 1

                ' Continuar starts False, so unless RaiseProgresso sets it to True, the read stops
                ' at the first key and reports False as a cancellation.
                RaiseProgresso(Contador, Lista.Count, Continuar)

                If Continuar = False Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Chave.Item1, Chave.Item2, Chave.Item3, Chave.Item4, Chave.Item5, Chave.Item6), ParaDiff)

                ' The check runs after the row is added, so Max = 3 with ten keys adds exactly
                ' three rows and returns True; the default 999999 acts as no cap.
                If Contador >= Max Then
                    Return True
                End If
            Next Chave

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the stored record when the six-column key exists, otherwise a blank instance of
    ''' EntidadeType; on any exception it returns Nothing.
    ''' </summary>
    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try

            If Existe(Linha) Then
                Return Me.Erp.RecursosHumanos.RemuneracoesFunc.Edita(Linha("Funcionario"), Linha("Remuneracao"), Linha("AnoInicial"), Linha("PeriodoInicial"), Linha("AnoFinal"), Linha("PeriodoFinal"))
            Else
                Return Activator.CreateInstance(Me.EntidadeType)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

        Try

            ' ValidaActualizacao writes its messages into Erros; an exception replaces them with
            ' its own message.
            Gestor.ValidaActualizacao(Objecto, Erros)

        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Calls Gestor.Remove without a prior ValidaRemocao check; on failure Erros is left untouched
    ''' and only a message box reports the problem.
    ''' </summary>
    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try

            Gestor.Remove(Linha("Funcionario"), Linha("Remuneracao"), Linha("AnoInicial"), Linha("PeriodoInicial"), Linha("AnoFinal"), Linha("PeriodoFinal"))

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function


End Class

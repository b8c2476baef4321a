' Links the generic importer to the ERP accounting cost-centre service, where each record is
' identified by the pair Ano and Centro. The constructor registers both key columns, the names and
' the SQL table, and sets the entity, service and user-field definitions. Lista is shadowed to
' return two-string tuples, and reading loads each pair with Edita into a row. The write overrides
' look up, validate, save or remove through that service using both columns of the row.
Imports Interop.CblBE900
Imports Interop.ICblBS900
Imports Microsoft.SqlServer.Management.Smo
Friend Class IEPlanoCentros
    Inherits ImportadorEntidade
    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)
        RegistarColunaChave("Ano")
        ' Two key columns are registered, so the overrides below read Ano and Centro by name
        ' instead of using ColunasChave.First.
        RegistarColunaChave("Centro")
        RegistarNome("Plano Centros")
        RegistarNomePai("Gerais", "Organização")
        RegistarNomeTabelaSQL("PlanoCentros")
        '----------------------------
        Entidade = New CblBECentroCusto
        GestorEntidade = ERP.Contabilidade.CentrosCusto
        DefCamposUtil = CType(ERP.Contabilidade.CentrosCusto, ICblBSCentrosCusto).DaDefCamposUtil
    End Sub
    Protected ReadOnly Property Gestor As ICblBSCentrosCusto
        Get
            Return GestorEntidade
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' This Actualiza also takes Avisos, so warnings from the ERP reach the caller with the
            ' row, while exceptions become Erros.
            CType(Gestor, ICblBSCentrosCusto).Actualiza(CType(Objecto, CblBECentroCusto), Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    Public Shadows Function Lista() As List(Of Tuple(Of String, String))
        ' Shadows the base Lista, so calls through an IEPlanoCentros reference get the two-part
        ' keys from ObterListaTupple.
        Return ObterListaTupple()
    End Function
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim L = Lista()
            Dim Cont As Integer = 0
            Dim Continuar As Boolean
            ' Continuar must be set True by RaiseProgresso, or the read ends with False. The exit
            ' test is equality: with Max = 2, the loop returns True right after the second cost
            ' centre is added.
            For Each tpl In L
                Cont += 1
                RaiseProgresso(Cont, L.Count, Continuar)
                If Not Continuar Then Return False
                ' Both tuple items are passed in order, as Ano and Centro are passed in Existe.
                AdicionarLinhaAPartirDeObjecto(CType(Gestor, ICblBSCentrosCusto).Edita(tpl.Item1, tpl.Item2), ParaDiff)
                If Cont = Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            ' Both columns must be present in the row. A failure shows a message and returns
            ' False.
            Return CType(Gestor, ICblBSCentrosCusto).Existe(Linha.Item("Ano"), Linha.Item("Centro"))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            CType(Gestor, ICblBSCentrosCusto).ValidaActualizacao(CType(Objecto, CblBECentroCusto), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' An existing Ano and Centro pair loads the stored cost centre, and anything else
            ' yields a blank EntidadeType instance to be filled from the row.
            If Existe(Linha) Then
                Return CType(Gestor, ICblBSCentrosCusto).Edita(Linha.Item("Ano"), Linha.Item("Centro"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function
    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' ValidaRemocao checks the same Ano and Centro pair and writes its reasons to Erros.
            ' Remove is called only when it returns True.
            If CType(Gestor, ICblBSCentrosCusto).ValidaRemocao(Linha.Item("Ano"), Linha.Item("Centro"), Erros) Then
                CType(Gestor, ICblBSCentrosCusto).Remove(Linha.Item("Ano"), Linha.Item("Centro"))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

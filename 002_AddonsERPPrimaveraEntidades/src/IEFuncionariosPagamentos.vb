' Imports and exports employee payment methods (table FuncFormasPagamento) through the ERP's
' FuncFormasPagamento manager, with each record identified by a single ID string. The constructor
' hands the payment entity, the manager and its user-field definitions to ImportadorEntidade. The
' overrides read every ID from Lista into rows, load or create a RhpBEFormaPagamento for each row,
' and validate and save it. Removal only happens after the manager's own check passes. A row with
' an empty ID counts as new and gets a generated ID.
Imports Interop.RhpBE900

Friend Class IEFuncionariosPagamentos
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Pagamentos")
        RegistarNomePai({"Recursos Humanos", "Salários e Honorários", "Funcionários"})
        RegistarNomeTabelaSQL("FuncFormasPagamento")
        ' ID is registered as both the GUID key and the plain key column.
        RegistarColunaChaveGUID("ID")
        RegistarColunaChave("ID")
        Me.Entidade = New Interop.RhpBE900.RhpBEFormaPagamentoClass
        Me.GestorEntidade = DirectCast(ERP.RecursosHumanos, Interop.IRhpBS900._IRhpBS).FuncFormasPagamento
        Me.DefCamposUtil = DirectCast(DirectCast(ERP.RecursosHumanos, Interop.IRhpBS900._IRhpBS).FuncFormasPagamento, Interop.IRhpBS900._IRhpBSFuncFormasPagamento).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As Interop.IRhpBS900.IRhpBSFuncFormasPagamento
        Get
            Return CType(MyBase.GestorEntidade, Interop.IRhpBS900.IRhpBSFuncFormasPagamento)
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' A non-RhpBEFormaPagamento object makes the CType fail, and the cast error lands in
            ' Erros like any save error.
            Gestor.Actualiza(CType(Objecto, RhpBEFormaPagamento))
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            ' DBNull and empty values both give an empty string here, so such rows skip the
            ' manager call and are treated as new.
            If Linha("ID").ToString.Length = 0 Then Return False
            Return Gestor.Existe(Linha("ID"))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Lista As List(Of Tuple(Of String)) = Me.Lista
            Dim Contador As Integer

            Dim Continuar As Boolean
            For Each Chave As Tuple(Of String) In Lista

                Contador += 1

                ' Unless RaiseProgresso sets Continuar to True, the read stops at the first ID and
                ' returns False.
                RaiseProgresso(Contador, Lista.Count, Continuar)

                If Continuar = False Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Chave.Item1), ParaDiff)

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

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try

            If Existe(Linha) Then
                Return Gestor.Edita(Linha("ID"))
            Else
                Dim Pag As New RhpBEFormaPagamento
                ' Guid.ToString's default format is 36 characters with hyphens and no braces; the
                ' Replace calls strip braces if any appear, and ToUpper turns the lowercase hex
                ' digits into capitals.
                Pag.ID = System.Guid.NewGuid.ToString.Replace("{", "").Replace("}", "").ToUpper
                Return Pag
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

        Try

            Gestor.ValidaActualizacao(Objecto, Erros)

        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try

            ' Existe reads the ID column directly while this uses ColunasChave.First, so keep the
            ' key registrations consistent if the key changes. ValidaRemocao fills Erros and, when
            ' it fails, nothing is removed and False is returned.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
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

' Moves supplier alternative addresses between the ERP and a data table, keyed by the pair
' "Entidade" and "MoradaAlternativa". Every service call also passes TipoEntidade "F", which marks
' the owner as a supplier. The class defines its own Lista, which returns key pairs, and
' ObterDoERPInterno loads each pair with Edita and adds it as a row. Existe, ObterObjecto and
' RemoverInterno read both key columns by name from the row. Lookup errors are shown in a message
' box.
Imports Addons.ERP.Primavera.Partilhado

Friend Class IEMoradasAlternativasFornecedores
    Inherits ImportadorEntidade

    ''' <summary>
    ''' IEMoradasAlternativasFornecedores
    ''' </summary>
    ''' <param name="ERP"></param>
    ''' <param name="SMO"></param>
    ''' <remarks></remarks>
    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarNome("Moradas Alternativas")
        RegistarNomePai("Gerais", "Terceiros", "Fornecedores")
        RegistarNomeTabelaSQL("MoradasAlternativasFornecedores")

        ' Both parts of the composite key are registered, and the lookups below read them by these
        ' column names.
        RegistarColunaChave("Entidade")
        RegistarColunaChave("MoradaAlternativa")

        Entidade = New Interop.GcpBE900.GcpBEMoradaAlternativaClass()
        GestorEntidade = ERP.Comercial.MoradasAlternativas
        ' TipoEntidade is already "F" here, because field initializers run right after MyBase.New
        ' and before the rest of the constructor.
        DefCamposUtil = CType(ERP.Comercial.MoradasAlternativas, Interop.IGcpBS900.IGcpBSMoradasAlternativas).DaDefCamposUtil(TipoEntidade)
    End Sub
    ''' <summary>
    ''' Passed as the first argument of every service call, so changing it switches which owner
    ''' type's addresses are handled.
    ''' </summary>
    Protected TipoEntidade As String = "F"
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSMoradasAlternativas
        Get
            Return CType(GestorEntidade, Interop.IGcpBS900.IGcpBSMoradasAlternativas)
        End Get
    End Property

    ''' <summary>
    ''' Warnings from the update are not collected; exceptions set Erros.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Reads the "Fornecedor" and "MoradaAlternativa" pairs from NomeTabelaSQL, which is why the
    ''' list type has two strings instead of one.
    ''' </summary>
    Public Function Lista() As List(Of Tuple(Of String, String))
        Return ObterListaTupple(New String() {"Fornecedor", "MoradaAlternativa"}, Me.NomeTabelaSQL, "")
    End Function

    ''' <summary>
    ''' Each pair gives Edita the supplier code in Item1 and the address code in Item2. Progress and
    ''' the Max limit work as in the single-key importers.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Lista As List(Of Tuple(Of String, String)) = Me.Lista()
            Dim Cont = 0
            Dim Continuar As Boolean

            For Each Tuple In Lista
                Cont += 1
                RaiseProgresso(Cont, Lista.Count, Continuar)
                If Not Continuar Then Return False
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(TipoEntidade, Tuple.Item1, Tuple.Item2), ParaDiff)
                If Cont >= Max Then Exit For
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Looks up by type, entity and address code, and treats an exception as "not found".
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(TipoEntidade, Linha("Entidade"), Linha("MoradaAlternativa"))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Edits the existing address or creates an empty EntidadeType instance; returns Nothing on
    ''' error.
    ''' </summary>
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(TipoEntidade, Linha("Entidade"), Linha("MoradaAlternativa"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Calls Remove directly with no ValidaRemocao step, so Erros and Avisos stay unchanged.
    ''' Failures are shown in a message box and return False.
    ''' </summary>
    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            Gestor.Remove(TipoEntidade, Linha("Entidade"), Linha("MoradaAlternativa"))
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

' Imports customers between a DataRow table and the ERP's commercial customer records by
' specialising the shared entity importer. The constructor registers the entity name, parent path,
' SQL table and the Cliente key column. It also wires the ERP customer manager and its user-field
' definitions into the base. The overrides route each row through that manager: existence checks
' and loading go by the first key column, validation and update failures land in Erros, and
' removal only proceeds after validation passes.
Imports Interop.ErpBS900
Imports Interop.StdBE900
Imports Interop.GcpBE900
Imports Interop.StdPlatBS900
Imports Interop.IGcpBS900
Imports Addons.ERP.Primavera.Partilhado
Class IEClientes
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Clientes")
        RegistarNomePai({"Gerais", "Terceiros", "Clientes"})
        RegistarNomeTabelaSQL("Clientes")
        RegistarColunaChave("Cliente")
        Entidade = New GcpBEClienteClass()
        GestorEntidade = ERP.Comercial.Clientes
        DefCamposUtil = ERP.Comercial.Clientes.DaDefCamposUtil
    End Sub
    ''' <summary>
    ''' Exposes the untyped GestorEntidade set in the constructor as the customer manager interface,
    ''' so its methods can be called directly.
    ''' </summary>
    Protected ReadOnly Property Gestor As IGcpBSClientes
        Get
            Return GestorEntidade
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Opens each customer key returned by Lista and adds it as a row. The Max check runs after the
    ''' add, so Max = 3 yields exactly three rows and True. If Continuar is False after the progress
    ''' call, the load stops and returns False.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim I As Integer
        Dim E As GcpBECliente
        Dim Continuar As Boolean
        Try
            Dim Lista = Me.Lista()
            For Each Cliente In Lista
                I += 1
                RaiseProgresso(I, Lista.Count, Continuar)
                If Not Continuar Then Return False
                E = Gestor.Edita(Cliente.Item1)
                AdicionarLinhaAPartirDeObjecto(E, ParaDiff)
                If I >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave(0)))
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

    ''' <summary>
    ''' For an existing key, returns the stored customer so the update modifies it. Otherwise
    ''' returns a fresh instance of EntidadeType to be filled and inserted.
    ''' </summary>
    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave(0)))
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
            ' Nothing is removed when ValidaRemocao returns False, and its reasons come back
            ' through Erros.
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

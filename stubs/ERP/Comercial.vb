' Stand-in for the ERP's commercial module (Interop.GcpBE900 business objects and Interop.IGcpBS900
' managers) over the stand-in's company tables (Nucleo.vb).
Namespace GcpBE900

    ''' <summary>A customer (table Clientes).</summary>
    Public Class GcpBECliente
        Inherits Nucleo.ObjectoBE
        Public Property Cliente As String
        Public Property Nome As String
        Public Property NumContrib As String
        Public Property Fac_Mor As String
        Public Property Fac_Mor2 As String
        Public Property Fac_Local As String
        Public Property Fac_Cp As String
        Public Property Fac_Cploc As String
        Public Property Pais As String
        Public Property Fac_Tel As String
        Public Property Fac_Fax As String
        Public Property EnderecoWeb As String
        Public Property AutoFacturacao As Boolean
    End Class

    ''' <summary>A supplier (table Fornecedores).</summary>
    Public Class GcpBEFornecedor
        Inherits Nucleo.ObjectoBE
        Public Property Fornecedor As String
        Public Property Nome As String
        Public Property NumContrib As String
        Public Property Morada As String
        Public Property Morada2 As String
        Public Property Local As String
        Public Property Cp As String
        Public Property CpLoc As String
        Public Property Pais As String
        Public Property Tel As String
        Public Property Fax As String
        Public Property EnderecoWeb As String
        Public Property AutoFacturacao As Boolean
    End Class

End Namespace

Namespace IGcpBS900

    ''' <summary>The commercial module of the ERP object.</summary>
    Public Class IGcpBS
        Inherits Nucleo.Modulo

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub

        Public ReadOnly Property Clientes As New IGcpBSClientes(Erp)
        Public ReadOnly Property Fornecedores As New IGcpBSFornecedores(Erp)
    End Class

    Public Class IGcpBSClientes
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBECliente)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Clientes", "Cliente")
        End Sub
    End Class

    Public Class IGcpBSFornecedores
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEFornecedor)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Fornecedores", "Fornecedor")
        End Sub
    End Class

End Namespace

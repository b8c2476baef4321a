' Stand-in for the ERP's equipment and assets module (Interop.EapBE900 business objects and
' Interop.IEapBS900 managers) over the stand-in's company tables (Nucleo.vb).
Namespace EapBE900

    ''' <summary>An insurance policy (table Apolices).</summary>
    Public Class ImoBEApolice
        Inherits Nucleo.ObjectoBE
        Public Property IDApolice As String
        Public Property Companhia As String
        Public Property Ramo As String
        Public Property Apolice As String
        Public Property Descricao As String
    End Class

    Public Class ImoBEApoliceClass
        Inherits ImoBEApolice
    End Class

    ''' <summary>An insurance company (table Companhias).</summary>
    Public Class ImoBECompanhia
        Inherits Nucleo.ObjectoBE
        Public Property Companhia As String
        Public Property Nome As String
    End Class

End Namespace

Namespace IEapBS900

    ''' <summary>The module object of the ERP object.</summary>
    Public Class IEapBS
        Inherits Nucleo.Modulo

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub

        Public ReadOnly Property Apolices As New IImoBSApolices(Erp)
        Public ReadOnly Property Companhias As New IImoBSCompanhias(Erp)
    End Class

    Public Class IImoBSApolices
        Inherits Nucleo.Gestor(Of EapBE900.ImoBEApolice)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Apolices", "Companhia", "Ramo", "Apolice")
            ColunaID = "IDApolice"
        End Sub
    End Class

    Public Class IImoBSCompanhias
        Inherits Nucleo.Gestor(Of EapBE900.ImoBECompanhia)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Companhias", "Companhia")
        End Sub
    End Class

End Namespace

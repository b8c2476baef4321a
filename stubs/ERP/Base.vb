' Stand-in for the ERP's base module (Interop.BasBE900 business objects and Interop.IBasBS900
' managers) over the stand-in's company tables (Nucleo.vb).
Namespace BasBE900

    ''' <summary>A vehicle (table Viaturas).</summary>
    Public Class BasBEViatura
        Inherits Nucleo.ObjectoBE
        Public Property Matricula As String
        Public Property Descricao As String
    End Class

End Namespace

Namespace IBasBS900

    ''' <summary>The module object of the ERP object.</summary>
    Public Class IBasBS
        Inherits Nucleo.Modulo

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub

        Public ReadOnly Property Viaturas As New IBasBSViaturas(Erp)
    End Class

    Public Class IBasBSViaturas
        Inherits Nucleo.Gestor(Of BasBE900.BasBEViatura)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Viaturas", "Matricula")
        End Sub
    End Class

End Namespace

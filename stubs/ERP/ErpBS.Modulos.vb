' Stand-in for the ERP's engine object (Interop.ErpBS900), the part the entity and document
' importer (002) adds: the other modules' objects and the _ErpBS interface it casts the engine to.
Namespace ErpBS900

    ''' <summary>The engine's transactions, as reached through a cast to _ErpBS.</summary>
    Public Interface _ErpBS
        Sub IniciaTransaccao()
        Sub TerminaTransaccao()
        Sub DesfazTransaccao()
    End Interface

    Partial Public Class ErpBS
        Implements _ErpBS

        Public ReadOnly Property RecursosHumanos As New IRhpBS900.IRhpBS(Me)
        Public ReadOnly Property CRM As New ICrmBS900.ICrmBS(Me)
        Public ReadOnly Property Producao As New IGprBS900.IGprBS(Me)
        Public ReadOnly Property Equipamentos As New IEapBS900.IEapBS(Me)
        Public ReadOnly Property Base As New IBasBS900.IBasBS(Me)

        Private Sub IniciaTransaccaoInterface() Implements _ErpBS.IniciaTransaccao
            IniciaTransaccao()
        End Sub

        Private Sub TerminaTransaccaoInterface() Implements _ErpBS.TerminaTransaccao
            TerminaTransaccao()
        End Sub

        Private Sub DesfazTransaccaoInterface() Implements _ErpBS.DesfazTransaccao
            DesfazTransaccao()
        End Sub
    End Class

End Namespace

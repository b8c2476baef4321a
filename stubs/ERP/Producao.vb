' Stand-in for the ERP's production module (Interop.GprBE900 business objects and Interop.IGprBS900
' managers) over the stand-in's company tables (Nucleo.vb).
Namespace GprBE900

    ''' <summary>A production alternative of an article (table GPR_Alternativas).</summary>
    Public Class GprBEAlternativa
        Inherits Nucleo.ObjectoBE
        Public Property Alternativa As String
        Public Property Artigo As String
        Public Property Descricao As String
    End Class

    Public Class GprBEAlternativaClass
        Inherits GprBEAlternativa
    End Class

    ''' <summary>A work centre (table GPR_CentrosTrabalho).</summary>
    Public Class GprBECentroTrabalho
        Inherits Nucleo.ObjectoBE
        Public Property IDCentroTrabalho As String
        Public Property CentroTrabalho As String
        Public Property Descricao As String
    End Class

    Public Class GprBECentroTrabalhoClass
        Inherits GprBECentroTrabalho
    End Class

    ''' <summary>A production operation (table GPR_OperacoesProducao).</summary>
    Public Class GprBEOperacaoProducao
        Inherits Nucleo.ObjectoBE
        Public Property Operacao As String
        Public Property Descricao As String
    End Class

    Public Class GprBEOperacaoProducaoClass
        Inherits GprBEOperacaoProducao
    End Class

    ''' <summary>An operator (table GPR_Operadores).</summary>
    Public Class GprBEOperador
        Inherits Nucleo.ObjectoBE
        Public Property IDOperador As String
        Public Property Nome As String
    End Class

    Public Class GprBEOperadorClass
        Inherits GprBEOperador
    End Class

    ''' <summary>A workstation (table GPR_PostosTrabalho).</summary>
    Public Class GprBEPostoTrabalho
        Inherits Nucleo.ObjectoBE
        Public Property IDPostoTrabalho As String
        Public Property PostoTrabalho As String
        Public Property Descricao As String
    End Class

    Public Class GprBEPostoTrabalhoClass
        Inherits GprBEPostoTrabalho
    End Class

    ''' <summary>A production section (table GPR_Seccoes).</summary>
    Public Class GprBESeccao
        Inherits Nucleo.ObjectoBE
        Public Property IDSeccao As String
        Public Property Seccao As String
        Public Property Descricao As String
    End Class

    Public Class GprBESeccaoClass
        Inherits GprBESeccao
    End Class

    ''' <summary>A time unit (table GPR_UnidadesTempo).</summary>
    Public Class GprBEUnidadeTempo
        Inherits Nucleo.ObjectoBE
        Public Property Unidade As String
        Public Property Descricao As String
    End Class

End Namespace

Namespace IGprBS900

    ''' <summary>The module object of the ERP object.</summary>
    Public Class IGprBS
        Inherits Nucleo.Modulo

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub

        Public ReadOnly Property Alternativa As New IGprBSAlternativa(Erp)
        Public ReadOnly Property CentrosTrabalho As New IGprBSCentrosTrabalho(Erp)
        Public ReadOnly Property OperacoesProducao As New IGprBSOperacoesProducao(Erp)
        Public ReadOnly Property Operadores As New IGprBSOperadores(Erp)
        Public ReadOnly Property PostosTrabalho As New IGprBSPostosTrabalho(Erp)
        Public ReadOnly Property Seccoes As New IGprBSSeccoes(Erp)
        Public ReadOnly Property UnidadesTempo As New IGprBSUnidadesTempo(Erp)
    End Class

    Public Class IGprBSAlternativa
        Inherits Nucleo.Gestor(Of GprBE900.GprBEAlternativa)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "GPR_Alternativas", "Alternativa", "Artigo")
        End Sub
    End Class

    Public Class IGprBSCentrosTrabalho
        Inherits Nucleo.Gestor(Of GprBE900.GprBECentroTrabalho)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "GPR_CentrosTrabalho", "CentroTrabalho")
            ColunaID = "IDCentroTrabalho"
        End Sub
    End Class

    Public Class IGprBSOperacoesProducao
        Inherits Nucleo.Gestor(Of GprBE900.GprBEOperacaoProducao)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "GPR_OperacoesProducao", "Operacao")
        End Sub
    End Class

    Public Class IGprBSOperadores
        Inherits Nucleo.Gestor(Of GprBE900.GprBEOperador)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "GPR_Operadores", "IDOperador")
        End Sub
    End Class

    Public Class IGprBSPostosTrabalho
        Inherits Nucleo.Gestor(Of GprBE900.GprBEPostoTrabalho)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "GPR_PostosTrabalho", "PostoTrabalho")
            ColunaID = "IDPostoTrabalho"
        End Sub
    End Class

    Public Class IGprBSSeccoes
        Inherits Nucleo.Gestor(Of GprBE900.GprBESeccao)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "GPR_Seccoes", "Seccao")
            ColunaID = "IDSeccao"
        End Sub
    End Class

    Public Class IGprBSUnidadesTempo
        Inherits Nucleo.Gestor(Of GprBE900.GprBEUnidadeTempo)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "GPR_UnidadesTempo", "Unidade")
        End Sub
    End Class

End Namespace

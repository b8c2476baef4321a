' Stand-in for the ERP's human resources module (Interop.RhpBE900 business objects and
' Interop.IRhpBS900 managers) over the stand-in's company tables (Nucleo.vb).
Namespace RhpBE900

    ''' <summary>A post (table Cargos).</summary>
    Public Class RhpBECargo
        Inherits Nucleo.ObjectoBE
        Public Property Cargo As String
        Public Property Descricao As String
    End Class

    Public Class RhpBECargoClass
        Inherits RhpBECargo
    End Class

    ''' <summary>A professional category (table Categorias).</summary>
    Public Class RhpBECategoriaProfissional
        Inherits Nucleo.ObjectoBE
        Public Property Categoria As String
        Public Property Descricao As String
    End Class

    Public Class RhpBECategoriaProfissionalClass
        Inherits RhpBECategoriaProfissional
    End Class

    ''' <summary>A department (table Departamentos).</summary>
    Public Class RhpBEDepartamento
        Inherits Nucleo.ObjectoBE
        Public Property Departamento As String
        Public Property Descricao As String
    End Class

    ''' <summary>A deduction of an employee (table FuncDesc).</summary>
    Public Class RhpBEDescontoFunc
        Inherits Nucleo.ObjectoBE
        Public Property Funcionario As String
        Public Property Desconto As String
        Public Property Valor As Double
    End Class

    ''' <summary>An establishment (table Estabelecimentos).</summary>
    Public Class RhpBEEstabelecimento
        Inherits Nucleo.ObjectoBE
        Public Property Estabelecimento As String
        Public Property Descricao As String
    End Class

    ''' <summary>A way an employee is paid (table FuncFormasPagamento).</summary>
    Public Class RhpBEFormaPagamento
        Inherits Nucleo.ObjectoBE
        Public Property ID As String
        Public Property Funcionario As String
        Public Property Descricao As String
    End Class

    Public Class RhpBEFormaPagamentoClass
        Inherits RhpBEFormaPagamento
    End Class

    ''' <summary>An employee (table Funcionarios, listed by Codigo); Seguro is the IDApolice of an insurance policy.</summary>
    Public Class RhpBEFuncionario
        Inherits Nucleo.ObjectoBE
        Public Property Funcionario As String
        Public Property Nome As String
        Public Property Seguro As String
    End Class

    ''' <summary>A nationality (table Nacionalidades).</summary>
    Public Class RhpBENacionalidade
        Inherits Nucleo.ObjectoBE
        Public Property Nacionalidade As String
        Public Property Descricao As String
    End Class

    Public Class RhpBENacionalidadeClass
        Inherits RhpBENacionalidade
    End Class

    ''' <summary>A profession (table Profissoes).</summary>
    Public Class RhpBEProfissao
        Inherits Nucleo.ObjectoBE
        Public Property Profissao As String
        Public Property Descricao As String
    End Class

    ''' <summary>A pay item of an employee over a span of periods (table FuncRem).</summary>
    Public Class RhpBERemuneracaoFunc
        Inherits Nucleo.ObjectoBE
        Public Property IdFuncRemCBL As String
        Public Property Funcionario As String
        Public Property Remuneracao As String
        Public Property AnoInicial As Short
        Public Property PeriodoInicial As Short
        Public Property AnoFinal As Short
        Public Property PeriodoFinal As Short
        Public Property Valor As Double
    End Class

    Public Class RhpBERemuneracaoFuncClass
        Inherits RhpBERemuneracaoFunc
    End Class

    ''' <summary>A tax office (table RepFinancas, listed by RepFinanca).</summary>
    Public Class RhpBEReparticaoFinancas
        Inherits Nucleo.ObjectoBE
        Public Property ReparticaoFinancas As String
        Public Property Descricao As String
    End Class

    ''' <summary>A trade union (table Sindicatos).</summary>
    Public Class RhpBESindicato
        Inherits Nucleo.ObjectoBE
        Public Property Sindicato As String
        Public Property Descricao As String
    End Class

End Namespace

Namespace IRhpBS900

    ''' <summary>The human resources module as reached through a cast to _IRhpBS.</summary>
    Public Interface _IRhpBS
        ReadOnly Property FuncFormasPagamento As IRhpBSFuncFormasPagamento
        ReadOnly Property RemuneracoesFunc As IRhpBSRemuneracoesFunc
    End Interface


    ''' <summary>The module object of the ERP object.</summary>
    Public Class IRhpBS
        Inherits Nucleo.Modulo
        Implements _IRhpBS

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub

        Public ReadOnly Property Cargos As New IRhpBSCargos(Erp)
        Public ReadOnly Property CategoriasProfissionais As New IRhpBSCategoriasProfissionais(Erp)
        Public ReadOnly Property Departamentos As New IRhpBSDepartamentos(Erp)
        Public ReadOnly Property DescontosFunc As New IRhpBSDescontosFunc(Erp)
        Public ReadOnly Property Estabelecimentos As New IRhpBSEstabelecimentos(Erp)
        Public ReadOnly Property FuncFormasPagamento As New IRhpBSFuncFormasPagamento(Erp) Implements _IRhpBS.FuncFormasPagamento
        Public ReadOnly Property Funcionarios As New IRhpBSFuncionarios(Erp)
        Public ReadOnly Property Nacionalidades As New IRhpBSNacionalidades(Erp)
        Public ReadOnly Property Profissoes As New IRhpBSProfissoes(Erp)
        Public ReadOnly Property RemuneracoesFunc As New IRhpBSRemuneracoesFunc(Erp) Implements _IRhpBS.RemuneracoesFunc
        Public ReadOnly Property ReparticoesFinancas As New IRhpBSReparticoesFinancas(Erp)
        Public ReadOnly Property Sindicatos As New IRhpBSSindicatos(Erp)
    End Class

    Public Class IRhpBSCargos
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBECargo)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Cargos", "Cargo")
        End Sub
    End Class

    Public Class IRhpBSCategoriasProfissionais
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBECategoriaProfissional)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Categorias", "Categoria")
        End Sub
    End Class

    Public Class IRhpBSDepartamentos
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBEDepartamento)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Departamentos", "Departamento")
        End Sub
    End Class

    Public Class IRhpBSDescontosFunc
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBEDescontoFunc)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "FuncDesc", "Funcionario", "Desconto")
        End Sub
    End Class

    Public Class IRhpBSEstabelecimentos
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBEEstabelecimento)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Estabelecimentos", "Estabelecimento")
        End Sub
    End Class

    Public Class _IRhpBSFuncFormasPagamento
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBEFormaPagamento)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "FuncFormasPagamento", "ID")
        End Sub
    End Class

    Public Class IRhpBSFuncFormasPagamento
        Inherits _IRhpBSFuncFormasPagamento

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub
    End Class

    Public Class IRhpBSFuncionarios
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBEFuncionario)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Funcionarios", "Funcionario")
            Sinonimos("Codigo") = "Funcionario"
        End Sub
    End Class

    Public Class IRhpBSNacionalidades
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBENacionalidade)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Nacionalidades", "Nacionalidade")
        End Sub
    End Class

    Public Class IRhpBSProfissoes
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBEProfissao)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Profissoes", "Profissao")
        End Sub
    End Class

    Public Class _IRhpBSRemuneracoesFunc
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBERemuneracaoFunc)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "FuncRem", "Funcionario", "Remuneracao", "AnoInicial", "PeriodoInicial", "AnoFinal", "PeriodoFinal")
            ColunaID = "IdFuncRemCBL"
        End Sub
    End Class

    Public Class IRhpBSRemuneracoesFunc
        Inherits _IRhpBSRemuneracoesFunc

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub
    End Class

    Public Class IRhpBSReparticoesFinancas
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBEReparticaoFinancas)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "RepFinancas", "ReparticaoFinancas")
            Sinonimos("RepFinanca") = "ReparticaoFinancas"
        End Sub
    End Class

    Public Class IRhpBSSindicatos
        Inherits Nucleo.Gestor(Of RhpBE900.RhpBESindicato)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Sindicatos", "Sindicato")
        End Sub
    End Class

End Namespace

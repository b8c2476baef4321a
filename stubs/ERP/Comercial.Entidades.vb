' Stand-in for the ERP's commercial module (Interop.GcpBE900 business objects and Interop.IGcpBS900
' managers), the tables the entity importer (002) reads and writes, over the stand-in's company
' tables (Nucleo.vb). Documents are in Comercial.Documentos.vb.
Namespace GcpBE900
    ''' <summary>A location in a warehouse (table ArmazemLocalizacoes).</summary>
    Public Class GcpBEArmazemLocalizacao
        Inherits Nucleo.ObjectoBE
        Public Property ID As String
        Public Property Localizacao As String
        Public Property Armazem As String
        Public Property Descricao As String
    End Class

    Public Class GcpBEArmazemLocalizacaoClass
        Inherits GcpBEArmazemLocalizacao
    End Class

    ''' <summary>A warehouse (table Armazens).</summary>
    Public Class GcpBEArmazem
        Inherits Nucleo.ObjectoBE
        Public Property Armazem As String
        Public Property Descricao As String
        Public Property Morada As String
    End Class

    Public Class GcpBEArmazemClass
        Inherits GcpBEArmazem
    End Class

    ''' <summary>An article (table Artigo).</summary>
    Public Class GcpBEArtigo
        Inherits Nucleo.ObjectoBE
        Public Property Artigo As String
        Public Property Descricao As String
        Public Property UnidadeBase As String
        Public Property Familia As String
        Public Property Iva As String
    End Class

    ''' <summary>An article's reference for a customer (table ArtigoCliente).</summary>
    Public Class GcpBeArtigoCliente
        Inherits Nucleo.ObjectoBE
        Public Property Artigo As String
        Public Property Cliente As String
        Public Property ReferenciaCliente As String
        Public Property Descricao As String
    End Class

    Public Class GcpBeArtigoClienteClass
        Inherits GcpBeArtigoCliente
    End Class

    ''' <summary>An article's reference at a supplier (table ArtigoFornecedor).</summary>
    Public Class GcpBEArtigoFornecedor
        Inherits Nucleo.ObjectoBE
        Public Property Artigo As String
        Public Property Fornecedor As String
        Public Property ReferenciaFornecedor As String
        Public Property Descricao As String
    End Class

    ''' <summary>An article's description in a language (table ArtigoIdioma).</summary>
    Public Class GcpBEArtigoIdioma
        Inherits Nucleo.ObjectoBE
        Public Property Artigo As String
        Public Property Idioma As String
        Public Property Descricao As String
    End Class

    ''' <summary>An article's sale price in a currency and unit (table ArtigoMoeda).</summary>
    Public Class GcpBEArtigoMoeda
        Inherits Nucleo.ObjectoBE
        Public Property Artigo As String
        Public Property Moeda As String
        Public Property Unidade As String
        Public Property PVP1 As Double
    End Class

    ''' <summary>A bank (table Bancos).</summary>
    Public Class GcpBEBanco
        Inherits Nucleo.ObjectoBE
        Public Property Banco As String
        Public Property Descricao As String
    End Class

    ''' <summary>A payment term (table CondPag).</summary>
    Public Class GcpBECondPagamento
        Inherits Nucleo.ObjectoBE
        Public Property CondPag As String
        Public Property Descricao As String
        Public Property Dias As Integer
    End Class

    Public Class GcpBECondPagamentoClass
        Inherits GcpBECondPagamento
    End Class

    ''' <summary>A bank account of the company (table ContasBancarias).</summary>
    Public Class GcpBEContaBancaria
        Inherits Nucleo.ObjectoBE
        Public Property Conta As String
        Public Property Banco As String
        Public Property Descricao As String
        Public Property NumConta As String
    End Class

    ''' <summary>A bank account of a third party (table ContasBancariasTerc).</summary>
    Public Class GcpBEContaBancariaTerc
        Inherits Nucleo.ObjectoBE
        Public Property TipoEntidade As String
        Public Property Entidade As String
        Public Property Conta As String
        Public Property Banco As String
        Public Property NumConta As String
    End Class

    ''' <summary>A language (table Idiomas).</summary>
    Public Class GcpBEIdioma
        Inherits Nucleo.ObjectoBE
        Public Property Idioma As String
        Public Property Descricao As String
    End Class

    Public Class GcpBEIdiomaClass
        Inherits GcpBEIdioma
    End Class

    ''' <summary>A VAT rate (table Iva).</summary>
    Public Class GcpBEIva
        Inherits Nucleo.ObjectoBE
        Public Property Iva As String
        Public Property Descricao As String
        Public Property Taxa As Double
    End Class

    ''' <summary>A brand (table Marcas).</summary>
    Public Class GcpBEMarca
        Inherits Nucleo.ObjectoBE
        Public Property Marca As String
        Public Property Descricao As String
    End Class

    Public Class GcpBEMarcaClass
        Inherits GcpBEMarca
    End Class

    ''' <summary>A model of a brand (table Modelos).</summary>
    Public Class GcpBEModelo
        Inherits Nucleo.ObjectoBE
        Public Property Marca As String
        Public Property Modelo As String
        Public Property Descricao As String
    End Class

    Public Class GcpBEModeloClass
        Inherits GcpBEModelo
    End Class

    ''' <summary>A currency (table Moedas).</summary>
    Public Class GcpBEMoeda
        Inherits Nucleo.ObjectoBE
        Public Property Moeda As String
        Public Property Descricao As String
    End Class

    ''' <summary>A country (table Paises).</summary>
    Public Class GcpBEPais
        Inherits Nucleo.ObjectoBE
        Public Property Pais As String
        Public Property Descricao As String
    End Class

    Public Class GcpBEPaisClass
        Inherits GcpBEPais
    End Class

    ''' <summary>A treasury heading (table RubricasTesouraria).</summary>
    Public Class GcpBERubricaTesouraria
        Inherits Nucleo.ObjectoBE
        Public Property Rubrica As String
        Public Property Descricao As String
    End Class

    ''' <summary>A sales section (table Seccoes).</summary>
    Public Class GcpBESeccao
        Inherits Nucleo.ObjectoBE
        Public Property Seccao As String
        Public Property Descricao As String
    End Class

    Public Class GcpBESeccaoClass
        Inherits GcpBESeccao
    End Class

    ''' <summary>A partner (table Socios).</summary>
    Public Class GcpBESocio
        Inherits Nucleo.ObjectoBE
        Public Property Socio As String
        Public Property Nome As String
    End Class

    ''' <summary>A bank document type (table DocumentosBancos, listed by Movim).</summary>
    Public Class GcpBETabDocBancos
        Inherits Nucleo.ObjectoBE
        Public Property Movimento As String
        Public Property Descricao As String
    End Class

    ''' <summary>A current-account document type (table DocumentosCCT).</summary>
    Public Class GcpBETabCCorrentes
        Inherits Nucleo.ObjectoBE
        Public Property Documento As String
        Public Property Descricao As String
    End Class

    Public Class GcpBETabCCorrentesClass
        Inherits GcpBETabCCorrentes
    End Class

    ''' <summary>A purchase document type (table DocumentosCompra).</summary>
    Public Class GcpBETabCompra
        Inherits Nucleo.ObjectoBE
        Public Property Documento As String
        Public Property Descricao As String
    End Class

    ''' <summary>An internal document type (table DocumentosInternos).</summary>
    Public Class GcpBETabInterno
        Inherits Nucleo.ObjectoBE
        Public Property Documento As String
        Public Property Descricao As String
    End Class

    ''' <summary>A stock document type (table DocumentosSTK).</summary>
    Public Class GcpBETabStock
        Inherits Nucleo.ObjectoBE
        Public Property Documento As String
        Public Property Descricao As String
    End Class

    ''' <summary>A sales document type (table DocumentosVenda).</summary>
    Public Class GcpBETabVenda
        Inherits Nucleo.ObjectoBE
        Public Property Documento As String
        Public Property Descricao As String
    End Class

    Public Class GcpBETabVendaClass
        Inherits GcpBETabVenda
    End Class

    ''' <summary>An article type (table TiposArtigo).</summary>
    Public Class GcpBETipoArtigo
        Inherits Nucleo.ObjectoBE
        Public Property TipoArtigo As String
        Public Property Descricao As String
    End Class

    Public Class GcpBETipoArtigoClass
        Inherits GcpBETipoArtigo
    End Class

    ''' <summary>A third-party type (table TipoTerceiros).</summary>
    Public Class GcpBETipoTerceiro
        Inherits Nucleo.ObjectoBE
        Public Property TipoTerceiro As String
        Public Property Descricao As String
    End Class

    Public Class GcpBETipoTerceiroClass
        Inherits GcpBETipoTerceiro
    End Class

    ''' <summary>A salesman (table Vendedores).</summary>
    Public Class GcpBEVendedor
        Inherits Nucleo.ObjectoBE
        Public Property Vendedor As String
        Public Property Nome As String
    End Class

    ''' <summary>An Intrastat commodity (table IntrastatMercadoria).</summary>
    Public Class GcpBEIntMercadoria
        Inherits Nucleo.ObjectoBE
        Public Property Mercadoria As String
        Public Property Descricao As String
    End Class

    Public Class GcpBEIntMercadoriaClass
        Inherits GcpBEIntMercadoria
    End Class

    ''' <summary>A unit (table Unidades).</summary>
    Public Class GcpBEUnidade
        Inherits Nucleo.ObjectoBE
        Public Property Unidade As String
        Public Property Descricao As String
    End Class

    Public Class GcpBEUnidadeClass
        Inherits GcpBEUnidade
    End Class

    ''' <summary>A zone (table Zonas).</summary>
    Public Class GcpBEZona
        Inherits Nucleo.ObjectoBE
        Public Property Zona As String
        Public Property Descricao As String
    End Class

    Public Class GcpBEZonaClass
        Inherits GcpBEZona
    End Class

    ''' <summary>A current-account heading (table RubricasCCT).</summary>
    Public Class GcpBERubricaCCT
        Inherits Nucleo.ObjectoBE
        Public Property Rubrica As String
        Public Property Descricao As String
    End Class

    Public Class GcpBERubricaCCTClass
        Inherits GcpBERubricaCCT
    End Class

    Public Class GcpBEClienteClass
        Inherits GcpBECliente
    End Class

    Public Class GcpBEFornecedorClass
        Inherits GcpBEFornecedor
    End Class

    ''' <summary>A family of articles (table Familias).</summary>
    Public Class GcpBEFamilia
        Inherits Nucleo.ObjectoBE
        Public Property Familia As String
        Public Property Descricao As String
    End Class

    ''' <summary>A subfamily of a family (table SubFamilias).</summary>
    Public Class GcpBESubFamilia
        Inherits Nucleo.ObjectoBE
        Public Property Familia As String
        Public Property SubFamilia As String
        Public Property Descricao As String
    End Class

    ''' <summary>A document series of a module (SeriesVendas, SeriesCompras, ...); Numerador is the last number used.</summary>
    Public Class GcpBESerie
        Inherits Nucleo.ObjectoBE
        Public Property Documento As String
        Public Property Serie As String
        Public Property Descricao As String
        Public Property Numerador As Integer
    End Class

    Public Class GcpBESerieClass
        Inherits GcpBESerie
    End Class

    ''' <summary>An alternative address of a customer (TipoEntidade C) or a supplier (F).</summary>
    Public Class GcpBEMoradaAlternativa
        Inherits Nucleo.ObjectoBE
        Public Property TipoEntidade As String
        Public Property Entidade As String
        Public Property MoradaAlternativa As String
        Public Property Morada As String
        Public Property Localidade As String
    End Class

    Public Class GcpBEMoradaAlternativaClass
        Inherits GcpBEMoradaAlternativa
    End Class

    ''' <summary>Another third party (table OutrosTerceiros).</summary>
    Public Class GcpBEOutroTerceiro
        Inherits Nucleo.ObjectoBE
        Public Property Terceiro As String
        Public Property Nome As String
        Public Property TipoTerceiro As String
    End Class

    ''' <summary>A treasury document type (table DocumentosTesouraria).</summary>
    Public Class GcpBeTabDocTesouraria
        Inherits Nucleo.ObjectoBE
        Public Property Documento As String
        Public Property Descricao As String
    End Class

    Public Class GcpBeTabDocTesourariaClass
        Inherits GcpBeTabDocTesouraria
    End Class

End Namespace

Namespace IGcpBS900

    ''' <summary>The commercial module as reached through a cast to _IGcpBS.</summary>
    Public Interface _IGcpBS
        ReadOnly Property RubricasCCT As IGcpBSRubricasCCT
    End Interface

    Partial Public Class IGcpBS
        Implements _IGcpBS

        Public ReadOnly Property ArmazemLocalizacao As New IGcpBSArmazemLocalizacao(Erp)
        Public ReadOnly Property Armazens As New IGcpBSArmazens(Erp)
        Public ReadOnly Property Artigos As New IGcpBSArtigos(Erp)
        Public ReadOnly Property ArtigosClientes As New IGcpBSArtigosClientes(Erp)
        Public ReadOnly Property ArtigosFornecedores As New IGcpBSArtigosFornecedores(Erp)
        Public ReadOnly Property ArtigosIdiomas As New IGcpBSArtigosIdiomas(Erp)
        Public ReadOnly Property ArtigosPrecos As New IGcpBSArtigosPrecos(Erp)
        Public ReadOnly Property Bancos As New IGcpBSBancos(Erp)
        Public ReadOnly Property CondsPagamento As New IGcpBSCondsPagamento(Erp)
        Public ReadOnly Property ContasBancarias As New IGcpBSContasBancarias(Erp)
        Public ReadOnly Property ContasBancariasTerceiros As New IGcpBSContasBancariasTerc(Erp)
        Public ReadOnly Property Idiomas As New IGcpBSIdiomas(Erp)
        Public ReadOnly Property Iva As New IGcpBSIva(Erp)
        Public ReadOnly Property Marcas As New IGcpBSMarcas(Erp)
        Public ReadOnly Property Modelos As New IGcpBSModelos(Erp)
        Public ReadOnly Property Moedas As New IGcpBSMoedas(Erp)
        Public ReadOnly Property Paises As New IGcpBSPaises(Erp)
        Public ReadOnly Property RubricasTesouraria As New IGcpBSRubricasTesouraria(Erp)
        Public ReadOnly Property Seccoes As New IGcpBSSeccoes(Erp)
        Public ReadOnly Property Socios As New IGcpBSSocios(Erp)
        Public ReadOnly Property TabBancos As New IGcpBSTabBancos(Erp)
        Public ReadOnly Property TabCCorrentes As New IGcpBSTabCCorrentes(Erp)
        Public ReadOnly Property TabCompras As New IGcpBSTabCompras(Erp)
        Public ReadOnly Property TabInternos As New IGcpBSTabInternos(Erp)
        Public ReadOnly Property TabStocks As New IGcpBSTabStocks(Erp)
        Public ReadOnly Property TabVendas As New IGcpBSTabVendas(Erp)
        Public ReadOnly Property TiposArtigo As New IGcpBSTiposArtigo(Erp)
        Public ReadOnly Property TiposTerceiro As New IGcpBSTiposTerceiro(Erp)
        Public ReadOnly Property Vendedores As New IGcpBSVendedores(Erp)
        Public ReadOnly Property IntrastatMercadoria As New IGcpBSIntrastatMercadoria(Erp)
        Public ReadOnly Property Unidades As New IGcpBSUnidades(Erp)
        Public ReadOnly Property Zonas As New IGcpBSZonas(Erp)
        Public ReadOnly Property RubricasCCT As New IGcpBSRubricasCCT(Erp) Implements _IGcpBS.RubricasCCT
        Public ReadOnly Property Familias As New IGcpBSFamilias(Erp)
        Public ReadOnly Property Series As New IGcpBSSeries(Erp)
        Public ReadOnly Property MoradasAlternativas As New IGcpBSMoradasAlternativas(Erp)
        Public ReadOnly Property OutrosTerceiros As New IGcpBSOutrosTerceiros(Erp)
        Public ReadOnly Property TabTesouraria As New IGcpBSTabTesouraria(Erp)
    End Class

    Public Class IGcpBSArmazemLocalizacao
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEArmazemLocalizacao)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "ArmazemLocalizacoes", "Localizacao")
            ColunaID = "ID"
        End Sub
    End Class

    Public Class IGcpBSArmazens
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEArmazem)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Armazens", "Armazem")
        End Sub
    End Class

    Public Class IGcpBSArtigos
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEArtigo)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Artigo", "Artigo")
        End Sub
    End Class

    Public Class IGcpBSArtigosClientes
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBeArtigoCliente)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "ArtigoCliente", "Artigo", "Cliente")
        End Sub
    End Class

    Public Class IGcpBSArtigosFornecedores
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEArtigoFornecedor)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "ArtigoFornecedor", "Artigo", "Fornecedor")
        End Sub
    End Class

    Public Class IGcpBSArtigosIdiomas
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEArtigoIdioma)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "ArtigoIdioma", "Artigo", "Idioma")
        End Sub
    End Class

    Public Class IGcpBSArtigosPrecos
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEArtigoMoeda)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "ArtigoMoeda", "Artigo", "Moeda", "Unidade")
        End Sub
    End Class

    Public Class IGcpBSBancos
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEBanco)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Bancos", "Banco")
        End Sub
    End Class

    Public Class IGcpBSCondsPagamento
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBECondPagamento)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "CondPag", "CondPag")
        End Sub
    End Class

    Public Class IGcpBSContasBancarias
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEContaBancaria)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "ContasBancarias", "Conta")
        End Sub
    End Class

    Public Class IGcpBSContasBancariasTerc
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEContaBancariaTerc)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "ContasBancariasTerc", "TipoEntidade", "Entidade", "Conta")
        End Sub
    End Class

    Public Class IGcpBSIdiomas
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEIdioma)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Idiomas", "Idioma")
        End Sub
    End Class

    Public Class IGcpBSIva
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEIva)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Iva", "Iva")
        End Sub
    End Class

    Public Class IGcpBSMarcas
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEMarca)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Marcas", "Marca")
        End Sub
    End Class

    Public Class IGcpBSModelos
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEModelo)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Modelos", "Marca", "Modelo")
        End Sub
    End Class

    Public Class IGcpBSMoedas
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEMoeda)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Moedas", "Moeda")
        End Sub
    End Class

    Public Class IGcpBSPaises
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEPais)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Paises", "Pais")
        End Sub
    End Class

    Public Class IGcpBSRubricasTesouraria
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBERubricaTesouraria)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "RubricasTesouraria", "Rubrica")
        End Sub
    End Class

    Public Class IGcpBSSeccoes
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBESeccao)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Seccoes", "Seccao")
        End Sub
    End Class

    Public Class IGcpBSSocios
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBESocio)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Socios", "Socio")
        End Sub
    End Class

    Public Class IGcpBSTabBancos
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBETabDocBancos)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "DocumentosBancos", "Movimento")
            Sinonimos("Movim") = "Movimento"
        End Sub
    End Class

    Public Class IGcpBSTabCCorrentes
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBETabCCorrentes)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "DocumentosCCT", "Documento")
        End Sub
    End Class

    Public Class IGcpBSTabCompras
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBETabCompra)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "DocumentosCompra", "Documento")
        End Sub
    End Class

    Public Class IGcpBSTabInternos
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBETabInterno)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "DocumentosInternos", "Documento")
        End Sub
    End Class

    Public Class IGcpBSTabStocks
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBETabStock)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "DocumentosSTK", "Documento")
        End Sub
    End Class

    Public Class IGcpBSTabVendas
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBETabVenda)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "DocumentosVenda", "Documento")
        End Sub
    End Class

    Public Class IGcpBSTiposArtigo
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBETipoArtigo)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "TiposArtigo", "TipoArtigo")
        End Sub
    End Class

    Public Class IGcpBSTiposTerceiro
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBETipoTerceiro)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "TipoTerceiros", "TipoTerceiro")
        End Sub
    End Class

    Public Class IGcpBSVendedores
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEVendedor)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Vendedores", "Vendedor")
        End Sub
    End Class

    Public Class _IGcpBSIntrastatMercadoria
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEIntMercadoria)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "IntrastatMercadoria", "Mercadoria")
        End Sub
    End Class

    Public Class IGcpBSIntrastatMercadoria
        Inherits _IGcpBSIntrastatMercadoria

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub
    End Class

    Public Class _IGcpBSUnidades
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEUnidade)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Unidades", "Unidade")
        End Sub
    End Class

    Public Class IGcpBSUnidades
        Inherits _IGcpBSUnidades

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub
    End Class

    Public Class _IGcpBSZonas
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEZona)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Zonas", "Zona")
        End Sub
    End Class

    Public Class IGcpBSZonas
        Inherits _IGcpBSZonas

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub
    End Class

    Public Class _IGcpBSRubricasCCT
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBERubricaCCT)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "RubricasCCT", "Rubrica")
        End Sub
    End Class

    Public Class IGcpBSRubricasCCT
        Inherits _IGcpBSRubricasCCT

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub
    End Class

    ''' <summary>Families, and their subfamilies in table SubFamilias.</summary>
    Public Class IGcpBSFamilias
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEFamilia)

        Private ReadOnly SubFamilias As Nucleo.Gestor(Of GcpBE900.GcpBESubFamilia)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Familias", "Familia")
            SubFamilias = New Nucleo.Gestor(Of GcpBE900.GcpBESubFamilia)(Erp, "SubFamilias", "Familia", "SubFamilia")
        End Sub

        Public Function DaDefCamposUtilFamilias() As StdBE900.StdBEDefCamposUtil
            Return DaDefCamposUtil()
        End Function

        Public Function DaDefCamposUtilSubFamilias() As StdBE900.StdBEDefCamposUtil
            Return SubFamilias.DaDefCamposUtil()
        End Function

        Public Function EditaSubFamilia(SubFamilia As Object, Familia As Object) As GcpBE900.GcpBESubFamilia
            Return SubFamilias.Edita(Familia, SubFamilia)
        End Function

        Public Function ExisteSubFamilia(Familia As Object, SubFamilia As Object) As Boolean
            Return SubFamilias.Existe(Familia, SubFamilia)
        End Function

        Public Sub RemoveSubFamilia(Familia As Object, SubFamilia As Object)
            SubFamilias.Remove(Familia, SubFamilia)
        End Sub

        ''' <summary>Writes a subfamily under Familia, which must exist.</summary>
        Public Sub ActualizaSubFamilias(Familia As Object, SubFamilia As GcpBE900.GcpBESubFamilia, Optional ByRef Avisos As String = "")
            If Not Existe(Familia) Then Throw New InvalidOperationException(NaoExiste({Familia}))
            SubFamilia.Familia = CStr(Familia)
            SubFamilias.Actualiza(SubFamilia, Avisos)
        End Sub
    End Class

    ''' <summary>The document series of every module; the module letter picks the table: V sales,
    ''' C purchases, N internal, S stock, B treasury, M current accounts.</summary>
    Public Class IGcpBSSeries

        Private ReadOnly pModulos As New Dictionary(Of String, SeriesDoModulo)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(Erp As ErpBS900.ErpBS)
            pModulos("V") = New SeriesDoModulo(Erp, "SeriesVendas")
            pModulos("C") = New SeriesDoModulo(Erp, "SeriesCompras")
            pModulos("N") = New SeriesDoModulo(Erp, "SeriesInternos")
            pModulos("S") = New SeriesDoModulo(Erp, "SeriesStocks")
            pModulos("B") = New SeriesDoModulo(Erp, "SeriesTesouraria")
            pModulos("M") = New SeriesDoModulo(Erp, "SeriesCCT")
        End Sub

        Private Function DoModulo(Modulo As String) As SeriesDoModulo
            If Not pModulos.ContainsKey(Modulo) Then Throw New ArgumentException("O módulo " & Modulo & " não tem séries.")
            Return pModulos(Modulo)
        End Function

        Public Function Edita(Modulo As String, Documento As Object, Serie As Object) As GcpBE900.GcpBESerie
            Return DoModulo(Modulo).Edita(Documento, Serie)
        End Function

        Public Function Existe(Modulo As String, Documento As Object, Serie As Object) As Boolean
            Return DoModulo(Modulo).Existe(Documento, Serie)
        End Function

        Public Sub Remove(Modulo As String, Documento As Object, Serie As Object)
            DoModulo(Modulo).Remove(Documento, Serie)
        End Sub

        Public Sub Actualiza(Modulo As String, Serie As GcpBE900.GcpBESerie, Optional ByRef Avisos As String = "")
            DoModulo(Modulo).Actualiza(Serie, Avisos)
        End Sub

        ''' <summary>The keys are the same in every module's table.</summary>
        Public Function ValidaActualizacao(Serie As GcpBE900.GcpBESerie, ByRef Erros As String, Optional ByRef Avisos As String = "") As Boolean
            Return DoModulo("V").ValidaActualizacao(Serie, Erros, Avisos)
        End Function

        Public Function ValidaRemocao(Modulo As String, Documento As Object, Serie As Object, ByRef Erros As String) As Boolean
            Return DoModulo(Modulo).ValidaRemocao(Documento, Serie, Erros)
        End Function

        Public Function DaDefCamposUtil(Modulo As String) As StdBE900.StdBEDefCamposUtil
            Return DoModulo(Modulo).DaDefCamposUtil()
        End Function

        ''' <summary>One module's series table; its document type is also read as Tipodoc.</summary>
        Private Class SeriesDoModulo
            Inherits Nucleo.Gestor(Of GcpBE900.GcpBESerie)

            Public Sub New(Erp As ErpBS900.ErpBS, Tabela As String)
                MyBase.New(Erp, Tabela, "Documento", "Serie")
                Sinonimos("Tipodoc") = "Documento"
            End Sub
        End Class
    End Class

    ''' <summary>Alternative addresses; the entity type picks the table: C customers, F suppliers.</summary>
    Public Class IGcpBSMoradasAlternativas

        Private ReadOnly pTipos As New Dictionary(Of String, MoradasDoTipo)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(Erp As ErpBS900.ErpBS)
            pTipos("C") = New MoradasDoTipo(Erp, "MoradasAlternativasClientes", "Cliente")
            pTipos("F") = New MoradasDoTipo(Erp, "MoradasAlternativasFornecedores", "Fornecedor")
        End Sub

        Private Function DoTipo(TipoEntidade As String) As MoradasDoTipo
            If TipoEntidade Is Nothing OrElse Not pTipos.ContainsKey(TipoEntidade) Then
                Throw New ArgumentException("O tipo de entidade " & TipoEntidade & " não tem moradas alternativas.")
            End If
            Return pTipos(TipoEntidade)
        End Function

        Public Function Edita(TipoEntidade As String, Entidade As Object, MoradaAlternativa As Object) As GcpBE900.GcpBEMoradaAlternativa
            Edita = DoTipo(TipoEntidade).Edita(Entidade, MoradaAlternativa)
            Edita.TipoEntidade = TipoEntidade
        End Function

        Public Function Existe(TipoEntidade As String, Entidade As Object, MoradaAlternativa As Object) As Boolean
            Return DoTipo(TipoEntidade).Existe(Entidade, MoradaAlternativa)
        End Function

        Public Sub Remove(TipoEntidade As String, Entidade As Object, MoradaAlternativa As Object)
            DoTipo(TipoEntidade).Remove(Entidade, MoradaAlternativa)
        End Sub

        Public Sub Actualiza(Morada As GcpBE900.GcpBEMoradaAlternativa, Optional ByRef Avisos As String = "")
            DoTipo(Morada.TipoEntidade).Actualiza(Morada, Avisos)
        End Sub

        Public Function ValidaActualizacao(Morada As GcpBE900.GcpBEMoradaAlternativa, ByRef Erros As String, Optional ByRef Avisos As String = "") As Boolean
            If Morada.TipoEntidade Is Nothing OrElse Not pTipos.ContainsKey(Morada.TipoEntidade) Then
                Erros &= "O tipo de entidade (C ou F) da morada alternativa é obrigatório." & vbCrLf
                Return False
            End If
            Return DoTipo(Morada.TipoEntidade).ValidaActualizacao(Morada, Erros, Avisos)
        End Function

        Public Function DaDefCamposUtil(TipoEntidade As String) As StdBE900.StdBEDefCamposUtil
            Return DoTipo(TipoEntidade).DaDefCamposUtil()
        End Function

        ''' <summary>One entity type's table; the entity is also read under the type's own column.</summary>
        Private Class MoradasDoTipo
            Inherits Nucleo.Gestor(Of GcpBE900.GcpBEMoradaAlternativa)

            Public Sub New(Erp As ErpBS900.ErpBS, Tabela As String, ColunaEntidade As String)
                MyBase.New(Erp, Tabela, "Entidade", "MoradaAlternativa")
                Sinonimos(ColunaEntidade) = "Entidade"
            End Sub
        End Class
    End Class

    Public Class IGcpBSOutrosTerceiros
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBEOutroTerceiro)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "OutrosTerceiros", "Terceiro")
        End Sub

        ''' <summary>Whether the third party exists and, when TipoTerceiro is not empty, is of that type.</summary>
        Public Overloads Function Existe(Terceiro As Object, TipoTerceiro As String) As Boolean
            Return Existe(Terceiro) AndAlso (String.IsNullOrEmpty(TipoTerceiro) OrElse Nucleo.Empresa.Igual(Edita(Terceiro).TipoTerceiro, TipoTerceiro))
        End Function
    End Class

    Public Class IGcpBSTabTesouraria
        Inherits Nucleo.Gestor(Of GcpBE900.GcpBeTabDocTesouraria)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "DocumentosTesouraria", "Documento")
        End Sub

        ''' <summary>The callers pass True for the whole record; every field is read here anyway.</summary>
        Public Overloads Function Edita(Documento As Object, Completo As Boolean) As GcpBE900.GcpBeTabDocTesouraria
            Return Edita(New Object() {Documento})
        End Function
    End Class

End Namespace

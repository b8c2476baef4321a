''' <summary>
''' Supplies the fixed values that other code uses in place of literals: single-letter type codes,
''' module letters, table names, field and property names, display captions and two SQL queries.
''' Every member except ConstArray is a Const. Visual Basic therefore copies each value into the
''' code that reads it when that code is compiled, so an edit here only takes effect in projects
''' rebuilt against it. ConstArray is the one piece of shared mutable state, a single list that
''' lives as long as the application. Many names share a value, for example two module letters that
''' are both B. A value alone therefore often cannot tell which name was meant.
''' </summary>
Public Module Constantes

    ''' <summary>
    ''' This is the only member that is not a Const. It holds a single list, created when the module
    ''' is initialised and shared by every caller, so an item added anywhere stays visible
    ''' everywhere until it is removed. It starts empty, and nothing in this module adds to it.
    ''' List(Of String) does no locking of its own, so callers that write from several threads must
    ''' synchronise themselves.
    ''' </summary>
    Public ConstArray As New List(Of String)

    Public Const ConstPRI As String = "PRI"
    ''' <summary>
    ''' ConstCDU_ is the common start of CDUValor and CDUChave: ConstCDU_ &amp; "Chave" gives
    ''' "CDU_Chave". A StartsWith(ConstCDU_) test therefore matches both. Each of the two constants
    ''' spells the prefix out in full, so changing ConstCDU_ alone leaves them untouched.
    ''' </summary>
    Public Const ConstCDU_ As String = "CDU_"
    Public Const CDUValor As String = "CDU_Valor"
    Public Const CDUChave As String = "CDU_Chave"

    ''' <summary>
    ''' The branch code is the String "000", not a number. Converting it to an Integer would give 0
    ''' and lose the three-character form, so comparisons must stay as text. ConstPlanoContas "001"
    ''' and ConstTerceiroDistrito "00" follow the same rule.
    ''' </summary>
    Public Const ConstCodigoFilialPorDefeito As String = "000"

    'Constantes Tipos de Entidade
    Public Const ConstTipoEntidadeCliente As String = "C"
    ''' <summary>
    ''' ConstTipoEntidadeCliente, this constant and the next hold the same letters as
    ''' TIPOENTIDADE_Cliente, TIPOENTIDADE_Fornecedor and TIPOENTIDADE_FornecedorImobilizado in the
    ''' region below. The two sets of names give identical comparison results.
    ''' </summary>
    Public Const ConstTipoEntidadeFornecedor As String = "F"
    Public Const ConstTipoEntidadeFornecedorImobilizado As String = "I"

    'Outras colectividades
    Public Const ConstTipoContaCorrenteCliente As String = "CCC"
    ''' <summary>
    ''' CCC and CCF differ only in their third character. A test that reads just the first two
    ''' characters cannot tell the two account types apart.
    ''' </summary>
    Public Const ConstTipoContaCorrenteForncedor As String = "CCF"
    ''' <summary>
    ''' The line-type code "60" and the certificate code "2" are Strings. A number read from data
    ''' must be turned back into text before it is compared with them, and a padded value such as
    ''' "060" would not match.
    ''' </summary>
    Public Const ConstTipoLinhaComentario As String = "60"
    Public Const ConstCertificado As String = "2"
    ''' <summary>
    ''' Devedora and Credora use the same letters, D and C, as ConstDebito and ConstCredito below. C
    ''' is also the client entity letter. A bare "C" read from data is only meaningful next to the
    ''' field it came from.
    ''' </summary>
    Public Const ConstNaturezaDevedora As String = "D"
    Public Const ConstNaturezaCredora As String = "C"

    Public Const ConstDebito As String = "D"
    Public Const ConstCredito As String = "C"

    ''' <summary>
    ''' P and R do not clash with the D/C pair. R is, however, also the letter of
    ''' TIPOENTIDADE_OutroTerceiroCredor.
    ''' </summary>
    Public Const ConstPagar As String = "P"
    Public Const ConstReceber As String = "R"

    ''' <summary>
    ''' ConstMovimentaStock, ConstMovimentoStockSaida and ConstModuloStocks all hold "S", so any of
    ''' these names yields the same comparison.
    ''' </summary>
    Public Const ConstMovimentaStock As String = "S"

    'Movimentar Stock
    Public Const ConstMovimentoStockEntrada As String = "E"
    Public Const ConstMovimentoStockSaida As String = "S"

    'LOTES
    Public Const ConstLoteGenerico As String = "<L01>"

    'IVA
    Public Const ConstPercentagemIVADedutivel As Integer = 100
    ''' <summary>
    ''' Both percentages use a 0–100 scale, not a 0–1 fraction. For a base of 250, 250 * 100 / 100
    ''' stays 250. Because these are Integers, the / operator returns a Double, while \ performs
    ''' integer division and truncates.
    ''' </summary>
    Public Const ConstPercentagemIncidenciaIVA As Integer = 100

    'Tipos Artigo
    Public Const ConstTipoArtigoMercadoria As String = "3"
    ''' <summary>
    ''' Article-type codes are one-character Strings, so ordering or range tests on them follow text
    ''' rules rather than numeric ones.
    ''' </summary>
    Public Const ConstTipoArtigoArtigoServico As String = "0"

    ' Módulos
    Public Const ConstModuloInterno As String = "N"
    ''' <summary>
    ''' Module letters are single characters that reuse letters found elsewhere in this module. C
    ''' here means purchases, but C is also the client and credit letter.
    ''' </summary>
    Public Const ConstModuloCompras As String = "C"
    Public Const ConstModuloVendas As String = "V"
    Public Const ConstModuloContasCorrentes As String = "M"
    Public Const ConstModuloBancos As String = "B"
    Public Const ConstModuloStocks As String = "S"
    ''' <summary>
    ''' ConstModuloBancos and ConstModuloTesouraria are both "B", so a module letter of B equals
    ''' both. If a Select Case lists them as separate Case clauses, only the first matching clause
    ''' runs.
    ''' </summary>
    Public Const ConstModuloTesouraria As String = "B"
    Public Const ConstModuloContabilidade As String = "L"

    ''' <summary>
    ''' M marks a type of account in the chart of accounts. ConstModuloContasCorrentes also holds M
    ''' but belongs to a different set of codes.
    ''' </summary>
    Public Const ConstPlanocontaTipoContasMovimento As String = "M"
    Public Const ConstPlanoContas As String = "001"

    ''' <summary>
    ''' The parameters table name starts with TDU_, not the CDU_ field prefix above, so a
    ''' StartsWith(ConstCDU_) test is false for it.
    ''' </summary>
    Public Const ConstNomeTabelaParametros As String = "TDU_Addons_Evmevel_Parametros"

    'Spinner Ficha OrdemFabrico
    Public Const ConstEspacoFiscal As Integer = 0
    ''' <summary>
    ''' These Integer defaults keep their literal values. Nothing in this module maps them to
    ''' descriptions, so change them only together with the code that reads them.
    ''' </summary>
    Public Const ConstRegimeIVA As Integer = 0
    Public Const ConstCodigoLocalOperacao As Integer = 0
    Public Const ConstCodigoSeccao As Integer = 2

    ''' <summary>
    ''' "PT" and "EU" are upper case. Under ordinal comparison a lower-case "pt" equals neither, so
    ''' normalise the case of incoming values first.
    ''' </summary>
    Public Const ConstPaisPT As String = "PT"
    Public Const ConstComunidadeEuropeia As String = "EU"

    'ValorSingle Catalogo Tipo Cliente
    Public Const ConstClienteTipoMercadoNacional As String = "0"
    ''' <summary>
    ''' Market types run "0", "1" and "2". Being single characters, they sort the same as text and
    ''' as numbers. That stops holding for a two-digit code, because text order puts "10" before
    ''' "2".
    ''' </summary>
    Public Const ConstClienteTipoMercadoIntracomunitario As String = "1"
    Public Const ConstClienteTipoMercadoExterno As String = "2"

    'ValorSingle catalogo Tipo Terceiro
    Public Const ConstClientePTTipoTerceiro As String = "01"
    'ValorSingle catalogo Tipo Terceiro
    Public Const ConstClientePTRegimeIvaReembolsos As String = "0"

    ' Consultas Base de Dados
    Public Const ConstQueryPrefixoContasLiqidacao As String = "SELECT  [Prefixo] ,[Ano]  FROM [PrefixosLiquidacao]"
    ''' <summary>
    ''' Both queries use square-bracket identifiers, the SQL Server form. Neither has a WHERE
    ''' clause, so each returns every row of its table, and any filtering by year or community must
    ''' happen after the read. The first returns Prefixo then Ano; this one returns ISOA2, ISOA3
    ''' then Comunidade. Readers that use column position depend on that order.
    ''' </summary>
    Public Const ConstQueryCodigosISOPaises As String = "SELECT [ISOA2], [ISOA3], [Comunidade]  FROM [Paises]"

    ' Interface do Utilizador
    Public Const ConstCriarArtigo As Boolean = False
    ''' <summary>
    ''' These are Boolean constants, so an If on them is fixed when the reading code is compiled.
    ''' Flipping ConstCriarArtigo, ConstCriarEntidades or ConstCriarSeries takes effect only after
    ''' every project that reads them is rebuilt.
    ''' </summary>
    Public Const ConstCriarEntidades As Boolean = False
    Public Const ConstCriarSeries As Boolean = True

    'Todos os distritos são efetuados na sede da empresa. Criei o distrito '00' representando a sede.
    Public Const ConstTerceiroDistrito As String = "00"

    ''' <summary>
    ''' Scale model names are compared as text. Under ordinal comparison, a stored "barbal" or
    ''' "balteste" matches neither constant.
    ''' </summary>
    Public Const ConstBalancaModeloBarbal As String = "Barbal"
    Public Const ConstBalancaModeloTeste As String = "BalTeste"

    ''' <summary>
    ''' ConstPrefixoParametroConfigBalancaPosto begins with the whole of this prefix. So
    ''' StartsWith("ConfigBalanca") is also true for every "ConfigBalancaPosto…" key. When both
    ''' kinds of key share one list, test the longer prefix first.
    ''' </summary>
    Public Const ConstPrefixoParametroConfiguracaoBalanca As String = "ConfigBalanca"
    Public Const ConstPrefixoParametroConfigBalancaPosto As String = "ConfigBalancaPosto"

    ''' <summary>
    ''' Joining a prefix and a suffix with &amp; gives a key such as "ConfigBalanca" &amp;
    ''' "BaudRate" = "ConfigBalancaBaudRate". Any separator or station part placed between them is
    ''' left to the code that builds the key.
    ''' </summary>
    Public Const ConstSufixoParametroModelo As String = "Modelo"
    Public Const ConstSufixoParametroPort As String = "Port"
    ''' <summary>
    ''' BaudRate, DataBits, Parity, StopBits and ReadTimeout are also names of
    ''' System.IO.Ports.SerialPort properties. The port suffix here is "Port", whereas SerialPort's
    ''' own property is called PortName.
    ''' </summary>
    Public Const ConstSufixoParametroBaudRate As String = "BaudRate"
    Public Const ConstSufixoParametroDataBits As String = "DataBits"
    Public Const ConstSufixoParametroParity As String = "Parity"
    Public Const ConstSufixoParametroStopBits As String = "StopBits"
    Public Const ConstSufixoParametroReadTimeout As String = "ReadTimeout"
    ''' <summary>
    ''' Multiplicador and Debug have no counterpart among SerialPort's properties.
    ''' </summary>
    Public Const ConstSufixoParametroMultiplicador As String = "Multiplicador"
    Public Const ConstSufixoParametroDebug As String = "Debug"


#Region "Tipos de Entidade"

    ''' <summary>
    ''' Each entity type is a one-character String. Letters are case-sensitive under ordinal
    ''' comparison, so "c" does not equal the client code.
    ''' </summary>
    Public Const TIPOENTIDADE_Cliente As String = "C"
    Public Const TIPOENTIDADE_Fornecedor As String = "F"
    Public Const TIPOENTIDADE_OutroTerceiro As String = "O"
    ''' <summary>
    ''' The other-debtor letter D and the other-creditor letter R reuse the letters of
    ''' ConstDebito/ConstNaturezaDevedora and ConstReceber. The constant that is used, not the
    ''' letter, shows which meaning is intended.
    ''' </summary>
    Public Const TIPOENTIDADE_OutroTerceiroDevedor As String = "D"
    Public Const TIPOENTIDADE_OutroTerceiroCredor As String = "R"
    Public Const TIPOENTIDADE_FornecedorImobilizado As String = "I"
    Public Const TIPOENTIDADE_Consultor As String = "T"
    Public Const TIPOENTIDADE_SubscritorCapital As String = "A"
    Public Const TIPOENTIDADE_Obrigacionista As String = "G"
    Public Const TIPOENTIDADE_CredorSubscricoesNaoLiberadas As String = "L"
    Public Const TIPOENTIDADE_Socio As String = "S"
    Public Const TIPOENTIDADE_ENTIDADEPUBLICA As String = "E"
    Public Const TIPOENTIDADE_ContaBancaria As String = "B"
    ''' <summary>
    ''' TIPOENTIDADE_ContaBancaria and TIPOENTIDADE_Banco are both "B". A stored B equals both, so
    ''' code that must treat bank accounts and banks differently cannot rely on this letter alone.
    ''' </summary>
    Public Const TIPOENTIDADE_Banco As String = "B"
    Public Const TIPOENTIDADE_Vendedor As String = "V"
    Public Const TIPOENTIDADE_Contacto As String = "J"
    Public Const TIPOENTIDADE_EntidadeExterna As String = "X"
    Public Const TIPOENTIDADE_Funcionario As String = "U"
    Public Const TIPOENTIDADE_Sindicato As String = "N"
    Public Const TIPOENTIDADE_Independente As String = "P"
    Public Const TIPOENTIDADE_EntidadeFormadora As String = "Q"
    Public Const TIPOENTIDADE_SegurancaSocial As String = "H"
    ''' <summary>
    ''' Apart from the shared B, every letter in this region is different from the others.
    ''' </summary>
    Public Const TIPOENTIDADE_CompanhiaSeguros As String = "M"

#End Region

    ' Documento/Documento
    Public Const ConstNumDiario As String = "NumDiario"
    ''' <summary>
    ''' From here on, most values are field, table or caption names held as plain Strings. A
    ''' misspelling still compiles and only shows up when the name is looked up at run time.
    ''' </summary>
    Public Const ConstDoc As String = "Doc"

    'Campos
    Public Const ConstTipoConta As String = "TipoConta"
    Public Const ConstTipoPrec As String = "TipoPrec"
    Public Const ConstTipoLinha As String = "TipoLinha"
    Public Const ConstTipoLancamento As String = "TipoLancamento"
    Public Const ConstDescricao As String = "Descricao"
    ''' <summary>
    ''' "Ano" is also the second column returned by ConstQueryPrefixoContasLiqidacao, so code that
    ''' reads that result by name can use this constant.
    ''' </summary>
    Public Const ConstAno As String = "Ano"

    'Executar Ligação Genérica
    Public Const ConstTipoDocumento As String = "TipoDocumento"

    'Extra
    ' Nome das Tabelas
    Public Const ConstNomeTabelaTiposLancamento As String = "TiposLancamento"
    ''' <summary>
    ''' The table value is singular, "Artigo", while ConstArtigos and the caption ConstNomeArtigos
    ''' are "Artigos". Passing either one where the other is expected names a different object.
    ''' </summary>
    Public Const ConstNomeTabelaArtigos As String = "Artigo"
    Public Const ConstNomeTabelaArtigoIdioma As String = "ArtigoIdioma"
    Public Const ConstNomeTabelaArtigoMoeda As String = "ArtigoMoeda"
    Public Const ConstNomeTabelaClientes As String = "Clientes"
    Public Const ConstNomeTabelaFornecedores As String = "Fornecedores"
    Public Const ConstNomeTabelaFuncionarios As String = "Funcionarios"
    Public Const ConstNomeTabelaArtigoCodBarras As String = "ArtigoCodBarras"

    'Funcionários
    Public Const ConstNomeTabelaFuncFormasPagamento As String = "FuncFormasPagamento"
    ''' <summary>
    ''' The employee table names FuncRem and FuncDesc are short forms. Their captions are long
    ''' texts, so a table name cannot be rebuilt from its caption.
    ''' </summary>
    Public Const ConstNomeTabelaFuncFormasOutrosMovimentosRemuneracoes As String = "FuncRem"
    Public Const ConstNomeTabelaFuncFormasOutrosMovimentosDescontos As String = "FuncDesc"

    ' Contactos e Oportunidades
    Public Const ConstNomeTabelaTipoContactos As String = "TipoContactos"
    Public Const ConstNomeTabelaContactos As String = "Contactos"
    Public Const ConstNomeTabelaLinhasContactoEntidades As String = "LinhasContactoEntidades"

    ''' <summary>
    ''' Where a ConstNomeTabela value equals a ConstNome caption, as with "Marcas", "Modelos" and
    ''' "Companhias", passing the wrong constant still works. It stops working only once one of the
    ''' two values is changed.
    ''' </summary>
    Public Const ConstNomeTabelaMarcas As String = "Marcas"
    Public Const ConstNomeTabelaModelos As String = "Modelos"
    Public Const ConstNomeTabelaFamilias As String = "Familias"
    Public Const ConstNomeTabelaSubFamilias As String = "SubFamilias"
    Public Const ConstNomeTabelaCompanhias As String = "Companhias"
    Public Const ConstNomeTabelaApolices As String = "Apolices"
    Public Const ConstNomeTabelaViaturas As String = "Viaturas"
    Public Const ConstNomeTabelaArmazens As String = "Armazens"
    Public Const ConstNomeTabelaVendedores As String = "Vendedores"
    Public Const ConstVendedor As String = "Vendedor"
    Public Const ConstNomeTabelaSeccoes As String = "Seccoes"
    Public Const ConstNomeTabelaSocios As String = "Socios"
    ''' <summary>
    ''' ConstNomeTabelaPaises has no accent, while the caption ConstNomePaises is "Países". Under
    ''' ordinal comparison they are different strings.
    ''' </summary>
    Public Const ConstNomeTabelaPaises As String = "Paises"
    Public Const ConstNomeTabelaNacionalidades As String = "Nacionalidades"

    'Organização Empresarial

    Public Const ConstNomeArtigos As String = "Artigos"
    Public Const ConstNomeArtigosMoedas As String = "Artigos Preços"
    Public Const ConstNomeArtigosIdiomas As String = "Artigos Idiomas"
    Public Const ConstNomeArtigosCodigosDeBarras As String = "Artigos Códigos de Barras"
    Public Const ConstNomeArtigosFornecedores As String = "Artigos Fornecedores"
    Public Const ConstNomeArtigosUnidades As String = "Artigos Unidades"
    Public Const ConstNomeArtigosComponentes As String = "Artigos Componentes"
    Public Const ConstNomeViaturas As String = "Viaturas"
    Public Const ConstNomeTabelas As String = "Tabelas"
    Public Const ConstNomeInventario As String = "Inventário"
    Public Const ConstNomeGerais As String = "Gerais"
    Public Const ConstNomeTerceiros As String = "Terceiros"
    Public Const ConstNomeSeguros As String = "Seguros"
    Public Const ConstNomeOutrasTabelas As String = "Outras Tabelas"
    Public Const ConstNomeVendedoreseComissoes As String = "Vendedores e Comissões"
    Public Const ConstNomeTesouraria As String = "Tesouraria"
    Public Const ConstNomeCaixaBancos As String = "Caixa/Bancos"
    Public Const ConstNomeEstruturaArtigos As String = "Estrutura Artigos"
    Public Const ConstNomeEstruturaOrganizacional As String = "Estrutura Organizacional"
    Public Const ConstNomeDadosdeFuncionarios As String = "Dados de Funcionários"
    Public Const ConstNomeDadosTecnicos As String = "Dados Técnicos"

    ''' <summary>
    ''' ConstNomeArmazem is the singular caption and ConstNomeArmazens the plural. Both carry é,
    ''' while the field ConstArmazem and the table ConstNomeTabelaArmazens are written without it.
    ''' </summary>
    Public Const ConstNomeArmazem As String = "Armazém"

    Public Const ConstNomeArmazens As String = "Armazéns"
    Public Const ConstNomeVendedores As String = "Vendedores"
    Public Const ConstNomeSocios As String = "Sócio"
    Public Const ConstNomeFamilias As String = "Famílias"
    Public Const ConstNomeCompanhias As String = "Companhias"
    Public Const ConstNomeApolices As String = "Apólices"
    Public Const ConstNomeSubFamilias As String = "SubFamílias"
    Public Const ConstNomeMarcas As String = "Marcas"
    Public Const ConstNomeNacionalidades As String = "Nacionalidades"
    Public Const ConstNomeModelos As String = "Modelos"
    Public Const ConstNomeFornecedores As String = "Fornecedores"
    Public Const ConstNomeContasBancariasTerceiros As String = "Contas Bancárias Terceiros"
    ''' <summary>
    ''' ConstNomeContasNomeTabelaBancariasTerceiros holds the form without spaces or accents,
    ''' "ContasBancariasTerc". The caption on the line above is the long accented text.
    ''' </summary>
    Public Const ConstNomeContasNomeTabelaBancariasTerceiros As String = "ContasBancariasTerc"
    Public Const ConstNomeClientes As String = "Clientes"
    Public Const ConstNomeOperadores As String = "Operadores"
    Public Const ConstNomeSeccoes As String = "Secções"
    Public Const ConstNomeUnidadesTempo As String = "Unidades Tempo"

    ''' <summary>
    ''' ConstNomeSeccoes and ConstNomeProducaoSeccoes both hold "Secções". A lookup keyed by caption
    ''' alone returns the same text for both, so keep a separate key if they must be told apart.
    ''' </summary>
    Public Const ConstNomeProducaoSeccoes As String = "Secções"

    Public Const ConstNomeProducao As String = "Produção"
    Public Const ConstNomeCentrosDeTrabalho As String = "Centros de Trabalho"
    Public Const ConstNomePostosCentrosTrabalho As String = "Postos de Trabalho - Centros"
    Public Const ConstNomeOperacoes As String = "Operações"
    Public Const ConstNomeFichasTecnicas As String = "Fichas Técnicas"
    Public Const ConstNomeArtigoOperacoes As String = "Artigo Operações"

    Public Const ConstNomeFuncionarios As String = "Funcionários"

    Public Const ConstNomePaises As String = "Países"

    Public Const ConstNomeFuncionariosPagamentos = "Pagamentos"
    Public Const ConstNomeFuncionariosOutrosMovimentosRemuneracoes = "Outros Movimentos - Remunerações"
    Public Const ConstNomeFuncionariosOutrosMovimentosDescontos = "Outros Movimentos - Descontos"

    ''' <summary>
    ''' The caption "Contactos" equals ConstNomeTabelaContactos, so either value gives the same
    ''' string.
    ''' </summary>
    Public Const ConstNomeContactos = "Contactos"
    Public Const ConstNomeTiposContacto = "Tipos Contacto"
    Public Const ConstNomeLinhasContactoEntidades = "Linhas Contacto Entidades"

    Public Const ConstNomeContactoOportunidades = "Contactos e Oportunidades"

    ''' <summary>
    ''' The caption ConstNomeCodigo is "Código" with an accent, while the field name ConstCodigo
    ''' further down is "Codigo" without one. ConstNomeNome and ConstNome are both "Nome".
    ''' </summary>
    Public Const ConstNomeCodigo As String = "Código"
    Public Const ConstNomeNome As String = "Nome"

    ' Business Entity
    Public Const ConstEstadoBE As String = "EstadoBE"
    ''' <summary>
    ''' These business-entity member names are plain text. Code that fetches a member by one of them
    ''' fails at run time, not at compile time, if the name stops matching.
    ''' </summary>
    Public Const ConstEmModoEdicao As String = "EmModoEdicao"
    Public Const ConstCamposUtil As String = "CamposUtil"
    Public Const ConstDaDefCamposUtil As String = "DaDefCamposUtil"
    Public Const ConstDataUltimaActualizacao As String = "DataUltimaActualizacao"

#Region "Artigos"

    Public Const ConstArtigos As String = "Artigos"
    ''' <summary>
    ''' "ArtigosPrecos" is written as one word with no accent, unlike the caption "Artigos Preços",
    ''' so the two are not interchangeable.
    ''' </summary>
    Public Const ConstArtigosPrecos As String = "ArtigosPrecos"
    Public Const ConstArtigo As String = "Artigo"
    Public Const ConstPCMedio As String = "PCMedio"
    ''' <summary>
    ''' "PCMedio" begins with "PCM", so StartsWith(ConstPCM) matches both constants. Only an exact
    ''' comparison separates them.
    ''' </summary>
    Public Const ConstPCM As String = "PCM"
    Public Const ConstPCUltimo As String = "PCUltimo"
    Public Const ConstPrecUnit As String = "PrecUnit"

    ''' <summary>
    ''' Each price name PVPn has a partner formed by appending "IvaIncluido". For example, ConstPVP3
    ''' &amp; "IvaIncluido" = "PVP3IvaIncluido" = ConstPVP3IvaIncluido. For the same reason,
    ''' StartsWith("PVP1") matches both members of the pair.
    ''' </summary>
    Public Const ConstPVP1 As String = "PVP1"
    Public Const ConstPVP1IvaIncluido As String = "PVP1IvaIncluido"
    Public Const ConstPVP2 As String = "PVP2"
    Public Const ConstPVP2IvaIncluido As String = "PVP2IvaIncluido"
    Public Const ConstPVP3 As String = "PVP3"
    Public Const ConstPVP3IvaIncluido As String = "PVP3IvaIncluido"
    Public Const ConstPVP4 As String = "PVP4"
    Public Const ConstPVP4IvaIncluido As String = "PVP4IvaIncluido"
    Public Const ConstPVP5 As String = "PVP5"
    Public Const ConstPVP5IvaIncluido As String = "PVP5IvaIncluido"
    Public Const ConstPVP6 As String = "PVP6"
    ''' <summary>
    ''' The price levels run from PVP1 to PVP6. There is no name here for level 0 or level 7.
    ''' </summary>
    Public Const ConstPVP6IvaIncluido As String = "PVP6IvaIncluido"

#End Region

    'Viaturas

    Public Const ConstMatricula As String = "Matricula"
    Public Const ConstSocio As String = "Socio"
    Public Const ConstFamilia As String = "Familia"
    Public Const ConstCompanhia As String = "Companhia"
    Public Const ConstIDApolice As String = "IDApolice"
    ''' <summary>
    ''' "IDApolice" ends with "Apolice", so an EndsWith(ConstApolice) test matches both names. Only
    ''' an exact comparison separates them.
    ''' </summary>
    Public Const ConstApolice As String = "Apolice"
    Public Const ConstRamo As String = "Ramo"

    'BS Custom
    Public Const ConstDescricaoComercial As String = "DescricaoComercial"
    Public Const ConstCaracteristicas As String = "Caracteristicas"
    Public Const ConstEtiqueta As String = "Etiqueta"
    ''' <summary>
    ''' "TipoDimensao1" contains "Dimensao1", so a Contains test matches both families. The
    ''' numbering stops at 3 in both.
    ''' </summary>
    Public Const ConstTipoDimensao1 As String = "TipoDimensao1"
    Public Const ConstTipoDimensao2 As String = "TipoDimensao2"
    Public Const ConstTipoDimensao3 As String = "TipoDimensao3"
    Public Const ConstDimensao1 As String = "Dimensao1"
    Public Const ConstDimensao2 As String = "Dimensao2"
    Public Const ConstDimensao3 As String = "Dimensao3"
    Public Const ConstGrupoCenariosCompras As String = "GrupoCenariosCompras"
    Public Const ConstFamiliaDimensoesOrdens As String = "FamiliaDimensoesOrdens"
    Public Const ConstSujeitaDevolucao As String = "SujeitaDevolucao"

    'SubFamilias
    Public Const ConstSubFamilias As String = "SubFamilias"
    Public Const ConstUtilizadoCCOP As String = "UtilizadoCCOP"
    Public Const ConstIdPastaCCOP As String = "IdPastaCCOP"

    ''' <summary>
    ''' ConstSubFamilia and ConstSubFamilias differ only by the final s, and the shorter is a prefix
    ''' of the longer.
    ''' </summary>
    Public Const ConstSubFamilia As String = "SubFamilia"

    'Marcas
    Public Const ConstOrdem As String = "Ordem"
    Public Const ConstMarca As String = "Marca"

    'Modelos
    Public Const ConstModelos As String = "Modelos"
    Public Const ConstModoAlteracao As String = "ModoAlteracao"
    Public Const ConstModelo As String = "Modelo"
    Public Const ConstUnidadeCaracterizacao As String = "UnidadeCaracterizacao"

    'Fornecedores e Clientes
    Public Const ConstFornecedor As String = "Fornecedor"
    ''' <summary>
    ''' ConstNome and ConstNomeNome both hold "Nome".
    ''' </summary>
    Public Const ConstNome As String = "Nome"
    Public Const ConstLocal As String = "Local"
    Public Const ConstCp As String = "Cp"
    Public Const ConstCpLoc As String = "CpLoc"
    Public Const ConstNumContrib As String = "NumContrib"
    Public Const ConstFac_Mor As String = "Fac_Mor"
    Public Const ConstFac_Mor2 As String = "Fac_Mor2"
    ''' <summary>
    ''' Fac_Local, Fac_Cp, Fac_Tel and Fac_Fax equal "Fac_" followed by ConstLocal, ConstCp,
    ''' ConstTel and ConstFax. Fac_Cploc is not "Fac_" &amp; ConstCpLoc: that would give
    ''' "Fac_CpLoc", which differs in one letter's case under ordinal comparison.
    ''' </summary>
    Public Const ConstFac_Local As String = "Fac_Local"
    Public Const ConstFac_Cp As String = "Fac_Cp"
    Public Const ConstFac_Cploc As String = "Fac_Cploc"
    ''' <summary>
    ''' Morada, Localidade and CodigoPostal sit beside the short forms Local, Cp and CpLoc. The two
    ''' sets are different strings, so use the one that the target object or table actually uses.
    ''' </summary>
    Public Const ConstMorada As String = "Morada"
    Public Const ConstMorada2 As String = "Morada2"
    Public Const ConstLocalidade As String = "Localidade"
    Public Const ConstCodigoPostal As String = "CodigoPostal"
    Public Const ConstLocalidadeCodigoPostal As String = "LocalidadeCodigoPostal"
    Public Const ConstTelefone As String = "Telefone"
    ''' <summary>
    ''' "Tel" is a prefix of "Telefone", "Telefone2" and the later "Telemovel", so
    ''' StartsWith(ConstTel) matches all four names.
    ''' </summary>
    Public Const ConstTel As String = "Tel"
    Public Const ConstFax As String = "Fax"
    Public Const ConstFac_Tel As String = "Fac_Tel"
    Public Const ConstFac_Fax As String = "Fac_Fax"
    Public Const ConstEnderecoWeb As String = "EnderecoWeb"
    Public Const ConstDistrito As String = "Distrito"
    Public Const ConstGestaoDiasPag As String = "GestaoDiasPag"
    ''' <summary>
    ''' There are three payment-day names. Building one as "DiaPagamento" &amp; n gives a defined
    ''' name only for n from 1 to 3.
    ''' </summary>
    Public Const ConstDiaPagamento1 As String = "DiaPagamento1"
    Public Const ConstDiaPagamento2 As String = "DiaPagamento2"
    Public Const ConstDiaPagamento3 As String = "DiaPagamento3"
    Public Const ConstNumDiasRetrocesso As String = "NumDiasRetrocesso"
    Public Const ConstDebitoContaCorrente As String = "DebitoContaCorrente"
    Public Const ConstDebitoComprasNaoConvertidas As String = "DebitoComprasNaoConvertidas"
    Public Const ConstDebitoEncomendasPendentes As String = "DebitoEncomendasPendentes"
    ''' <summary>
    ''' "Limitecredito" has a lower-case c, while LimiteCredValor and LimiteCredIdade use an
    ''' upper-case C. Under ordinal comparison, "LimiteCredito" does not equal this value.
    ''' </summary>
    Public Const ConstLimitecredito As String = "Limitecredito"
    Public Const ConstLimiteValorSaldo As String = "LimiteValorSaldo"
    Public Const ConstLimiteCredValor As String = "LimiteCredValor"
    Public Const ConstLimiteCredIdade As String = "LimiteCredIdade"
    Public Const ConstLimiteIdadeSaldo As String = "LimiteIdadeSaldo"
    Public Const ConstDesconto As String = "Desconto"
    Public Const ConstPrazoEntrega As String = "PrazoEntrega"
    Public Const ConstObservacoes As String = "Observacoes"
    ''' <summary>
    ''' "NumContrib" is a prefix of "NumContribuinte", so only an exact comparison separates the two
    ''' names.
    ''' </summary>
    Public Const ConstNumContribuinte As String = "NumContribuinte"
    Public Const ConstPais As String = "Pais"
    Public Const ConstTipoMercado As String = "TipoMercado"
    Public Const ConstModoPag As String = "ModoPag"
    Public Const ConstModoRec As String = "ModoRec"
    Public Const ConstModoExp As String = "ModoExp"
    Public Const ConstNumVias As String = "NumVias"
    Public Const ConstExcluirRecapitulativos As String = "ExcluirRecapitulativos"
    Public Const ConstDataCriacao As String = "DataCriacao"
    Public Const ConstRubricaPagamentos As String = "RubricaPagamentos"
    Public Const ConstRubricaRecebimentos As String = "RubricaRecebimentos"
    Public Const ConstSegmentoTerceiro As String = "SegmentoTerceiro"
    Public Const ConstRegimeIvaReembolsos As String = "RegimeIvaReembolsos"
    Public Const ConstInactivo As String = "Inactivo"
    ''' <summary>
    ''' This value, "MoradaAlternativa", is identical to ConstNomeMoradaAlternativa.
    ''' </summary>
    Public Const ConstMoradaAlternativa As String = "MoradaAlternativa"
    Public Const ConstRegimeEspecial As String = "RegimeEspecial"
    Public Const ConstProcessaIntrastat As String = "ProcessaIntrastat"
    Public Const ConstIntrastatPorto As String = "IntrastatPorto"
    Public Const ConstTipoRendimento As String = "TipoRendimento"
    Public Const ConstEfectuaOutrasRetencoes As String = "EfectuaOutrasRetencoes"
    Public Const ConstEfectuaRetencao As String = "EfectuaRetencao"
    Public Const ConstValorRetencao As String = "ValorRetencao"
    Public Const ConstTextoExcepcaoRetencao As String = "TextoExcepcaoRetencao"
    Public Const ConstUtilizaIdioma As String = "UtilizaIdioma"
    Public Const ConstPosCustosBalSoc As String = "PosCustosBalSoc"
    Public Const ConstIdGDOC As String = "IdGDOC"
    Public Const ConstLocalOperacao As String = "LocalOperacao"
    Public Const ConstPessoaSingular As String = "PessoaSingular"
    Public Const ConstNomeFiscal As String = "NomeFiscal"
    Public Const ConstB2BTrataTrans As String = "B2BTrataTrans"
    Public Const ConstB2BUtilArtigosParceiro As String = "B2BUtilArtigosParceiro"
    Public Const ConstB2BEnvioNaGravacao As String = "B2BEnvioNaGravacao"
    Public Const ConstB2BEnderecoMail As String = "B2BEnderecoMail"
    Public Const ConstB2BCertificado As String = "B2BCertificado"
    ''' <summary>
    ''' Every B2B name in this block starts with "B2B" except ConstIdB2BFormato, which starts with
    ''' "IdB2B". A StartsWith("B2B") scan over these names misses that one.
    ''' </summary>
    Public Const ConstIdB2BFormato As String = "IdB2BFormato"
    Public Const ConstB2BEnderecoEnvio As String = "B2BEnderecoEnvio"
    Public Const ConstB2BDocDownload As String = "B2BDocDownload"
    Public Const ConstB2BArtigosParceiro As String = "B2BArtigosParceiro"
    Public Const ConstB2BUtilUnidadesParceiro As String = "B2BUtilUnidadesParceiro"
    Public Const ConstB2BUnidadesParceiro As String = "B2BUnidadesParceiro"
    Public Const ConstB2BIgnoraEnvioParceiro As String = "B2BIgnoraEnvioParceiro"
    Public Const ConstB2BEnvioParceiro As String = "B2BEnvioParceiro"
    Public Const ConstB2BIgnoraTransaccoes As String = "B2BIgnoraTransaccoes"
    Public Const ConstB2BTransaccoes As String = "B2BTransaccoes"
    Public Const ConstCodigoIEC As String = "CodigoIEC"
    Public Const ConstCodigoIsencaoIEC As String = "CodigoIsencaoIEC"
    Public Const ConstIsentoIEC As String = "IsentoIEC"
    Public Const ConstCambioADataDoc As String = "CambioADataDoc"
    Public Const ConstCodigoGLN As String = "CodigoGLN"
    Public Const ConstContribuinteNaoResidente As String = "ContribuinteNaoResidente"
    Public Const ConstLocked As String = "Locked"
    Public Const ConstAutoFacturacao As String = "AutoFacturacao"
    Public Const ConstSubUtilizadorAT As String = "SubUtilizadorAT"
    Public Const ConstSenhaSubUtilizadorAT As String = "SenhaSubUtilizadorAT"
    Public Const ConstConservatoria As String = "Conservatoria"
    Public Const ConstCapitalSocial As String = "CapitalSocial"
    Public Const ConstSenhaATEncriptada As String = "SenhaATEncriptada"
    Public Const ConstTrataIvaCaixa As String = "TrataIvaCaixa"
    Public Const ConstShareBI As String = "ShareBI"
    Public Const ConstActividadeEmpresarial As String = "ActividadeEmpresarial"
    Public Const ConstTipoEntidade As String = "TipoEntidade"
    Public Const ConstEntidade As String = "Entidade"
    Public Const ConstBalcao As String = "Balcao"
    Public Const ConstNumConta As String = "NumConta"
    Public Const ConstNIB As String = "NIB"
    Public Const ConstIBAN As String = "IBAN"
    Public Const ConstSWIFT As String = "SWIFT"
    Public Const ConstBIC As String = "BIC"
    Public Const ConstDefault As String = "Default"
    Public Const ConstCliente As String = "Cliente"
    Public Const ConstTelefone2 As String = "Telefone2"
    ''' <summary>
    ''' Non-payment periods come in two numbered pairs. The start and end names of a pair share the
    ''' same trailing digit, 1 or 2.
    ''' </summary>
    Public Const ConstDiaInicialPerNaoPag1 As String = "DiaInicialPerNaoPag1"
    Public Const ConstDiaFinalPerNaoPag1 As String = "DiaFinalPerNaoPag1"
    Public Const ConstDiaInicialPerNaoPag2 As String = "DiaInicialPerNaoPag2"
    Public Const ConstDiaFinalPerNaoPag2 As String = "DiaFinalPerNaoPag2"
    Public Const ConstDebitoVendasNaoConvertidas As String = "DebitoVendasNaoConvertidas"
    Public Const ConstTipoCredito As String = "TipoCredito"
    Public Const ConstLinhaPrecos As String = "LinhaPrecos"
    Public Const ConstExcluirAvisosVencimento As String = "ExcluirAvisosVencimento"
    Public Const ConstNumViasDoc As String = "NumViasDoc"
    Public Const ConstFactoring As String = "Factoring"
    Public Const ConstSuporteAvisosVencimento As String = "SuporteAvisosVencimento"
    Public Const ConstSujeitoRecargo As String = "SujeitoRecargo"
    Public Const ConstExcluirAlertasCob As String = "ExcluirAlertasCob"
    Public Const ConstAlertaValorSaldoCob As String = "AlertaValorSaldoCob"
    Public Const ConstValorSaldoCob As String = "ValorSaldoCob"
    Public Const ConstAlertaIdadeSaldoCob As String = "AlertaIdadeSaldoCob"
    Public Const ConstIdadeSaldoCob As String = "IdadeSaldoCob"
    Public Const ConstIdContactoCob As String = "IdContactoCob"
    Public Const ConstCalendarioCob As String = "CalendarioCob"
    Public Const ConstDebitoLetrasNovas As String = "DebitoLetrasNovas"
    Public Const ConstDebitoLetrasReformadas As String = "DebitoLetrasReformadas"
    Public Const ConstCondDebitoLetrasParticular As String = "CondDebitoLetrasParticular"
    Public Const ConstJuroLetras As String = "JuroLetras"
    Public Const ConstJuroLetrasPostecipado As String = "JuroLetrasPostecipado"
    Public Const ConstComissaoLetras As String = "ComissaoLetras"
    Public Const ConstComissaoLetrasPercent As String = "ComissaoLetrasPercent"
    Public Const ConstPortesLetras As String = "PortesLetras"
    ''' <summary>
    ''' Letter fields form two parallel sets. Each name for new letters has a counterpart with
    ''' "Reformadas" inserted: JuroLetras/JuroLetrasReformadas,
    ''' ComissaoLetrasPercent/ComissaoLetrasReformadasPercent, PortesLetras/PortesLetrasReformadas.
    ''' In CondDebitoLetrasReformadasParticular the insertion falls mid-name, so appending a suffix
    ''' does not produce it.
    ''' </summary>
    Public Const ConstCondDebitoLetrasReformadasParticular As String = "CondDebitoLetrasReformadasParticular"
    Public Const ConstJuroLetrasReformadas As String = "JuroLetrasReformadas"
    Public Const ConstJuroLetrasReformadasPostecipado As String = "JuroLetrasReformadasPostecipado"
    Public Const ConstComissaoLetrasReformadas As String = "ComissaoLetrasReformadas"
    Public Const ConstComissaoLetrasReformadasPercent As String = "ComissaoLetrasReformadasPercent"
    Public Const ConstPortesLetrasReformadas As String = "PortesLetrasReformadas"
    Public Const ConstToc As String = "Toc"
    Public Const ConstFuncionarioResp As String = "FuncionarioResp"
    ''' <summary>
    ''' ConstToc is "Toc", while ConstFuncionarioTOC ends in upper-case "TOC". Under ordinal
    ''' comparison, "FuncionarioToc" does not equal this value.
    ''' </summary>
    Public Const ConstFuncionarioTOC As String = "FuncionarioTOC"
    Public Const ConstDelegacao As String = "Delegacao"
    Public Const ConstCentroOperacional As String = "CentroOperacional"
    Public Const ConstSituacao As String = "Situacao"
    Public Const ConstEquipa As String = "Equipa"
    Public Const ConstCodPriempre As String = "CodPriempre"
    Public Const ConstEncargosBanco As String = "EncargosBanco"
    ''' <summary>
    ''' EncargosBanco and EncargosBancos differ only by the final s. The shorter is a prefix of the
    ''' longer, so only an exact comparison separates them.
    ''' </summary>
    Public Const ConstEncargosBancos As String = "EncargosBancos"

    'Integra
    Public Const ConstIntegraCessaoFactoring As String = "IntegraCessaoFactoring"
    Public Const ConstFacturacaoAgrupadaBilling As String = "FacturacaoAgrupadaBilling"

    'Declarando tabela para apontamento

    Public Const ConstIDOrdemFabrico As String = "IDOrdemFabrico"
    ''' <summary>
    ''' IDOrdemFabricoOperacaoOperador starts with IDOrdemFabricoOperacao, which in turn starts with
    ''' IDOrdemFabrico. When dispatching on prefixes, test the longest name first, or every one of
    ''' them matches the shortest.
    ''' </summary>
    Public Const ConstIDOrdemFabricoOperacaoOperador As String = "IDOrdemFabricoOperacaoOperador"
    Public Const ConstIDOrdemFabricoOperacao As String = "IDOrdemFabricoOperacao"
    Public Const ConstIDOperador As String = "IDOperador"

    'Operadores
    Public Const ConstCoeficiente As String = "Coeficiente"
    Public Const ConstEstadoRegisto As String = "EstadoRegisto"
    Public Const ConstOperador As String = "Operador"
    ''' <summary>
    ''' "CodigoBarras" and ConstCodBarras "CodBarras" further down are two separate names. The table
    ''' ConstNomeTabelaArtigoCodBarras uses the short form.
    ''' </summary>
    Public Const ConstCodigoBarras As String = "CodigoBarras"
    Public Const ConstEMail As String = "EMail"
    Public Const ConstValorHora As String = "ValorHora"
    Public Const ConstDataUltimoLogin As String = "DataUltimoLogin"
    Public Const ConstFuncionario As String = "Funcionario"
    ''' <summary>
    ''' "Funcionarios" has the same value as ConstNomeTabelaFuncionarios, without the accent found
    ''' in the caption "Funcionários".
    ''' </summary>
    Public Const ConstFuncionarios As String = "Funcionarios"
    Public Const ConstUtilizador As String = "Utilizador"

    'Secções
    Public Const ConstIDSeccao As String = "IDSeccao"
    Public Const ConstSeccao As String = "Seccao"

    Public Const ConstPostoTrabalho As String = "PostoTrabalho"

    ''' <summary>
    ''' "Data" is a prefix of many names here, such as DataDoc, DataCriacao and DataNascimento, so
    ''' only an exact comparison picks it out.
    ''' </summary>
    Public Const ConstData As String = "Data"
    Public Const ConstDataDoc As String = "DataDoc"


    Public Const ConstIDCentroTrabalho As String = "IDCentroTrabalho"


    'Centro de Trabalho
    Public Const ConstCentroTrabalho As String = "CentroTrabalho"
    Public Const ConstNrTurnos As String = "NrTurnos"
    Public Const ConstCoeficienteEficiencia As String = "CoeficienteEficiencia"
    ''' <summary>
    ''' Hourly costs come in Calculado/Revisto pairs: one pair for machine and one for operator.
    ''' Within each pair, the names differ only in that last word.
    ''' </summary>
    Public Const ConstCustoHoraMaquinaCalculado As String = "CustoHoraMaquinaCalculado"
    Public Const ConstCustoHoraMaquinaRevisto As String = "CustoHoraMaquinaRevisto"
    Public Const ConstCustoHoraOperadorCalculado As String = "CustoHoraOperadorCalculado"
    Public Const ConstCustoHoraOperadorRevisto As String = "CustoHoraOperadorRevisto"
    Public Const ConstTempoPreparacao As String = "TempoPreparacao"
    Public Const ConstTempoEspera As String = "TempoEspera"
    Public Const ConstNrOperadores As String = "NrOperadores"
    Public Const ConstArmazem As String = "Armazem"
    ''' <summary>
    ''' PicagemQtIni/PicagemQtFim and IniAuto/FimAuto are start/end pairs. Within each pair, the
    ''' names differ only by Ini versus Fim.
    ''' </summary>
    Public Const ConstPicagemQtIni As String = "PicagemQtIni"
    Public Const ConstPicagemQtFim As String = "PicagemQtFim"
    Public Const ConstIniAuto As String = "IniAuto"
    Public Const ConstFimAuto As String = "FimAuto"
    Public Const ConstCalendarioTrabalho As String = "CalendarioTrabalho"
    Public Const ConstFatorCapacidade As String = "FatorCapacidade"
    Public Const ConstProgramacaoParalela As String = "ProgramacaoParalela"

    'Postos de Trabalho
    Public Const ConstIDPostoCentroTrabalho As String = "IDPostoCentroTrabalho"
    Public Const ConstOperacao As String = "Operacao"
    Public Const ConstIDTipoHora As String = "IDTipoHora"
    ''' <summary>
    ''' These four date names cross start/end (Ini/Fim) with planned/actual (Prevista/Real).
    ''' </summary>
    Public Const ConstDataIniPrevista As String = "DataIniPrevista"
    Public Const ConstDataFimPrevista As String = "DataFimPrevista"
    Public Const ConstDataIniReal As String = "DataIniReal"
    Public Const ConstDataFimReal As String = "DataFimReal"
    Public Const ConstQtFabricada As String = "QtFabricada"
    Public Const ConstQtRejeitada As String = "QtRejeitada"
    Public Const ConstEstadoOperacao As String = "EstadoOperacao"
    Public Const ConstCoeficienteSobreposicao As String = "CoeficienteSobreposicao"
    Public Const ConstIDOperacao As String = "IDOperacao"
    Public Const ConstTempoFixo As String = "TempoFixo"
    Public Const ConstTempoUnitario As String = "TempoUnitario"
    Public Const ConstTempoPrevisto As String = "TempoPrevisto"
    Public Const ConstTempoConsumido As String = "TempoConsumido"
    Public Const ConstTempoCorrigido As String = "TempoCorrigido"
    ''' <summary>
    ''' Time names form a grid. TempoOperador and TempoMaquina each come in Unitario, Previsto,
    ''' Corrigido and Consumido forms; the general Tempo adds Fixo. Declaration order has no effect
    ''' on constants.
    ''' </summary>
    Public Const ConstTempoOperadorUnitario As String = "TempoOperadorUnitario"
    Public Const ConstTempoOperadorPrevisto As String = "TempoOperadorPrevisto"
    Public Const ConstTempoOperadorCorrigido As String = "TempoOperadorCorrigido"
    Public Const ConstTempoOperadorConsumido As String = "TempoOperadorConsumido"
    ''' <summary>
    ''' CustoOperador and CustoMaquina are separate from the hourly-cost names above.
    ''' "CustoOperador" is not a prefix of "CustoHoraOperadorCalculado", so a prefix search on it
    ''' does not reach them.
    ''' </summary>
    Public Const ConstCustoOperador As String = "CustoOperador"
    Public Const ConstTempoMaquinaUnitario As String = "TempoMaquinaUnitario"
    Public Const ConstTempoMaquinaPrevisto As String = "TempoMaquinaPrevisto"
    Public Const ConstTempoMaquinaCorrigido As String = "TempoMaquinaCorrigido"
    Public Const ConstTempoMaquinaConsumido As String = "TempoMaquinaConsumido"
    Public Const ConstCustoMaquina As String = "CustoMaquina"

    ''' <summary>
    ''' This value spells Cbl in mixed case, while ConstAnoCBL and the value of
    ''' ConstNomeTabelaCabecMovCbl end in upper-case CBL. Ordinal comparison treats Cbl and CBL as
    ''' different.
    ''' </summary>
    Public Const ConstIdCabecMovCbl As String = "IdCabecMovCbl"
    Public Const ConstIdDocOrigem As String = "IdDocOrigem"
    Public Const ConstAnoCBL As String = "AnoCBL"
    Public Const ConstMovContab As String = "MovContab"
    Public Const ConstIdCbl As String = "IdCbl"


    Public Const ConstConfirmada As String = "Confirmada"

    'Constantes Genericas equipamentos e Ativos
    Public Const ConstUnidadeTempo As String = "UnidadeTempo"
    Public Const ConstOperacaoProducao As String = "OperacaoProducao"
    Public Const ConstConsumoVariavel As String = "ConsumoVariavel"
    ''' <summary>
    ''' ConstConsumoVariavelEx is ConstConsumoVariavel &amp; "Ex", just as ConstRecursoCCOPEx
    ''' extends ConstRecursoCCOP. In each case, the shorter name is a prefix of the longer.
    ''' </summary>
    Public Const ConstConsumoVariavelEx As String = "ConsumoVariavelEx"
    Public Const ConstSubContratacao As String = "SubContratacao"
    Public Const ConstServico As String = "Servico"
    Public Const ConstFatorOcupacao As String = "FatorOcupacao"
    Public Const ConstPlaneada As String = "Planeada"
    Public Const ConstTempoOperacao As String = "TempoOperacao"
    ''' <summary>
    ''' "TempoOperacao" is a prefix of "TempoOperacaoPor". Likewise "TempoMaquina" and
    ''' "TempoOperador" are prefixes of their Unitario/Previsto forms above.
    ''' </summary>
    Public Const ConstTempoOperacaoPor As String = "TempoOperacaoPor"
    Public Const ConstTempoMovimentacao As String = "TempoMovimentacao"
    Public Const ConstTempoMaquina As String = "TempoMaquina"
    Public Const ConstTempoOperador As String = "TempoOperador"
    ''' <summary>
    ''' Printing at the start and at the end of an operation come as flag/report pairs:
    ''' ImpressaoInicioOperacao with MapaInicioOperacao, and ImpressaoFimOperacao with
    ''' MapaFimOperacao.
    ''' </summary>
    Public Const ConstImpressaoInicioOperacao As String = "ImpressaoInicioOperacao"
    Public Const ConstMapaInicioOperacao As String = "MapaInicioOperacao"
    Public Const ConstImpressaoFimOperacao As String = "ImpressaoFimOperacao"
    Public Const ConstMapaFimOperacao As String = "MapaFimOperacao"
    Public Const ConstPrincipal As String = "Principal"
    Public Const ConstDesactivada As String = "Desactivada"
    Public Const ConstDataDesactivacao As String = "DataDesactivacao"
    Public Const ConstFicheiros As String = "Ficheiros"

    'Constantes genericas de Funcionários
    Public Const ConstCategoriaEscalao As String = "CategoriaEscalao"
    Public Const ConstVencimentoLiquidoEstimado As String = "VencimentoLiquidoEstimado"
    ''' <summary>
    ''' CodPostal1 and CodPostal2 are distinct from ConstCodigoPostal and ConstCp used for third
    ''' parties.
    ''' </summary>
    Public Const ConstCodPostal1 As String = "CodPostal1"
    Public Const ConstCodPostal2 As String = "CodPostal2"
    Public Const ConstNaturalidade As String = "Naturalidade"
    Public Const ConstNomeAbreviado As String = "NomeAbreviado"
    Public Const ConstNacionalidade As String = "Nacionalidade"
    Public Const ConstExtensao As String = "Extensao"
    Public Const ConstEstadoCivil As String = "EstadoCivil"
    Public Const ConstSexo As String = "Sexo"
    Public Const ConstDataNascimento As String = "DataNascimento"
    Public Const ConstDataAdmissao As String = "DataAdmissao"
    Public Const ConstDataAvisoPrevio As String = "DataAvisoPrevio"
    Public Const ConstDataFimContrato As String = "DataFimContrato"
    Public Const ConstDataValidadeCarta As String = "DataValidadeCarta"
    Public Const ConstDataValidadeBI As String = "DataValidadeBI"
    Public Const ConstQualificacao As String = "Qualificacao"
    Public Const ConstDataQualificacao As String = "DataQualificacao"
    Public Const ConstHabilitacao As String = "Habilitacao"
    Public Const ConstTipoContrato As String = "TipoContrato"
    Public Const ConstMotivoSaida As String = "MotivoSaida"
    Public Const ConstDataDemissao As String = "DataDemissao"
    Public Const ConstDataPromocao As String = "DataPromocao"
    Public Const ConstMotivoPromocao As String = "MotivoPromocao"
    Public Const ConstHorasSemanais As String = "HorasSemanais"
    Public Const ConstContrato As String = "Contrato"
    Public Const ConstSituacaoQuadrosPessoal As String = "SituacaoQuadrosPessoal"
    Public Const ConstNumeroBI As String = "NumeroBI"
    Public Const ConstLocalEmissaoBI As String = "LocalEmissaoBI"
    Public Const ConstDataEmissaoBI As String = "DataEmissaoBI"
    Public Const ConstCartaConducao As String = "CartaConducao"
    Public Const ConstVencimento As String = "Vencimento"
    Public Const ConstDataUltimoAumento As String = "DataUltimoAumento"
    Public Const ConstMotivoAumento As String = "MotivoAumento"
    Public Const ConstNotas As String = "Notas"
    Public Const ConstDomicilioFiscal As String = "DomicilioFiscal"
    Public Const ConstIRS As String = "IRS"
    Public Const ConstDependentes As String = "Dependentes"
    Public Const ConstDeficientes As String = "Deficientes"
    Public Const ConstConjugueDeficiente As String = "ConjugueDeficiente"
    Public Const ConstIRSFixo As String = "IRSFixo"
    Public Const ConstNomeConjugue As String = "NomeConjugue"
    Public Const ConstSegurancaSocial As String = "SegurancaSocial"
    Public Const ConstNumBeneficiario As String = "NumBeneficiario"
    Public Const ConstNumSindicato As String = "NumSindicato"
    Public Const ConstSeguro As String = "Seguro"
    Public Const ConstTipoProcessamento As String = "TipoProcessamento"
    Public Const ConstDataUltimoProc As String = "DataUltimoProc"
    Public Const ConstDataSubsidioFerias As String = "DataSubsidioFerias"
    Public Const ConstMesSubsidioFerias As String = "MesSubsidioFerias"
    Public Const ConstPeriodoExp As String = "PeriodoExp"
    Public Const ConstDataSubsidioNatal As String = "DataSubsidioNatal"
    Public Const ConstTurnoTaxa As String = "TurnoTaxa"
    Public Const ConstTurnosDia As String = "TurnosDia"
    Public Const ConstTipoSubsAlim As String = "TipoSubsAlim"
    Public Const ConstSubsAlimEspecie As String = "SubsAlimEspecie"
    Public Const ConstValorSubsAlimentacao As String = "ValorSubsAlimentacao"
    Public Const ConstValorSubsEspecie As String = "ValorSubsEspecie"
    Public Const ConstDiasSubsNatal As String = "DiasSubsNatal"
    Public Const ConstDiasSubsFerias As String = "DiasSubsFerias"
    Public Const ConstDiasSubsNatalJaPagos As String = "DiasSubsNatalJaPagos"
    Public Const ConstSalarioHora As String = "SalarioHora"
    ''' <summary>
    ''' These four names cross entry/exit with morning/afternoon. HorasSemanais also starts with
    ''' "Hora", so a "Hora" prefix test reaches it too.
    ''' </summary>
    Public Const ConstHoraEntradaManha As String = "HoraEntradaManha"
    Public Const ConstHoraSaidaManha As String = "HoraSaidaManha"
    Public Const ConstHoraEntradaTarde As String = "HoraEntradaTarde"
    Public Const ConstHoraSaidaTarde As String = "HoraSaidaTarde"
    Public Const ConstFoto As String = "Foto"
    Public Const ConstDataInspeccaoMedica As String = "DataInspeccaoMedica"
    Public Const ConstDescricaoInspMedica As String = "DescricaoInspMedica"
    Public Const ConstBancoEmprego As String = "BancoEmprego"
    Public Const ConstPeriodo As String = "Periodo"
    Public Const ConstNumPeriodoProcessado As String = "NumPeriodoProcessado"
    Public Const ConstUltimoAnoProcessado As String = "UltimoAnoProcessado"
    Public Const ConstInstrumento As String = "Instrumento"
    Public Const ConstSubsNatalProcessado As String = "SubsNatalProcessado"
    Public Const ConstVencimentoMensal As String = "VencimentoMensal"
    Public Const ConstDiuturnidadeMensal As String = "DiuturnidadeMensal"
    Public Const ConstDiuturnidades As String = "Diuturnidades"
    Public Const ConstNumHorasSemInstrumentos As String = "NumHorasSemInstrumentos"
    Public Const ConstPertenceOrgSociais As String = "PertenceOrgSociais"
    Public Const ConstDataProximaDiuturnidade As String = "DataProximaDiuturnidade"
    Public Const ConstSituacaoFaceLei2098 As String = "SituacaoFaceLei2098"
    Public Const ConstTelemovel As String = "Telemovel"
    Public Const ConstNumMesesSalarioHora As String = "NumMesesSalarioHora"
    Public Const ConstLimiteContribuicoesSegSocial As String = "LimiteContribuicoesSegSocial"
    ''' <summary>
    ''' Every name from ConstCGA through ConstRegTmpNumHorasCGA ends in "CGA", so EndsWith(ConstCGA)
    ''' matches all eight of them.
    ''' </summary>
    Public Const ConstCGA As String = "CGA"
    Public Const ConstNumCGA As String = "NumCGA"
    Public Const ConstNomeCGA As String = "NomeCGA"
    Public Const ConstRegTmpPercAcrescCGA As String = "RegTmpPercAcrescCGA"
    Public Const ConstNumDiuturnidadesCGA As String = "NumDiuturnidadesCGA"
    Public Const ConstNivelRemCGA As String = "NivelRemCGA"
    Public Const ConstRegTmpSituacaoCGA As String = "RegTmpSituacaoCGA"
    Public Const ConstRegTmpNumHorasCGA As String = "RegTmpNumHorasCGA"
    Public Const ConstTipoPessoal As String = "TipoPessoal"
    Public Const ConstCodigoSituacaoQuadroPessoal As String = "CodigoSituacaoQuadroPessoal"
    Public Const ConstAltura As String = "Altura"
    Public Const ConstGrupoSanguineo As String = "GrupoSanguineo"
    Public Const ConstDeficienciasFisicas As String = "DeficienciasFisicas"
    Public Const ConstOutrasDadosFisicos As String = "OutrasDadosFisicos"
    Public Const ConstDeficienciasCronicas As String = "DeficienciasCronicas"
    Public Const ConstDoencasHereditarias As String = "DoencasHereditarias"
    Public Const ConstCirurgias As String = "Cirurgias"
    ''' <summary>
    ''' Concelho and Freguesia each pair a code name with a Nome-prefixed description name.
    ''' NomeDistrito pairs the same way with ConstDistrito, which is declared earlier.
    ''' </summary>
    Public Const ConstConcelho As String = "Concelho"
    Public Const ConstNomeConcelho As String = "NomeConcelho"
    Public Const ConstNomeDistrito As String = "NomeDistrito"
    Public Const ConstFreguesia As String = "Freguesia"
    Public Const ConstNomeFreguesia As String = "NomeFreguesia"
    Public Const ConstRegimeTrab As String = "RegimeTrab"
    Public Const ConstCargoPrincipal As String = "CargoPrincipal"
    Public Const ConstDataIniProfissao As String = "DataIniProfissao"
    Public Const ConstDataHabilitacao As String = "DataHabilitacao"
    Public Const ConstTipoCalculoVencimento As String = "TipoCalculoVencimento"
    Public Const ConstVencimentoDiario As String = "VencimentoDiario"
    ''' <summary>
    ''' BI, Passaporte and IE documents all follow the Numero/LocalEmissao/DataEmissao/DataValidade
    ''' pattern. The resident card uses CartaoResidente and LocalEmCR instead. So "LocalEmissao"
    ''' &amp; "CR" gives a name that matches nothing here.
    ''' </summary>
    Public Const ConstNumeroPassaporte As String = "NumeroPassaporte"
    Public Const ConstLocalEmissaoPassaporte As String = "LocalEmissaoPassaporte"
    Public Const ConstDataEmissaoPassaporte As String = "DataEmissaoPassaporte"
    Public Const ConstDataValidadePassaporte As String = "DataValidadePassaporte"
    Public Const ConstNumeroIE As String = "NumeroIE"
    Public Const ConstLocalEmissaoIE As String = "LocalEmissaoIE"
    Public Const ConstDataEmissaoIE As String = "DataEmissaoIE"
    Public Const ConstDataValidadeIE As String = "DataValidadeIE"
    Public Const ConstGrupoCotizacao As String = "GrupoCotizacao"
    Public Const ConstEpigrafeAT As String = "EpigrafeAT"
    Public Const ConstBonificacao As String = "Bonificacao"
    Public Const ConstDataInicioBonificacao As String = "DataInicioBonificacao"
    Public Const ConstDataFimBonificacao As String = "DataFimBonificacao"
    Public Const ConstIniciaisNomeSegSocial As String = "IniciaisNomeSegSocial"
    Public Const ConstPercIncapacidade As String = "PercIncapacidade"
    Public Const ConstMobilidadeReduzida As String = "MobilidadeReduzida"
    Public Const ConstReducaoIrregularidades As String = "ReducaoIrregularidades"
    Public Const ConstGastosDedutiveis As String = "GastosDedutiveis"
    ''' <summary>
    ''' ConjugueDeficiente and NomeConjugue spell the word with "gu", while PensaoConjuge and
    ''' VencimentoConjugeSupLimite spell it without the u. A search for either spelling alone finds
    ''' only half of these names.
    ''' </summary>
    Public Const ConstPensaoConjuge As String = "PensaoConjuge"
    Public Const ConstPensaoFilhos As String = "PensaoFilhos"
    Public Const ConstMobilidadeGeografica As String = "MobilidadeGeografica"
    Public Const ConstProlongacaoActLaboral As String = "ProlongacaoActLaboral"
    Public Const ConstCopaAmerica2007 As String = "CopaAmerica2007"
    Public Const ConstVencimentoConjugeSupLimite As String = "VencimentoConjugeSupLimite"
    Public Const ConstEmprestimoBancario As String = "EmprestimoBancario"
    Public Const ConstRetribAnuaisIniciais As String = "RetribAnuaisIniciais"
    Public Const ConstEmprestimoBancarioAntesRegul As String = "EmprestimoBancarioAntesRegul"
    Public Const ConstValorDiminuicaoAntesRegul As String = "ValorDiminuicaoAntesRegul"
    Public Const ConstGrupoTraco As String = "GrupoTraco"
    Public Const ConstMinPessoalFamiliar As String = "MinPessoalFamiliar"
    Public Const ConstRegime As String = "Regime"
    Public Const ConstBaseCotizacao As String = "BaseCotizacao"
    Public Const ConstMotivoAdmissao As String = "MotivoAdmissao"
    Public Const ConstEstadoBECadastro As String = "EstadoBECadastro"
    Public Const ConstCustoPadrao As String = "CustoPadrao"
    Public Const ConstRecursoCCOP As String = "RecursoCCOP"
    Public Const ConstIsento As String = "Isento"
    Public Const ConstPercVencParaSubsFerias As String = "PercVencParaSubsFerias"
    Public Const ConstPercVencParaSubsNatal As String = "PercVencParaSubsNatal"
    Public Const ConstPrimeiroApelido As String = "PrimeiroApelido"
    Public Const ConstSegundoApelido As String = "SegundoApelido"
    Public Const ConstPrimeiroNome As String = "PrimeiroNome"
    Public Const ConstAplicabilidade As String = "Aplicabilidade"
    Public Const ConstTabIRPS As String = "TabIRPS"
    Public Const ConstMesSubsNatal As String = "MesSubsNatal"
    ''' <summary>
    ''' Settings for the two subsidies pair by the SF and SN endings: FormaPagSF/FormaPagSN and
    ''' ProcDiasAnterioresSF/ProcDiasAnterioresSN.
    ''' </summary>
    Public Const ConstFormaPagSF As String = "FormaPagSF"
    Public Const ConstFormaPagSN As String = "FormaPagSN"
    Public Const ConstProcDiasAnterioresSF As String = "ProcDiasAnterioresSF"
    Public Const ConstProcDiasAnterioresSN As String = "ProcDiasAnterioresSN"
    ''' <summary>
    ''' These three names share the "CodAlim" start, so a prefix test on it matches all of them.
    ''' </summary>
    Public Const ConstCodAlimDiasProc As String = "CodAlimDiasProc"
    Public Const ConstCodAlimValorFixo As String = "CodAlimValorFixo"
    Public Const ConstCodAlimEspecie As String = "CodAlimEspecie"
    Public Const ConstLigadoTimesheets As String = "LigadoTimesheets"
    Public Const ConstRecursoCCOPEx As String = "RecursoCCOPEx"
    Public Const ConstDataComunicacao As String = "DataComunicacao"
    Public Const ConstModContratoCom As String = "ModContratoCom"
    Public Const ConstUtilizadorComunicacao As String = "UtilizadorComunicacao"
    Public Const ConstCartaoResidente As String = "CartaoResidente"
    Public Const ConstLocalEmCR As String = "LocalEmCR"
    Public Const ConstDataEmissaoCR As String = "DataEmissaoCR"
    Public Const ConstDataValidadeCR As String = "DataValidadeCR"


    'Contactos e Oportunidades
    Public Const ConstIDContacto As String = "IDContacto"

    'Anotação Manutenções
    Public Const ConstID As String = "ID"
    Public Const ConstIdLinha As String = "IdLinha"
    Public Const ConstIdHistorico As String = "IdHistorico"

    'Linhas Doc
    Public Const ConstIdCabecDoc As String = "IdCabecDoc"

    'Linhas Compras
    Public Const ConstIdLinhaOrig As String = "IdLinhaOrig"

    ''' <summary>
    ''' IDObra uses upper-case ID, like IDContacto and IDSeccao, whereas IdLinha, IdCabecDoc and
    ''' IdLinhaOrig use Id. The casing is part of each value.
    ''' </summary>
    Public Const ConstIDObra As String = "IDObra"

    ''' <summary>
    ''' ConstID_ "Id" and ConstID "ID" differ only in case. They are equal under a case-insensitive
    ''' comparison but different under the default ordinal String.Equals, so pick the one whose case
    ''' matches the name being looked up.
    ''' </summary>
    Public Const ConstID_ As String = "Id"
    Public Const ConstActivo As String = "Activo"
    Public Const ConstForma As String = "Forma"
    Public Const ConstPercentagem As String = "Percentagem"
    Public Const ConstContaEmpresa As String = "ContaEmpresa"
    Public Const ConstCartaoBancario As String = "CartaoBancario"
    Public Const ConstRemuneracao As String = "Remuneracao"
    Public Const ConstAnoInicial As String = "AnoInicial"
    Public Const ConstAnoFinal As String = "AnoFinal"
    Public Const ConstPeriodoInicial As String = "PeriodoInicial"
    Public Const ConstPeriodoFinal As String = "PeriodoFinal"
    Public Const ConstTipoSubsidioAlimentacao As String = "TipoSubsidioAlimentacao"
    Public Const ConstContaDomiciliacao As String = "ContaDomiciliacao"
    Public Const ConstModoPagTesouraria As String = "ModoPagTesouraria"
    Public Const ConstCodBarras As String = "CodBarras"
    ''' <summary>
    ''' RubricaDimensao1–3 reuse the 1–3 numbering of Dimensao1–3. Because "RubricaDimensao1"
    ''' contains "Dimensao1", a Contains test matches both.
    ''' </summary>
    Public Const ConstRubricaDimensao1 As String = "RubricaDimensao1"
    Public Const ConstRubricaDimensao2 As String = "RubricaDimensao2"
    Public Const ConstRubricaDimensao3 As String = "RubricaDimensao3"

    Public Const ConstCodIva As String = "CodIva"
    Public Const ConstCodigo As String = "Codigo"
    Public Const ConstIdFuncRemCBL As String = "IdFuncRemCBL"
    ''' <summary>
    ''' ConstCDU_ &amp; ConstValor gives "CDU_Valor", which equals CDUValor.
    ''' </summary>
    Public Const ConstValor As String = "Valor"


    Public Const ConstTipoContacto As String = "TipoContacto"
    Public Const ConstContacto As String = "Contacto"

    'Repartições de Financas
    Public Const ConstRepFinancas As String = "RepFinanca"
    ''' <summary>
    ''' ConstRepFinancas is "RepFinanca" with no final s, unlike the table value "RepFinancas".
    ''' ConstReparticaoFinancas is a third, longer string. None of the three can stand in for
    ''' another.
    ''' </summary>
    Public Const ConstReparticaoFinancas As String = "ReparticaoFinancas"

    Public Const ConstNomeRepFinancas As String = "Serviço de Financas"
    Public Const ConstNomeTabelaRepFinancas As String = "RepFinancas"
    Public Const ConstSindicato As String = "Sindicato"
    Public Const ConstNomeSindicatos As String = "Sindicatos"



    Public Const ConstNomeTabelaSindicatos As String = "Sindicatos"

    Public Const ConstNomeRecursosHumanos As String = "Recursos Humanos"
    Public Const ConstNomePlanos As String = "Planos"
    Public Const ConstNomeOrganizacao As String = "Organização"
    Public Const ConstNomeSalarioseHonorarios As String = "Salários e Honorários"

    ''' <summary>
    ''' ConstInstituicoes holds accented caption text even though its name does not start with
    ''' ConstNome. The department caption and table name are both "Departamentos".
    ''' </summary>
    Public Const ConstDepartamento As String = "Departamento"
    Public Const ConstInstituicoes As String = "Instituições"
    Public Const ConstNomeDepartamentos As String = "Departamentos"
    Public Const ConstNomeTabelaDepartamentos As String = "Departamentos"


    ' Diários
    Public Const ConstDiario As String = "Diario"
    ''' <summary>
    ''' The sixteen numerator names run from Numerador00 to Numerador15, each being "Numerador" plus
    ''' a two-digit index. For example, 7.ToString("00") gives "Numerador07". Indexes outside 0–15
    ''' have no constant, and declaring 07 before 06 has no effect.
    ''' </summary>
    Public Const ConstNumerador00 As String = "Numerador00"
    Public Const ConstNumerador01 As String = "Numerador01"
    Public Const ConstNumerador02 As String = "Numerador02"
    Public Const ConstNumerador03 As String = "Numerador03"
    Public Const ConstNumerador04 As String = "Numerador04"
    Public Const ConstNumerador05 As String = "Numerador05"
    Public Const ConstNumerador07 As String = "Numerador07"
    Public Const ConstNumerador06 As String = "Numerador06"
    Public Const ConstNumerador08 As String = "Numerador08"
    Public Const ConstNumerador09 As String = "Numerador09"
    Public Const ConstNumerador10 As String = "Numerador10"
    Public Const ConstNumerador11 As String = "Numerador11"
    Public Const ConstNumerador12 As String = "Numerador12"
    Public Const ConstNumerador13 As String = "Numerador13"
    Public Const ConstNumerador14 As String = "Numerador14"
    Public Const ConstNumerador15 As String = "Numerador15"
    Public Const ConstNomeDiarios As String = "Diários"
    ''' <summary>
    ''' The caption "Diários" has an accent that the table "Diarios" lacks. NumeradoresDiarios ends
    ''' with that table value.
    ''' </summary>
    Public Const ConstNomeTabelaDiarios As String = "Diarios"
    Public Const ConstNomeTabelaNumeradoresDiarios As String = "NumeradoresDiarios"


    ' Cargos
    Public Const ConstCargo As String = "Cargo"
    Public Const ConstNomeCargos As String = "Cargos"
    ''' <summary>
    ''' Each block here pairs a singular field name with a caption and a table name. These two are
    ''' equal when no space or accent is involved (Cargos), and differ when one is (Plano Centros
    ''' versus PlanoCentros).
    ''' </summary>
    Public Const ConstNomeTabelaCargos As String = "Cargos"

    ' Categorias
    Public Const ConstCategoria As String = "Categoria"
    Public Const ConstNomeCategorias As String = "Categorias"
    Public Const ConstNomeTabelaCategorias As String = "Categorias"

    ' Plano Centros
    Public Const ConstCentro As String = "Centro"
    Public Const ConstNomePlanoCentros As String = "Plano Centros"
    Public Const ConstNomeTabelaPlanoCentros As String = "PlanoCentros"

    ' Plano Contas
    Public Const ConstConta As String = "Conta"
    Public Const ConstNomePlanoContas As String = "Plano Contas"
    Public Const ConstNomeTabelaPlanoContas As String = "PlanoContas"

    ' Plano Selo
    Public Const ConstSelo As String = "Selo"
    Public Const ConstNomePlanoSelo As String = "Plano Selo"
    Public Const ConstNomeTabelaPlanoSelo As String = "PlanoSelo"

    ' Plano Iva
    Public Const ConstIVA_ As String = "IVA"
    Public Const ConstNomePlanoIva As String = "Plano Iva"
    ''' <summary>
    ''' The table value is written "Iva", while ConstIVA_ is upper-case "IVA". The two differ under
    ''' ordinal comparison.
    ''' </summary>
    Public Const ConstNomeTabelaPlanoIva As String = "PlanoIva"

    ' Plano Funcional
    Public Const ConstFuncao As String = "Funcao"
    Public Const ConstNomePlanoFuncional As String = "Plano Funcional"
    Public Const ConstNomeTabelaPlanoFuncional As String = "PlanoFuncional"

    ' Planos Alternativos
    Public Const ConstNomePlanosAlternativos As String = "Planos Alternativos"
    Public Const ConstNomeTabelaPlanosAlternativos As String = "PlanosAlternativos"

    ' Planos
    Public Const ConstPlano As String = "Plano"

    'Planos Alternativos Contas
    Public Const ConstNomeContasPlanosAlternativos As String = "Contas Planos Alternativos"
    ''' <summary>
    ''' The accounts of alternative plans use the table "PocsAlternativos", which does not follow
    ''' the caption. So unlike "PlanosAlternativos", this table name cannot be derived from its
    ''' caption.
    ''' </summary>
    Public Const ConstNomeTabelaContasPlanosAlternativos As String = "PocsAlternativos"

    ' Estabeleciementos
    Public Const ConstEstabelecimento As String = "Estabelecimento"
    Public Const ConstNomeEstabelecimento As String = "Estabelecimentos"
    ''' <summary>
    ''' The caption and the table name are both plural, "Estabelecimentos", while the field name is
    ''' singular.
    ''' </summary>
    Public Const ConstNomeTabelaEstabelecimento As String = "Estabelecimentos"

    ' Exercicios
    Public Const ConstNomeTabelaExerciciosCBL As String = "ExerciciosCBL"

    ' Seguro
    Public Const ConstCodSeguro As String = "CodSeguro"

    'Profissões
    Public Const ConstProfissao As String = "Profissao"
    Public Const ConstNomeProfissoes As String = "Profissões"
    ''' <summary>
    ''' The caption "Profissões" has the accent that the table "Profissoes" lacks.
    ''' </summary>
    Public Const ConstNomeTabelaProfissoes As String = "Profissoes"

    ' Grupos Contas
    Public Const ConstGrupo As String = "Grupo"
    Public Const ConstNomeGruposContas As String = "Grupos Contas"
    Public Const ConstNomeTabelaGruposContas As String = "GruposContas"

    'Equipamentos e ativos
    Public Const ConstNomeEquipamentosAtivos As String = "Equipamentos e Ativos"

    ' Fichas
    Public Const ConstFicha As String = "Ficha"
    Public Const ConstNomeFichas As String = "Fichas"
    ''' <summary>
    ''' ConstNomeTabelaFicha is plural, "Fichas", even though its name is singular. It equals the
    ''' caption ConstNomeFichas.
    ''' </summary>
    Public Const ConstNomeTabelaFicha As String = "Fichas"

    'Classificaçao
    Public Const ConstIdClassificacao As String = "IdClassificacao"

    ' Classificações
    Public Const ConstClassificacao As String = "Classificacao"
    Public Const ConstNomeClassificacoes As String = "Classificações"
    Public Const ConstNomeTabelaClassificacoes As String = "Classificacoes"

    ' IVA
    Public Const ConstTaxa As String = "Taxa"
    Public Const ConstIva As String = "Iva"
    Public Const ConstNomeIva As String = "Taxas de Iva"
    ''' <summary>
    ''' ConstIva and ConstNomeTabelaIva are both "Iva". The caption is the longer "Taxas de Iva".
    ''' </summary>
    Public Const ConstNomeTabelaIva As String = "Iva"

    ' Banco
    Public Const ConstBanco As String = "Banco"
    Public Const ConstNomeBancos As String = "Bancos"
    Public Const ConstNomeTabelaBancos As String = "Bancos"

    ' Intrastat
    Public Const ConstIntrastat As String = "Intrastat"
    Public Const ConstMercadoria As String = "Mercadoria"
    Public Const ConstNomeIntrastatMercadoria As String = "Mercadoria"
    ''' <summary>
    ''' Each Intrastat table name is "Intrastat" followed by the field name. For example,
    ''' "Intrastat" &amp; ConstModoTransp = "IntrastatModoTransp" =
    ''' ConstNomeTabelaIntrastatModoTransp, and the same holds for Mercadoria and CondEntrega.
    ''' </summary>
    Public Const ConstNomeTabelaIntrastatMercadoria As String = "IntrastatMercadoria"

    Public Const ConstCondEntrega As String = "CondEntrega"
    Public Const ConstNomeIntrastatCondEntrega As String = "Cond. Entrega"
    Public Const ConstNomeTabelaIntrastatCondEntrega As String = "IntrastatCondEntrega"

    Public Const ConstModoTransp As String = "ModoTransp"
    Public Const ConstNomeIntrastatModoTransp As String = "Modo Transporte"
    Public Const ConstNomeTabelaIntrastatModoTransp As String = "IntrastatModoTransp"

    ' Outros Terceiros
    Public Const ConstTerceiro As String = "Terceiro"
    Public Const ConstNomeOutrosTerceiros As String = "Outros Terceiros"
    Public Const ConstNomeTabelaOutrosTerceiros As String = "OutrosTerceiros"

    ' Moedas
    Public Const ConstMoeda As String = "Moeda"
    Public Const ConstNomeMoedas As String = "Moedas"
    Public Const ConstNomeTabelaMoedas As String = "Moedas"

    'Condições de Pagamento
    Public Const ConstCondPag As String = "CondPag"

    Public Const ConstNomeCondPag As String = "Condições de Pagamento"
    ''' <summary>
    ''' The field name ConstCondPag and this table name are both "CondPag". The caption is the long
    ''' accented text on the line above.
    ''' </summary>
    Public Const ConstNomeTabelaCondPag As String = "CondPag"

    'Zonas
    Public Const ConstZona As String = "Zona"
    Public Const ConstNomeZonas As String = "Zonas"
    Public Const ConstNomeTabelaZonas As String = "Zonas"

    ' Unidades
    Public Const ConstUnidadeBase As String = "UnidadeBase"
    ''' <summary>
    ''' "Unidade" is a prefix of UnidadeBase, UnidadeTempo and UnidadeCaracterizacao, so
    ''' StartsWith(ConstUnidade) matches all four names.
    ''' </summary>
    Public Const ConstUnidade As String = "Unidade"
    Public Const ConstNomeUnidades As String = "Unidades"
    Public Const ConstNomeTabelaUnidades As String = "Unidades"

    ' Idiomas
    Public Const ConstIdioma As String = "Idioma"
    Public Const ConstNomeIdiomas As String = "Idiomas"
    Public Const ConstNomeTabelaIdiomas As String = "Idiomas"

    'Documentos/Séries/Contas Bancárias
    Public Const ConstNomeSeries As String = "Séries"

    Public Const ConstNomeDocumentos As String = "Documentos"
    Public Const ConstNomeDocumentosSeries As String = "Documentos & Séries"

    ' Movimento Bancário
    Public Const ConstMovimento As String = "Movimento"
    ''' <summary>
    ''' "Movim" is a prefix of "Movimento" and of the table value "Movimentos".
    ''' </summary>
    Public Const ConstMovim As String = "Movim"

    ' Bancos
    Public Const ConstNomeDocumentosBancos As String = "Bancos"
    Public Const ConstNomeTabelaDocumentosBancos As String = "DocumentosBancos"

    ' Conta Corrente
    Public Const ConstDocumento As String = "Documento"
    Public Const ConstNomeDocumentosContaCorrente As String = "Conta Corrente"
    Public Const ConstNomeTabelaDocumentosCCT As String = "DocumentosCCT"


    ' Tipo Documento
    Public Const ConstNomeDocumentosCBL As String = "Tipos Documento"
    Public Const ConstNomeTabelaDocumentosCBL As String = "DocumentosCBL"


    'Compras
    Public Const ConstNomeDocumentosCompra As String = "Compras"
    Public Const ConstNomeTabelaDocumentosCompra As String = "DocumentosCompra"

    'Internos
    Public Const ConstNomeDocumentosInternos As String = "Internos"
    Public Const ConstNomeTabelaDocumentosInternos As String = "DocumentosInternos"

    'Stock
    Public Const ConstNomeDocumentosStock As String = "Stock"
    ''' <summary>
    ''' Document tables are "Documentos" followed by a module part whose form varies: Bancos, CCT,
    ''' CBL, Compra, Internos, STK, Tesouraria, Venda. So the table name cannot be built from the
    ''' caption; the caption "Stock", for instance, maps to "DocumentosSTK".
    ''' </summary>
    Public Const ConstNomeTabelaDocumentosStock As String = "DocumentosSTK"

    'Tesouraria
    Public Const ConstNomeDocumentosTesouraria As String = "Tesouraria"
    Public Const ConstNomeTabelaDocumentosTesouraria As String = "DocumentosTesouraria"

    'Vendas
    Public Const ConstNomeDocumentosVenda As String = "Venda"
    Public Const ConstNomeTabelaDocumentosVenda As String = "DocumentosVenda"

    'Segundo Busca  => Documentos\Contas Bancárias PlanosBancários
    Public Const ConstNomeContasBancarias As String = "Contas Bancárias"
    ''' <summary>
    ''' The table "ContasBancarias" has no spaces or accents, unlike the caption "Contas Bancárias".
    ''' </summary>
    Public Const ConstNomeTabelaContasBancarias As String = "ContasBancarias"


    Public Const ConstFilial As String = "Filial"
    ''' <summary>
    ''' Tipodoc has a lower-case d, so "TipoDoc" does not equal it under ordinal comparison.
    ''' ConstTipoDocumento is a separate, longer name.
    ''' </summary>
    Public Const ConstTipodoc As String = "Tipodoc"
    Public Const ConstSerie As String = "Serie"

    Public Const ConstNumDoc As String = "NumDoc"
    ''' <summary>
    ''' "NumDoc" is a prefix of "NumDocInt", so only an exact comparison separates the two.
    ''' </summary>
    Public Const ConstNumDocInt As String = "NumDocInt"


    'Conta Corrente
    Public Const ConstNomeSeriesCCT As String = "Contas Correntes"
    Public Const ConstNomeTabelaSeriesCCT As String = "SeriesCCT"
    'Compras
    Public Const ConstNomeSeriesCompras As String = "Compras"
    Public Const ConstNomeTabelaSeriesCompras As String = "SeriesCompras"
    'Internos
    Public Const ConstNomeSeriesInternos As String = "Internos"
    Public Const ConstNomeTabelaSeriesInternos As String = "SeriesInternos"
    'Stocks
    Public Const ConstNomeSeriesStocks As String = "Stocks"
    Public Const ConstNomeTabelaSeriesStocks As String = "SeriesStocks"
    'Tesouraria
    Public Const ConstNomeSeriesTesouraria As String = "Tesouraria"
    Public Const ConstNomeTabelaSeriesTesouraria As String = "SeriesTesouraria"
    'Vendas
    Public Const ConstNomeSeriesVendas As String = "Vendas"
    ''' <summary>
    ''' Series tables are "Series" plus a module part, and several of those parts differ from the
    ''' document tables: SeriesVendas against DocumentosVenda, SeriesStocks against DocumentosSTK,
    ''' SeriesCompras against DocumentosCompra.
    ''' </summary>
    Public Const ConstNomeTabelaSeriesVendas As String = "SeriesVendas"

    'Tipos de Artigo
    Public Const ConstTipoArtigo As String = "TipoArtigo"
    Public Const ConstNomeTiposArtigo As String = "Tipos Artigo"

    'Postos Trabalho
    Public Const ConstNomeTabelaGPR_PostosTrabalho As String = "GPR_PostosTrabalho"

    'Alternativas

    Public Const ConstAlternativa As String = "Alternativa"
    Public Const ConstNomeAlternativas As String = "Alternativas"
    ''' <summary>
    ''' Only the GPR_ tables, COP_Obras and the TDU_ parameters table contain an underscore. In a
    ''' SQL LIKE pattern an underscore matches any single character, so these names must be escaped
    ''' when used as patterns.
    ''' </summary>
    Public Const ConstNomeTabelaGPR_Alternativas As String = "GPR_Alternativas"

    Public Const ConstNomeTabelaGPR_OperacoesProducao As String = "GPR_OperacoesProducao"
    Public Const ConstNomeTabelaGPR_UnidadesTempo As String = "GPR_UnidadesTempo"
    Public Const ConstNomeTabelaGPR_Seccoes As String = "GPR_Seccoes"
    Public Const ConstNomeTabelaGPR_CentrosTrabalho As String = "GPR_CentrosTrabalho"
    ''' <summary>
    ''' GPR_Seccoes differs from ConstNomeTabelaSeccoes "Seccoes" only by its prefix. Passing one in
    ''' place of the other names a different table.
    ''' </summary>
    Public Const ConstNomeTabelaGPR_Operadores As String = "GPR_Operadores"

    'Postos de Trabalho
    Public Const ConstIDPostoTrabalho As String = "IDPostoTrabalho"
    Public Const ConstNomePostosDeTrabalho As String = "Postos de Trabalho"

    Public Const ConstNomeTabelaTiposArtigo As String = "TiposArtigo"

    'Tipo Terceiros
    Public Const ConstTipoTerceiro As String = "TipoTerceiro"
    Public Const ConstNomeTipoTerceiro As String = "Tipo Terceiro"
    ''' <summary>
    ''' The table value "TipoTerceiros" is plural and has no space, while the caption "Tipo
    ''' Terceiro" is singular and has one.
    ''' </summary>
    Public Const ConstNomeTabelaTipoTerceiros As String = "TipoTerceiros"

    'Artigo Fornecedor
    Public Const ConstNomeArtigoFornecedor As String = "Artigos"
    Public Const ConstNomeTabelaArtigoFornecedor As String = "ArtigoFornecedor"

    'Artigo Cliente
    Public Const ConstNomeArtigoCliente As String = "Artigos"
    ''' <summary>
    ''' ConstNomeArtigoFornecedor, ConstNomeArtigoCliente and ConstNomeArtigos all hold "Artigos".
    ''' Only the table names ArtigoFornecedor and ArtigoCliente tell supplier items from client
    ''' items.
    ''' </summary>
    Public Const ConstNomeTabelaArtigoCliente As String = "ArtigoCliente"

    'Armazém Localização
    Public Const ConstLocalizacao As String = "Localizacao"
    Public Const ConstNomeArmazemLocalizacoes As String = "Localizações"
    Public Const ConstNomeTabelaArmazemLocalizacoes As String = "ArmazemLocalizacoes"

    'Rubricas de Tesouraria
    Public Const ConstRubrica As String = "Rubrica"

    Public Const ConstNomeRubricasTesouraria As String = "Rubricas de Tesouraria"
    Public Const ConstNomeTabelaRubricasTesouraria As String = "RubricasTesouraria"

    'Rubricas de Bancos
    Public Const ConstNomeRubricasBancos As String = "Rubricas de Bancos"
    Public Const ConstNomeTabelaRubricasBancos As String = "RubricasBancos"

    'Rubricas de Conta Corrente
    Public Const ConstNomeRubricasCCT As String = "Rubricas de Conta Corrente"
    ''' <summary>
    ''' The three rubric tables are "Rubricas" followed by Tesouraria, Bancos or CCT. The CCT
    ''' caption is "Rubricas de Conta Corrente", so the suffix is not taken from the caption.
    ''' </summary>
    Public Const ConstNomeTabelaRubricasCCT As String = "RubricasCCT"


    'MoradaAlternativa
    Public Const ConstNomeMoradaAlternativa As String = "MoradaAlternativa"

    'Moradas Alternativas Fornecedores
    Public Const ConstNomeMoradasAlternativasFornecedores As String = "Moradas Alternativas"
    Public Const ConstNomeTabelaMoradasAlternativasFornecedores As String = "MoradasAlternativasFornecedores"

    'Moradas Alternativas Clientes
    Public Const ConstNomeMoradasAlternativasClientes As String = "Moradas Alternativas"
    ''' <summary>
    ''' Both alternative-address captions are "Moradas Alternativas". Only the table names separate
    ''' suppliers from clients.
    ''' </summary>
    Public Const ConstNomeTabelaMoradasAlternativasClientes As String = "MoradasAlternativasClientes"

    'Compras
    Public Const ConstNomeCompras As String = "Compras"
    ''' <summary>
    ''' Each document area pairs a header table and a lines table that share the part after Cabec or
    ''' Linhas. For example, "Cabec" &amp; "Compras" and "Linhas" &amp; "Compras" give the two
    ''' purchase tables.
    ''' </summary>
    Public Const ConstNomeTabelaCabecCompras As String = "CabecCompras"
    Public Const ConstNomeTabelaLinhasCompras As String = "LinhasCompras"

    'Stocks
    Public Const ConstNomeStocks As String = "Stocks"
    Public Const ConstNomeTabelaCabecSTK As String = "CabecSTK"
    Public Const ConstNomeTabelaLinhasSTK As String = "LinhasSTK"

    'Internos
    Public Const ConstNomeInternos As String = "Internos"
    Public Const ConstNomeTabelaCabecInternos As String = "CabecInternos"
    Public Const ConstNomeTabelaLinhasInternos As String = "LinhasInternos"

    'Vendas
    Public Const ConstNomeVendas As String = "Vendas"
    ''' <summary>
    ''' The sales pair is CabecDoc and LinhasDoc, whose names do not contain "Vendas".
    ''' ConstIdCabecDoc equals "Id" &amp; this table value.
    ''' </summary>
    Public Const ConstNomeTabelaCabecDoc As String = "CabecDoc"
    Public Const ConstNomeTabelaLinhasDoc As String = "LinhasDoc"

    'Tabelas Integração Contabilidade
    Public Const ConstNomeContabilidade As String = "Contabilidade"
    Public Const ConstNomeTabelaCabecMovCbl As String = "CabecMovCBL"
    ''' <summary>
    ''' Unlike the Cabec/Linhas pairs above, CabecMovCBL and Movimentos share no common part.
    ''' </summary>
    Public Const ConstNomeTabelaMovimentos As String = "Movimentos"

    'Obras
    Public Const ConstNomeTabelaCOP_Obras As String = "COP_Obras"

    'Documentos Pendentes
    Public Const ConstNomePendentes As String = "Pendentes"
    Public Const ConstNomeTabelaPendentes As String = "Pendentes"
    ''' <summary>
    ''' LinhasPendentes equals "Linhas" &amp; ConstNomeTabelaPendentes. ConstNomePendentes holds the
    ''' same "Pendentes" text as the table value.
    ''' </summary>
    Public Const ConstNomeTabelaLinhasPendentes As String = "LinhasPendentes"

End Module

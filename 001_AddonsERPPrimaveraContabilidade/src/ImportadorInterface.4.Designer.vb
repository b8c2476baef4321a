' The controls of ImportadorInterface, laid out in code as the Windows Form Designer would.
Partial Class ImportadorInterface
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.XtraTabControlMain = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPageSumarioSAFTPT = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPagePlanoDeContas = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPageDiarios = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPageTiposDocumento = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPageClientes = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPageFornecedores = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPageOpcoes = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPageRelatorio = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControlPlanoContasInterno = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlRegrascontasRegrasDescricoes = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlPlanoContas = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlDiarioInterno = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlDiario = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlTipoDocumentoInterno = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlTipoDocumento = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlClientesInterno = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlClientes = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlFornecedoresInterno = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlFornecedores = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlInfoSAFTPT = New DevExpress.XtraGrid.GridControl()
        Me.GridViewInfoSAFTPT = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colEtiqueta = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlGeneralLedger = New DevExpress.XtraGrid.GridControl()
        Me.GridViewGeneralLedger = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnGeneralLedgerEstado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGroupingCategory = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGroupingCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOpeningDebitBalance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOpeningCreditBalance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colClosingDebitBalance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colClosingCreditBalance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnConta = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnDescricao = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnAtribuida = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCodigoEntidade = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnAccountIDErro = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlPlanoContas = New DevExpress.XtraGrid.GridControl()
        Me.GridViewPlanosContas = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colConta = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescricao = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTipoConta = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlRegras = New DevExpress.XtraGrid.GridControl()
        Me.GridViewRegrasPlanoContas = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colAccountID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConta1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlRegrasDescricaoPlanocontas = New DevExpress.XtraGrid.GridControl()
        Me.GridViewRegrasAlteraDescricao = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlJournal = New DevExpress.XtraGrid.GridControl()
        Me.GridViewJournal = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnJournalEstado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnJournalID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnJournalDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnlDiario = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnDiarioDescricao = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlDiarios = New DevExpress.XtraGrid.GridControl()
        Me.GridViewDiario = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colDiario1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescricao1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlRegrasDiario = New DevExpress.XtraGrid.GridControl()
        Me.GridViewRegrasDiario = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colJournalID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDiario2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlTransactionType = New DevExpress.XtraGrid.GridControl()
        Me.GridViewTransactionType = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnTransactionTypeEstado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnTransactionType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnTipoDeDocumento = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnTipoDeDocumentoDescricao = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlTipoDocumento = New DevExpress.XtraGrid.GridControl()
        Me.GridViewTipoDocumento = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colTipoDocumento1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescricao2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlRegrasTipoDocumento = New DevExpress.XtraGrid.GridControl()
        Me.GridViewRegrasTipoDocumento = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colTransactionType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTipoDocumento = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlCustomer = New DevExpress.XtraGrid.GridControl()
        Me.GridViewCustomer = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnCustomerEstado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerAccountID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerTaxID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerCompanyName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerAddressDetail = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerCity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerPostalCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerCountry = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerSelfBillingIndicator = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerTelephone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerFax = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerWebsite = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCustomerCodigoCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlClientes = New DevExpress.XtraGrid.GridControl()
        Me.GridViewClientes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnClienteCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteNome = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteNumContribuinte = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteMorada = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteMorada2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteLocalidade = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteCp = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteCpLoc = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClientePais = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteAutoFacturacao = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteTelefone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteFax = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteEnderecoWeb = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteCustomerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnClienteNovo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlRegrasClientes = New DevExpress.XtraGrid.GridControl()
        Me.GridViewRegrasClientes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnRegraCustomerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnRegraCodigoCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlSupplier = New DevExpress.XtraGrid.GridControl()
        Me.GridViewSupplier = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColummSupplierEstado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumSupplierID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSupplierAccounID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SupplierTaxID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSupplierCompanyName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSupplierAddressDetail = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSupplierCity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSupplierPostalCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSupplierCountry = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSpplierSelfBillingIndicator = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSupplierTelephone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSupplierFax = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumSupplierWebsite = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSupplierCodigoFornecedor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlFornecedores = New DevExpress.XtraGrid.GridControl()
        Me.GridViewFornecedores = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnFornecedorFornecedor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorNome = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorNumContribuinte = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorMorada = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorMorada2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorLocalidade = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorCodigoPostal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorCodigoPostalLocalidade = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorPais = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorAutoFacturacao = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorTelefone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnForneceedorFax = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorEnderecoWeb = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorSupplierId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFornecedorNovo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlRegrasFornecedores = New DevExpress.XtraGrid.GridControl()
        Me.GridViewRegrasFornecedores = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnRegraSupplierID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnRegraCodigoFornecedor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemImageComboBoxIconeGeneralLedger = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemImageComboBoxJournalEstado = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemImageComboBoxTransactionTypeEstado = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemImageComboBoxCustomerEstado = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemImageComboBoxSupplierEstado = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.ImageListContaIcone = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStripGridRegrasContas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemCopiar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemColar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripCopiarGeneralLedger = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemCopiarGeneralLedger = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripCopiarPlanoContas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemCopiarPlanoContas = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditFicheiroSAFTPT = New DevExpress.XtraEditors.TextEdit()
        Me.GroupBoxSAFTPT = New System.Windows.Forms.GroupBox()
        Me.CheckEditSAFTMostrarApenasContasComMovimento = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditSAFTMostrarApenasCustomersComMovimento = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditSAFTMostrarApenasSuppliersComMovimento = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupBoxPlanoContas = New System.Windows.Forms.GroupBox()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEditExercicio = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CheckEditPermiteAlterarContaIntegradoraParaMovimento = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupBoxTerceiros = New System.Windows.Forms.GroupBox()
        Me.CheckEditCriaFichasClientes = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditCriaFichasFornecedores = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupBoxMovimentos = New System.Windows.Forms.GroupBox()
        Me.CheckEditImportarMovimentos = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditSimularImportacaoMovimentos = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditRenumerarMovimentos = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditPermiteSubstituirMovimentos = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditInserirInformacaoRecapitulativos = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditIgnorarMovimentosZero = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditPermiteMovimentosNaoBalanceados = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEditTipoLancamento = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CheckEditCriaDocumentoAbertura = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LookUpEditDiarioAbertura = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LookUpEditTipoDocumentoAbertura = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEditDiaAbertura = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEditMesAbertura = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GrelhaRegisto = New Registo.GrelhaRegisto()
        Me.SuspendLayout()
        '
        'XtraTabControlMain
        '
        Me.XtraTabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControlMain.Name = "XtraTabControlMain"
        Me.XtraTabControlMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageSumarioSAFTPT, Me.XtraTabPagePlanoDeContas, Me.XtraTabPageDiarios, Me.XtraTabPageTiposDocumento, Me.XtraTabPageClientes, Me.XtraTabPageFornecedores, Me.XtraTabPageOpcoes, Me.XtraTabPageRelatorio})
        Me.XtraTabControlMain.SelectedTabPage = Me.XtraTabPageSumarioSAFTPT
        '
        'XtraTabPageSumarioSAFTPT
        '
        Me.XtraTabPageSumarioSAFTPT.Name = "XtraTabPageSumarioSAFTPT"
        Me.XtraTabPageSumarioSAFTPT.Text = "Sumário SAF-T(PT)"
        Me.XtraTabPageSumarioSAFTPT.Controls.Add(Me.GridControlInfoSAFTPT)
        Me.XtraTabPageSumarioSAFTPT.Controls.Add(Me.TextEditFicheiroSAFTPT)
        Me.XtraTabPageSumarioSAFTPT.Controls.Add(Me.LabelControl1)
        '
        'XtraTabPagePlanoDeContas
        '
        Me.XtraTabPagePlanoDeContas.Name = "XtraTabPagePlanoDeContas"
        Me.XtraTabPagePlanoDeContas.Text = "Plano de Contas"
        Me.XtraTabPagePlanoDeContas.Controls.Add(Me.SplitContainerControlPlanoContas)
        '
        'XtraTabPageDiarios
        '
        Me.XtraTabPageDiarios.Name = "XtraTabPageDiarios"
        Me.XtraTabPageDiarios.Text = "Diários"
        Me.XtraTabPageDiarios.Controls.Add(Me.SplitContainerControlDiario)
        '
        'XtraTabPageTiposDocumento
        '
        Me.XtraTabPageTiposDocumento.Name = "XtraTabPageTiposDocumento"
        Me.XtraTabPageTiposDocumento.Text = "Tipos de Documento"
        Me.XtraTabPageTiposDocumento.Controls.Add(Me.SplitContainerControlTipoDocumento)
        '
        'XtraTabPageClientes
        '
        Me.XtraTabPageClientes.Name = "XtraTabPageClientes"
        Me.XtraTabPageClientes.Text = "Clientes"
        Me.XtraTabPageClientes.Controls.Add(Me.SplitContainerControlClientes)
        '
        'XtraTabPageFornecedores
        '
        Me.XtraTabPageFornecedores.Name = "XtraTabPageFornecedores"
        Me.XtraTabPageFornecedores.Text = "Fornecedores"
        Me.XtraTabPageFornecedores.Controls.Add(Me.SplitContainerControlFornecedores)
        '
        'XtraTabPageOpcoes
        '
        Me.XtraTabPageOpcoes.Name = "XtraTabPageOpcoes"
        Me.XtraTabPageOpcoes.Text = "Opções"
        Me.XtraTabPageOpcoes.Controls.Add(Me.GroupBoxMovimentos)
        Me.XtraTabPageOpcoes.Controls.Add(Me.GroupBoxTerceiros)
        Me.XtraTabPageOpcoes.Controls.Add(Me.GroupBoxPlanoContas)
        Me.XtraTabPageOpcoes.Controls.Add(Me.GroupBoxSAFTPT)
        '
        'XtraTabPageRelatorio
        '
        Me.XtraTabPageRelatorio.Name = "XtraTabPageRelatorio"
        Me.XtraTabPageRelatorio.Text = "Relatório de Operações"
        Me.XtraTabPageRelatorio.Controls.Add(Me.GrelhaRegisto)
        '
        'SplitContainerControlPlanoContasInterno
        '
        Me.SplitContainerControlPlanoContasInterno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlPlanoContasInterno.Name = "SplitContainerControlPlanoContasInterno"
        Me.SplitContainerControlPlanoContasInterno.Panel1.Controls.Add(Me.GridControlGeneralLedger)
        Me.SplitContainerControlPlanoContasInterno.Panel2.Controls.Add(Me.GridControlPlanoContas)
        '
        'SplitContainerControlRegrascontasRegrasDescricoes
        '
        Me.SplitContainerControlRegrascontasRegrasDescricoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlRegrascontasRegrasDescricoes.Horizontal = False
        Me.SplitContainerControlRegrascontasRegrasDescricoes.Name = "SplitContainerControlRegrascontasRegrasDescricoes"
        Me.SplitContainerControlRegrascontasRegrasDescricoes.Panel1.Controls.Add(Me.GridControlRegras)
        Me.SplitContainerControlRegrascontasRegrasDescricoes.Panel2.Controls.Add(Me.GridControlRegrasDescricaoPlanocontas)
        '
        'SplitContainerControlPlanoContas
        '
        Me.SplitContainerControlPlanoContas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlPlanoContas.Name = "SplitContainerControlPlanoContas"
        Me.SplitContainerControlPlanoContas.Panel1.Controls.Add(Me.SplitContainerControlPlanoContasInterno)
        Me.SplitContainerControlPlanoContas.Panel2.Controls.Add(Me.SplitContainerControlRegrascontasRegrasDescricoes)
        '
        'SplitContainerControlDiarioInterno
        '
        Me.SplitContainerControlDiarioInterno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlDiarioInterno.Name = "SplitContainerControlDiarioInterno"
        Me.SplitContainerControlDiarioInterno.Panel1.Controls.Add(Me.GridControlJournal)
        Me.SplitContainerControlDiarioInterno.Panel2.Controls.Add(Me.GridControlDiarios)
        '
        'SplitContainerControlDiario
        '
        Me.SplitContainerControlDiario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlDiario.Name = "SplitContainerControlDiario"
        Me.SplitContainerControlDiario.Panel1.Controls.Add(Me.SplitContainerControlDiarioInterno)
        Me.SplitContainerControlDiario.Panel2.Controls.Add(Me.GridControlRegrasDiario)
        '
        'SplitContainerControlTipoDocumentoInterno
        '
        Me.SplitContainerControlTipoDocumentoInterno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlTipoDocumentoInterno.Name = "SplitContainerControlTipoDocumentoInterno"
        Me.SplitContainerControlTipoDocumentoInterno.Panel1.Controls.Add(Me.GridControlTransactionType)
        Me.SplitContainerControlTipoDocumentoInterno.Panel2.Controls.Add(Me.GridControlTipoDocumento)
        '
        'SplitContainerControlTipoDocumento
        '
        Me.SplitContainerControlTipoDocumento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlTipoDocumento.Name = "SplitContainerControlTipoDocumento"
        Me.SplitContainerControlTipoDocumento.Panel1.Controls.Add(Me.SplitContainerControlTipoDocumentoInterno)
        Me.SplitContainerControlTipoDocumento.Panel2.Controls.Add(Me.GridControlRegrasTipoDocumento)
        '
        'SplitContainerControlClientesInterno
        '
        Me.SplitContainerControlClientesInterno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlClientesInterno.Name = "SplitContainerControlClientesInterno"
        Me.SplitContainerControlClientesInterno.Panel1.Controls.Add(Me.GridControlCustomer)
        Me.SplitContainerControlClientesInterno.Panel2.Controls.Add(Me.GridControlClientes)
        '
        'SplitContainerControlClientes
        '
        Me.SplitContainerControlClientes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlClientes.Name = "SplitContainerControlClientes"
        Me.SplitContainerControlClientes.Panel1.Controls.Add(Me.SplitContainerControlClientesInterno)
        Me.SplitContainerControlClientes.Panel2.Controls.Add(Me.GridControlRegrasClientes)
        '
        'SplitContainerControlFornecedoresInterno
        '
        Me.SplitContainerControlFornecedoresInterno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlFornecedoresInterno.Name = "SplitContainerControlFornecedoresInterno"
        Me.SplitContainerControlFornecedoresInterno.Panel1.Controls.Add(Me.GridControlSupplier)
        Me.SplitContainerControlFornecedoresInterno.Panel2.Controls.Add(Me.GridControlFornecedores)
        '
        'SplitContainerControlFornecedores
        '
        Me.SplitContainerControlFornecedores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlFornecedores.Name = "SplitContainerControlFornecedores"
        Me.SplitContainerControlFornecedores.Panel1.Controls.Add(Me.SplitContainerControlFornecedoresInterno)
        Me.SplitContainerControlFornecedores.Panel2.Controls.Add(Me.GridControlRegrasFornecedores)
        '
        'GridControlInfoSAFTPT
        '
        Me.GridControlInfoSAFTPT.Location = New System.Drawing.Point(12, 44)
        Me.GridControlInfoSAFTPT.MainView = Me.GridViewInfoSAFTPT
        Me.GridControlInfoSAFTPT.Name = "GridControlInfoSAFTPT"
        Me.GridControlInfoSAFTPT.Size = New System.Drawing.Size(768, 400)
        Me.GridControlInfoSAFTPT.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewInfoSAFTPT})
        '
        'GridViewInfoSAFTPT
        '
        Me.GridViewInfoSAFTPT.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colEtiqueta, Me.colValor})
        Me.GridViewInfoSAFTPT.GridControl = Me.GridControlInfoSAFTPT
        Me.GridViewInfoSAFTPT.Name = "GridViewInfoSAFTPT"
        Me.GridViewInfoSAFTPT.OptionsBehavior.Editable = False
        Me.GridViewInfoSAFTPT.OptionsSelection.MultiSelect = True
        Me.GridViewInfoSAFTPT.OptionsView.ShowViewCaption = True
        Me.GridViewInfoSAFTPT.ViewCaption = "SAF-T(PT)"
        '
        'colEtiqueta
        '
        Me.colEtiqueta.Caption = "Etiqueta"
        Me.colEtiqueta.FieldName = "Etiqueta"
        Me.colEtiqueta.Name = "colEtiqueta"
        Me.colEtiqueta.Visible = True
        Me.colEtiqueta.VisibleIndex = 0
        '
        'colValor
        '
        Me.colValor.Caption = "Valor"
        Me.colValor.FieldName = "Valor"
        Me.colValor.Name = "colValor"
        Me.colValor.Visible = True
        Me.colValor.VisibleIndex = 1
        '
        'GridControlGeneralLedger
        '
        Me.GridControlGeneralLedger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlGeneralLedger.MainView = Me.GridViewGeneralLedger
        Me.GridControlGeneralLedger.Name = "GridControlGeneralLedger"
        Me.GridControlGeneralLedger.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewGeneralLedger})
        Me.GridControlGeneralLedger.ContextMenuStrip = Me.ContextMenuStripCopiarGeneralLedger
        '
        'GridViewGeneralLedger
        '
        Me.GridViewGeneralLedger.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnGeneralLedgerEstado, Me.colAccountID, Me.colAccountDescription, Me.colGroupingCategory, Me.colGroupingCode, Me.colOpeningDebitBalance, Me.colOpeningCreditBalance, Me.colClosingDebitBalance, Me.colClosingCreditBalance, Me.GridColumnConta, Me.GridColumnDescricao, Me.GridColumnAtribuida, Me.GridColumnCodigoEntidade, Me.GridColumnAccountIDErro})
        Me.GridViewGeneralLedger.GridControl = Me.GridControlGeneralLedger
        Me.GridViewGeneralLedger.Name = "GridViewGeneralLedger"
        Me.GridViewGeneralLedger.OptionsBehavior.Editable = False
        Me.GridViewGeneralLedger.OptionsSelection.MultiSelect = True
        Me.GridViewGeneralLedger.OptionsView.ShowViewCaption = True
        Me.GridViewGeneralLedger.ViewCaption = "SAF-T(PT): GeneralLedger"
        '
        'GridColumnGeneralLedgerEstado
        '
        Me.GridColumnGeneralLedgerEstado.Caption = "Estado"
        Me.GridColumnGeneralLedgerEstado.FieldName = "GridColumnGeneralLedgerEstado"
        Me.GridColumnGeneralLedgerEstado.Name = "GridColumnGeneralLedgerEstado"
        Me.GridColumnGeneralLedgerEstado.UnboundType = DevExpress.Data.UnboundColumnType.Object
        Me.GridColumnGeneralLedgerEstado.Visible = True
        Me.GridColumnGeneralLedgerEstado.VisibleIndex = 0
        '
        'colAccountID
        '
        Me.colAccountID.Caption = "AccountID"
        Me.colAccountID.FieldName = "AccountID"
        Me.colAccountID.Name = "colAccountID"
        Me.colAccountID.Visible = True
        Me.colAccountID.VisibleIndex = 1
        '
        'colAccountDescription
        '
        Me.colAccountDescription.Caption = "AccountDescription"
        Me.colAccountDescription.FieldName = "AccountDescription"
        Me.colAccountDescription.Name = "colAccountDescription"
        Me.colAccountDescription.Visible = True
        Me.colAccountDescription.VisibleIndex = 2
        '
        'colGroupingCategory
        '
        Me.colGroupingCategory.Caption = "GroupingCategory"
        Me.colGroupingCategory.FieldName = "GroupingCategory"
        Me.colGroupingCategory.Name = "colGroupingCategory"
        Me.colGroupingCategory.Visible = True
        Me.colGroupingCategory.VisibleIndex = 3
        '
        'colGroupingCode
        '
        Me.colGroupingCode.Caption = "GroupingCode"
        Me.colGroupingCode.FieldName = "GroupingCode"
        Me.colGroupingCode.Name = "colGroupingCode"
        Me.colGroupingCode.Visible = True
        Me.colGroupingCode.VisibleIndex = 4
        '
        'colOpeningDebitBalance
        '
        Me.colOpeningDebitBalance.Caption = "OpeningDebitBalance"
        Me.colOpeningDebitBalance.FieldName = "OpeningDebitBalance"
        Me.colOpeningDebitBalance.Name = "colOpeningDebitBalance"
        Me.colOpeningDebitBalance.Visible = True
        Me.colOpeningDebitBalance.VisibleIndex = 5
        '
        'colOpeningCreditBalance
        '
        Me.colOpeningCreditBalance.Caption = "OpeningCreditBalance"
        Me.colOpeningCreditBalance.FieldName = "OpeningCreditBalance"
        Me.colOpeningCreditBalance.Name = "colOpeningCreditBalance"
        Me.colOpeningCreditBalance.Visible = True
        Me.colOpeningCreditBalance.VisibleIndex = 6
        '
        'colClosingDebitBalance
        '
        Me.colClosingDebitBalance.Caption = "ClosingDebitBalance"
        Me.colClosingDebitBalance.FieldName = "ClosingDebitBalance"
        Me.colClosingDebitBalance.Name = "colClosingDebitBalance"
        Me.colClosingDebitBalance.Visible = True
        Me.colClosingDebitBalance.VisibleIndex = 7
        '
        'colClosingCreditBalance
        '
        Me.colClosingCreditBalance.Caption = "ClosingCreditBalance"
        Me.colClosingCreditBalance.FieldName = "ClosingCreditBalance"
        Me.colClosingCreditBalance.Name = "colClosingCreditBalance"
        Me.colClosingCreditBalance.Visible = True
        Me.colClosingCreditBalance.VisibleIndex = 8
        '
        'GridColumnConta
        '
        Me.GridColumnConta.Caption = "Conta"
        Me.GridColumnConta.FieldName = "GridColumnConta"
        Me.GridColumnConta.Name = "GridColumnConta"
        Me.GridColumnConta.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnConta.Visible = True
        Me.GridColumnConta.VisibleIndex = 9
        '
        'GridColumnDescricao
        '
        Me.GridColumnDescricao.Caption = "Descrição"
        Me.GridColumnDescricao.FieldName = "GridColumnDescricao"
        Me.GridColumnDescricao.Name = "GridColumnDescricao"
        Me.GridColumnDescricao.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnDescricao.Visible = True
        Me.GridColumnDescricao.VisibleIndex = 10
        '
        'GridColumnAtribuida
        '
        Me.GridColumnAtribuida.Caption = "Atribuída"
        Me.GridColumnAtribuida.FieldName = "GridColumnAtribuida"
        Me.GridColumnAtribuida.Name = "GridColumnAtribuida"
        Me.GridColumnAtribuida.UnboundType = DevExpress.Data.UnboundColumnType.Boolean
        Me.GridColumnAtribuida.Visible = True
        Me.GridColumnAtribuida.VisibleIndex = 11
        '
        'GridColumnCodigoEntidade
        '
        Me.GridColumnCodigoEntidade.Caption = "Código Entidade"
        Me.GridColumnCodigoEntidade.FieldName = "GridColumnCodigoEntidade"
        Me.GridColumnCodigoEntidade.Name = "GridColumnCodigoEntidade"
        Me.GridColumnCodigoEntidade.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnCodigoEntidade.Visible = True
        Me.GridColumnCodigoEntidade.VisibleIndex = 12
        '
        'GridColumnAccountIDErro
        '
        Me.GridColumnAccountIDErro.Caption = "Mensagem"
        Me.GridColumnAccountIDErro.FieldName = "GridColumnAccountIDErro"
        Me.GridColumnAccountIDErro.Name = "GridColumnAccountIDErro"
        Me.GridColumnAccountIDErro.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnAccountIDErro.Visible = True
        Me.GridColumnAccountIDErro.VisibleIndex = 13
        '
        'GridControlPlanoContas
        '
        Me.GridControlPlanoContas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlPlanoContas.MainView = Me.GridViewPlanosContas
        Me.GridControlPlanoContas.Name = "GridControlPlanoContas"
        Me.GridControlPlanoContas.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewPlanosContas})
        Me.GridControlPlanoContas.ContextMenuStrip = Me.ContextMenuStripCopiarPlanoContas
        '
        'GridViewPlanosContas
        '
        Me.GridViewPlanosContas.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colConta, Me.colDescricao, Me.colTipoConta})
        Me.GridViewPlanosContas.GridControl = Me.GridControlPlanoContas
        Me.GridViewPlanosContas.Name = "GridViewPlanosContas"
        Me.GridViewPlanosContas.OptionsBehavior.Editable = False
        Me.GridViewPlanosContas.OptionsSelection.MultiSelect = True
        Me.GridViewPlanosContas.OptionsView.ShowViewCaption = True
        Me.GridViewPlanosContas.ViewCaption = "ERP: Plano de Contas"
        '
        'colConta
        '
        Me.colConta.Caption = "Conta"
        Me.colConta.FieldName = "Conta"
        Me.colConta.Name = "colConta"
        Me.colConta.Visible = True
        Me.colConta.VisibleIndex = 0
        '
        'colDescricao
        '
        Me.colDescricao.Caption = "Descrição"
        Me.colDescricao.FieldName = "Descricao"
        Me.colDescricao.Name = "colDescricao"
        Me.colDescricao.Visible = True
        Me.colDescricao.VisibleIndex = 1
        '
        'colTipoConta
        '
        Me.colTipoConta.Caption = "Tipo"
        Me.colTipoConta.FieldName = "TipoConta"
        Me.colTipoConta.Name = "colTipoConta"
        Me.colTipoConta.Visible = True
        Me.colTipoConta.VisibleIndex = 2
        '
        'GridControlRegras
        '
        Me.GridControlRegras.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlRegras.MainView = Me.GridViewRegrasPlanoContas
        Me.GridControlRegras.Name = "GridControlRegras"
        Me.GridControlRegras.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewRegrasPlanoContas})
        Me.GridControlRegras.ContextMenuStrip = Me.ContextMenuStripGridRegrasContas
        '
        'GridViewRegrasPlanoContas
        '
        Me.GridViewRegrasPlanoContas.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colAccountID1, Me.colConta1})
        Me.GridViewRegrasPlanoContas.GridControl = Me.GridControlRegras
        Me.GridViewRegrasPlanoContas.Name = "GridViewRegrasPlanoContas"
        Me.GridViewRegrasPlanoContas.OptionsBehavior.Editable = False
        Me.GridViewRegrasPlanoContas.OptionsSelection.MultiSelect = True
        Me.GridViewRegrasPlanoContas.OptionsView.ShowViewCaption = True
        Me.GridViewRegrasPlanoContas.ViewCaption = "Regras: Contas"
        '
        'colAccountID1
        '
        Me.colAccountID1.Caption = "AccountID"
        Me.colAccountID1.FieldName = "AccountID"
        Me.colAccountID1.Name = "colAccountID1"
        Me.colAccountID1.Visible = True
        Me.colAccountID1.VisibleIndex = 0
        '
        'colConta1
        '
        Me.colConta1.Caption = "Conta"
        Me.colConta1.FieldName = "Conta"
        Me.colConta1.Name = "colConta1"
        Me.colConta1.Visible = True
        Me.colConta1.VisibleIndex = 1
        '
        'GridControlRegrasDescricaoPlanocontas
        '
        Me.GridControlRegrasDescricaoPlanocontas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlRegrasDescricaoPlanocontas.MainView = Me.GridViewRegrasAlteraDescricao
        Me.GridControlRegrasDescricaoPlanocontas.Name = "GridControlRegrasDescricaoPlanocontas"
        Me.GridControlRegrasDescricaoPlanocontas.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewRegrasAlteraDescricao})
        Me.GridControlRegrasDescricaoPlanocontas.ContextMenuStrip = Me.ContextMenuStripGridRegrasContas
        '
        'GridViewRegrasAlteraDescricao
        '
        Me.GridViewRegrasAlteraDescricao.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2})
        Me.GridViewRegrasAlteraDescricao.GridControl = Me.GridControlRegrasDescricaoPlanocontas
        Me.GridViewRegrasAlteraDescricao.Name = "GridViewRegrasAlteraDescricao"
        Me.GridViewRegrasAlteraDescricao.OptionsBehavior.Editable = False
        Me.GridViewRegrasAlteraDescricao.OptionsSelection.MultiSelect = True
        Me.GridViewRegrasAlteraDescricao.OptionsView.ShowViewCaption = True
        Me.GridViewRegrasAlteraDescricao.ViewCaption = "Regras: Descrição das Contas"
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "AccountID"
        Me.GridColumn1.FieldName = "AccountID"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Conta"
        Me.GridColumn2.FieldName = "Conta"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        '
        'GridControlJournal
        '
        Me.GridControlJournal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlJournal.MainView = Me.GridViewJournal
        Me.GridControlJournal.Name = "GridControlJournal"
        Me.GridControlJournal.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewJournal})
        '
        'GridViewJournal
        '
        Me.GridViewJournal.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnJournalEstado, Me.GridColumnJournalID, Me.GridColumnJournalDescription, Me.GridColumnlDiario, Me.GridColumnDiarioDescricao})
        Me.GridViewJournal.GridControl = Me.GridControlJournal
        Me.GridViewJournal.Name = "GridViewJournal"
        Me.GridViewJournal.OptionsBehavior.Editable = False
        Me.GridViewJournal.OptionsSelection.MultiSelect = True
        Me.GridViewJournal.OptionsView.ShowViewCaption = True
        Me.GridViewJournal.ViewCaption = "SAF-T(PT): Journal"
        '
        'GridColumnJournalEstado
        '
        Me.GridColumnJournalEstado.Caption = "Estado"
        Me.GridColumnJournalEstado.FieldName = "GridColumnJournalEstado"
        Me.GridColumnJournalEstado.Name = "GridColumnJournalEstado"
        Me.GridColumnJournalEstado.UnboundType = DevExpress.Data.UnboundColumnType.Object
        Me.GridColumnJournalEstado.Visible = True
        Me.GridColumnJournalEstado.VisibleIndex = 0
        '
        'GridColumnJournalID
        '
        Me.GridColumnJournalID.Caption = "JournalID"
        Me.GridColumnJournalID.FieldName = "JournalID"
        Me.GridColumnJournalID.Name = "GridColumnJournalID"
        Me.GridColumnJournalID.Visible = True
        Me.GridColumnJournalID.VisibleIndex = 1
        '
        'GridColumnJournalDescription
        '
        Me.GridColumnJournalDescription.Caption = "Description"
        Me.GridColumnJournalDescription.FieldName = "Description"
        Me.GridColumnJournalDescription.Name = "GridColumnJournalDescription"
        Me.GridColumnJournalDescription.Visible = True
        Me.GridColumnJournalDescription.VisibleIndex = 2
        '
        'GridColumnlDiario
        '
        Me.GridColumnlDiario.Caption = "Diário"
        Me.GridColumnlDiario.FieldName = "GridColumnlDiario"
        Me.GridColumnlDiario.Name = "GridColumnlDiario"
        Me.GridColumnlDiario.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnlDiario.Visible = True
        Me.GridColumnlDiario.VisibleIndex = 3
        '
        'GridColumnDiarioDescricao
        '
        Me.GridColumnDiarioDescricao.Caption = "Descrição"
        Me.GridColumnDiarioDescricao.FieldName = "GridColumnDiarioDescricao"
        Me.GridColumnDiarioDescricao.Name = "GridColumnDiarioDescricao"
        Me.GridColumnDiarioDescricao.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnDiarioDescricao.Visible = True
        Me.GridColumnDiarioDescricao.VisibleIndex = 4
        '
        'GridControlDiarios
        '
        Me.GridControlDiarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlDiarios.MainView = Me.GridViewDiario
        Me.GridControlDiarios.Name = "GridControlDiarios"
        Me.GridControlDiarios.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewDiario})
        '
        'GridViewDiario
        '
        Me.GridViewDiario.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colDiario1, Me.colDescricao1})
        Me.GridViewDiario.GridControl = Me.GridControlDiarios
        Me.GridViewDiario.Name = "GridViewDiario"
        Me.GridViewDiario.OptionsBehavior.Editable = False
        Me.GridViewDiario.OptionsSelection.MultiSelect = True
        Me.GridViewDiario.OptionsView.ShowViewCaption = True
        Me.GridViewDiario.ViewCaption = "ERP: Diários"
        '
        'colDiario1
        '
        Me.colDiario1.Caption = "Diário"
        Me.colDiario1.FieldName = "Diario"
        Me.colDiario1.Name = "colDiario1"
        Me.colDiario1.Visible = True
        Me.colDiario1.VisibleIndex = 0
        '
        'colDescricao1
        '
        Me.colDescricao1.Caption = "Descrição"
        Me.colDescricao1.FieldName = "Descricao"
        Me.colDescricao1.Name = "colDescricao1"
        Me.colDescricao1.Visible = True
        Me.colDescricao1.VisibleIndex = 1
        '
        'GridControlRegrasDiario
        '
        Me.GridControlRegrasDiario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlRegrasDiario.MainView = Me.GridViewRegrasDiario
        Me.GridControlRegrasDiario.Name = "GridControlRegrasDiario"
        Me.GridControlRegrasDiario.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewRegrasDiario})
        Me.GridControlRegrasDiario.ContextMenuStrip = Me.ContextMenuStripGridRegrasContas
        '
        'GridViewRegrasDiario
        '
        Me.GridViewRegrasDiario.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colJournalID1, Me.colDiario2})
        Me.GridViewRegrasDiario.GridControl = Me.GridControlRegrasDiario
        Me.GridViewRegrasDiario.Name = "GridViewRegrasDiario"
        Me.GridViewRegrasDiario.OptionsBehavior.Editable = False
        Me.GridViewRegrasDiario.OptionsSelection.MultiSelect = True
        Me.GridViewRegrasDiario.OptionsView.ShowViewCaption = True
        Me.GridViewRegrasDiario.ViewCaption = "Regras: Diários"
        '
        'colJournalID1
        '
        Me.colJournalID1.Caption = "JournalID"
        Me.colJournalID1.FieldName = "JournalID"
        Me.colJournalID1.Name = "colJournalID1"
        Me.colJournalID1.Visible = True
        Me.colJournalID1.VisibleIndex = 0
        '
        'colDiario2
        '
        Me.colDiario2.Caption = "Diário"
        Me.colDiario2.FieldName = "Diario"
        Me.colDiario2.Name = "colDiario2"
        Me.colDiario2.Visible = True
        Me.colDiario2.VisibleIndex = 1
        '
        'GridControlTransactionType
        '
        Me.GridControlTransactionType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlTransactionType.MainView = Me.GridViewTransactionType
        Me.GridControlTransactionType.Name = "GridControlTransactionType"
        Me.GridControlTransactionType.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewTransactionType})
        '
        'GridViewTransactionType
        '
        Me.GridViewTransactionType.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnTransactionTypeEstado, Me.GridColumnTransactionType, Me.GridColumnTipoDeDocumento, Me.GridColumnTipoDeDocumentoDescricao})
        Me.GridViewTransactionType.GridControl = Me.GridControlTransactionType
        Me.GridViewTransactionType.Name = "GridViewTransactionType"
        Me.GridViewTransactionType.OptionsBehavior.Editable = False
        Me.GridViewTransactionType.OptionsSelection.MultiSelect = True
        Me.GridViewTransactionType.OptionsView.ShowViewCaption = True
        Me.GridViewTransactionType.ViewCaption = "SAF-T(PT): TransactionType"
        '
        'GridColumnTransactionTypeEstado
        '
        Me.GridColumnTransactionTypeEstado.Caption = "Estado"
        Me.GridColumnTransactionTypeEstado.FieldName = "GridColumnTransactionTypeEstado"
        Me.GridColumnTransactionTypeEstado.Name = "GridColumnTransactionTypeEstado"
        Me.GridColumnTransactionTypeEstado.UnboundType = DevExpress.Data.UnboundColumnType.Object
        Me.GridColumnTransactionTypeEstado.Visible = True
        Me.GridColumnTransactionTypeEstado.VisibleIndex = 0
        '
        'GridColumnTransactionType
        '
        Me.GridColumnTransactionType.Caption = "TransactionType"
        Me.GridColumnTransactionType.FieldName = "TransactionType"
        Me.GridColumnTransactionType.Name = "GridColumnTransactionType"
        Me.GridColumnTransactionType.Visible = True
        Me.GridColumnTransactionType.VisibleIndex = 1
        '
        'GridColumnTipoDeDocumento
        '
        Me.GridColumnTipoDeDocumento.Caption = "Tipo de Documento"
        Me.GridColumnTipoDeDocumento.FieldName = "GridColumnTipoDeDocumento"
        Me.GridColumnTipoDeDocumento.Name = "GridColumnTipoDeDocumento"
        Me.GridColumnTipoDeDocumento.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnTipoDeDocumento.Visible = True
        Me.GridColumnTipoDeDocumento.VisibleIndex = 2
        '
        'GridColumnTipoDeDocumentoDescricao
        '
        Me.GridColumnTipoDeDocumentoDescricao.Caption = "Descrição"
        Me.GridColumnTipoDeDocumentoDescricao.FieldName = "GridColumnTipoDeDocumentoDescricao"
        Me.GridColumnTipoDeDocumentoDescricao.Name = "GridColumnTipoDeDocumentoDescricao"
        Me.GridColumnTipoDeDocumentoDescricao.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnTipoDeDocumentoDescricao.Visible = True
        Me.GridColumnTipoDeDocumentoDescricao.VisibleIndex = 3
        '
        'GridControlTipoDocumento
        '
        Me.GridControlTipoDocumento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlTipoDocumento.MainView = Me.GridViewTipoDocumento
        Me.GridControlTipoDocumento.Name = "GridControlTipoDocumento"
        Me.GridControlTipoDocumento.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewTipoDocumento})
        '
        'GridViewTipoDocumento
        '
        Me.GridViewTipoDocumento.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colTipoDocumento1, Me.colDescricao2})
        Me.GridViewTipoDocumento.GridControl = Me.GridControlTipoDocumento
        Me.GridViewTipoDocumento.Name = "GridViewTipoDocumento"
        Me.GridViewTipoDocumento.OptionsBehavior.Editable = False
        Me.GridViewTipoDocumento.OptionsSelection.MultiSelect = True
        Me.GridViewTipoDocumento.OptionsView.ShowViewCaption = True
        Me.GridViewTipoDocumento.ViewCaption = "ERP: Tipos de Documento"
        '
        'colTipoDocumento1
        '
        Me.colTipoDocumento1.Caption = "Tipo de Documento"
        Me.colTipoDocumento1.FieldName = "TipoDocumento"
        Me.colTipoDocumento1.Name = "colTipoDocumento1"
        Me.colTipoDocumento1.Visible = True
        Me.colTipoDocumento1.VisibleIndex = 0
        '
        'colDescricao2
        '
        Me.colDescricao2.Caption = "Descrição"
        Me.colDescricao2.FieldName = "Descricao"
        Me.colDescricao2.Name = "colDescricao2"
        Me.colDescricao2.Visible = True
        Me.colDescricao2.VisibleIndex = 1
        '
        'GridControlRegrasTipoDocumento
        '
        Me.GridControlRegrasTipoDocumento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlRegrasTipoDocumento.MainView = Me.GridViewRegrasTipoDocumento
        Me.GridControlRegrasTipoDocumento.Name = "GridControlRegrasTipoDocumento"
        Me.GridControlRegrasTipoDocumento.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewRegrasTipoDocumento})
        Me.GridControlRegrasTipoDocumento.ContextMenuStrip = Me.ContextMenuStripGridRegrasContas
        '
        'GridViewRegrasTipoDocumento
        '
        Me.GridViewRegrasTipoDocumento.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colTransactionType, Me.colTipoDocumento})
        Me.GridViewRegrasTipoDocumento.GridControl = Me.GridControlRegrasTipoDocumento
        Me.GridViewRegrasTipoDocumento.Name = "GridViewRegrasTipoDocumento"
        Me.GridViewRegrasTipoDocumento.OptionsBehavior.Editable = False
        Me.GridViewRegrasTipoDocumento.OptionsSelection.MultiSelect = True
        Me.GridViewRegrasTipoDocumento.OptionsView.ShowViewCaption = True
        Me.GridViewRegrasTipoDocumento.ViewCaption = "Regras: Tipos de Documento"
        '
        'colTransactionType
        '
        Me.colTransactionType.Caption = "TransactionType"
        Me.colTransactionType.FieldName = "TransactionType"
        Me.colTransactionType.Name = "colTransactionType"
        Me.colTransactionType.Visible = True
        Me.colTransactionType.VisibleIndex = 0
        '
        'colTipoDocumento
        '
        Me.colTipoDocumento.Caption = "Tipo de Documento"
        Me.colTipoDocumento.FieldName = "TipoDocumento"
        Me.colTipoDocumento.Name = "colTipoDocumento"
        Me.colTipoDocumento.Visible = True
        Me.colTipoDocumento.VisibleIndex = 1
        '
        'GridControlCustomer
        '
        Me.GridControlCustomer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlCustomer.MainView = Me.GridViewCustomer
        Me.GridControlCustomer.Name = "GridControlCustomer"
        Me.GridControlCustomer.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCustomer})
        '
        'GridViewCustomer
        '
        Me.GridViewCustomer.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnCustomerEstado, Me.GridColumnCustomerID, Me.GridColumnCustomerAccountID, Me.GridColumnCustomerTaxID, Me.GridColumnCustomerCompanyName, Me.GridColumnCustomerAddressDetail, Me.GridColumnCustomerCity, Me.GridColumnCustomerPostalCode, Me.GridColumnCustomerCountry, Me.GridColumnCustomerSelfBillingIndicator, Me.GridColumnCustomerTelephone, Me.GridColumnCustomerFax, Me.GridColumnCustomerWebsite, Me.GridColumnCustomerCodigoCliente})
        Me.GridViewCustomer.GridControl = Me.GridControlCustomer
        Me.GridViewCustomer.Name = "GridViewCustomer"
        Me.GridViewCustomer.OptionsBehavior.Editable = False
        Me.GridViewCustomer.OptionsSelection.MultiSelect = True
        Me.GridViewCustomer.OptionsView.ShowViewCaption = True
        Me.GridViewCustomer.ViewCaption = "SAF-T(PT): Customer"
        '
        'GridColumnCustomerEstado
        '
        Me.GridColumnCustomerEstado.Caption = "Estado"
        Me.GridColumnCustomerEstado.FieldName = "GridColumnCustomerEstado"
        Me.GridColumnCustomerEstado.Name = "GridColumnCustomerEstado"
        Me.GridColumnCustomerEstado.UnboundType = DevExpress.Data.UnboundColumnType.Object
        Me.GridColumnCustomerEstado.Visible = True
        Me.GridColumnCustomerEstado.VisibleIndex = 0
        '
        'GridColumnCustomerID
        '
        Me.GridColumnCustomerID.Caption = "CustomerID"
        Me.GridColumnCustomerID.FieldName = "CustomerID"
        Me.GridColumnCustomerID.Name = "GridColumnCustomerID"
        Me.GridColumnCustomerID.Visible = True
        Me.GridColumnCustomerID.VisibleIndex = 1
        '
        'GridColumnCustomerAccountID
        '
        Me.GridColumnCustomerAccountID.Caption = "AccountID"
        Me.GridColumnCustomerAccountID.FieldName = "AccountID"
        Me.GridColumnCustomerAccountID.Name = "GridColumnCustomerAccountID"
        Me.GridColumnCustomerAccountID.Visible = True
        Me.GridColumnCustomerAccountID.VisibleIndex = 2
        '
        'GridColumnCustomerTaxID
        '
        Me.GridColumnCustomerTaxID.Caption = "CustomerTaxID"
        Me.GridColumnCustomerTaxID.FieldName = "CustomerTaxID"
        Me.GridColumnCustomerTaxID.Name = "GridColumnCustomerTaxID"
        Me.GridColumnCustomerTaxID.Visible = True
        Me.GridColumnCustomerTaxID.VisibleIndex = 3
        '
        'GridColumnCustomerCompanyName
        '
        Me.GridColumnCustomerCompanyName.Caption = "CompanyName"
        Me.GridColumnCustomerCompanyName.FieldName = "CompanyName"
        Me.GridColumnCustomerCompanyName.Name = "GridColumnCustomerCompanyName"
        Me.GridColumnCustomerCompanyName.Visible = True
        Me.GridColumnCustomerCompanyName.VisibleIndex = 4
        '
        'GridColumnCustomerAddressDetail
        '
        Me.GridColumnCustomerAddressDetail.Caption = "AddressDetail"
        Me.GridColumnCustomerAddressDetail.FieldName = "GridColumnCustomerAddressDetail"
        Me.GridColumnCustomerAddressDetail.Name = "GridColumnCustomerAddressDetail"
        Me.GridColumnCustomerAddressDetail.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnCustomerAddressDetail.Visible = True
        Me.GridColumnCustomerAddressDetail.VisibleIndex = 5
        '
        'GridColumnCustomerCity
        '
        Me.GridColumnCustomerCity.Caption = "City"
        Me.GridColumnCustomerCity.FieldName = "GridColumnCustomerCity"
        Me.GridColumnCustomerCity.Name = "GridColumnCustomerCity"
        Me.GridColumnCustomerCity.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnCustomerCity.Visible = True
        Me.GridColumnCustomerCity.VisibleIndex = 6
        '
        'GridColumnCustomerPostalCode
        '
        Me.GridColumnCustomerPostalCode.Caption = "PostalCode"
        Me.GridColumnCustomerPostalCode.FieldName = "GridColumnCustomerPostalCode"
        Me.GridColumnCustomerPostalCode.Name = "GridColumnCustomerPostalCode"
        Me.GridColumnCustomerPostalCode.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnCustomerPostalCode.Visible = True
        Me.GridColumnCustomerPostalCode.VisibleIndex = 7
        '
        'GridColumnCustomerCountry
        '
        Me.GridColumnCustomerCountry.Caption = "Country"
        Me.GridColumnCustomerCountry.FieldName = "GridColumnCustomerCountry"
        Me.GridColumnCustomerCountry.Name = "GridColumnCustomerCountry"
        Me.GridColumnCustomerCountry.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnCustomerCountry.Visible = True
        Me.GridColumnCustomerCountry.VisibleIndex = 8
        '
        'GridColumnCustomerSelfBillingIndicator
        '
        Me.GridColumnCustomerSelfBillingIndicator.Caption = "SelfBillingIndicator"
        Me.GridColumnCustomerSelfBillingIndicator.FieldName = "SelfBillingIndicator"
        Me.GridColumnCustomerSelfBillingIndicator.Name = "GridColumnCustomerSelfBillingIndicator"
        Me.GridColumnCustomerSelfBillingIndicator.Visible = True
        Me.GridColumnCustomerSelfBillingIndicator.VisibleIndex = 9
        '
        'GridColumnCustomerTelephone
        '
        Me.GridColumnCustomerTelephone.Caption = "Telephone"
        Me.GridColumnCustomerTelephone.FieldName = "Telephone"
        Me.GridColumnCustomerTelephone.Name = "GridColumnCustomerTelephone"
        Me.GridColumnCustomerTelephone.Visible = True
        Me.GridColumnCustomerTelephone.VisibleIndex = 10
        '
        'GridColumnCustomerFax
        '
        Me.GridColumnCustomerFax.Caption = "Fax"
        Me.GridColumnCustomerFax.FieldName = "Fax"
        Me.GridColumnCustomerFax.Name = "GridColumnCustomerFax"
        Me.GridColumnCustomerFax.Visible = True
        Me.GridColumnCustomerFax.VisibleIndex = 11
        '
        'GridColumnCustomerWebsite
        '
        Me.GridColumnCustomerWebsite.Caption = "Website"
        Me.GridColumnCustomerWebsite.FieldName = "Website"
        Me.GridColumnCustomerWebsite.Name = "GridColumnCustomerWebsite"
        Me.GridColumnCustomerWebsite.Visible = True
        Me.GridColumnCustomerWebsite.VisibleIndex = 12
        '
        'GridColumnCustomerCodigoCliente
        '
        Me.GridColumnCustomerCodigoCliente.Caption = "Código Cliente"
        Me.GridColumnCustomerCodigoCliente.FieldName = "GridColumnCustomerCodigoCliente"
        Me.GridColumnCustomerCodigoCliente.Name = "GridColumnCustomerCodigoCliente"
        Me.GridColumnCustomerCodigoCliente.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnCustomerCodigoCliente.Visible = True
        Me.GridColumnCustomerCodigoCliente.VisibleIndex = 13
        '
        'GridControlClientes
        '
        Me.GridControlClientes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlClientes.MainView = Me.GridViewClientes
        Me.GridControlClientes.Name = "GridControlClientes"
        Me.GridControlClientes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewClientes})
        '
        'GridViewClientes
        '
        Me.GridViewClientes.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnClienteCliente, Me.GridColumnClienteNome, Me.GridColumnClienteNumContribuinte, Me.GridColumnClienteMorada, Me.GridColumnClienteMorada2, Me.GridColumnClienteLocalidade, Me.GridColumnClienteCp, Me.GridColumnClienteCpLoc, Me.GridColumnClientePais, Me.GridColumnClienteAutoFacturacao, Me.GridColumnClienteTelefone, Me.GridColumnClienteFax, Me.GridColumnClienteEnderecoWeb, Me.GridColumnClienteCustomerID, Me.GridColumnClienteNovo})
        Me.GridViewClientes.GridControl = Me.GridControlClientes
        Me.GridViewClientes.Name = "GridViewClientes"
        Me.GridViewClientes.OptionsBehavior.Editable = False
        Me.GridViewClientes.OptionsSelection.MultiSelect = True
        Me.GridViewClientes.OptionsView.ShowViewCaption = True
        Me.GridViewClientes.ViewCaption = "ERP: Clientes"
        '
        'GridColumnClienteCliente
        '
        Me.GridColumnClienteCliente.Caption = "Cliente"
        Me.GridColumnClienteCliente.FieldName = "Cliente"
        Me.GridColumnClienteCliente.Name = "GridColumnClienteCliente"
        Me.GridColumnClienteCliente.Visible = True
        Me.GridColumnClienteCliente.VisibleIndex = 0
        '
        'GridColumnClienteNome
        '
        Me.GridColumnClienteNome.Caption = "Nome"
        Me.GridColumnClienteNome.FieldName = "Nome"
        Me.GridColumnClienteNome.Name = "GridColumnClienteNome"
        Me.GridColumnClienteNome.Visible = True
        Me.GridColumnClienteNome.VisibleIndex = 1
        '
        'GridColumnClienteNumContribuinte
        '
        Me.GridColumnClienteNumContribuinte.Caption = "Contribuinte"
        Me.GridColumnClienteNumContribuinte.FieldName = "NumContribuinte"
        Me.GridColumnClienteNumContribuinte.Name = "GridColumnClienteNumContribuinte"
        Me.GridColumnClienteNumContribuinte.Visible = True
        Me.GridColumnClienteNumContribuinte.VisibleIndex = 2
        '
        'GridColumnClienteMorada
        '
        Me.GridColumnClienteMorada.Caption = "Morada"
        Me.GridColumnClienteMorada.FieldName = "Morada"
        Me.GridColumnClienteMorada.Name = "GridColumnClienteMorada"
        Me.GridColumnClienteMorada.Visible = True
        Me.GridColumnClienteMorada.VisibleIndex = 3
        '
        'GridColumnClienteMorada2
        '
        Me.GridColumnClienteMorada2.Caption = "Morada 2"
        Me.GridColumnClienteMorada2.FieldName = "Morada2"
        Me.GridColumnClienteMorada2.Name = "GridColumnClienteMorada2"
        Me.GridColumnClienteMorada2.Visible = True
        Me.GridColumnClienteMorada2.VisibleIndex = 4
        '
        'GridColumnClienteLocalidade
        '
        Me.GridColumnClienteLocalidade.Caption = "Localidade"
        Me.GridColumnClienteLocalidade.FieldName = "Localidade"
        Me.GridColumnClienteLocalidade.Name = "GridColumnClienteLocalidade"
        Me.GridColumnClienteLocalidade.Visible = True
        Me.GridColumnClienteLocalidade.VisibleIndex = 5
        '
        'GridColumnClienteCp
        '
        Me.GridColumnClienteCp.Caption = "Código Postal"
        Me.GridColumnClienteCp.FieldName = "CodigoPostal"
        Me.GridColumnClienteCp.Name = "GridColumnClienteCp"
        Me.GridColumnClienteCp.Visible = True
        Me.GridColumnClienteCp.VisibleIndex = 6
        '
        'GridColumnClienteCpLoc
        '
        Me.GridColumnClienteCpLoc.Caption = "Localidade C.P."
        Me.GridColumnClienteCpLoc.FieldName = "CodigoPostalLocalidade"
        Me.GridColumnClienteCpLoc.Name = "GridColumnClienteCpLoc"
        Me.GridColumnClienteCpLoc.Visible = True
        Me.GridColumnClienteCpLoc.VisibleIndex = 7
        '
        'GridColumnClientePais
        '
        Me.GridColumnClientePais.Caption = "País"
        Me.GridColumnClientePais.FieldName = "Pais"
        Me.GridColumnClientePais.Name = "GridColumnClientePais"
        Me.GridColumnClientePais.Visible = True
        Me.GridColumnClientePais.VisibleIndex = 8
        '
        'GridColumnClienteAutoFacturacao
        '
        Me.GridColumnClienteAutoFacturacao.Caption = "Autofacturação"
        Me.GridColumnClienteAutoFacturacao.FieldName = "AutoFacturacao"
        Me.GridColumnClienteAutoFacturacao.Name = "GridColumnClienteAutoFacturacao"
        Me.GridColumnClienteAutoFacturacao.Visible = True
        Me.GridColumnClienteAutoFacturacao.VisibleIndex = 9
        '
        'GridColumnClienteTelefone
        '
        Me.GridColumnClienteTelefone.Caption = "Telefone"
        Me.GridColumnClienteTelefone.FieldName = "Telefone"
        Me.GridColumnClienteTelefone.Name = "GridColumnClienteTelefone"
        Me.GridColumnClienteTelefone.Visible = True
        Me.GridColumnClienteTelefone.VisibleIndex = 10
        '
        'GridColumnClienteFax
        '
        Me.GridColumnClienteFax.Caption = "Fax"
        Me.GridColumnClienteFax.FieldName = "Fax"
        Me.GridColumnClienteFax.Name = "GridColumnClienteFax"
        Me.GridColumnClienteFax.Visible = True
        Me.GridColumnClienteFax.VisibleIndex = 11
        '
        'GridColumnClienteEnderecoWeb
        '
        Me.GridColumnClienteEnderecoWeb.Caption = "Endereço Web"
        Me.GridColumnClienteEnderecoWeb.FieldName = "EnderecoWeb"
        Me.GridColumnClienteEnderecoWeb.Name = "GridColumnClienteEnderecoWeb"
        Me.GridColumnClienteEnderecoWeb.Visible = True
        Me.GridColumnClienteEnderecoWeb.VisibleIndex = 12
        '
        'GridColumnClienteCustomerID
        '
        Me.GridColumnClienteCustomerID.Caption = "CustomerID"
        Me.GridColumnClienteCustomerID.FieldName = "GridColumnClienteCustomerID"
        Me.GridColumnClienteCustomerID.Name = "GridColumnClienteCustomerID"
        Me.GridColumnClienteCustomerID.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnClienteCustomerID.Visible = True
        Me.GridColumnClienteCustomerID.VisibleIndex = 13
        '
        'GridColumnClienteNovo
        '
        Me.GridColumnClienteNovo.Caption = "Novo"
        Me.GridColumnClienteNovo.FieldName = "GridColumnClienteNovo"
        Me.GridColumnClienteNovo.Name = "GridColumnClienteNovo"
        Me.GridColumnClienteNovo.UnboundType = DevExpress.Data.UnboundColumnType.Boolean
        Me.GridColumnClienteNovo.Visible = True
        Me.GridColumnClienteNovo.VisibleIndex = 14
        '
        'GridControlRegrasClientes
        '
        Me.GridControlRegrasClientes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlRegrasClientes.MainView = Me.GridViewRegrasClientes
        Me.GridControlRegrasClientes.Name = "GridControlRegrasClientes"
        Me.GridControlRegrasClientes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewRegrasClientes})
        Me.GridControlRegrasClientes.ContextMenuStrip = Me.ContextMenuStripGridRegrasContas
        '
        'GridViewRegrasClientes
        '
        Me.GridViewRegrasClientes.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnRegraCustomerID, Me.GridColumnRegraCodigoCliente})
        Me.GridViewRegrasClientes.GridControl = Me.GridControlRegrasClientes
        Me.GridViewRegrasClientes.Name = "GridViewRegrasClientes"
        Me.GridViewRegrasClientes.OptionsBehavior.Editable = False
        Me.GridViewRegrasClientes.OptionsSelection.MultiSelect = True
        Me.GridViewRegrasClientes.OptionsView.ShowViewCaption = True
        Me.GridViewRegrasClientes.ViewCaption = "Regras: Clientes"
        '
        'GridColumnRegraCustomerID
        '
        Me.GridColumnRegraCustomerID.Caption = "CustomerID"
        Me.GridColumnRegraCustomerID.FieldName = "CustomerId"
        Me.GridColumnRegraCustomerID.Name = "GridColumnRegraCustomerID"
        Me.GridColumnRegraCustomerID.Visible = True
        Me.GridColumnRegraCustomerID.VisibleIndex = 0
        '
        'GridColumnRegraCodigoCliente
        '
        Me.GridColumnRegraCodigoCliente.Caption = "Código"
        Me.GridColumnRegraCodigoCliente.FieldName = "Codigo"
        Me.GridColumnRegraCodigoCliente.Name = "GridColumnRegraCodigoCliente"
        Me.GridColumnRegraCodigoCliente.Visible = True
        Me.GridColumnRegraCodigoCliente.VisibleIndex = 1
        '
        'GridControlSupplier
        '
        Me.GridControlSupplier.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlSupplier.MainView = Me.GridViewSupplier
        Me.GridControlSupplier.Name = "GridControlSupplier"
        Me.GridControlSupplier.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSupplier})
        '
        'GridViewSupplier
        '
        Me.GridViewSupplier.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColummSupplierEstado, Me.GridColumSupplierID, Me.GridColumnSupplierAccounID, Me.SupplierTaxID, Me.GridColumnSupplierCompanyName, Me.GridColumnSupplierAddressDetail, Me.GridColumnSupplierCity, Me.GridColumnSupplierPostalCode, Me.GridColumnSupplierCountry, Me.GridColumnSpplierSelfBillingIndicator, Me.GridColumnSupplierTelephone, Me.GridColumnSupplierFax, Me.GridColumSupplierWebsite, Me.GridColumnSupplierCodigoFornecedor})
        Me.GridViewSupplier.GridControl = Me.GridControlSupplier
        Me.GridViewSupplier.Name = "GridViewSupplier"
        Me.GridViewSupplier.OptionsBehavior.Editable = False
        Me.GridViewSupplier.OptionsSelection.MultiSelect = True
        Me.GridViewSupplier.OptionsView.ShowViewCaption = True
        Me.GridViewSupplier.ViewCaption = "SAF-T(PT): Supplier"
        '
        'GridColummSupplierEstado
        '
        Me.GridColummSupplierEstado.Caption = "Estado"
        Me.GridColummSupplierEstado.FieldName = "GridColummSupplierEstado"
        Me.GridColummSupplierEstado.Name = "GridColummSupplierEstado"
        Me.GridColummSupplierEstado.UnboundType = DevExpress.Data.UnboundColumnType.Object
        Me.GridColummSupplierEstado.Visible = True
        Me.GridColummSupplierEstado.VisibleIndex = 0
        '
        'GridColumSupplierID
        '
        Me.GridColumSupplierID.Caption = "SupplierID"
        Me.GridColumSupplierID.FieldName = "SupplierID"
        Me.GridColumSupplierID.Name = "GridColumSupplierID"
        Me.GridColumSupplierID.Visible = True
        Me.GridColumSupplierID.VisibleIndex = 1
        '
        'GridColumnSupplierAccounID
        '
        Me.GridColumnSupplierAccounID.Caption = "AccountID"
        Me.GridColumnSupplierAccounID.FieldName = "AccountID"
        Me.GridColumnSupplierAccounID.Name = "GridColumnSupplierAccounID"
        Me.GridColumnSupplierAccounID.Visible = True
        Me.GridColumnSupplierAccounID.VisibleIndex = 2
        '
        'SupplierTaxID
        '
        Me.SupplierTaxID.Caption = "SupplierTaxID"
        Me.SupplierTaxID.FieldName = "SupplierTaxID"
        Me.SupplierTaxID.Name = "SupplierTaxID"
        Me.SupplierTaxID.Visible = True
        Me.SupplierTaxID.VisibleIndex = 3
        '
        'GridColumnSupplierCompanyName
        '
        Me.GridColumnSupplierCompanyName.Caption = "CompanyName"
        Me.GridColumnSupplierCompanyName.FieldName = "CompanyName"
        Me.GridColumnSupplierCompanyName.Name = "GridColumnSupplierCompanyName"
        Me.GridColumnSupplierCompanyName.Visible = True
        Me.GridColumnSupplierCompanyName.VisibleIndex = 4
        '
        'GridColumnSupplierAddressDetail
        '
        Me.GridColumnSupplierAddressDetail.Caption = "AddressDetail"
        Me.GridColumnSupplierAddressDetail.FieldName = "GridColumnSupplierAddressDetail"
        Me.GridColumnSupplierAddressDetail.Name = "GridColumnSupplierAddressDetail"
        Me.GridColumnSupplierAddressDetail.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnSupplierAddressDetail.Visible = True
        Me.GridColumnSupplierAddressDetail.VisibleIndex = 5
        '
        'GridColumnSupplierCity
        '
        Me.GridColumnSupplierCity.Caption = "City"
        Me.GridColumnSupplierCity.FieldName = "GridColumnSupplierCity"
        Me.GridColumnSupplierCity.Name = "GridColumnSupplierCity"
        Me.GridColumnSupplierCity.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnSupplierCity.Visible = True
        Me.GridColumnSupplierCity.VisibleIndex = 6
        '
        'GridColumnSupplierPostalCode
        '
        Me.GridColumnSupplierPostalCode.Caption = "PostalCode"
        Me.GridColumnSupplierPostalCode.FieldName = "GridColumnSupplierPostalCode"
        Me.GridColumnSupplierPostalCode.Name = "GridColumnSupplierPostalCode"
        Me.GridColumnSupplierPostalCode.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnSupplierPostalCode.Visible = True
        Me.GridColumnSupplierPostalCode.VisibleIndex = 7
        '
        'GridColumnSupplierCountry
        '
        Me.GridColumnSupplierCountry.Caption = "Country"
        Me.GridColumnSupplierCountry.FieldName = "GridColumnSupplierCountry"
        Me.GridColumnSupplierCountry.Name = "GridColumnSupplierCountry"
        Me.GridColumnSupplierCountry.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnSupplierCountry.Visible = True
        Me.GridColumnSupplierCountry.VisibleIndex = 8
        '
        'GridColumnSpplierSelfBillingIndicator
        '
        Me.GridColumnSpplierSelfBillingIndicator.Caption = "SelfBillingIndicator"
        Me.GridColumnSpplierSelfBillingIndicator.FieldName = "SelfBillingIndicator"
        Me.GridColumnSpplierSelfBillingIndicator.Name = "GridColumnSpplierSelfBillingIndicator"
        Me.GridColumnSpplierSelfBillingIndicator.Visible = True
        Me.GridColumnSpplierSelfBillingIndicator.VisibleIndex = 9
        '
        'GridColumnSupplierTelephone
        '
        Me.GridColumnSupplierTelephone.Caption = "Telephone"
        Me.GridColumnSupplierTelephone.FieldName = "Telephone"
        Me.GridColumnSupplierTelephone.Name = "GridColumnSupplierTelephone"
        Me.GridColumnSupplierTelephone.Visible = True
        Me.GridColumnSupplierTelephone.VisibleIndex = 10
        '
        'GridColumnSupplierFax
        '
        Me.GridColumnSupplierFax.Caption = "Fax"
        Me.GridColumnSupplierFax.FieldName = "Fax"
        Me.GridColumnSupplierFax.Name = "GridColumnSupplierFax"
        Me.GridColumnSupplierFax.Visible = True
        Me.GridColumnSupplierFax.VisibleIndex = 11
        '
        'GridColumSupplierWebsite
        '
        Me.GridColumSupplierWebsite.Caption = "Website"
        Me.GridColumSupplierWebsite.FieldName = "Website"
        Me.GridColumSupplierWebsite.Name = "GridColumSupplierWebsite"
        Me.GridColumSupplierWebsite.Visible = True
        Me.GridColumSupplierWebsite.VisibleIndex = 12
        '
        'GridColumnSupplierCodigoFornecedor
        '
        Me.GridColumnSupplierCodigoFornecedor.Caption = "Código Fornecedor"
        Me.GridColumnSupplierCodigoFornecedor.FieldName = "GridColumnSupplierCodigoFornecedor"
        Me.GridColumnSupplierCodigoFornecedor.Name = "GridColumnSupplierCodigoFornecedor"
        Me.GridColumnSupplierCodigoFornecedor.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnSupplierCodigoFornecedor.Visible = True
        Me.GridColumnSupplierCodigoFornecedor.VisibleIndex = 13
        '
        'GridControlFornecedores
        '
        Me.GridControlFornecedores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlFornecedores.MainView = Me.GridViewFornecedores
        Me.GridControlFornecedores.Name = "GridControlFornecedores"
        Me.GridControlFornecedores.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewFornecedores})
        '
        'GridViewFornecedores
        '
        Me.GridViewFornecedores.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnFornecedorFornecedor, Me.GridColumnFornecedorNome, Me.GridColumnFornecedorNumContribuinte, Me.GridColumnFornecedorMorada, Me.GridColumnFornecedorMorada2, Me.GridColumnFornecedorLocalidade, Me.GridColumnFornecedorCodigoPostal, Me.GridColumnFornecedorCodigoPostalLocalidade, Me.GridColumnFornecedorPais, Me.GridColumnFornecedorAutoFacturacao, Me.GridColumnFornecedorTelefone, Me.GridColumnForneceedorFax, Me.GridColumnFornecedorEnderecoWeb, Me.GridColumnFornecedorSupplierId, Me.GridColumnFornecedorNovo})
        Me.GridViewFornecedores.GridControl = Me.GridControlFornecedores
        Me.GridViewFornecedores.Name = "GridViewFornecedores"
        Me.GridViewFornecedores.OptionsBehavior.Editable = False
        Me.GridViewFornecedores.OptionsSelection.MultiSelect = True
        Me.GridViewFornecedores.OptionsView.ShowViewCaption = True
        Me.GridViewFornecedores.ViewCaption = "ERP: Fornecedores"
        '
        'GridColumnFornecedorFornecedor
        '
        Me.GridColumnFornecedorFornecedor.Caption = "Fornecedor"
        Me.GridColumnFornecedorFornecedor.FieldName = "Fornecedor"
        Me.GridColumnFornecedorFornecedor.Name = "GridColumnFornecedorFornecedor"
        Me.GridColumnFornecedorFornecedor.Visible = True
        Me.GridColumnFornecedorFornecedor.VisibleIndex = 0
        '
        'GridColumnFornecedorNome
        '
        Me.GridColumnFornecedorNome.Caption = "Nome"
        Me.GridColumnFornecedorNome.FieldName = "Nome"
        Me.GridColumnFornecedorNome.Name = "GridColumnFornecedorNome"
        Me.GridColumnFornecedorNome.Visible = True
        Me.GridColumnFornecedorNome.VisibleIndex = 1
        '
        'GridColumnFornecedorNumContribuinte
        '
        Me.GridColumnFornecedorNumContribuinte.Caption = "Contribuinte"
        Me.GridColumnFornecedorNumContribuinte.FieldName = "NumContribuinte"
        Me.GridColumnFornecedorNumContribuinte.Name = "GridColumnFornecedorNumContribuinte"
        Me.GridColumnFornecedorNumContribuinte.Visible = True
        Me.GridColumnFornecedorNumContribuinte.VisibleIndex = 2
        '
        'GridColumnFornecedorMorada
        '
        Me.GridColumnFornecedorMorada.Caption = "Morada"
        Me.GridColumnFornecedorMorada.FieldName = "Morada"
        Me.GridColumnFornecedorMorada.Name = "GridColumnFornecedorMorada"
        Me.GridColumnFornecedorMorada.Visible = True
        Me.GridColumnFornecedorMorada.VisibleIndex = 3
        '
        'GridColumnFornecedorMorada2
        '
        Me.GridColumnFornecedorMorada2.Caption = "Morada 2"
        Me.GridColumnFornecedorMorada2.FieldName = "Morada2"
        Me.GridColumnFornecedorMorada2.Name = "GridColumnFornecedorMorada2"
        Me.GridColumnFornecedorMorada2.Visible = True
        Me.GridColumnFornecedorMorada2.VisibleIndex = 4
        '
        'GridColumnFornecedorLocalidade
        '
        Me.GridColumnFornecedorLocalidade.Caption = "Localidade"
        Me.GridColumnFornecedorLocalidade.FieldName = "Localidade"
        Me.GridColumnFornecedorLocalidade.Name = "GridColumnFornecedorLocalidade"
        Me.GridColumnFornecedorLocalidade.Visible = True
        Me.GridColumnFornecedorLocalidade.VisibleIndex = 5
        '
        'GridColumnFornecedorCodigoPostal
        '
        Me.GridColumnFornecedorCodigoPostal.Caption = "Código Postal"
        Me.GridColumnFornecedorCodigoPostal.FieldName = "CodigoPostal"
        Me.GridColumnFornecedorCodigoPostal.Name = "GridColumnFornecedorCodigoPostal"
        Me.GridColumnFornecedorCodigoPostal.Visible = True
        Me.GridColumnFornecedorCodigoPostal.VisibleIndex = 6
        '
        'GridColumnFornecedorCodigoPostalLocalidade
        '
        Me.GridColumnFornecedorCodigoPostalLocalidade.Caption = "Localidade C.P."
        Me.GridColumnFornecedorCodigoPostalLocalidade.FieldName = "CodigoPostalLocalidade"
        Me.GridColumnFornecedorCodigoPostalLocalidade.Name = "GridColumnFornecedorCodigoPostalLocalidade"
        Me.GridColumnFornecedorCodigoPostalLocalidade.Visible = True
        Me.GridColumnFornecedorCodigoPostalLocalidade.VisibleIndex = 7
        '
        'GridColumnFornecedorPais
        '
        Me.GridColumnFornecedorPais.Caption = "País"
        Me.GridColumnFornecedorPais.FieldName = "Pais"
        Me.GridColumnFornecedorPais.Name = "GridColumnFornecedorPais"
        Me.GridColumnFornecedorPais.Visible = True
        Me.GridColumnFornecedorPais.VisibleIndex = 8
        '
        'GridColumnFornecedorAutoFacturacao
        '
        Me.GridColumnFornecedorAutoFacturacao.Caption = "Autofacturação"
        Me.GridColumnFornecedorAutoFacturacao.FieldName = "AutoFacturacao"
        Me.GridColumnFornecedorAutoFacturacao.Name = "GridColumnFornecedorAutoFacturacao"
        Me.GridColumnFornecedorAutoFacturacao.Visible = True
        Me.GridColumnFornecedorAutoFacturacao.VisibleIndex = 9
        '
        'GridColumnFornecedorTelefone
        '
        Me.GridColumnFornecedorTelefone.Caption = "Telefone"
        Me.GridColumnFornecedorTelefone.FieldName = "Telefone"
        Me.GridColumnFornecedorTelefone.Name = "GridColumnFornecedorTelefone"
        Me.GridColumnFornecedorTelefone.Visible = True
        Me.GridColumnFornecedorTelefone.VisibleIndex = 10
        '
        'GridColumnForneceedorFax
        '
        Me.GridColumnForneceedorFax.Caption = "Fax"
        Me.GridColumnForneceedorFax.FieldName = "Fax"
        Me.GridColumnForneceedorFax.Name = "GridColumnForneceedorFax"
        Me.GridColumnForneceedorFax.Visible = True
        Me.GridColumnForneceedorFax.VisibleIndex = 11
        '
        'GridColumnFornecedorEnderecoWeb
        '
        Me.GridColumnFornecedorEnderecoWeb.Caption = "Endereço Web"
        Me.GridColumnFornecedorEnderecoWeb.FieldName = "EnderecoWeb"
        Me.GridColumnFornecedorEnderecoWeb.Name = "GridColumnFornecedorEnderecoWeb"
        Me.GridColumnFornecedorEnderecoWeb.Visible = True
        Me.GridColumnFornecedorEnderecoWeb.VisibleIndex = 12
        '
        'GridColumnFornecedorSupplierId
        '
        Me.GridColumnFornecedorSupplierId.Caption = "SupplierID"
        Me.GridColumnFornecedorSupplierId.FieldName = "GridColumnFornecedorSupplierId"
        Me.GridColumnFornecedorSupplierId.Name = "GridColumnFornecedorSupplierId"
        Me.GridColumnFornecedorSupplierId.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.GridColumnFornecedorSupplierId.Visible = True
        Me.GridColumnFornecedorSupplierId.VisibleIndex = 13
        '
        'GridColumnFornecedorNovo
        '
        Me.GridColumnFornecedorNovo.Caption = "Novo"
        Me.GridColumnFornecedorNovo.FieldName = "GridColumnFornecedorNovo"
        Me.GridColumnFornecedorNovo.Name = "GridColumnFornecedorNovo"
        Me.GridColumnFornecedorNovo.UnboundType = DevExpress.Data.UnboundColumnType.Boolean
        Me.GridColumnFornecedorNovo.Visible = True
        Me.GridColumnFornecedorNovo.VisibleIndex = 14
        '
        'GridControlRegrasFornecedores
        '
        Me.GridControlRegrasFornecedores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlRegrasFornecedores.MainView = Me.GridViewRegrasFornecedores
        Me.GridControlRegrasFornecedores.Name = "GridControlRegrasFornecedores"
        Me.GridControlRegrasFornecedores.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewRegrasFornecedores})
        Me.GridControlRegrasFornecedores.ContextMenuStrip = Me.ContextMenuStripGridRegrasContas
        '
        'GridViewRegrasFornecedores
        '
        Me.GridViewRegrasFornecedores.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnRegraSupplierID, Me.GridColumnRegraCodigoFornecedor})
        Me.GridViewRegrasFornecedores.GridControl = Me.GridControlRegrasFornecedores
        Me.GridViewRegrasFornecedores.Name = "GridViewRegrasFornecedores"
        Me.GridViewRegrasFornecedores.OptionsBehavior.Editable = False
        Me.GridViewRegrasFornecedores.OptionsSelection.MultiSelect = True
        Me.GridViewRegrasFornecedores.OptionsView.ShowViewCaption = True
        Me.GridViewRegrasFornecedores.ViewCaption = "Regras: Fornecedores"
        '
        'GridColumnRegraSupplierID
        '
        Me.GridColumnRegraSupplierID.Caption = "SupplierID"
        Me.GridColumnRegraSupplierID.FieldName = "SupplierID"
        Me.GridColumnRegraSupplierID.Name = "GridColumnRegraSupplierID"
        Me.GridColumnRegraSupplierID.Visible = True
        Me.GridColumnRegraSupplierID.VisibleIndex = 0
        '
        'GridColumnRegraCodigoFornecedor
        '
        Me.GridColumnRegraCodigoFornecedor.Caption = "Código"
        Me.GridColumnRegraCodigoFornecedor.FieldName = "Codigo"
        Me.GridColumnRegraCodigoFornecedor.Name = "GridColumnRegraCodigoFornecedor"
        Me.GridColumnRegraCodigoFornecedor.Visible = True
        Me.GridColumnRegraCodigoFornecedor.VisibleIndex = 1
        Me.RepositoryItemImageComboBoxIconeGeneralLedger.Name = "RepositoryItemImageComboBoxIconeGeneralLedger"
        Me.RepositoryItemImageComboBoxJournalEstado.Name = "RepositoryItemImageComboBoxJournalEstado"
        Me.RepositoryItemImageComboBoxTransactionTypeEstado.Name = "RepositoryItemImageComboBoxTransactionTypeEstado"
        Me.RepositoryItemImageComboBoxCustomerEstado.Name = "RepositoryItemImageComboBoxCustomerEstado"
        Me.RepositoryItemImageComboBoxSupplierEstado.Name = "RepositoryItemImageComboBoxSupplierEstado"
        '
        'ImageListContaIcone: 0 Aguarda, 1 Erro, 2 OK, 3 Aviso
        '
        Me.ImageListContaIcone.Images.Add("Aguarda", New System.Drawing.Bitmap(16, 16))
        Me.ImageListContaIcone.Images.Add("Erro", New System.Drawing.Bitmap(16, 16))
        Me.ImageListContaIcone.Images.Add("OK", New System.Drawing.Bitmap(16, 16))
        Me.ImageListContaIcone.Images.Add("Aviso", New System.Drawing.Bitmap(16, 16))
        '
        'ContextMenuStripGridRegrasContas
        '
        Me.ContextMenuStripGridRegrasContas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCopiar, Me.ToolStripMenuItemColar})
        Me.ContextMenuStripGridRegrasContas.Name = "ContextMenuStripGridRegrasContas"
        Me.ToolStripMenuItemCopiar.Name = "ToolStripMenuItemCopiar"
        Me.ToolStripMenuItemCopiar.Text = "Copiar"
        Me.ToolStripMenuItemColar.Name = "ToolStripMenuItemColar"
        Me.ToolStripMenuItemColar.Text = "Colar"
        '
        'ContextMenuStripCopiarGeneralLedger
        '
        Me.ContextMenuStripCopiarGeneralLedger.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCopiarGeneralLedger})
        Me.ContextMenuStripCopiarGeneralLedger.Name = "ContextMenuStripCopiarGeneralLedger"
        Me.ToolStripMenuItemCopiarGeneralLedger.Name = "ToolStripMenuItemCopiarGeneralLedger"
        Me.ToolStripMenuItemCopiarGeneralLedger.Text = "Copiar"
        '
        'ContextMenuStripCopiarPlanoContas
        '
        Me.ContextMenuStripCopiarPlanoContas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCopiarPlanoContas})
        Me.ContextMenuStripCopiarPlanoContas.Name = "ContextMenuStripCopiarPlanoContas"
        Me.ToolStripMenuItemCopiarPlanoContas.Name = "ToolStripMenuItemCopiarPlanoContas"
        Me.ToolStripMenuItemCopiarPlanoContas.Text = "Copiar"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 15)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Text = "Ficheiro:"
        '
        'TextEditFicheiroSAFTPT
        '
        Me.TextEditFicheiroSAFTPT.Location = New System.Drawing.Point(80, 12)
        Me.TextEditFicheiroSAFTPT.Name = "TextEditFicheiroSAFTPT"
        Me.TextEditFicheiroSAFTPT.Size = New System.Drawing.Size(700, 20)
        '
        'GroupBoxSAFTPT
        '
        Me.GroupBoxSAFTPT.Controls.Add(Me.CheckEditSAFTMostrarApenasContasComMovimento)
        Me.GroupBoxSAFTPT.Controls.Add(Me.CheckEditSAFTMostrarApenasCustomersComMovimento)
        Me.GroupBoxSAFTPT.Controls.Add(Me.CheckEditSAFTMostrarApenasSuppliersComMovimento)
        Me.GroupBoxSAFTPT.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxSAFTPT.Name = "GroupBoxSAFTPT"
        Me.GroupBoxSAFTPT.Size = New System.Drawing.Size(460, 110)
        Me.GroupBoxSAFTPT.Text = "SAF-T(PT)"
        '
        'CheckEditSAFTMostrarApenasContasComMovimento
        '
        Me.CheckEditSAFTMostrarApenasContasComMovimento.Location = New System.Drawing.Point(12, 22)
        Me.CheckEditSAFTMostrarApenasContasComMovimento.Name = "CheckEditSAFTMostrarApenasContasComMovimento"
        Me.CheckEditSAFTMostrarApenasContasComMovimento.Size = New System.Drawing.Size(430, 20)
        Me.CheckEditSAFTMostrarApenasContasComMovimento.Text = "Mostrar apenas as contas com movimento"
        '
        'CheckEditSAFTMostrarApenasCustomersComMovimento
        '
        Me.CheckEditSAFTMostrarApenasCustomersComMovimento.Location = New System.Drawing.Point(12, 48)
        Me.CheckEditSAFTMostrarApenasCustomersComMovimento.Name = "CheckEditSAFTMostrarApenasCustomersComMovimento"
        Me.CheckEditSAFTMostrarApenasCustomersComMovimento.Size = New System.Drawing.Size(430, 20)
        Me.CheckEditSAFTMostrarApenasCustomersComMovimento.Text = "Mostrar apenas os clientes (Customer) com movimento"
        '
        'CheckEditSAFTMostrarApenasSuppliersComMovimento
        '
        Me.CheckEditSAFTMostrarApenasSuppliersComMovimento.Location = New System.Drawing.Point(12, 74)
        Me.CheckEditSAFTMostrarApenasSuppliersComMovimento.Name = "CheckEditSAFTMostrarApenasSuppliersComMovimento"
        Me.CheckEditSAFTMostrarApenasSuppliersComMovimento.Size = New System.Drawing.Size(430, 20)
        Me.CheckEditSAFTMostrarApenasSuppliersComMovimento.Text = "Mostrar apenas os fornecedores (Supplier) com movimento"
        '
        'GroupBoxPlanoContas
        '
        Me.GroupBoxPlanoContas.Controls.Add(Me.LabelControl3)
        Me.GroupBoxPlanoContas.Controls.Add(Me.ComboBoxEditExercicio)
        Me.GroupBoxPlanoContas.Controls.Add(Me.CheckEditPermiteAlterarContaIntegradoraParaMovimento)
        Me.GroupBoxPlanoContas.Location = New System.Drawing.Point(12, 134)
        Me.GroupBoxPlanoContas.Name = "GroupBoxPlanoContas"
        Me.GroupBoxPlanoContas.Size = New System.Drawing.Size(460, 84)
        Me.GroupBoxPlanoContas.Text = "Plano de Contas"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(12, 26)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(120, 20)
        Me.LabelControl3.Text = "Exercício:"
        '
        'ComboBoxEditExercicio
        '
        Me.ComboBoxEditExercicio.Location = New System.Drawing.Point(140, 22)
        Me.ComboBoxEditExercicio.Name = "ComboBoxEditExercicio"
        Me.ComboBoxEditExercicio.Size = New System.Drawing.Size(120, 20)
        '
        'CheckEditPermiteAlterarContaIntegradoraParaMovimento
        '
        Me.CheckEditPermiteAlterarContaIntegradoraParaMovimento.Location = New System.Drawing.Point(12, 52)
        Me.CheckEditPermiteAlterarContaIntegradoraParaMovimento.Name = "CheckEditPermiteAlterarContaIntegradoraParaMovimento"
        Me.CheckEditPermiteAlterarContaIntegradoraParaMovimento.Size = New System.Drawing.Size(430, 20)
        Me.CheckEditPermiteAlterarContaIntegradoraParaMovimento.Text = "Permite alterar conta de movimento para conta integradora"
        '
        'GroupBoxTerceiros
        '
        Me.GroupBoxTerceiros.Controls.Add(Me.CheckEditCriaFichasClientes)
        Me.GroupBoxTerceiros.Controls.Add(Me.CheckEditCriaFichasFornecedores)
        Me.GroupBoxTerceiros.Location = New System.Drawing.Point(12, 230)
        Me.GroupBoxTerceiros.Name = "GroupBoxTerceiros"
        Me.GroupBoxTerceiros.Size = New System.Drawing.Size(460, 84)
        Me.GroupBoxTerceiros.Text = "Terceiros"
        '
        'CheckEditCriaFichasClientes
        '
        Me.CheckEditCriaFichasClientes.Location = New System.Drawing.Point(12, 22)
        Me.CheckEditCriaFichasClientes.Name = "CheckEditCriaFichasClientes"
        Me.CheckEditCriaFichasClientes.Size = New System.Drawing.Size(430, 20)
        Me.CheckEditCriaFichasClientes.Text = "Criar clientes"
        '
        'CheckEditCriaFichasFornecedores
        '
        Me.CheckEditCriaFichasFornecedores.Location = New System.Drawing.Point(12, 48)
        Me.CheckEditCriaFichasFornecedores.Name = "CheckEditCriaFichasFornecedores"
        Me.CheckEditCriaFichasFornecedores.Size = New System.Drawing.Size(430, 20)
        Me.CheckEditCriaFichasFornecedores.Text = "Criar fornecedores"
        '
        'GroupBoxMovimentos
        '
        Me.GroupBoxMovimentos.Controls.Add(Me.CheckEditImportarMovimentos)
        Me.GroupBoxMovimentos.Controls.Add(Me.CheckEditSimularImportacaoMovimentos)
        Me.GroupBoxMovimentos.Controls.Add(Me.CheckEditRenumerarMovimentos)
        Me.GroupBoxMovimentos.Controls.Add(Me.CheckEditPermiteSubstituirMovimentos)
        Me.GroupBoxMovimentos.Controls.Add(Me.CheckEditInserirInformacaoRecapitulativos)
        Me.GroupBoxMovimentos.Controls.Add(Me.CheckEditIgnorarMovimentosZero)
        Me.GroupBoxMovimentos.Controls.Add(Me.CheckEditPermiteMovimentosNaoBalanceados)
        Me.GroupBoxMovimentos.Controls.Add(Me.LabelControl4)
        Me.GroupBoxMovimentos.Controls.Add(Me.ComboBoxEditTipoLancamento)
        Me.GroupBoxMovimentos.Controls.Add(Me.CheckEditCriaDocumentoAbertura)
        Me.GroupBoxMovimentos.Controls.Add(Me.LabelControl5)
        Me.GroupBoxMovimentos.Controls.Add(Me.LookUpEditDiarioAbertura)
        Me.GroupBoxMovimentos.Controls.Add(Me.LabelControl6)
        Me.GroupBoxMovimentos.Controls.Add(Me.LookUpEditTipoDocumentoAbertura)
        Me.GroupBoxMovimentos.Controls.Add(Me.LabelControl7)
        Me.GroupBoxMovimentos.Controls.Add(Me.ComboBoxEditDiaAbertura)
        Me.GroupBoxMovimentos.Controls.Add(Me.LabelControl8)
        Me.GroupBoxMovimentos.Controls.Add(Me.ComboBoxEditMesAbertura)
        Me.GroupBoxMovimentos.Location = New System.Drawing.Point(490, 12)
        Me.GroupBoxMovimentos.Name = "GroupBoxMovimentos"
        Me.GroupBoxMovimentos.Size = New System.Drawing.Size(480, 380)
        Me.GroupBoxMovimentos.Text = "Movimentos"
        '
        'CheckEditImportarMovimentos
        '
        Me.CheckEditImportarMovimentos.Location = New System.Drawing.Point(12, 22)
        Me.CheckEditImportarMovimentos.Name = "CheckEditImportarMovimentos"
        Me.CheckEditImportarMovimentos.Size = New System.Drawing.Size(440, 20)
        Me.CheckEditImportarMovimentos.Text = "Importar movimentos"
        '
        'CheckEditSimularImportacaoMovimentos
        '
        Me.CheckEditSimularImportacaoMovimentos.Location = New System.Drawing.Point(12, 48)
        Me.CheckEditSimularImportacaoMovimentos.Name = "CheckEditSimularImportacaoMovimentos"
        Me.CheckEditSimularImportacaoMovimentos.Size = New System.Drawing.Size(440, 20)
        Me.CheckEditSimularImportacaoMovimentos.Text = "Simular a importação de movimentos (não grava)"
        '
        'CheckEditRenumerarMovimentos
        '
        Me.CheckEditRenumerarMovimentos.Location = New System.Drawing.Point(12, 74)
        Me.CheckEditRenumerarMovimentos.Name = "CheckEditRenumerarMovimentos"
        Me.CheckEditRenumerarMovimentos.Size = New System.Drawing.Size(440, 20)
        Me.CheckEditRenumerarMovimentos.Text = "Renumerar movimentos"
        '
        'CheckEditPermiteSubstituirMovimentos
        '
        Me.CheckEditPermiteSubstituirMovimentos.Location = New System.Drawing.Point(12, 100)
        Me.CheckEditPermiteSubstituirMovimentos.Name = "CheckEditPermiteSubstituirMovimentos"
        Me.CheckEditPermiteSubstituirMovimentos.Size = New System.Drawing.Size(440, 20)
        Me.CheckEditPermiteSubstituirMovimentos.Text = "Permite substituir movimentos"
        '
        'CheckEditInserirInformacaoRecapitulativos
        '
        Me.CheckEditInserirInformacaoRecapitulativos.Location = New System.Drawing.Point(12, 126)
        Me.CheckEditInserirInformacaoRecapitulativos.Name = "CheckEditInserirInformacaoRecapitulativos"
        Me.CheckEditInserirInformacaoRecapitulativos.Size = New System.Drawing.Size(440, 20)
        Me.CheckEditInserirInformacaoRecapitulativos.Text = "Inserir informação para Recapitulativos"
        '
        'CheckEditIgnorarMovimentosZero
        '
        Me.CheckEditIgnorarMovimentosZero.Location = New System.Drawing.Point(12, 152)
        Me.CheckEditIgnorarMovimentosZero.Name = "CheckEditIgnorarMovimentosZero"
        Me.CheckEditIgnorarMovimentosZero.Size = New System.Drawing.Size(440, 20)
        Me.CheckEditIgnorarMovimentosZero.Text = "Ignorar movimentos com valor igual a zero"
        '
        'CheckEditPermiteMovimentosNaoBalanceados
        '
        Me.CheckEditPermiteMovimentosNaoBalanceados.Location = New System.Drawing.Point(12, 178)
        Me.CheckEditPermiteMovimentosNaoBalanceados.Name = "CheckEditPermiteMovimentosNaoBalanceados"
        Me.CheckEditPermiteMovimentosNaoBalanceados.Size = New System.Drawing.Size(440, 20)
        Me.CheckEditPermiteMovimentosNaoBalanceados.Text = "Permite movimentos não balanceados"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(12, 208)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(140, 20)
        Me.LabelControl4.Text = "Tipo de Lançamento:"
        '
        'ComboBoxEditTipoLancamento
        '
        Me.ComboBoxEditTipoLancamento.Location = New System.Drawing.Point(160, 204)
        Me.ComboBoxEditTipoLancamento.Name = "ComboBoxEditTipoLancamento"
        Me.ComboBoxEditTipoLancamento.Size = New System.Drawing.Size(120, 20)
        '
        'CheckEditCriaDocumentoAbertura
        '
        Me.CheckEditCriaDocumentoAbertura.Location = New System.Drawing.Point(12, 236)
        Me.CheckEditCriaDocumentoAbertura.Name = "CheckEditCriaDocumentoAbertura"
        Me.CheckEditCriaDocumentoAbertura.Size = New System.Drawing.Size(440, 20)
        Me.CheckEditCriaDocumentoAbertura.Text = "Criar documento de abertura"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(30, 266)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(120, 20)
        Me.LabelControl5.Text = "Diário:"
        '
        'LookUpEditDiarioAbertura
        '
        Me.LookUpEditDiarioAbertura.Location = New System.Drawing.Point(160, 262)
        Me.LookUpEditDiarioAbertura.Name = "LookUpEditDiarioAbertura"
        Me.LookUpEditDiarioAbertura.Size = New System.Drawing.Size(200, 20)
        Me.LookUpEditDiarioAbertura.Properties.DisplayMember = "Diario"
        Me.LookUpEditDiarioAbertura.Properties.ValueMember = "Diario"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(30, 294)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(120, 20)
        Me.LabelControl6.Text = "Tipo de Documento:"
        '
        'LookUpEditTipoDocumentoAbertura
        '
        Me.LookUpEditTipoDocumentoAbertura.Location = New System.Drawing.Point(160, 290)
        Me.LookUpEditTipoDocumentoAbertura.Name = "LookUpEditTipoDocumentoAbertura"
        Me.LookUpEditTipoDocumentoAbertura.Size = New System.Drawing.Size(200, 20)
        Me.LookUpEditTipoDocumentoAbertura.Properties.DisplayMember = "TipoDocumento"
        Me.LookUpEditTipoDocumentoAbertura.Properties.ValueMember = "TipoDocumento"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(30, 322)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(120, 20)
        Me.LabelControl7.Text = "Dia:"
        '
        'ComboBoxEditDiaAbertura
        '
        Me.ComboBoxEditDiaAbertura.Location = New System.Drawing.Point(160, 318)
        Me.ComboBoxEditDiaAbertura.Name = "ComboBoxEditDiaAbertura"
        Me.ComboBoxEditDiaAbertura.Size = New System.Drawing.Size(80, 20)
        Me.ComboBoxEditDiaAbertura.Properties.Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31})
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(30, 350)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(120, 20)
        Me.LabelControl8.Text = "Mês:"
        '
        'ComboBoxEditMesAbertura
        '
        Me.ComboBoxEditMesAbertura.Location = New System.Drawing.Point(160, 346)
        Me.ComboBoxEditMesAbertura.Name = "ComboBoxEditMesAbertura"
        Me.ComboBoxEditMesAbertura.Size = New System.Drawing.Size(80, 20)
        Me.ComboBoxEditMesAbertura.Properties.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15"})
        '
        'GrelhaRegisto
        '
        Me.GrelhaRegisto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrelhaRegisto.Name = "GrelhaRegisto"
        '
        'ImportadorInterface
        '
        Me.Controls.Add(Me.XtraTabControlMain)
        Me.Name = "ImportadorInterface"
        Me.Size = New System.Drawing.Size(1000, 500)
        Me.ResumeLayout(False)

    End Sub

End Class

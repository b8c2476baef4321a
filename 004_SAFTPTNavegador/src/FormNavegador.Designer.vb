Partial Class FormNavegador
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormNavegador))
        Me.SplitContainerControlPrincipal = New DevExpress.XtraEditors.SplitContainerControl()
        Me.XtraTabControlPrincipal = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPageJournals = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlJournals = New DevExpress.XtraGrid.GridControl()
        Me.JournalBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataSetSAFTPT = New SAFTPT.DataSetSAFTPT()
        Me.GridViewJournals = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colJournalID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RibbonControlMain = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.BarButtonItemAbrir = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageBase = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupBase = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlJournalTransaction = New DevExpress.XtraGrid.GridControl()
        Me.FKJournalTransactionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewJournalTransaction = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colTransactionID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPeriod = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTransactionDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSourceID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDocArchivalNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTransactionType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGLPostingDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSupplierID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colJournalID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAno = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDiario = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNumDiario = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTipoLancamento = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCustomerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTipoDocumento = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlJournalTransactionLines = New DevExpress.XtraGrid.GridControl()
        Me.TransactionLineBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewJournalTransactionLines = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colTransactionID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRecordID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSystemEntryDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCreditAmount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebitAmount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSourceDocumentID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.XtraTabPageInformacao = New DevExpress.XtraTab.XtraTabPage()
        Me.GridControlInfo = New DevExpress.XtraGrid.GridControl()
        Me.InfoBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewInfo = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colEtiqueta = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.XtraTabPageCustomer = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControl4 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlCustomer = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlCustomer = New DevExpress.XtraGrid.GridControl()
        Me.CustomerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewCustomer = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colCustomerID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCustomerTaxID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCompanyName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSelfBillingIndicator = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTelephone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFax = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWebsite = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEmail = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SplitContainerControl5 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlCustomerCustomerBillingAddress = New DevExpress.XtraGrid.GridControl()
        Me.CustomerCustomerBillingAddressBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewCustomerCustomerBillingAddress = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colCustomerID2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddressDetail2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCity2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostalCode2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCountry2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlCustomerCustomerShipToAddress = New DevExpress.XtraGrid.GridControl()
        Me.CustomerCustomerShipToAddressBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewCustomerCustomerShipToAddress = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colCustomerID3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddressDetail3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCity3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostalCode3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCountry3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SplitContainerControl8 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlCustomerTransaction = New DevExpress.XtraGrid.GridControl()
        Me.CustomerTransactionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewCustomerTransaction = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn14 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn15 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn16 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn17 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn18 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn19 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn20 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn21 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn22 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn23 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn24 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlCustomerTransactionLines = New DevExpress.XtraGrid.GridControl()
        Me.TransactionLineBindingSource2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewCustomerTransactionLines = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn25 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn26 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn27 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn28 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn29 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn30 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn31 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn32 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.XtraTabPageSuppliers = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControl7 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlSupplier = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlSupplier = New DevExpress.XtraGrid.GridControl()
        Me.SupplierBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewSupplier = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSupplierID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountID2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSupplierTaxID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCompanyName1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSelfBillingIndicator1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTelephone1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFax1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colWebsite1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEmail1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SplitContainerControl6 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlSupplierSupplierBillingAddress = New DevExpress.XtraGrid.GridControl()
        Me.SupplierSupplierBillingAddressBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewSupplierSupplierBillingAddress = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSupplierID3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddressDetail1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCity1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostalCode1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCountry1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlSupplierSupplierShipToAddress = New DevExpress.XtraGrid.GridControl()
        Me.SupplierSupplierShipToAddressBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewSupplierSupplierShipToAddress = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSupplierID2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddressDetail = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostalCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCountry = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SplitContainerControl9 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlSupplierTransaction = New DevExpress.XtraGrid.GridControl()
        Me.SupplierTransactionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewSupplierTransaction = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn33 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn34 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn35 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn36 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn37 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn38 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn39 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn40 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn41 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn42 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn43 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn44 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn45 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn46 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn47 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn48 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlSupplierTransactionLines = New DevExpress.XtraGrid.GridControl()
        Me.TransactionLineBindingSource4 = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewSupplierTransactionLines = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colTransactionID2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRecordID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountID4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSystemEntryDate1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCreditAmount1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebitAmount1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSourceDocumentID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.XtraTabPageGeneralLedger = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControl3 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlGeneralLedger = New DevExpress.XtraGrid.GridControl()
        Me.GeneralLedgerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewGeneralLedger = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colAccountID3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAccountDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOpeningDebitBalance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOpeningCreditBalance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colClosingDebitBalance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colClosingCreditBalance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGroupingCategory = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGroupingCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SplitContainerControl10 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlGeneralLedgerLines = New DevExpress.XtraGrid.GridControl()
        Me.FKGeneralLedgerLineBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewGeneralLedgerLines = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TransactionLineBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TransactionLineBindingSource3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridcontrolGeneralLedgerLinesTransactions = New DevExpress.XtraGrid.GridControl()
        Me.GridViewGeneralLedgerLinesTransactions = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn49 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn50 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn51 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn52 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn53 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn54 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn55 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn56 = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.SplitContainerControlPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControlPrincipal.SuspendLayout()
        CType(Me.XtraTabControlPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControlPrincipal.SuspendLayout()
        Me.XtraTabPageJournals.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.GridControlJournals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JournalBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSetSAFTPT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewJournals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.SuspendLayout()
        CType(Me.GridControlJournalTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FKJournalTransactionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewJournalTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlJournalTransactionLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TransactionLineBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewJournalTransactionLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPageInformacao.SuspendLayout()
        CType(Me.GridControlInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPageCustomer.SuspendLayout()
        CType(Me.SplitContainerControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl4.SuspendLayout()
        CType(Me.SplitContainerControlCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControlCustomer.SuspendLayout()
        CType(Me.GridControlCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl5.SuspendLayout()
        CType(Me.GridControlCustomerCustomerBillingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerCustomerBillingAddressBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewCustomerCustomerBillingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlCustomerCustomerShipToAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerCustomerShipToAddressBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewCustomerCustomerShipToAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl8.SuspendLayout()
        CType(Me.GridControlCustomerTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerTransactionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewCustomerTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlCustomerTransactionLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TransactionLineBindingSource2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewCustomerTransactionLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPageSuppliers.SuspendLayout()
        CType(Me.SplitContainerControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl7.SuspendLayout()
        CType(Me.SplitContainerControlSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControlSupplier.SuspendLayout()
        CType(Me.GridControlSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl6.SuspendLayout()
        CType(Me.GridControlSupplierSupplierBillingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierSupplierBillingAddressBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSupplierSupplierBillingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlSupplierSupplierShipToAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierSupplierShipToAddressBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSupplierSupplierShipToAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl9.SuspendLayout()
        CType(Me.GridControlSupplierTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierTransactionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSupplierTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlSupplierTransactionLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TransactionLineBindingSource4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSupplierTransactionLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPageGeneralLedger.SuspendLayout()
        CType(Me.SplitContainerControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl3.SuspendLayout()
        CType(Me.GridControlGeneralLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralLedgerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewGeneralLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl10.SuspendLayout()
        CType(Me.GridControlGeneralLedgerLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FKGeneralLedgerLineBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewGeneralLedgerLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TransactionLineBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TransactionLineBindingSource3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridcontrolGeneralLedgerLinesTransactions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewGeneralLedgerLinesTransactions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerControlPrincipal
        '
        Me.SplitContainerControlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlPrincipal.Location = New System.Drawing.Point(2, 2)
        Me.SplitContainerControlPrincipal.Name = "SplitContainerControlPrincipal"
        '
        'SplitContainerControlPrincipal.Panel1
        '
        Me.SplitContainerControlPrincipal.Panel1.Controls.Add(Me.XtraTabControlPrincipal)
        Me.SplitContainerControlPrincipal.Panel1.Text = "Panel1"
        Me.SplitContainerControlPrincipal.Panel2.Text = "Panel2"
        Me.SplitContainerControlPrincipal.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        Me.SplitContainerControlPrincipal.Size = New System.Drawing.Size(1051, 568)
        Me.SplitContainerControlPrincipal.SplitterPosition = 699
        Me.SplitContainerControlPrincipal.TabIndex = 0
        Me.SplitContainerControlPrincipal.Text = "SplitContainerControl1"
        '
        'XtraTabControlPrincipal
        '
        Me.XtraTabControlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControlPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControlPrincipal.MultiLine = DevExpress.Utils.DefaultBoolean.[True]
        Me.XtraTabControlPrincipal.Name = "XtraTabControlPrincipal"
        Me.XtraTabControlPrincipal.SelectedTabPage = Me.XtraTabPageJournals
        Me.XtraTabControlPrincipal.Size = New System.Drawing.Size(1051, 568)
        Me.XtraTabControlPrincipal.TabIndex = 2
        Me.XtraTabControlPrincipal.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageInformacao, Me.XtraTabPageJournals, Me.XtraTabPageCustomer, Me.XtraTabPageSuppliers, Me.XtraTabPageGeneralLedger})
        '
        'XtraTabPageJournals
        '
        Me.XtraTabPageJournals.Controls.Add(Me.SplitContainerControl1)
        Me.XtraTabPageJournals.Name = "XtraTabPageJournals"
        Me.XtraTabPageJournals.Size = New System.Drawing.Size(1045, 540)
        Me.XtraTabPageJournals.Text = "Diários"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.GridControlJournals)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SplitContainerControl2)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1045, 540)
        Me.SplitContainerControl1.SplitterPosition = 395
        Me.SplitContainerControl1.TabIndex = 2
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'GridControlJournals
        '
        Me.GridControlJournals.DataSource = Me.JournalBindingSource
        Me.GridControlJournals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlJournals.Location = New System.Drawing.Point(0, 0)
        Me.GridControlJournals.MainView = Me.GridViewJournals
        Me.GridControlJournals.MenuManager = Me.RibbonControlMain
        Me.GridControlJournals.Name = "GridControlJournals"
        Me.GridControlJournals.Size = New System.Drawing.Size(395, 540)
        Me.GridControlJournals.TabIndex = 1
        Me.GridControlJournals.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewJournals})
        '
        'JournalBindingSource
        '
        Me.JournalBindingSource.DataMember = "Journal"
        Me.JournalBindingSource.DataSource = Me.DataSetSAFTPT
        '
        'DataSetSAFTPT
        '
        Me.DataSetSAFTPT.DataSetName = "DataSetSAFTPT"
        Me.DataSetSAFTPT.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'GridViewJournals
        '
        Me.GridViewJournals.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colJournalID, Me.colDescription})
        Me.GridViewJournals.GridControl = Me.GridControlJournals
        Me.GridViewJournals.Name = "GridViewJournals"
        Me.GridViewJournals.OptionsBehavior.Editable = False
        Me.GridViewJournals.OptionsSelection.MultiSelect = True
        Me.GridViewJournals.OptionsView.ShowViewCaption = True
        Me.GridViewJournals.ViewCaption = "Diários"
        '
        'colJournalID
        '
        Me.colJournalID.FieldName = "JournalID"
        Me.colJournalID.Name = "colJournalID"
        Me.colJournalID.Visible = True
        Me.colJournalID.VisibleIndex = 0
        '
        'colDescription
        '
        Me.colDescription.FieldName = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.Visible = True
        Me.colDescription.VisibleIndex = 1
        '
        'RibbonControlMain
        '
        Me.RibbonControlMain.ExpandCollapseItem.Id = 0
        Me.RibbonControlMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControlMain.ExpandCollapseItem, Me.BarButtonItemAbrir})
        Me.RibbonControlMain.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControlMain.MaxItemId = 3
        Me.RibbonControlMain.Name = "RibbonControlMain"
        Me.RibbonControlMain.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageBase})
        Me.RibbonControlMain.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControlMain.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControlMain.Size = New System.Drawing.Size(1055, 95)
        Me.RibbonControlMain.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'BarButtonItemAbrir
        '
        Me.BarButtonItemAbrir.Caption = "Abrir"
        Me.BarButtonItemAbrir.Id = 1
        Me.BarButtonItemAbrir.ImageOptions.Image = CType(resources.GetObject("BarButtonItemAbrir.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemAbrir.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemAbrir.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemAbrir.Name = "BarButtonItemAbrir"
        '
        'RibbonPageBase
        '
        Me.RibbonPageBase.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupBase})
        Me.RibbonPageBase.Name = "RibbonPageBase"
        Me.RibbonPageBase.Text = "Base"
        '
        'RibbonPageGroupBase
        '
        Me.RibbonPageGroupBase.ItemLinks.Add(Me.BarButtonItemAbrir)
        Me.RibbonPageGroupBase.Name = "RibbonPageGroupBase"
        Me.RibbonPageGroupBase.Text = "Base"
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Horizontal = False
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        '
        'SplitContainerControl2.Panel1
        '
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.GridControlJournalTransaction)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        '
        'SplitContainerControl2.Panel2
        '
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.GridControlJournalTransactionLines)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(645, 540)
        Me.SplitContainerControl2.SplitterPosition = 268
        Me.SplitContainerControl2.TabIndex = 0
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'GridControlJournalTransaction
        '
        Me.GridControlJournalTransaction.DataSource = Me.FKJournalTransactionBindingSource
        Me.GridControlJournalTransaction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlJournalTransaction.Location = New System.Drawing.Point(0, 0)
        Me.GridControlJournalTransaction.MainView = Me.GridViewJournalTransaction
        Me.GridControlJournalTransaction.MenuManager = Me.RibbonControlMain
        Me.GridControlJournalTransaction.Name = "GridControlJournalTransaction"
        Me.GridControlJournalTransaction.Size = New System.Drawing.Size(645, 268)
        Me.GridControlJournalTransaction.TabIndex = 0
        Me.GridControlJournalTransaction.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewJournalTransaction})
        '
        'FKJournalTransactionBindingSource
        '
        Me.FKJournalTransactionBindingSource.DataMember = "FK_Journal_Transaction"
        Me.FKJournalTransactionBindingSource.DataSource = Me.JournalBindingSource
        '
        'GridViewJournalTransaction
        '
        Me.GridViewJournalTransaction.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colTransactionID, Me.colPeriod, Me.colTransactionDate, Me.colSourceID, Me.colDescription1, Me.colDocArchivalNumber, Me.colTransactionType, Me.colGLPostingDate, Me.colSupplierID, Me.colJournalID1, Me.colAno, Me.colDiario, Me.colNumDiario, Me.colTipoLancamento, Me.colCustomerID, Me.colTipoDocumento})
        Me.GridViewJournalTransaction.GridControl = Me.GridControlJournalTransaction
        Me.GridViewJournalTransaction.Name = "GridViewJournalTransaction"
        Me.GridViewJournalTransaction.OptionsBehavior.Editable = False
        Me.GridViewJournalTransaction.OptionsSelection.MultiSelect = True
        Me.GridViewJournalTransaction.OptionsView.ShowViewCaption = True
        Me.GridViewJournalTransaction.ViewCaption = "Movimentos no Diário"
        '
        'colTransactionID
        '
        Me.colTransactionID.FieldName = "TransactionID"
        Me.colTransactionID.Name = "colTransactionID"
        Me.colTransactionID.Visible = True
        Me.colTransactionID.VisibleIndex = 0
        '
        'colPeriod
        '
        Me.colPeriod.FieldName = "Period"
        Me.colPeriod.Name = "colPeriod"
        Me.colPeriod.Visible = True
        Me.colPeriod.VisibleIndex = 1
        '
        'colTransactionDate
        '
        Me.colTransactionDate.FieldName = "TransactionDate"
        Me.colTransactionDate.Name = "colTransactionDate"
        Me.colTransactionDate.Visible = True
        Me.colTransactionDate.VisibleIndex = 2
        '
        'colSourceID
        '
        Me.colSourceID.FieldName = "SourceID"
        Me.colSourceID.Name = "colSourceID"
        Me.colSourceID.Visible = True
        Me.colSourceID.VisibleIndex = 3
        '
        'colDescription1
        '
        Me.colDescription1.FieldName = "Description"
        Me.colDescription1.Name = "colDescription1"
        Me.colDescription1.Visible = True
        Me.colDescription1.VisibleIndex = 4
        '
        'colDocArchivalNumber
        '
        Me.colDocArchivalNumber.FieldName = "DocArchivalNumber"
        Me.colDocArchivalNumber.Name = "colDocArchivalNumber"
        Me.colDocArchivalNumber.Visible = True
        Me.colDocArchivalNumber.VisibleIndex = 5
        '
        'colTransactionType
        '
        Me.colTransactionType.FieldName = "TransactionType"
        Me.colTransactionType.Name = "colTransactionType"
        Me.colTransactionType.Visible = True
        Me.colTransactionType.VisibleIndex = 6
        '
        'colGLPostingDate
        '
        Me.colGLPostingDate.FieldName = "GLPostingDate"
        Me.colGLPostingDate.Name = "colGLPostingDate"
        Me.colGLPostingDate.Visible = True
        Me.colGLPostingDate.VisibleIndex = 7
        '
        'colSupplierID
        '
        Me.colSupplierID.FieldName = "SupplierID"
        Me.colSupplierID.Name = "colSupplierID"
        Me.colSupplierID.Visible = True
        Me.colSupplierID.VisibleIndex = 8
        '
        'colJournalID1
        '
        Me.colJournalID1.FieldName = "JournalID"
        Me.colJournalID1.Name = "colJournalID1"
        Me.colJournalID1.Visible = True
        Me.colJournalID1.VisibleIndex = 9
        '
        'colAno
        '
        Me.colAno.FieldName = "Ano"
        Me.colAno.Name = "colAno"
        Me.colAno.Visible = True
        Me.colAno.VisibleIndex = 10
        '
        'colDiario
        '
        Me.colDiario.FieldName = "Diario"
        Me.colDiario.Name = "colDiario"
        Me.colDiario.Visible = True
        Me.colDiario.VisibleIndex = 11
        '
        'colNumDiario
        '
        Me.colNumDiario.FieldName = "NumDiario"
        Me.colNumDiario.Name = "colNumDiario"
        Me.colNumDiario.Visible = True
        Me.colNumDiario.VisibleIndex = 12
        '
        'colTipoLancamento
        '
        Me.colTipoLancamento.FieldName = "TipoLancamento"
        Me.colTipoLancamento.Name = "colTipoLancamento"
        Me.colTipoLancamento.Visible = True
        Me.colTipoLancamento.VisibleIndex = 13
        '
        'colCustomerID
        '
        Me.colCustomerID.FieldName = "CustomerID"
        Me.colCustomerID.Name = "colCustomerID"
        Me.colCustomerID.Visible = True
        Me.colCustomerID.VisibleIndex = 14
        '
        'colTipoDocumento
        '
        Me.colTipoDocumento.FieldName = "TipoDocumento"
        Me.colTipoDocumento.Name = "colTipoDocumento"
        Me.colTipoDocumento.Visible = True
        Me.colTipoDocumento.VisibleIndex = 15
        '
        'GridControlJournalTransactionLines
        '
        Me.GridControlJournalTransactionLines.DataSource = Me.TransactionLineBindingSource1
        Me.GridControlJournalTransactionLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlJournalTransactionLines.Location = New System.Drawing.Point(0, 0)
        Me.GridControlJournalTransactionLines.MainView = Me.GridViewJournalTransactionLines
        Me.GridControlJournalTransactionLines.MenuManager = Me.RibbonControlMain
        Me.GridControlJournalTransactionLines.Name = "GridControlJournalTransactionLines"
        Me.GridControlJournalTransactionLines.Size = New System.Drawing.Size(645, 267)
        Me.GridControlJournalTransactionLines.TabIndex = 1
        Me.GridControlJournalTransactionLines.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewJournalTransactionLines})
        '
        'TransactionLineBindingSource1
        '
        Me.TransactionLineBindingSource1.DataMember = "Transaction_Line"
        Me.TransactionLineBindingSource1.DataSource = Me.FKJournalTransactionBindingSource
        '
        'GridViewJournalTransactionLines
        '
        Me.GridViewJournalTransactionLines.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colTransactionID1, Me.colRecordID, Me.colAccountID, Me.colSystemEntryDate, Me.colDescription2, Me.colCreditAmount, Me.colDebitAmount, Me.colSourceDocumentID})
        Me.GridViewJournalTransactionLines.GridControl = Me.GridControlJournalTransactionLines
        Me.GridViewJournalTransactionLines.Name = "GridViewJournalTransactionLines"
        Me.GridViewJournalTransactionLines.OptionsBehavior.Editable = False
        Me.GridViewJournalTransactionLines.OptionsSelection.MultiSelect = True
        Me.GridViewJournalTransactionLines.OptionsView.ShowFooter = True
        Me.GridViewJournalTransactionLines.OptionsView.ShowViewCaption = True
        Me.GridViewJournalTransactionLines.ViewCaption = "Detalhe do Movimento"
        '
        'colTransactionID1
        '
        Me.colTransactionID1.FieldName = "TransactionID"
        Me.colTransactionID1.Name = "colTransactionID1"
        Me.colTransactionID1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "TransactionID", "{0}")})
        Me.colTransactionID1.Visible = True
        Me.colTransactionID1.VisibleIndex = 0
        '
        'colRecordID
        '
        Me.colRecordID.FieldName = "RecordID"
        Me.colRecordID.Name = "colRecordID"
        Me.colRecordID.Visible = True
        Me.colRecordID.VisibleIndex = 1
        '
        'colAccountID
        '
        Me.colAccountID.FieldName = "AccountID"
        Me.colAccountID.Name = "colAccountID"
        Me.colAccountID.Visible = True
        Me.colAccountID.VisibleIndex = 2
        '
        'colSystemEntryDate
        '
        Me.colSystemEntryDate.FieldName = "SystemEntryDate"
        Me.colSystemEntryDate.Name = "colSystemEntryDate"
        Me.colSystemEntryDate.Visible = True
        Me.colSystemEntryDate.VisibleIndex = 3
        '
        'colDescription2
        '
        Me.colDescription2.FieldName = "Description"
        Me.colDescription2.Name = "colDescription2"
        Me.colDescription2.Visible = True
        Me.colDescription2.VisibleIndex = 4
        '
        'colCreditAmount
        '
        Me.colCreditAmount.DisplayFormat.FormatString = "N2"
        Me.colCreditAmount.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCreditAmount.FieldName = "CreditAmount"
        Me.colCreditAmount.Name = "colCreditAmount"
        Me.colCreditAmount.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CreditAmount", "SUM={0:0.##}")})
        Me.colCreditAmount.Visible = True
        Me.colCreditAmount.VisibleIndex = 6
        '
        'colDebitAmount
        '
        Me.colDebitAmount.DisplayFormat.FormatString = "N2"
        Me.colDebitAmount.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colDebitAmount.FieldName = "DebitAmount"
        Me.colDebitAmount.Name = "colDebitAmount"
        Me.colDebitAmount.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "DebitAmount", "SUM={0:0.##}")})
        Me.colDebitAmount.Visible = True
        Me.colDebitAmount.VisibleIndex = 5
        '
        'colSourceDocumentID
        '
        Me.colSourceDocumentID.FieldName = "SourceDocumentID"
        Me.colSourceDocumentID.Name = "colSourceDocumentID"
        Me.colSourceDocumentID.Visible = True
        Me.colSourceDocumentID.VisibleIndex = 7
        '
        'XtraTabPageInformacao
        '
        Me.XtraTabPageInformacao.Controls.Add(Me.GridControlInfo)
        Me.XtraTabPageInformacao.Name = "XtraTabPageInformacao"
        Me.XtraTabPageInformacao.Size = New System.Drawing.Size(1045, 540)
        Me.XtraTabPageInformacao.Text = "Informação"
        '
        'GridControlInfo
        '
        Me.GridControlInfo.DataSource = Me.InfoBindingSource
        Me.GridControlInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlInfo.Location = New System.Drawing.Point(0, 0)
        Me.GridControlInfo.MainView = Me.GridViewInfo
        Me.GridControlInfo.MenuManager = Me.RibbonControlMain
        Me.GridControlInfo.Name = "GridControlInfo"
        Me.GridControlInfo.Size = New System.Drawing.Size(1045, 540)
        Me.GridControlInfo.TabIndex = 3
        Me.GridControlInfo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewInfo})
        '
        'InfoBindingSource
        '
        Me.InfoBindingSource.DataMember = "Info"
        Me.InfoBindingSource.DataSource = Me.DataSetSAFTPT
        '
        'GridViewInfo
        '
        Me.GridViewInfo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colEtiqueta, Me.colValor})
        Me.GridViewInfo.GridControl = Me.GridControlInfo
        Me.GridViewInfo.Name = "GridViewInfo"
        Me.GridViewInfo.OptionsBehavior.Editable = False
        '
        'colEtiqueta
        '
        Me.colEtiqueta.FieldName = "Etiqueta"
        Me.colEtiqueta.Name = "colEtiqueta"
        Me.colEtiqueta.Visible = True
        Me.colEtiqueta.VisibleIndex = 0
        '
        'colValor
        '
        Me.colValor.FieldName = "Valor"
        Me.colValor.Name = "colValor"
        Me.colValor.Visible = True
        Me.colValor.VisibleIndex = 1
        '
        'XtraTabPageCustomer
        '
        Me.XtraTabPageCustomer.Controls.Add(Me.SplitContainerControl4)
        Me.XtraTabPageCustomer.Name = "XtraTabPageCustomer"
        Me.XtraTabPageCustomer.Size = New System.Drawing.Size(1045, 540)
        Me.XtraTabPageCustomer.Text = "Clientes"
        '
        'SplitContainerControl4
        '
        Me.SplitContainerControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl4.Name = "SplitContainerControl4"
        '
        'SplitContainerControl4.Panel1
        '
        Me.SplitContainerControl4.Panel1.Controls.Add(Me.SplitContainerControlCustomer)
        Me.SplitContainerControl4.Panel1.Text = "Panel1"
        '
        'SplitContainerControl4.Panel2
        '
        Me.SplitContainerControl4.Panel2.Controls.Add(Me.SplitContainerControl8)
        Me.SplitContainerControl4.Panel2.Text = "Panel2"
        Me.SplitContainerControl4.Size = New System.Drawing.Size(1045, 540)
        Me.SplitContainerControl4.SplitterPosition = 460
        Me.SplitContainerControl4.TabIndex = 1
        Me.SplitContainerControl4.Text = "SplitContainerControl4"
        '
        'SplitContainerControlCustomer
        '
        Me.SplitContainerControlCustomer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlCustomer.Horizontal = False
        Me.SplitContainerControlCustomer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControlCustomer.Name = "SplitContainerControlCustomer"
        '
        'SplitContainerControlCustomer.Panel1
        '
        Me.SplitContainerControlCustomer.Panel1.Controls.Add(Me.GridControlCustomer)
        Me.SplitContainerControlCustomer.Panel1.Text = "Panel1"
        '
        'SplitContainerControlCustomer.Panel2
        '
        Me.SplitContainerControlCustomer.Panel2.Controls.Add(Me.SplitContainerControl5)
        Me.SplitContainerControlCustomer.Panel2.Text = "Panel2"
        Me.SplitContainerControlCustomer.Size = New System.Drawing.Size(460, 540)
        Me.SplitContainerControlCustomer.SplitterPosition = 292
        Me.SplitContainerControlCustomer.TabIndex = 0
        Me.SplitContainerControlCustomer.Text = "SplitContainerControl3"
        '
        'GridControlCustomer
        '
        Me.GridControlCustomer.DataSource = Me.CustomerBindingSource
        Me.GridControlCustomer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlCustomer.Location = New System.Drawing.Point(0, 0)
        Me.GridControlCustomer.MainView = Me.GridViewCustomer
        Me.GridControlCustomer.MenuManager = Me.RibbonControlMain
        Me.GridControlCustomer.Name = "GridControlCustomer"
        Me.GridControlCustomer.Size = New System.Drawing.Size(460, 292)
        Me.GridControlCustomer.TabIndex = 2
        Me.GridControlCustomer.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCustomer})
        '
        'CustomerBindingSource
        '
        Me.CustomerBindingSource.DataMember = "Customer"
        Me.CustomerBindingSource.DataSource = Me.DataSetSAFTPT
        '
        'GridViewCustomer
        '
        Me.GridViewCustomer.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colCustomerID1, Me.colAccountID1, Me.colCustomerTaxID, Me.colCompanyName, Me.colSelfBillingIndicator, Me.colTelephone, Me.colFax, Me.colWebsite, Me.colEmail})
        Me.GridViewCustomer.GridControl = Me.GridControlCustomer
        Me.GridViewCustomer.Name = "GridViewCustomer"
        Me.GridViewCustomer.OptionsBehavior.Editable = False
        Me.GridViewCustomer.OptionsSelection.MultiSelect = True
        Me.GridViewCustomer.OptionsView.ShowViewCaption = True
        Me.GridViewCustomer.ViewCaption = "Clientes"
        '
        'colCustomerID1
        '
        Me.colCustomerID1.FieldName = "CustomerID"
        Me.colCustomerID1.Name = "colCustomerID1"
        Me.colCustomerID1.Visible = True
        Me.colCustomerID1.VisibleIndex = 0
        '
        'colAccountID1
        '
        Me.colAccountID1.FieldName = "AccountID"
        Me.colAccountID1.Name = "colAccountID1"
        Me.colAccountID1.Visible = True
        Me.colAccountID1.VisibleIndex = 1
        '
        'colCustomerTaxID
        '
        Me.colCustomerTaxID.FieldName = "CustomerTaxID"
        Me.colCustomerTaxID.Name = "colCustomerTaxID"
        Me.colCustomerTaxID.Visible = True
        Me.colCustomerTaxID.VisibleIndex = 2
        '
        'colCompanyName
        '
        Me.colCompanyName.FieldName = "CompanyName"
        Me.colCompanyName.Name = "colCompanyName"
        Me.colCompanyName.Visible = True
        Me.colCompanyName.VisibleIndex = 3
        '
        'colSelfBillingIndicator
        '
        Me.colSelfBillingIndicator.FieldName = "SelfBillingIndicator"
        Me.colSelfBillingIndicator.Name = "colSelfBillingIndicator"
        Me.colSelfBillingIndicator.Visible = True
        Me.colSelfBillingIndicator.VisibleIndex = 4
        '
        'colTelephone
        '
        Me.colTelephone.FieldName = "Telephone"
        Me.colTelephone.Name = "colTelephone"
        Me.colTelephone.Visible = True
        Me.colTelephone.VisibleIndex = 5
        '
        'colFax
        '
        Me.colFax.FieldName = "Fax"
        Me.colFax.Name = "colFax"
        Me.colFax.Visible = True
        Me.colFax.VisibleIndex = 6
        '
        'colWebsite
        '
        Me.colWebsite.FieldName = "Website"
        Me.colWebsite.Name = "colWebsite"
        Me.colWebsite.Visible = True
        Me.colWebsite.VisibleIndex = 7
        '
        'colEmail
        '
        Me.colEmail.FieldName = "Email"
        Me.colEmail.Name = "colEmail"
        Me.colEmail.Visible = True
        Me.colEmail.VisibleIndex = 8
        '
        'SplitContainerControl5
        '
        Me.SplitContainerControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl5.Name = "SplitContainerControl5"
        '
        'SplitContainerControl5.Panel1
        '
        Me.SplitContainerControl5.Panel1.Controls.Add(Me.GridControlCustomerCustomerBillingAddress)
        Me.SplitContainerControl5.Panel1.Text = "Panel1"
        '
        'SplitContainerControl5.Panel2
        '
        Me.SplitContainerControl5.Panel2.Controls.Add(Me.GridControlCustomerCustomerShipToAddress)
        Me.SplitContainerControl5.Panel2.Text = "Panel2"
        Me.SplitContainerControl5.Size = New System.Drawing.Size(460, 243)
        Me.SplitContainerControl5.SplitterPosition = 279
        Me.SplitContainerControl5.TabIndex = 0
        Me.SplitContainerControl5.Text = "SplitContainerControl5"
        '
        'GridControlCustomerCustomerBillingAddress
        '
        Me.GridControlCustomerCustomerBillingAddress.DataSource = Me.CustomerCustomerBillingAddressBindingSource
        Me.GridControlCustomerCustomerBillingAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlCustomerCustomerBillingAddress.Location = New System.Drawing.Point(0, 0)
        Me.GridControlCustomerCustomerBillingAddress.MainView = Me.GridViewCustomerCustomerBillingAddress
        Me.GridControlCustomerCustomerBillingAddress.MenuManager = Me.RibbonControlMain
        Me.GridControlCustomerCustomerBillingAddress.Name = "GridControlCustomerCustomerBillingAddress"
        Me.GridControlCustomerCustomerBillingAddress.Size = New System.Drawing.Size(279, 243)
        Me.GridControlCustomerCustomerBillingAddress.TabIndex = 3
        Me.GridControlCustomerCustomerBillingAddress.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCustomerCustomerBillingAddress})
        '
        'CustomerCustomerBillingAddressBindingSource
        '
        Me.CustomerCustomerBillingAddressBindingSource.DataMember = "Customer_CustomerBillingAddress"
        Me.CustomerCustomerBillingAddressBindingSource.DataSource = Me.CustomerBindingSource
        '
        'GridViewCustomerCustomerBillingAddress
        '
        Me.GridViewCustomerCustomerBillingAddress.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colCustomerID2, Me.colAddressDetail2, Me.colCity2, Me.colPostalCode2, Me.colCountry2})
        Me.GridViewCustomerCustomerBillingAddress.GridControl = Me.GridControlCustomerCustomerBillingAddress
        Me.GridViewCustomerCustomerBillingAddress.Name = "GridViewCustomerCustomerBillingAddress"
        Me.GridViewCustomerCustomerBillingAddress.OptionsBehavior.Editable = False
        Me.GridViewCustomerCustomerBillingAddress.OptionsSelection.MultiSelect = True
        Me.GridViewCustomerCustomerBillingAddress.OptionsView.ShowViewCaption = True
        Me.GridViewCustomerCustomerBillingAddress.ViewCaption = "Moradas  de Faturação"
        '
        'colCustomerID2
        '
        Me.colCustomerID2.FieldName = "CustomerID"
        Me.colCustomerID2.Name = "colCustomerID2"
        Me.colCustomerID2.Visible = True
        Me.colCustomerID2.VisibleIndex = 0
        '
        'colAddressDetail2
        '
        Me.colAddressDetail2.FieldName = "AddressDetail"
        Me.colAddressDetail2.Name = "colAddressDetail2"
        Me.colAddressDetail2.Visible = True
        Me.colAddressDetail2.VisibleIndex = 1
        '
        'colCity2
        '
        Me.colCity2.FieldName = "City"
        Me.colCity2.Name = "colCity2"
        Me.colCity2.Visible = True
        Me.colCity2.VisibleIndex = 2
        '
        'colPostalCode2
        '
        Me.colPostalCode2.FieldName = "PostalCode"
        Me.colPostalCode2.Name = "colPostalCode2"
        Me.colPostalCode2.Visible = True
        Me.colPostalCode2.VisibleIndex = 3
        '
        'colCountry2
        '
        Me.colCountry2.FieldName = "Country"
        Me.colCountry2.Name = "colCountry2"
        Me.colCountry2.Visible = True
        Me.colCountry2.VisibleIndex = 4
        '
        'GridControlCustomerCustomerShipToAddress
        '
        Me.GridControlCustomerCustomerShipToAddress.DataSource = Me.CustomerCustomerShipToAddressBindingSource
        Me.GridControlCustomerCustomerShipToAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlCustomerCustomerShipToAddress.Location = New System.Drawing.Point(0, 0)
        Me.GridControlCustomerCustomerShipToAddress.MainView = Me.GridViewCustomerCustomerShipToAddress
        Me.GridControlCustomerCustomerShipToAddress.MenuManager = Me.RibbonControlMain
        Me.GridControlCustomerCustomerShipToAddress.Name = "GridControlCustomerCustomerShipToAddress"
        Me.GridControlCustomerCustomerShipToAddress.Size = New System.Drawing.Size(176, 243)
        Me.GridControlCustomerCustomerShipToAddress.TabIndex = 3
        Me.GridControlCustomerCustomerShipToAddress.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCustomerCustomerShipToAddress})
        '
        'CustomerCustomerShipToAddressBindingSource
        '
        Me.CustomerCustomerShipToAddressBindingSource.DataMember = "Customer_CustomerShipToAddress"
        Me.CustomerCustomerShipToAddressBindingSource.DataSource = Me.CustomerBindingSource
        '
        'GridViewCustomerCustomerShipToAddress
        '
        Me.GridViewCustomerCustomerShipToAddress.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colCustomerID3, Me.colAddressDetail3, Me.colCity3, Me.colPostalCode3, Me.colCountry3})
        Me.GridViewCustomerCustomerShipToAddress.GridControl = Me.GridControlCustomerCustomerShipToAddress
        Me.GridViewCustomerCustomerShipToAddress.Name = "GridViewCustomerCustomerShipToAddress"
        Me.GridViewCustomerCustomerShipToAddress.OptionsBehavior.Editable = False
        Me.GridViewCustomerCustomerShipToAddress.OptionsSelection.MultiSelect = True
        Me.GridViewCustomerCustomerShipToAddress.OptionsView.ShowViewCaption = True
        Me.GridViewCustomerCustomerShipToAddress.ViewCaption = "Moradas de Expedição"
        '
        'colCustomerID3
        '
        Me.colCustomerID3.FieldName = "CustomerID"
        Me.colCustomerID3.Name = "colCustomerID3"
        Me.colCustomerID3.Visible = True
        Me.colCustomerID3.VisibleIndex = 0
        '
        'colAddressDetail3
        '
        Me.colAddressDetail3.FieldName = "AddressDetail"
        Me.colAddressDetail3.Name = "colAddressDetail3"
        Me.colAddressDetail3.Visible = True
        Me.colAddressDetail3.VisibleIndex = 1
        '
        'colCity3
        '
        Me.colCity3.FieldName = "City"
        Me.colCity3.Name = "colCity3"
        Me.colCity3.Visible = True
        Me.colCity3.VisibleIndex = 2
        '
        'colPostalCode3
        '
        Me.colPostalCode3.FieldName = "PostalCode"
        Me.colPostalCode3.Name = "colPostalCode3"
        Me.colPostalCode3.Visible = True
        Me.colPostalCode3.VisibleIndex = 3
        '
        'colCountry3
        '
        Me.colCountry3.FieldName = "Country"
        Me.colCountry3.Name = "colCountry3"
        Me.colCountry3.Visible = True
        Me.colCountry3.VisibleIndex = 4
        '
        'SplitContainerControl8
        '
        Me.SplitContainerControl8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl8.Horizontal = False
        Me.SplitContainerControl8.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl8.Name = "SplitContainerControl8"
        '
        'SplitContainerControl8.Panel1
        '
        Me.SplitContainerControl8.Panel1.Controls.Add(Me.GridControlCustomerTransaction)
        Me.SplitContainerControl8.Panel1.Text = "Panel1"
        '
        'SplitContainerControl8.Panel2
        '
        Me.SplitContainerControl8.Panel2.Controls.Add(Me.GridControlCustomerTransactionLines)
        Me.SplitContainerControl8.Panel2.Text = "Panel2"
        Me.SplitContainerControl8.Size = New System.Drawing.Size(580, 540)
        Me.SplitContainerControl8.SplitterPosition = 268
        Me.SplitContainerControl8.TabIndex = 1
        Me.SplitContainerControl8.Text = "SplitContainerControl8"
        '
        'GridControlCustomerTransaction
        '
        Me.GridControlCustomerTransaction.DataSource = Me.CustomerTransactionBindingSource
        Me.GridControlCustomerTransaction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlCustomerTransaction.Location = New System.Drawing.Point(0, 0)
        Me.GridControlCustomerTransaction.MainView = Me.GridViewCustomerTransaction
        Me.GridControlCustomerTransaction.MenuManager = Me.RibbonControlMain
        Me.GridControlCustomerTransaction.Name = "GridControlCustomerTransaction"
        Me.GridControlCustomerTransaction.Size = New System.Drawing.Size(580, 268)
        Me.GridControlCustomerTransaction.TabIndex = 0
        Me.GridControlCustomerTransaction.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCustomerTransaction})
        '
        'CustomerTransactionBindingSource
        '
        Me.CustomerTransactionBindingSource.DataMember = "Customer_Transaction"
        Me.CustomerTransactionBindingSource.DataSource = Me.CustomerBindingSource
        '
        'GridViewCustomerTransaction
        '
        Me.GridViewCustomerTransaction.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn9, Me.GridColumn10, Me.GridColumn11, Me.GridColumn12, Me.GridColumn13, Me.GridColumn14, Me.GridColumn15, Me.GridColumn16, Me.GridColumn17, Me.GridColumn18, Me.GridColumn19, Me.GridColumn20, Me.GridColumn21, Me.GridColumn22, Me.GridColumn23, Me.GridColumn24})
        Me.GridViewCustomerTransaction.GridControl = Me.GridControlCustomerTransaction
        Me.GridViewCustomerTransaction.Name = "GridViewCustomerTransaction"
        Me.GridViewCustomerTransaction.OptionsBehavior.Editable = False
        Me.GridViewCustomerTransaction.OptionsSelection.MultiSelect = True
        Me.GridViewCustomerTransaction.OptionsView.ShowViewCaption = True
        Me.GridViewCustomerTransaction.ViewCaption = "Movimentos do Cliente"
        '
        'GridColumn9
        '
        Me.GridColumn9.FieldName = "TransactionID"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 0
        '
        'GridColumn10
        '
        Me.GridColumn10.FieldName = "Period"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.Visible = True
        Me.GridColumn10.VisibleIndex = 1
        '
        'GridColumn11
        '
        Me.GridColumn11.FieldName = "TransactionDate"
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.Visible = True
        Me.GridColumn11.VisibleIndex = 2
        '
        'GridColumn12
        '
        Me.GridColumn12.FieldName = "SourceID"
        Me.GridColumn12.Name = "GridColumn12"
        Me.GridColumn12.Visible = True
        Me.GridColumn12.VisibleIndex = 3
        '
        'GridColumn13
        '
        Me.GridColumn13.FieldName = "Description"
        Me.GridColumn13.Name = "GridColumn13"
        Me.GridColumn13.Visible = True
        Me.GridColumn13.VisibleIndex = 4
        '
        'GridColumn14
        '
        Me.GridColumn14.FieldName = "DocArchivalNumber"
        Me.GridColumn14.Name = "GridColumn14"
        Me.GridColumn14.Visible = True
        Me.GridColumn14.VisibleIndex = 5
        '
        'GridColumn15
        '
        Me.GridColumn15.FieldName = "TransactionType"
        Me.GridColumn15.Name = "GridColumn15"
        Me.GridColumn15.Visible = True
        Me.GridColumn15.VisibleIndex = 6
        '
        'GridColumn16
        '
        Me.GridColumn16.FieldName = "GLPostingDate"
        Me.GridColumn16.Name = "GridColumn16"
        Me.GridColumn16.Visible = True
        Me.GridColumn16.VisibleIndex = 7
        '
        'GridColumn17
        '
        Me.GridColumn17.FieldName = "SupplierID"
        Me.GridColumn17.Name = "GridColumn17"
        Me.GridColumn17.Visible = True
        Me.GridColumn17.VisibleIndex = 8
        '
        'GridColumn18
        '
        Me.GridColumn18.FieldName = "JournalID"
        Me.GridColumn18.Name = "GridColumn18"
        Me.GridColumn18.Visible = True
        Me.GridColumn18.VisibleIndex = 9
        '
        'GridColumn19
        '
        Me.GridColumn19.FieldName = "Ano"
        Me.GridColumn19.Name = "GridColumn19"
        Me.GridColumn19.Visible = True
        Me.GridColumn19.VisibleIndex = 10
        '
        'GridColumn20
        '
        Me.GridColumn20.FieldName = "Diario"
        Me.GridColumn20.Name = "GridColumn20"
        Me.GridColumn20.Visible = True
        Me.GridColumn20.VisibleIndex = 11
        '
        'GridColumn21
        '
        Me.GridColumn21.FieldName = "NumDiario"
        Me.GridColumn21.Name = "GridColumn21"
        Me.GridColumn21.Visible = True
        Me.GridColumn21.VisibleIndex = 12
        '
        'GridColumn22
        '
        Me.GridColumn22.FieldName = "TipoLancamento"
        Me.GridColumn22.Name = "GridColumn22"
        Me.GridColumn22.Visible = True
        Me.GridColumn22.VisibleIndex = 13
        '
        'GridColumn23
        '
        Me.GridColumn23.FieldName = "CustomerID"
        Me.GridColumn23.Name = "GridColumn23"
        Me.GridColumn23.Visible = True
        Me.GridColumn23.VisibleIndex = 14
        '
        'GridColumn24
        '
        Me.GridColumn24.FieldName = "TipoDocumento"
        Me.GridColumn24.Name = "GridColumn24"
        Me.GridColumn24.Visible = True
        Me.GridColumn24.VisibleIndex = 15
        '
        'GridControlCustomerTransactionLines
        '
        Me.GridControlCustomerTransactionLines.DataSource = Me.TransactionLineBindingSource2
        Me.GridControlCustomerTransactionLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlCustomerTransactionLines.Location = New System.Drawing.Point(0, 0)
        Me.GridControlCustomerTransactionLines.MainView = Me.GridViewCustomerTransactionLines
        Me.GridControlCustomerTransactionLines.MenuManager = Me.RibbonControlMain
        Me.GridControlCustomerTransactionLines.Name = "GridControlCustomerTransactionLines"
        Me.GridControlCustomerTransactionLines.Size = New System.Drawing.Size(580, 267)
        Me.GridControlCustomerTransactionLines.TabIndex = 1
        Me.GridControlCustomerTransactionLines.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCustomerTransactionLines})
        '
        'TransactionLineBindingSource2
        '
        Me.TransactionLineBindingSource2.DataMember = "Transaction_Line"
        Me.TransactionLineBindingSource2.DataSource = Me.CustomerTransactionBindingSource
        '
        'GridViewCustomerTransactionLines
        '
        Me.GridViewCustomerTransactionLines.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn25, Me.GridColumn26, Me.GridColumn27, Me.GridColumn28, Me.GridColumn29, Me.GridColumn30, Me.GridColumn31, Me.GridColumn32})
        Me.GridViewCustomerTransactionLines.GridControl = Me.GridControlCustomerTransactionLines
        Me.GridViewCustomerTransactionLines.Name = "GridViewCustomerTransactionLines"
        Me.GridViewCustomerTransactionLines.OptionsBehavior.Editable = False
        Me.GridViewCustomerTransactionLines.OptionsSelection.MultiSelect = True
        Me.GridViewCustomerTransactionLines.OptionsView.ShowFooter = True
        Me.GridViewCustomerTransactionLines.OptionsView.ShowViewCaption = True
        Me.GridViewCustomerTransactionLines.ViewCaption = "Detalhe do Movimento"
        '
        'GridColumn25
        '
        Me.GridColumn25.FieldName = "TransactionID"
        Me.GridColumn25.Name = "GridColumn25"
        Me.GridColumn25.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "TransactionID", "{0}")})
        Me.GridColumn25.Visible = True
        Me.GridColumn25.VisibleIndex = 0
        '
        'GridColumn26
        '
        Me.GridColumn26.FieldName = "RecordID"
        Me.GridColumn26.Name = "GridColumn26"
        Me.GridColumn26.Visible = True
        Me.GridColumn26.VisibleIndex = 1
        '
        'GridColumn27
        '
        Me.GridColumn27.FieldName = "AccountID"
        Me.GridColumn27.Name = "GridColumn27"
        Me.GridColumn27.Visible = True
        Me.GridColumn27.VisibleIndex = 2
        '
        'GridColumn28
        '
        Me.GridColumn28.FieldName = "SystemEntryDate"
        Me.GridColumn28.Name = "GridColumn28"
        Me.GridColumn28.Visible = True
        Me.GridColumn28.VisibleIndex = 3
        '
        'GridColumn29
        '
        Me.GridColumn29.FieldName = "Description"
        Me.GridColumn29.Name = "GridColumn29"
        Me.GridColumn29.Visible = True
        Me.GridColumn29.VisibleIndex = 4
        '
        'GridColumn30
        '
        Me.GridColumn30.DisplayFormat.FormatString = "N2"
        Me.GridColumn30.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn30.FieldName = "CreditAmount"
        Me.GridColumn30.Name = "GridColumn30"
        Me.GridColumn30.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CreditAmount", "SUM={0:N2}")})
        Me.GridColumn30.Visible = True
        Me.GridColumn30.VisibleIndex = 6
        '
        'GridColumn31
        '
        Me.GridColumn31.DisplayFormat.FormatString = "N2"
        Me.GridColumn31.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn31.FieldName = "DebitAmount"
        Me.GridColumn31.Name = "GridColumn31"
        Me.GridColumn31.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "DebitAmount", "SUM={0:N2}")})
        Me.GridColumn31.Visible = True
        Me.GridColumn31.VisibleIndex = 5
        '
        'GridColumn32
        '
        Me.GridColumn32.FieldName = "SourceDocumentID"
        Me.GridColumn32.Name = "GridColumn32"
        Me.GridColumn32.Visible = True
        Me.GridColumn32.VisibleIndex = 7
        '
        'XtraTabPageSuppliers
        '
        Me.XtraTabPageSuppliers.Controls.Add(Me.SplitContainerControl7)
        Me.XtraTabPageSuppliers.Name = "XtraTabPageSuppliers"
        Me.XtraTabPageSuppliers.Size = New System.Drawing.Size(1045, 540)
        Me.XtraTabPageSuppliers.Text = "Fornecedores"
        '
        'SplitContainerControl7
        '
        Me.SplitContainerControl7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl7.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl7.Name = "SplitContainerControl7"
        '
        'SplitContainerControl7.Panel1
        '
        Me.SplitContainerControl7.Panel1.Controls.Add(Me.SplitContainerControlSupplier)
        Me.SplitContainerControl7.Panel1.Text = "Panel1"
        '
        'SplitContainerControl7.Panel2
        '
        Me.SplitContainerControl7.Panel2.Controls.Add(Me.SplitContainerControl9)
        Me.SplitContainerControl7.Panel2.Text = "Panel2"
        Me.SplitContainerControl7.Size = New System.Drawing.Size(1045, 540)
        Me.SplitContainerControl7.SplitterPosition = 444
        Me.SplitContainerControl7.TabIndex = 2
        Me.SplitContainerControl7.Text = "SplitContainerControl7"
        '
        'SplitContainerControlSupplier
        '
        Me.SplitContainerControlSupplier.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlSupplier.Horizontal = False
        Me.SplitContainerControlSupplier.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControlSupplier.Name = "SplitContainerControlSupplier"
        '
        'SplitContainerControlSupplier.Panel1
        '
        Me.SplitContainerControlSupplier.Panel1.Controls.Add(Me.GridControlSupplier)
        Me.SplitContainerControlSupplier.Panel1.Text = "Panel1"
        '
        'SplitContainerControlSupplier.Panel2
        '
        Me.SplitContainerControlSupplier.Panel2.Controls.Add(Me.SplitContainerControl6)
        Me.SplitContainerControlSupplier.Panel2.Text = "Panel2"
        Me.SplitContainerControlSupplier.Size = New System.Drawing.Size(444, 540)
        Me.SplitContainerControlSupplier.SplitterPosition = 292
        Me.SplitContainerControlSupplier.TabIndex = 1
        Me.SplitContainerControlSupplier.Text = "SplitContainerControl4"
        '
        'GridControlSupplier
        '
        Me.GridControlSupplier.DataSource = Me.SupplierBindingSource
        Me.GridControlSupplier.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlSupplier.Location = New System.Drawing.Point(0, 0)
        Me.GridControlSupplier.MainView = Me.GridViewSupplier
        Me.GridControlSupplier.MenuManager = Me.RibbonControlMain
        Me.GridControlSupplier.Name = "GridControlSupplier"
        Me.GridControlSupplier.Size = New System.Drawing.Size(444, 292)
        Me.GridControlSupplier.TabIndex = 2
        Me.GridControlSupplier.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSupplier})
        '
        'SupplierBindingSource
        '
        Me.SupplierBindingSource.DataMember = "Supplier"
        Me.SupplierBindingSource.DataSource = Me.DataSetSAFTPT
        '
        'GridViewSupplier
        '
        Me.GridViewSupplier.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSupplierID1, Me.colAccountID2, Me.colSupplierTaxID, Me.colCompanyName1, Me.colSelfBillingIndicator1, Me.colTelephone1, Me.colFax1, Me.colWebsite1, Me.colEmail1})
        Me.GridViewSupplier.GridControl = Me.GridControlSupplier
        Me.GridViewSupplier.Name = "GridViewSupplier"
        Me.GridViewSupplier.OptionsBehavior.Editable = False
        Me.GridViewSupplier.OptionsSelection.MultiSelect = True
        Me.GridViewSupplier.OptionsView.ShowViewCaption = True
        '
        'colSupplierID1
        '
        Me.colSupplierID1.FieldName = "SupplierID"
        Me.colSupplierID1.Name = "colSupplierID1"
        Me.colSupplierID1.Visible = True
        Me.colSupplierID1.VisibleIndex = 0
        '
        'colAccountID2
        '
        Me.colAccountID2.FieldName = "AccountID"
        Me.colAccountID2.Name = "colAccountID2"
        Me.colAccountID2.Visible = True
        Me.colAccountID2.VisibleIndex = 1
        '
        'colSupplierTaxID
        '
        Me.colSupplierTaxID.FieldName = "SupplierTaxID"
        Me.colSupplierTaxID.Name = "colSupplierTaxID"
        Me.colSupplierTaxID.Visible = True
        Me.colSupplierTaxID.VisibleIndex = 2
        '
        'colCompanyName1
        '
        Me.colCompanyName1.FieldName = "CompanyName"
        Me.colCompanyName1.Name = "colCompanyName1"
        Me.colCompanyName1.Visible = True
        Me.colCompanyName1.VisibleIndex = 3
        '
        'colSelfBillingIndicator1
        '
        Me.colSelfBillingIndicator1.FieldName = "SelfBillingIndicator"
        Me.colSelfBillingIndicator1.Name = "colSelfBillingIndicator1"
        Me.colSelfBillingIndicator1.Visible = True
        Me.colSelfBillingIndicator1.VisibleIndex = 4
        '
        'colTelephone1
        '
        Me.colTelephone1.FieldName = "Telephone"
        Me.colTelephone1.Name = "colTelephone1"
        Me.colTelephone1.Visible = True
        Me.colTelephone1.VisibleIndex = 5
        '
        'colFax1
        '
        Me.colFax1.FieldName = "Fax"
        Me.colFax1.Name = "colFax1"
        Me.colFax1.Visible = True
        Me.colFax1.VisibleIndex = 6
        '
        'colWebsite1
        '
        Me.colWebsite1.FieldName = "Website"
        Me.colWebsite1.Name = "colWebsite1"
        Me.colWebsite1.Visible = True
        Me.colWebsite1.VisibleIndex = 7
        '
        'colEmail1
        '
        Me.colEmail1.FieldName = "Email"
        Me.colEmail1.Name = "colEmail1"
        Me.colEmail1.Visible = True
        Me.colEmail1.VisibleIndex = 8
        '
        'SplitContainerControl6
        '
        Me.SplitContainerControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl6.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl6.Name = "SplitContainerControl6"
        '
        'SplitContainerControl6.Panel1
        '
        Me.SplitContainerControl6.Panel1.Controls.Add(Me.GridControlSupplierSupplierBillingAddress)
        Me.SplitContainerControl6.Panel1.Text = "Panel1"
        '
        'SplitContainerControl6.Panel2
        '
        Me.SplitContainerControl6.Panel2.Controls.Add(Me.GridControlSupplierSupplierShipToAddress)
        Me.SplitContainerControl6.Panel2.Text = "Panel2"
        Me.SplitContainerControl6.Size = New System.Drawing.Size(444, 243)
        Me.SplitContainerControl6.SplitterPosition = 279
        Me.SplitContainerControl6.TabIndex = 1
        Me.SplitContainerControl6.Text = "SplitContainerControl6"
        '
        'GridControlSupplierSupplierBillingAddress
        '
        Me.GridControlSupplierSupplierBillingAddress.DataSource = Me.SupplierSupplierBillingAddressBindingSource
        Me.GridControlSupplierSupplierBillingAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlSupplierSupplierBillingAddress.Location = New System.Drawing.Point(0, 0)
        Me.GridControlSupplierSupplierBillingAddress.MainView = Me.GridViewSupplierSupplierBillingAddress
        Me.GridControlSupplierSupplierBillingAddress.MenuManager = Me.RibbonControlMain
        Me.GridControlSupplierSupplierBillingAddress.Name = "GridControlSupplierSupplierBillingAddress"
        Me.GridControlSupplierSupplierBillingAddress.Size = New System.Drawing.Size(279, 243)
        Me.GridControlSupplierSupplierBillingAddress.TabIndex = 3
        Me.GridControlSupplierSupplierBillingAddress.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSupplierSupplierBillingAddress})
        '
        'SupplierSupplierBillingAddressBindingSource
        '
        Me.SupplierSupplierBillingAddressBindingSource.DataMember = "Supplier_SupplierBillingAddress"
        Me.SupplierSupplierBillingAddressBindingSource.DataSource = Me.SupplierBindingSource
        '
        'GridViewSupplierSupplierBillingAddress
        '
        Me.GridViewSupplierSupplierBillingAddress.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSupplierID3, Me.colAddressDetail1, Me.colCity1, Me.colPostalCode1, Me.colCountry1})
        Me.GridViewSupplierSupplierBillingAddress.GridControl = Me.GridControlSupplierSupplierBillingAddress
        Me.GridViewSupplierSupplierBillingAddress.Name = "GridViewSupplierSupplierBillingAddress"
        Me.GridViewSupplierSupplierBillingAddress.OptionsBehavior.Editable = False
        Me.GridViewSupplierSupplierBillingAddress.OptionsSelection.MultiSelect = True
        Me.GridViewSupplierSupplierBillingAddress.OptionsView.ShowViewCaption = True
        '
        'colSupplierID3
        '
        Me.colSupplierID3.FieldName = "SupplierID"
        Me.colSupplierID3.Name = "colSupplierID3"
        Me.colSupplierID3.Visible = True
        Me.colSupplierID3.VisibleIndex = 0
        '
        'colAddressDetail1
        '
        Me.colAddressDetail1.FieldName = "AddressDetail"
        Me.colAddressDetail1.Name = "colAddressDetail1"
        Me.colAddressDetail1.Visible = True
        Me.colAddressDetail1.VisibleIndex = 1
        '
        'colCity1
        '
        Me.colCity1.FieldName = "City"
        Me.colCity1.Name = "colCity1"
        Me.colCity1.Visible = True
        Me.colCity1.VisibleIndex = 2
        '
        'colPostalCode1
        '
        Me.colPostalCode1.FieldName = "PostalCode"
        Me.colPostalCode1.Name = "colPostalCode1"
        Me.colPostalCode1.Visible = True
        Me.colPostalCode1.VisibleIndex = 3
        '
        'colCountry1
        '
        Me.colCountry1.FieldName = "Country"
        Me.colCountry1.Name = "colCountry1"
        Me.colCountry1.Visible = True
        Me.colCountry1.VisibleIndex = 4
        '
        'GridControlSupplierSupplierShipToAddress
        '
        Me.GridControlSupplierSupplierShipToAddress.DataSource = Me.SupplierSupplierShipToAddressBindingSource
        Me.GridControlSupplierSupplierShipToAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlSupplierSupplierShipToAddress.Location = New System.Drawing.Point(0, 0)
        Me.GridControlSupplierSupplierShipToAddress.MainView = Me.GridViewSupplierSupplierShipToAddress
        Me.GridControlSupplierSupplierShipToAddress.MenuManager = Me.RibbonControlMain
        Me.GridControlSupplierSupplierShipToAddress.Name = "GridControlSupplierSupplierShipToAddress"
        Me.GridControlSupplierSupplierShipToAddress.Size = New System.Drawing.Size(160, 243)
        Me.GridControlSupplierSupplierShipToAddress.TabIndex = 3
        Me.GridControlSupplierSupplierShipToAddress.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSupplierSupplierShipToAddress})
        '
        'SupplierSupplierShipToAddressBindingSource
        '
        Me.SupplierSupplierShipToAddressBindingSource.DataMember = "Supplier_SupplierShipToAddress"
        Me.SupplierSupplierShipToAddressBindingSource.DataSource = Me.SupplierBindingSource
        '
        'GridViewSupplierSupplierShipToAddress
        '
        Me.GridViewSupplierSupplierShipToAddress.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSupplierID2, Me.colAddressDetail, Me.colCity, Me.colPostalCode, Me.colCountry})
        Me.GridViewSupplierSupplierShipToAddress.GridControl = Me.GridControlSupplierSupplierShipToAddress
        Me.GridViewSupplierSupplierShipToAddress.Name = "GridViewSupplierSupplierShipToAddress"
        Me.GridViewSupplierSupplierShipToAddress.OptionsBehavior.Editable = False
        Me.GridViewSupplierSupplierShipToAddress.OptionsSelection.MultiSelect = True
        Me.GridViewSupplierSupplierShipToAddress.OptionsView.ShowViewCaption = True
        '
        'colSupplierID2
        '
        Me.colSupplierID2.FieldName = "SupplierID"
        Me.colSupplierID2.Name = "colSupplierID2"
        Me.colSupplierID2.Visible = True
        Me.colSupplierID2.VisibleIndex = 0
        '
        'colAddressDetail
        '
        Me.colAddressDetail.FieldName = "AddressDetail"
        Me.colAddressDetail.Name = "colAddressDetail"
        Me.colAddressDetail.Visible = True
        Me.colAddressDetail.VisibleIndex = 1
        '
        'colCity
        '
        Me.colCity.FieldName = "City"
        Me.colCity.Name = "colCity"
        Me.colCity.Visible = True
        Me.colCity.VisibleIndex = 2
        '
        'colPostalCode
        '
        Me.colPostalCode.FieldName = "PostalCode"
        Me.colPostalCode.Name = "colPostalCode"
        Me.colPostalCode.Visible = True
        Me.colPostalCode.VisibleIndex = 3
        '
        'colCountry
        '
        Me.colCountry.FieldName = "Country"
        Me.colCountry.Name = "colCountry"
        Me.colCountry.Visible = True
        Me.colCountry.VisibleIndex = 4
        '
        'SplitContainerControl9
        '
        Me.SplitContainerControl9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl9.Horizontal = False
        Me.SplitContainerControl9.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl9.Name = "SplitContainerControl9"
        '
        'SplitContainerControl9.Panel1
        '
        Me.SplitContainerControl9.Panel1.Controls.Add(Me.GridControlSupplierTransaction)
        Me.SplitContainerControl9.Panel1.Text = "Panel1"
        '
        'SplitContainerControl9.Panel2
        '
        Me.SplitContainerControl9.Panel2.Controls.Add(Me.GridControlSupplierTransactionLines)
        Me.SplitContainerControl9.Panel2.Text = "Panel2"
        Me.SplitContainerControl9.Size = New System.Drawing.Size(596, 540)
        Me.SplitContainerControl9.SplitterPosition = 268
        Me.SplitContainerControl9.TabIndex = 1
        Me.SplitContainerControl9.Text = "SplitContainerControl9"
        '
        'GridControlSupplierTransaction
        '
        Me.GridControlSupplierTransaction.DataSource = Me.SupplierTransactionBindingSource
        Me.GridControlSupplierTransaction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlSupplierTransaction.Location = New System.Drawing.Point(0, 0)
        Me.GridControlSupplierTransaction.MainView = Me.GridViewSupplierTransaction
        Me.GridControlSupplierTransaction.MenuManager = Me.RibbonControlMain
        Me.GridControlSupplierTransaction.Name = "GridControlSupplierTransaction"
        Me.GridControlSupplierTransaction.Size = New System.Drawing.Size(596, 268)
        Me.GridControlSupplierTransaction.TabIndex = 0
        Me.GridControlSupplierTransaction.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSupplierTransaction})
        '
        'SupplierTransactionBindingSource
        '
        Me.SupplierTransactionBindingSource.DataMember = "Supplier_Transaction"
        Me.SupplierTransactionBindingSource.DataSource = Me.SupplierBindingSource
        '
        'GridViewSupplierTransaction
        '
        Me.GridViewSupplierTransaction.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn33, Me.GridColumn34, Me.GridColumn35, Me.GridColumn36, Me.GridColumn37, Me.GridColumn38, Me.GridColumn39, Me.GridColumn40, Me.GridColumn41, Me.GridColumn42, Me.GridColumn43, Me.GridColumn44, Me.GridColumn45, Me.GridColumn46, Me.GridColumn47, Me.GridColumn48})
        Me.GridViewSupplierTransaction.GridControl = Me.GridControlSupplierTransaction
        Me.GridViewSupplierTransaction.Name = "GridViewSupplierTransaction"
        Me.GridViewSupplierTransaction.OptionsBehavior.Editable = False
        Me.GridViewSupplierTransaction.OptionsSelection.MultiSelect = True
        Me.GridViewSupplierTransaction.OptionsView.ShowViewCaption = True
        '
        'GridColumn33
        '
        Me.GridColumn33.FieldName = "TransactionID"
        Me.GridColumn33.Name = "GridColumn33"
        Me.GridColumn33.Visible = True
        Me.GridColumn33.VisibleIndex = 0
        '
        'GridColumn34
        '
        Me.GridColumn34.FieldName = "Period"
        Me.GridColumn34.Name = "GridColumn34"
        Me.GridColumn34.Visible = True
        Me.GridColumn34.VisibleIndex = 1
        '
        'GridColumn35
        '
        Me.GridColumn35.FieldName = "TransactionDate"
        Me.GridColumn35.Name = "GridColumn35"
        Me.GridColumn35.Visible = True
        Me.GridColumn35.VisibleIndex = 2
        '
        'GridColumn36
        '
        Me.GridColumn36.FieldName = "SourceID"
        Me.GridColumn36.Name = "GridColumn36"
        Me.GridColumn36.Visible = True
        Me.GridColumn36.VisibleIndex = 3
        '
        'GridColumn37
        '
        Me.GridColumn37.FieldName = "Description"
        Me.GridColumn37.Name = "GridColumn37"
        Me.GridColumn37.Visible = True
        Me.GridColumn37.VisibleIndex = 4
        '
        'GridColumn38
        '
        Me.GridColumn38.FieldName = "DocArchivalNumber"
        Me.GridColumn38.Name = "GridColumn38"
        Me.GridColumn38.Visible = True
        Me.GridColumn38.VisibleIndex = 5
        '
        'GridColumn39
        '
        Me.GridColumn39.FieldName = "TransactionType"
        Me.GridColumn39.Name = "GridColumn39"
        Me.GridColumn39.Visible = True
        Me.GridColumn39.VisibleIndex = 6
        '
        'GridColumn40
        '
        Me.GridColumn40.FieldName = "GLPostingDate"
        Me.GridColumn40.Name = "GridColumn40"
        Me.GridColumn40.Visible = True
        Me.GridColumn40.VisibleIndex = 7
        '
        'GridColumn41
        '
        Me.GridColumn41.FieldName = "SupplierID"
        Me.GridColumn41.Name = "GridColumn41"
        Me.GridColumn41.Visible = True
        Me.GridColumn41.VisibleIndex = 8
        '
        'GridColumn42
        '
        Me.GridColumn42.FieldName = "JournalID"
        Me.GridColumn42.Name = "GridColumn42"
        Me.GridColumn42.Visible = True
        Me.GridColumn42.VisibleIndex = 9
        '
        'GridColumn43
        '
        Me.GridColumn43.FieldName = "Ano"
        Me.GridColumn43.Name = "GridColumn43"
        Me.GridColumn43.Visible = True
        Me.GridColumn43.VisibleIndex = 10
        '
        'GridColumn44
        '
        Me.GridColumn44.FieldName = "Diario"
        Me.GridColumn44.Name = "GridColumn44"
        Me.GridColumn44.Visible = True
        Me.GridColumn44.VisibleIndex = 11
        '
        'GridColumn45
        '
        Me.GridColumn45.FieldName = "NumDiario"
        Me.GridColumn45.Name = "GridColumn45"
        Me.GridColumn45.Visible = True
        Me.GridColumn45.VisibleIndex = 12
        '
        'GridColumn46
        '
        Me.GridColumn46.FieldName = "TipoLancamento"
        Me.GridColumn46.Name = "GridColumn46"
        Me.GridColumn46.Visible = True
        Me.GridColumn46.VisibleIndex = 13
        '
        'GridColumn47
        '
        Me.GridColumn47.FieldName = "CustomerID"
        Me.GridColumn47.Name = "GridColumn47"
        Me.GridColumn47.Visible = True
        Me.GridColumn47.VisibleIndex = 14
        '
        'GridColumn48
        '
        Me.GridColumn48.FieldName = "TipoDocumento"
        Me.GridColumn48.Name = "GridColumn48"
        Me.GridColumn48.Visible = True
        Me.GridColumn48.VisibleIndex = 15
        '
        'GridControlSupplierTransactionLines
        '
        Me.GridControlSupplierTransactionLines.DataSource = Me.TransactionLineBindingSource4
        Me.GridControlSupplierTransactionLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlSupplierTransactionLines.Location = New System.Drawing.Point(0, 0)
        Me.GridControlSupplierTransactionLines.MainView = Me.GridViewSupplierTransactionLines
        Me.GridControlSupplierTransactionLines.MenuManager = Me.RibbonControlMain
        Me.GridControlSupplierTransactionLines.Name = "GridControlSupplierTransactionLines"
        Me.GridControlSupplierTransactionLines.Size = New System.Drawing.Size(596, 267)
        Me.GridControlSupplierTransactionLines.TabIndex = 1
        Me.GridControlSupplierTransactionLines.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSupplierTransactionLines})
        '
        'TransactionLineBindingSource4
        '
        Me.TransactionLineBindingSource4.DataMember = "Transaction_Line"
        Me.TransactionLineBindingSource4.DataSource = Me.SupplierTransactionBindingSource
        '
        'GridViewSupplierTransactionLines
        '
        Me.GridViewSupplierTransactionLines.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colTransactionID2, Me.colRecordID1, Me.colAccountID4, Me.colSystemEntryDate1, Me.colDescription3, Me.colCreditAmount1, Me.colDebitAmount1, Me.colSourceDocumentID1})
        Me.GridViewSupplierTransactionLines.GridControl = Me.GridControlSupplierTransactionLines
        Me.GridViewSupplierTransactionLines.Name = "GridViewSupplierTransactionLines"
        Me.GridViewSupplierTransactionLines.OptionsBehavior.Editable = False
        Me.GridViewSupplierTransactionLines.OptionsSelection.MultiSelect = True
        Me.GridViewSupplierTransactionLines.OptionsView.ShowFooter = True
        Me.GridViewSupplierTransactionLines.OptionsView.ShowViewCaption = True
        Me.GridViewSupplierTransactionLines.ViewCaption = "Detalhe do Movimento"
        '
        'colTransactionID2
        '
        Me.colTransactionID2.FieldName = "TransactionID"
        Me.colTransactionID2.Name = "colTransactionID2"
        Me.colTransactionID2.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "TransactionID", "{0}")})
        Me.colTransactionID2.Visible = True
        Me.colTransactionID2.VisibleIndex = 0
        '
        'colRecordID1
        '
        Me.colRecordID1.FieldName = "RecordID"
        Me.colRecordID1.Name = "colRecordID1"
        Me.colRecordID1.Visible = True
        Me.colRecordID1.VisibleIndex = 1
        '
        'colAccountID4
        '
        Me.colAccountID4.FieldName = "AccountID"
        Me.colAccountID4.Name = "colAccountID4"
        Me.colAccountID4.Visible = True
        Me.colAccountID4.VisibleIndex = 2
        '
        'colSystemEntryDate1
        '
        Me.colSystemEntryDate1.FieldName = "SystemEntryDate"
        Me.colSystemEntryDate1.Name = "colSystemEntryDate1"
        Me.colSystemEntryDate1.Visible = True
        Me.colSystemEntryDate1.VisibleIndex = 3
        '
        'colDescription3
        '
        Me.colDescription3.FieldName = "Description"
        Me.colDescription3.Name = "colDescription3"
        Me.colDescription3.Visible = True
        Me.colDescription3.VisibleIndex = 4
        '
        'colCreditAmount1
        '
        Me.colCreditAmount1.DisplayFormat.FormatString = "N2"
        Me.colCreditAmount1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colCreditAmount1.FieldName = "CreditAmount"
        Me.colCreditAmount1.Name = "colCreditAmount1"
        Me.colCreditAmount1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CreditAmount", "SUM={0:N2}")})
        Me.colCreditAmount1.Visible = True
        Me.colCreditAmount1.VisibleIndex = 6
        '
        'colDebitAmount1
        '
        Me.colDebitAmount1.DisplayFormat.FormatString = "N2"
        Me.colDebitAmount1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colDebitAmount1.FieldName = "DebitAmount"
        Me.colDebitAmount1.Name = "colDebitAmount1"
        Me.colDebitAmount1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "DebitAmount", "SUM={0:N2}")})
        Me.colDebitAmount1.Visible = True
        Me.colDebitAmount1.VisibleIndex = 5
        '
        'colSourceDocumentID1
        '
        Me.colSourceDocumentID1.FieldName = "SourceDocumentID"
        Me.colSourceDocumentID1.Name = "colSourceDocumentID1"
        Me.colSourceDocumentID1.Visible = True
        Me.colSourceDocumentID1.VisibleIndex = 7
        '
        'XtraTabPageGeneralLedger
        '
        Me.XtraTabPageGeneralLedger.Controls.Add(Me.SplitContainerControl3)
        Me.XtraTabPageGeneralLedger.Name = "XtraTabPageGeneralLedger"
        Me.XtraTabPageGeneralLedger.Size = New System.Drawing.Size(1045, 540)
        Me.XtraTabPageGeneralLedger.Text = "Plano de Contas"
        '
        'SplitContainerControl3
        '
        Me.SplitContainerControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl3.Name = "SplitContainerControl3"
        '
        'SplitContainerControl3.Panel1
        '
        Me.SplitContainerControl3.Panel1.Controls.Add(Me.GridControlGeneralLedger)
        Me.SplitContainerControl3.Panel1.Text = "Panel1"
        '
        'SplitContainerControl3.Panel2
        '
        Me.SplitContainerControl3.Panel2.Controls.Add(Me.SplitContainerControl10)
        Me.SplitContainerControl3.Panel2.Text = "Panel2"
        Me.SplitContainerControl3.Size = New System.Drawing.Size(1045, 540)
        Me.SplitContainerControl3.SplitterPosition = 423
        Me.SplitContainerControl3.TabIndex = 3
        Me.SplitContainerControl3.Text = "SplitContainerControl3"
        '
        'GridControlGeneralLedger
        '
        Me.GridControlGeneralLedger.DataSource = Me.GeneralLedgerBindingSource
        Me.GridControlGeneralLedger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlGeneralLedger.Location = New System.Drawing.Point(0, 0)
        Me.GridControlGeneralLedger.MainView = Me.GridViewGeneralLedger
        Me.GridControlGeneralLedger.MenuManager = Me.RibbonControlMain
        Me.GridControlGeneralLedger.Name = "GridControlGeneralLedger"
        Me.GridControlGeneralLedger.Size = New System.Drawing.Size(423, 540)
        Me.GridControlGeneralLedger.TabIndex = 2
        Me.GridControlGeneralLedger.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewGeneralLedger})
        '
        'GeneralLedgerBindingSource
        '
        Me.GeneralLedgerBindingSource.DataMember = "GeneralLedger"
        Me.GeneralLedgerBindingSource.DataSource = Me.DataSetSAFTPT
        '
        'GridViewGeneralLedger
        '
        Me.GridViewGeneralLedger.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colAccountID3, Me.colAccountDescription, Me.colOpeningDebitBalance, Me.colOpeningCreditBalance, Me.colClosingDebitBalance, Me.colClosingCreditBalance, Me.colGroupingCategory, Me.colGroupingCode})
        Me.GridViewGeneralLedger.GridControl = Me.GridControlGeneralLedger
        Me.GridViewGeneralLedger.Name = "GridViewGeneralLedger"
        Me.GridViewGeneralLedger.OptionsBehavior.Editable = False
        Me.GridViewGeneralLedger.OptionsSelection.MultiSelect = True
        Me.GridViewGeneralLedger.OptionsView.ShowViewCaption = True
        '
        'colAccountID3
        '
        Me.colAccountID3.FieldName = "AccountID"
        Me.colAccountID3.Name = "colAccountID3"
        Me.colAccountID3.Visible = True
        Me.colAccountID3.VisibleIndex = 0
        '
        'colAccountDescription
        '
        Me.colAccountDescription.FieldName = "AccountDescription"
        Me.colAccountDescription.Name = "colAccountDescription"
        Me.colAccountDescription.Visible = True
        Me.colAccountDescription.VisibleIndex = 1
        '
        'colOpeningDebitBalance
        '
        Me.colOpeningDebitBalance.FieldName = "OpeningDebitBalance"
        Me.colOpeningDebitBalance.Name = "colOpeningDebitBalance"
        Me.colOpeningDebitBalance.Visible = True
        Me.colOpeningDebitBalance.VisibleIndex = 2
        '
        'colOpeningCreditBalance
        '
        Me.colOpeningCreditBalance.FieldName = "OpeningCreditBalance"
        Me.colOpeningCreditBalance.Name = "colOpeningCreditBalance"
        Me.colOpeningCreditBalance.Visible = True
        Me.colOpeningCreditBalance.VisibleIndex = 3
        '
        'colClosingDebitBalance
        '
        Me.colClosingDebitBalance.FieldName = "ClosingDebitBalance"
        Me.colClosingDebitBalance.Name = "colClosingDebitBalance"
        Me.colClosingDebitBalance.Visible = True
        Me.colClosingDebitBalance.VisibleIndex = 4
        '
        'colClosingCreditBalance
        '
        Me.colClosingCreditBalance.FieldName = "ClosingCreditBalance"
        Me.colClosingCreditBalance.Name = "colClosingCreditBalance"
        Me.colClosingCreditBalance.Visible = True
        Me.colClosingCreditBalance.VisibleIndex = 5
        '
        'colGroupingCategory
        '
        Me.colGroupingCategory.FieldName = "GroupingCategory"
        Me.colGroupingCategory.Name = "colGroupingCategory"
        Me.colGroupingCategory.Visible = True
        Me.colGroupingCategory.VisibleIndex = 6
        '
        'colGroupingCode
        '
        Me.colGroupingCode.FieldName = "GroupingCode"
        Me.colGroupingCode.Name = "colGroupingCode"
        Me.colGroupingCode.Visible = True
        Me.colGroupingCode.VisibleIndex = 7
        '
        'SplitContainerControl10
        '
        Me.SplitContainerControl10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl10.Horizontal = False
        Me.SplitContainerControl10.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl10.Name = "SplitContainerControl10"
        '
        'SplitContainerControl10.Panel1
        '
        Me.SplitContainerControl10.Panel1.Controls.Add(Me.GridControlGeneralLedgerLines)
        Me.SplitContainerControl10.Panel1.Text = "Panel1"
        '
        'SplitContainerControl10.Panel2
        '
        Me.SplitContainerControl10.Panel2.Controls.Add(Me.GridcontrolGeneralLedgerLinesTransactions)
        Me.SplitContainerControl10.Panel2.Text = "Panel2"
        Me.SplitContainerControl10.Size = New System.Drawing.Size(617, 540)
        Me.SplitContainerControl10.SplitterPosition = 301
        Me.SplitContainerControl10.TabIndex = 3
        Me.SplitContainerControl10.Text = "SplitContainerControl10"
        '
        'GridControlGeneralLedgerLines
        '
        Me.GridControlGeneralLedgerLines.DataSource = Me.FKGeneralLedgerLineBindingSource
        Me.GridControlGeneralLedgerLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlGeneralLedgerLines.Location = New System.Drawing.Point(0, 0)
        Me.GridControlGeneralLedgerLines.MainView = Me.GridViewGeneralLedgerLines
        Me.GridControlGeneralLedgerLines.MenuManager = Me.RibbonControlMain
        Me.GridControlGeneralLedgerLines.Name = "GridControlGeneralLedgerLines"
        Me.GridControlGeneralLedgerLines.Size = New System.Drawing.Size(617, 301)
        Me.GridControlGeneralLedgerLines.TabIndex = 2
        Me.GridControlGeneralLedgerLines.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewGeneralLedgerLines})
        '
        'FKGeneralLedgerLineBindingSource
        '
        Me.FKGeneralLedgerLineBindingSource.DataMember = "FK_GeneralLedger_Line"
        Me.FKGeneralLedgerLineBindingSource.DataSource = Me.GeneralLedgerBindingSource
        '
        'GridViewGeneralLedgerLines
        '
        Me.GridViewGeneralLedgerLines.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn7, Me.GridColumn8})
        Me.GridViewGeneralLedgerLines.GridControl = Me.GridControlGeneralLedgerLines
        Me.GridViewGeneralLedgerLines.Name = "GridViewGeneralLedgerLines"
        Me.GridViewGeneralLedgerLines.OptionsBehavior.Editable = False
        Me.GridViewGeneralLedgerLines.OptionsSelection.MultiSelect = True
        Me.GridViewGeneralLedgerLines.OptionsView.ShowFooter = True
        Me.GridViewGeneralLedgerLines.OptionsView.ShowViewCaption = True
        '
        'GridColumn1
        '
        Me.GridColumn1.FieldName = "TransactionID"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "TransactionID", "{0}")})
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.FieldName = "RecordID"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        '
        'GridColumn3
        '
        Me.GridColumn3.FieldName = "AccountID"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        '
        'GridColumn4
        '
        Me.GridColumn4.FieldName = "SystemEntryDate"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        '
        'GridColumn5
        '
        Me.GridColumn5.FieldName = "Description"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 4
        '
        'GridColumn6
        '
        Me.GridColumn6.DisplayFormat.FormatString = "N2"
        Me.GridColumn6.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn6.FieldName = "CreditAmount"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CreditAmount", "SUM={0:N2}")})
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 6
        '
        'GridColumn7
        '
        Me.GridColumn7.DisplayFormat.FormatString = "N2"
        Me.GridColumn7.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn7.FieldName = "DebitAmount"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "DebitAmount", "SUM={0:N2}")})
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 5
        '
        'GridColumn8
        '
        Me.GridColumn8.FieldName = "SourceDocumentID"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 7
        '
        'TransactionLineBindingSource
        '
        Me.TransactionLineBindingSource.DataMember = "Transaction_Line"
        Me.TransactionLineBindingSource.DataSource = Me.FKJournalTransactionBindingSource
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.SplitContainerControlPrincipal)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 95)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1055, 572)
        Me.PanelControl1.TabIndex = 1
        '
        'TransactionLineBindingSource3
        '
        Me.TransactionLineBindingSource3.DataMember = "Transaction_Line"
        Me.TransactionLineBindingSource3.DataSource = Me.SupplierTransactionBindingSource
        '
        'GridcontrolGeneralLedgerLinesTransactions
        '
        Me.GridcontrolGeneralLedgerLinesTransactions.DataSource = Me.TransactionLineBindingSource4
        Me.GridcontrolGeneralLedgerLinesTransactions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridcontrolGeneralLedgerLinesTransactions.Location = New System.Drawing.Point(0, 0)
        Me.GridcontrolGeneralLedgerLinesTransactions.MainView = Me.GridViewGeneralLedgerLinesTransactions
        Me.GridcontrolGeneralLedgerLinesTransactions.MenuManager = Me.RibbonControlMain
        Me.GridcontrolGeneralLedgerLinesTransactions.Name = "GridcontrolGeneralLedgerLinesTransactions"
        Me.GridcontrolGeneralLedgerLinesTransactions.Size = New System.Drawing.Size(617, 234)
        Me.GridcontrolGeneralLedgerLinesTransactions.TabIndex = 2
        Me.GridcontrolGeneralLedgerLinesTransactions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewGeneralLedgerLinesTransactions})
        '
        'GridViewGeneralLedgerLinesTransactions
        '
        Me.GridViewGeneralLedgerLinesTransactions.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn49, Me.GridColumn50, Me.GridColumn51, Me.GridColumn52, Me.GridColumn53, Me.GridColumn54, Me.GridColumn55, Me.GridColumn56})
        Me.GridViewGeneralLedgerLinesTransactions.GridControl = Me.GridcontrolGeneralLedgerLinesTransactions
        Me.GridViewGeneralLedgerLinesTransactions.Name = "GridViewGeneralLedgerLinesTransactions"
        Me.GridViewGeneralLedgerLinesTransactions.OptionsBehavior.Editable = False
        Me.GridViewGeneralLedgerLinesTransactions.OptionsSelection.MultiSelect = True
        Me.GridViewGeneralLedgerLinesTransactions.OptionsView.ShowFooter = True
        Me.GridViewGeneralLedgerLinesTransactions.OptionsView.ShowViewCaption = True
        Me.GridViewGeneralLedgerLinesTransactions.ViewCaption = "Detalhe do Movimento"
        '
        'GridColumn49
        '
        Me.GridColumn49.FieldName = "TransactionID"
        Me.GridColumn49.Name = "GridColumn49"
        Me.GridColumn49.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "TransactionID", "{0}")})
        '
        'GridColumn50
        '
        Me.GridColumn50.FieldName = "RecordID"
        Me.GridColumn50.Name = "GridColumn50"
        '
        'GridColumn51
        '
        Me.GridColumn51.FieldName = "AccountID"
        Me.GridColumn51.Name = "GridColumn51"
        '
        'GridColumn52
        '
        Me.GridColumn52.FieldName = "SystemEntryDate"
        Me.GridColumn52.Name = "GridColumn52"
        '
        'GridColumn53
        '
        Me.GridColumn53.FieldName = "Description"
        Me.GridColumn53.Name = "GridColumn53"
        '
        'GridColumn54
        '
        Me.GridColumn54.DisplayFormat.FormatString = "N2"
        Me.GridColumn54.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn54.FieldName = "CreditAmount"
        Me.GridColumn54.Name = "GridColumn54"
        Me.GridColumn54.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "CreditAmount", "SUM={0:N2}")})
        '
        'GridColumn55
        '
        Me.GridColumn55.DisplayFormat.FormatString = "N2"
        Me.GridColumn55.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn55.FieldName = "DebitAmount"
        Me.GridColumn55.Name = "GridColumn55"
        Me.GridColumn55.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "DebitAmount", "SUM={0:N2}")})
        '
        'GridColumn56
        '
        Me.GridColumn56.FieldName = "SourceDocumentID"
        Me.GridColumn56.Name = "GridColumn56"
        '
        'FormNavegador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1055, 667)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.RibbonControlMain)
        Me.Name = "FormNavegador"
        Me.Text = "Visualizador SAFT-PT"
        CType(Me.SplitContainerControlPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControlPrincipal.ResumeLayout(False)
        CType(Me.XtraTabControlPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControlPrincipal.ResumeLayout(False)
        Me.XtraTabPageJournals.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.GridControlJournals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JournalBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSetSAFTPT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewJournals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControlMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.GridControlJournalTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FKJournalTransactionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewJournalTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlJournalTransactionLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TransactionLineBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewJournalTransactionLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPageInformacao.ResumeLayout(False)
        CType(Me.GridControlInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPageCustomer.ResumeLayout(False)
        CType(Me.SplitContainerControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl4.ResumeLayout(False)
        CType(Me.SplitContainerControlCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControlCustomer.ResumeLayout(False)
        CType(Me.GridControlCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl5.ResumeLayout(False)
        CType(Me.GridControlCustomerCustomerBillingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerCustomerBillingAddressBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewCustomerCustomerBillingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlCustomerCustomerShipToAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerCustomerShipToAddressBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewCustomerCustomerShipToAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl8.ResumeLayout(False)
        CType(Me.GridControlCustomerTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerTransactionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewCustomerTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlCustomerTransactionLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TransactionLineBindingSource2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewCustomerTransactionLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPageSuppliers.ResumeLayout(False)
        CType(Me.SplitContainerControl7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl7.ResumeLayout(False)
        CType(Me.SplitContainerControlSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControlSupplier.ResumeLayout(False)
        CType(Me.GridControlSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl6.ResumeLayout(False)
        CType(Me.GridControlSupplierSupplierBillingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierSupplierBillingAddressBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSupplierSupplierBillingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlSupplierSupplierShipToAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierSupplierShipToAddressBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSupplierSupplierShipToAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl9.ResumeLayout(False)
        CType(Me.GridControlSupplierTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierTransactionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSupplierTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlSupplierTransactionLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TransactionLineBindingSource4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSupplierTransactionLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPageGeneralLedger.ResumeLayout(False)
        CType(Me.SplitContainerControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl3.ResumeLayout(False)
        CType(Me.GridControlGeneralLedger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralLedgerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewGeneralLedger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl10.ResumeLayout(False)
        CType(Me.GridControlGeneralLedgerLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FKGeneralLedgerLineBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewGeneralLedgerLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TransactionLineBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.TransactionLineBindingSource3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridcontrolGeneralLedgerLinesTransactions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewGeneralLedgerLinesTransactions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImportador
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormImportador))
        Me.RibbonControlImportar = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.BarButtonItemAbrirSaftPT = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemAbrirRegras = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemGuardarRegras = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemLimparRegras = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemLimparRegraSelecionada = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemAdicionarRegra = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItemRegraSAFTPT = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEditRegraSAFTPT = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarButtonItemCopia = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemAjustar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemAtualizar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemGuardaRegrasComo = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemImportar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItemPara = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemButtonEditPara = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.BarStaticItemMensagem = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItemParar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemCopiarDescricao = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemNavegadorSAFT = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemLicencas = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemProcurarAtualizacoes = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemAuto = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemPais = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItemMascara = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemButtonEditMascara = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.BarButtonItemNIF = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemSEQ = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemID = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemCopiarRenumerarContas = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemCopiarRenumerarEntidades = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemSuporte = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemEvmevel = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemExportarRelatorio = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemLimparRelatorio = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageBase = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupSAFTPT = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupERP = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupConfiguracao = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupEntidades = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupRegras = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupImportar = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupRelatorio = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageUtil = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupLicenca = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupFerramentas = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemComboBoxERPExercicio = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemCheckEditMostrarApenasContasComMovimento = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemComboBoxEntidadeMascarasAuto = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RibbonStatusBar1 = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.ImportadorInterface = New Addons.ERP.Primavera.Contabilidade.ImportadorInterface()
        Me.SplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.DefaultLookAndFeel = New DevExpress.LookAndFeel.DefaultLookAndFeel()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControlImportar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEditRegraSAFTPT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEditPara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEditMascara, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBoxERPExercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditMostrarApenasContasComMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBoxEntidadeMascarasAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControlImportar
        '
        Me.RibbonControlImportar.AutoSizeItems = True
        Me.RibbonControlImportar.ExpandCollapseItem.Id = 0
        Me.RibbonControlImportar.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControlImportar.ExpandCollapseItem, Me.BarButtonItemAbrirSaftPT, Me.BarButtonItemAbrirRegras, Me.BarButtonItemGuardarRegras, Me.BarButtonItemLimparRegras, Me.BarButtonItemLimparRegraSelecionada, Me.BarButtonItemAdicionarRegra, Me.BarEditItemRegraSAFTPT, Me.BarButtonItemCopia, Me.BarButtonItemAjustar, Me.BarButtonItemAtualizar, Me.BarButtonItemGuardaRegrasComo, Me.BarButtonItemImportar, Me.BarEditItemPara, Me.BarStaticItemMensagem, Me.BarButtonItemParar, Me.BarButtonItemCopiarDescricao, Me.BarButtonItemNavegadorSAFT, Me.BarButtonItemLicencas, Me.BarButtonItemProcurarAtualizacoes, Me.BarButtonItemAuto, Me.BarButtonItemPais, Me.BarEditItemMascara, Me.BarButtonItemNIF, Me.BarButtonItemSEQ, Me.BarButtonItemID, Me.BarButtonItemCopiarRenumerarContas, Me.BarButtonItemCopiarRenumerarEntidades, Me.BarButtonItemSuporte, Me.BarButtonItemEvmevel, Me.BarButtonItemExportarRelatorio, Me.BarButtonItemLimparRelatorio})
        Me.RibbonControlImportar.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControlImportar.MaxItemId = 5
        Me.RibbonControlImportar.Name = "RibbonControlImportar"
        Me.RibbonControlImportar.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageBase, Me.RibbonPageUtil})
        Me.RibbonControlImportar.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEditRegraSAFTPT, Me.RepositoryItemComboBoxERPExercicio, Me.RepositoryItemButtonEditPara, Me.RepositoryItemCheckEditMostrarApenasContasComMovimento, Me.RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento, Me.RepositoryItemComboBoxEntidadeMascarasAuto, Me.RepositoryItemButtonEditMascara})
        Me.RibbonControlImportar.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControlImportar.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Hide
        Me.RibbonControlImportar.ShowToolbarCustomizeItem = False
        Me.RibbonControlImportar.Size = New System.Drawing.Size(1684, 115)
        Me.RibbonControlImportar.StatusBar = Me.RibbonStatusBar1
        Me.RibbonControlImportar.Toolbar.ShowCustomizeItem = False
        Me.RibbonControlImportar.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'BarButtonItemAbrirSaftPT
        '
        Me.BarButtonItemAbrirSaftPT.Caption = "Abrir SAFT-PT"
        Me.BarButtonItemAbrirSaftPT.Id = 1
        Me.BarButtonItemAbrirSaftPT.ImageOptions.Image = My.Resources.Resources.open_16x161
        Me.BarButtonItemAbrirSaftPT.ImageOptions.LargeImage = My.Resources.Resources.open_32x321
        Me.BarButtonItemAbrirSaftPT.Name = "BarButtonItemAbrirSaftPT"
        Me.BarButtonItemAbrirSaftPT.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemAbrirRegras
        '
        Me.BarButtonItemAbrirRegras.Caption = "Abrir"
        Me.BarButtonItemAbrirRegras.Id = 4
        Me.BarButtonItemAbrirRegras.ImageOptions.Image = CType(resources.GetObject("BarButtonItemAbrirRegras.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemAbrirRegras.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemAbrirRegras.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemAbrirRegras.Name = "BarButtonItemAbrirRegras"
        Me.BarButtonItemAbrirRegras.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemGuardarRegras
        '
        Me.BarButtonItemGuardarRegras.Caption = "Guardar"
        Me.BarButtonItemGuardarRegras.Id = 5
        Me.BarButtonItemGuardarRegras.ImageOptions.Image = CType(resources.GetObject("BarButtonItemGuardarRegras.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemGuardarRegras.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemGuardarRegras.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemGuardarRegras.Name = "BarButtonItemGuardarRegras"
        Me.BarButtonItemGuardarRegras.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemLimparRegras
        '
        Me.BarButtonItemLimparRegras.Caption = "Limpar Regras"
        Me.BarButtonItemLimparRegras.Id = 6
        Me.BarButtonItemLimparRegras.ImageOptions.Image = CType(resources.GetObject("BarButtonItemLimparRegras.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemLimparRegras.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemLimparRegras.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemLimparRegras.Name = "BarButtonItemLimparRegras"
        Me.BarButtonItemLimparRegras.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemLimparRegraSelecionada
        '
        Me.BarButtonItemLimparRegraSelecionada.Caption = "Limpar Regra Selecionada"
        Me.BarButtonItemLimparRegraSelecionada.Id = 7
        Me.BarButtonItemLimparRegraSelecionada.ImageOptions.Image = CType(resources.GetObject("BarButtonItemLimparRegraSelecionada.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemLimparRegraSelecionada.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemLimparRegraSelecionada.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemLimparRegraSelecionada.Name = "BarButtonItemLimparRegraSelecionada"
        Me.BarButtonItemLimparRegraSelecionada.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemAdicionarRegra
        '
        Me.BarButtonItemAdicionarRegra.Caption = "Adicionar"
        Me.BarButtonItemAdicionarRegra.Id = 8
        Me.BarButtonItemAdicionarRegra.ImageOptions.Image = CType(resources.GetObject("BarButtonItemAdicionarRegra.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemAdicionarRegra.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemAdicionarRegra.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemAdicionarRegra.Name = "BarButtonItemAdicionarRegra"
        Me.BarButtonItemAdicionarRegra.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarEditItemRegraSAFTPT
        '
        Me.BarEditItemRegraSAFTPT.Caption = "De:"
        Me.BarEditItemRegraSAFTPT.Edit = Me.RepositoryItemTextEditRegraSAFTPT
        Me.BarEditItemRegraSAFTPT.EditWidth = 150
        Me.BarEditItemRegraSAFTPT.Id = 9
        Me.BarEditItemRegraSAFTPT.Name = "BarEditItemRegraSAFTPT"
        '
        'RepositoryItemTextEditRegraSAFTPT
        '
        Me.RepositoryItemTextEditRegraSAFTPT.AutoHeight = False
        Me.RepositoryItemTextEditRegraSAFTPT.Name = "RepositoryItemTextEditRegraSAFTPT"
        '
        'BarButtonItemCopia
        '
        Me.BarButtonItemCopia.Caption = "Duplicar"
        Me.BarButtonItemCopia.Id = 13
        Me.BarButtonItemCopia.ImageOptions.Image = CType(resources.GetObject("BarButtonItemCopia.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemCopia.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemCopia.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemCopia.Name = "BarButtonItemCopia"
        Me.BarButtonItemCopia.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemAjustar
        '
        Me.BarButtonItemAjustar.Caption = "Ajustar Colunas"
        Me.BarButtonItemAjustar.Id = 14
        Me.BarButtonItemAjustar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemAjustar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemAjustar.Name = "BarButtonItemAjustar"
        Me.BarButtonItemAjustar.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemAtualizar
        '
        Me.BarButtonItemAtualizar.Caption = "Atualizar"
        Me.BarButtonItemAtualizar.Id = 15
        Me.BarButtonItemAtualizar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemAtualizar.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemAtualizar.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemAtualizar.Name = "BarButtonItemAtualizar"
        Me.BarButtonItemAtualizar.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemGuardaRegrasComo
        '
        Me.BarButtonItemGuardaRegrasComo.Caption = "Guardar Como"
        Me.BarButtonItemGuardaRegrasComo.Id = 16
        Me.BarButtonItemGuardaRegrasComo.ImageOptions.Image = CType(resources.GetObject("BarButtonItemGuardaRegrasComo.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemGuardaRegrasComo.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemGuardaRegrasComo.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemGuardaRegrasComo.Name = "BarButtonItemGuardaRegrasComo"
        Me.BarButtonItemGuardaRegrasComo.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemImportar
        '
        Me.BarButtonItemImportar.Caption = "Importar"
        Me.BarButtonItemImportar.Enabled = False
        Me.BarButtonItemImportar.Id = 17
        Me.BarButtonItemImportar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemImportar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemImportar.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemImportar.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemImportar.Name = "BarButtonItemImportar"
        Me.BarButtonItemImportar.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarEditItemPara
        '
        Me.BarEditItemPara.Caption = "Para:"
        Me.BarEditItemPara.Edit = Me.RepositoryItemButtonEditPara
        Me.BarEditItemPara.EditWidth = 150
        Me.BarEditItemPara.Id = 23
        Me.BarEditItemPara.Name = "BarEditItemPara"
        '
        'RepositoryItemButtonEditPara
        '
        Me.RepositoryItemButtonEditPara.AutoHeight = False
        Me.RepositoryItemButtonEditPara.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Plus), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Minus)})
        Me.RepositoryItemButtonEditPara.Name = "RepositoryItemButtonEditPara"
        '
        'BarStaticItemMensagem
        '
        Me.BarStaticItemMensagem.Id = 27
        Me.BarStaticItemMensagem.Name = "BarStaticItemMensagem"
        '
        'BarButtonItemParar
        '
        Me.BarButtonItemParar.Caption = "Parar"
        Me.BarButtonItemParar.Enabled = False
        Me.BarButtonItemParar.Id = 28
        Me.BarButtonItemParar.ImageOptions.Image = CType(resources.GetObject("BarButtonItemParar.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemParar.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemParar.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemParar.Name = "BarButtonItemParar"
        '
        'BarButtonItemCopiarDescricao
        '
        Me.BarButtonItemCopiarDescricao.Caption = "Copiar Descrição"
        Me.BarButtonItemCopiarDescricao.Id = 30
        Me.BarButtonItemCopiarDescricao.ImageOptions.LargeImage = My.Resources.Resources.Copy_32x32
        Me.BarButtonItemCopiarDescricao.Name = "BarButtonItemCopiarDescricao"
        Me.BarButtonItemCopiarDescricao.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemNavegadorSAFT
        '
        Me.BarButtonItemNavegadorSAFT.Caption = "Ver SAF-T(PT)"
        Me.BarButtonItemNavegadorSAFT.Id = 31
        Me.BarButtonItemNavegadorSAFT.ImageOptions.Image = My.Resources.Resources.documentmap_16x161
        Me.BarButtonItemNavegadorSAFT.ImageOptions.LargeImage = My.Resources.Resources.documentmap_32x321
        Me.BarButtonItemNavegadorSAFT.Name = "BarButtonItemNavegadorSAFT"
        Me.BarButtonItemNavegadorSAFT.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarButtonItemLicencas
        '
        Me.BarButtonItemLicencas.Caption = "Licença"
        Me.BarButtonItemLicencas.Id = 32
        Me.BarButtonItemLicencas.ImageOptions.Image = CType(resources.GetObject("BarButtonItemLicencas.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItemLicencas.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItemLicencas.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItemLicencas.Name = "BarButtonItemLicencas"
        '
        'BarButtonItemProcurarAtualizacoes
        '
        Me.BarButtonItemProcurarAtualizacoes.Caption = "Procurar Atualizações"
        Me.BarButtonItemProcurarAtualizacoes.Id = 33
        Me.BarButtonItemProcurarAtualizacoes.ImageOptions.Image = My.Resources.Resources.refresh_16x16
        Me.BarButtonItemProcurarAtualizacoes.ImageOptions.LargeImage = My.Resources.Resources.refresh_32x32
        Me.BarButtonItemProcurarAtualizacoes.Name = "BarButtonItemProcurarAtualizacoes"
        '
        'BarButtonItemAuto
        '
        Me.BarButtonItemAuto.Caption = "Auto"
        Me.BarButtonItemAuto.Id = 34
        Me.BarButtonItemAuto.ImageOptions.Image = My.Resources.Resources.wizard_16x161
        Me.BarButtonItemAuto.ImageOptions.LargeImage = My.Resources.Resources.wizard_32x321
        Me.BarButtonItemAuto.Name = "BarButtonItemAuto"
        '
        'BarButtonItemPais
        '
        Me.BarButtonItemPais.Caption = "País"
        Me.BarButtonItemPais.Hint = "Insere o Token do País"
        Me.BarButtonItemPais.Id = 36
        Me.BarButtonItemPais.Name = "BarButtonItemPais"
        '
        'BarEditItemMascara
        '
        Me.BarEditItemMascara.Edit = Me.RepositoryItemButtonEditMascara
        Me.BarEditItemMascara.EditWidth = 200
        Me.BarEditItemMascara.Id = 37
        Me.BarEditItemMascara.Name = "BarEditItemMascara"
        '
        'RepositoryItemButtonEditMascara
        '
        Me.RepositoryItemButtonEditMascara.AutoHeight = False
        Me.RepositoryItemButtonEditMascara.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Plus), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Minus)})
        Me.RepositoryItemButtonEditMascara.Name = "RepositoryItemButtonEditMascara"
        '
        'BarButtonItemNIF
        '
        Me.BarButtonItemNIF.Caption = "NIF"
        Me.BarButtonItemNIF.Hint = "Insere o Token do NIF"
        Me.BarButtonItemNIF.Id = 38
        Me.BarButtonItemNIF.Name = "BarButtonItemNIF"
        '
        'BarButtonItemSEQ
        '
        Me.BarButtonItemSEQ.Caption = "SEQ"
        Me.BarButtonItemSEQ.Hint = "Insere o Token da Numeração Sequencial"
        Me.BarButtonItemSEQ.Id = 39
        Me.BarButtonItemSEQ.Name = "BarButtonItemSEQ"
        '
        'BarButtonItemID
        '
        Me.BarButtonItemID.Caption = "ID"
        Me.BarButtonItemID.Hint = "Insere o Token do ID da Entidade"
        Me.BarButtonItemID.Id = 40
        Me.BarButtonItemID.Name = "BarButtonItemID"
        '
        'BarButtonItemCopiarRenumerarContas
        '
        Me.BarButtonItemCopiarRenumerarContas.Caption = "Copiar && Renumerar"
        Me.BarButtonItemCopiarRenumerarContas.Id = 41
        Me.BarButtonItemCopiarRenumerarContas.ImageOptions.Image = My.Resources.Resources.replace_16x16
        Me.BarButtonItemCopiarRenumerarContas.ImageOptions.LargeImage = My.Resources.Resources.replace_32x32
        Me.BarButtonItemCopiarRenumerarContas.Name = "BarButtonItemCopiarRenumerarContas"
        '
        'BarButtonItemCopiarRenumerarEntidades
        '
        Me.BarButtonItemCopiarRenumerarEntidades.Caption = "Copiar && Renumerar"
        Me.BarButtonItemCopiarRenumerarEntidades.Id = 42
        Me.BarButtonItemCopiarRenumerarEntidades.ImageOptions.Image = My.Resources.Resources.replace_16x16
        Me.BarButtonItemCopiarRenumerarEntidades.ImageOptions.LargeImage = My.Resources.Resources.replace_32x32
        Me.BarButtonItemCopiarRenumerarEntidades.Name = "BarButtonItemCopiarRenumerarEntidades"
        '
        'BarButtonItemSuporte
        '
        Me.BarButtonItemSuporte.Caption = "Suporte"
        Me.BarButtonItemSuporte.Id = 1
        Me.BarButtonItemSuporte.ImageOptions.Image = My.Resources.Resources.navigationbar_16x161
        Me.BarButtonItemSuporte.ImageOptions.LargeImage = My.Resources.Resources.navigationbar_32x321
        Me.BarButtonItemSuporte.Name = "BarButtonItemSuporte"
        '
        'BarButtonItemEvmevel
        '
        Me.BarButtonItemEvmevel.Caption = "vendor.example"
        Me.BarButtonItemEvmevel.Id = 2
        Me.BarButtonItemEvmevel.ImageOptions.Image = My.Resources.Resources.navigationbar_16x162
        Me.BarButtonItemEvmevel.ImageOptions.LargeImage = My.Resources.Resources.navigationbar_32x322
        Me.BarButtonItemEvmevel.Name = "BarButtonItemEvmevel"
        '
        'BarButtonItemExportarRelatorio
        '
        Me.BarButtonItemExportarRelatorio.Caption = "Exportar"
        Me.BarButtonItemExportarRelatorio.Id = 3
        Me.BarButtonItemExportarRelatorio.ImageOptions.Image = My.Resources.Resources.saveandnew_16x16
        Me.BarButtonItemExportarRelatorio.ImageOptions.LargeImage = My.Resources.Resources.saveandnew_32x32
        Me.BarButtonItemExportarRelatorio.Name = "BarButtonItemExportarRelatorio"
        '
        'BarButtonItemLimparRelatorio
        '
        Me.BarButtonItemLimparRelatorio.Caption = "Limpar"
        Me.BarButtonItemLimparRelatorio.Id = 4
        Me.BarButtonItemLimparRelatorio.ImageOptions.Image = My.Resources.Resources.clear_16x16
        Me.BarButtonItemLimparRelatorio.ImageOptions.LargeImage = My.Resources.Resources.clear_32x32
        Me.BarButtonItemLimparRelatorio.Name = "BarButtonItemLimparRelatorio"
        '
        'RibbonPageBase
        '
        Me.RibbonPageBase.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupSAFTPT, Me.RibbonPageGroupERP, Me.RibbonPageGroupConfiguracao, Me.RibbonPageGroupEntidades, Me.RibbonPageGroupRegras, Me.RibbonPageGroupImportar, Me.RibbonPageGroupRelatorio})
        Me.RibbonPageBase.Name = "RibbonPageBase"
        Me.RibbonPageBase.Text = "BASE"
        '
        'RibbonPageGroupSAFTPT
        '
        Me.RibbonPageGroupSAFTPT.ItemLinks.Add(Me.BarButtonItemAbrirSaftPT)
        Me.RibbonPageGroupSAFTPT.Name = "RibbonPageGroupSAFTPT"
        Me.RibbonPageGroupSAFTPT.ShowCaptionButton = False
        Me.RibbonPageGroupSAFTPT.Text = "SAFTPT"
        '
        'RibbonPageGroupERP
        '
        Me.RibbonPageGroupERP.ItemLinks.Add(Me.BarButtonItemAtualizar)
        Me.RibbonPageGroupERP.Name = "RibbonPageGroupERP"
        Me.RibbonPageGroupERP.ShowCaptionButton = False
        Me.RibbonPageGroupERP.Text = "ERP"
        '
        'RibbonPageGroupConfiguracao
        '
        Me.RibbonPageGroupConfiguracao.ItemLinks.Add(Me.BarButtonItemAbrirRegras)
        Me.RibbonPageGroupConfiguracao.ItemLinks.Add(Me.BarButtonItemGuardarRegras)
        Me.RibbonPageGroupConfiguracao.ItemLinks.Add(Me.BarButtonItemGuardaRegrasComo)
        Me.RibbonPageGroupConfiguracao.Name = "RibbonPageGroupConfiguracao"
        Me.RibbonPageGroupConfiguracao.ShowCaptionButton = False
        Me.RibbonPageGroupConfiguracao.Text = "Configuração"
        '
        'RibbonPageGroupEntidades
        '
        Me.RibbonPageGroupEntidades.ItemLinks.Add(Me.BarEditItemMascara, False, "", "", True)
        Me.RibbonPageGroupEntidades.ItemLinks.Add(Me.BarButtonItemPais, False, "", "", True)
        Me.RibbonPageGroupEntidades.ItemLinks.Add(Me.BarButtonItemNIF, False, "", "", True)
        Me.RibbonPageGroupEntidades.ItemLinks.Add(Me.BarButtonItemSEQ, False, "", "", True)
        Me.RibbonPageGroupEntidades.ItemLinks.Add(Me.BarButtonItemID, False, "", "", True)
        Me.RibbonPageGroupEntidades.ItemLinks.Add(Me.BarButtonItemCopiarRenumerarEntidades)
        Me.RibbonPageGroupEntidades.Name = "RibbonPageGroupEntidades"
        Me.RibbonPageGroupEntidades.ShowCaptionButton = False
        Me.RibbonPageGroupEntidades.Text = "Máscara Código Entidade"
        '
        'RibbonPageGroupRegras
        '
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarButtonItemAuto)
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarEditItemRegraSAFTPT)
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarEditItemPara)
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarButtonItemAdicionarRegra, True)
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarButtonItemCopiarRenumerarContas)
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarButtonItemCopia)
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarButtonItemCopiarDescricao)
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarButtonItemLimparRegras)
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarButtonItemLimparRegraSelecionada)
        Me.RibbonPageGroupRegras.ItemLinks.Add(Me.BarButtonItemAjustar)
        Me.RibbonPageGroupRegras.Name = "RibbonPageGroupRegras"
        Me.RibbonPageGroupRegras.ShowCaptionButton = False
        Me.RibbonPageGroupRegras.Text = "Regras"
        '
        'RibbonPageGroupImportar
        '
        Me.RibbonPageGroupImportar.ItemLinks.Add(Me.BarButtonItemImportar)
        Me.RibbonPageGroupImportar.ItemLinks.Add(Me.BarButtonItemParar)
        Me.RibbonPageGroupImportar.Name = "RibbonPageGroupImportar"
        Me.RibbonPageGroupImportar.ShowCaptionButton = False
        Me.RibbonPageGroupImportar.Text = "Importar"
        '
        'RibbonPageGroupRelatorio
        '
        Me.RibbonPageGroupRelatorio.ItemLinks.Add(Me.BarButtonItemExportarRelatorio)
        Me.RibbonPageGroupRelatorio.ItemLinks.Add(Me.BarButtonItemLimparRelatorio)
        Me.RibbonPageGroupRelatorio.Name = "RibbonPageGroupRelatorio"
        Me.RibbonPageGroupRelatorio.ShowCaptionButton = False
        Me.RibbonPageGroupRelatorio.Text = "Relatório de Operações"
        '
        'RibbonPageUtil
        '
        Me.RibbonPageUtil.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupLicenca, Me.RibbonPageGroupFerramentas})
        Me.RibbonPageUtil.Name = "RibbonPageUtil"
        Me.RibbonPageUtil.Text = "UTIL"
        '
        'RibbonPageGroupLicenca
        '
        Me.RibbonPageGroupLicenca.ItemLinks.Add(Me.BarButtonItemLicencas)
        Me.RibbonPageGroupLicenca.ItemLinks.Add(Me.BarButtonItemProcurarAtualizacoes)
        Me.RibbonPageGroupLicenca.ItemLinks.Add(Me.BarButtonItemSuporte)
        Me.RibbonPageGroupLicenca.ItemLinks.Add(Me.BarButtonItemEvmevel)
        Me.RibbonPageGroupLicenca.Name = "RibbonPageGroupLicenca"
        Me.RibbonPageGroupLicenca.Text = "Licença"
        '
        'RibbonPageGroupFerramentas
        '
        Me.RibbonPageGroupFerramentas.ItemLinks.Add(Me.BarButtonItemNavegadorSAFT)
        Me.RibbonPageGroupFerramentas.Name = "RibbonPageGroupFerramentas"
        Me.RibbonPageGroupFerramentas.Text = "Ferramentas"
        '
        'RepositoryItemComboBoxERPExercicio
        '
        Me.RepositoryItemComboBoxERPExercicio.AutoHeight = False
        Me.RepositoryItemComboBoxERPExercicio.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBoxERPExercicio.Name = "RepositoryItemComboBoxERPExercicio"
        Me.RepositoryItemComboBoxERPExercicio.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'RepositoryItemCheckEditMostrarApenasContasComMovimento
        '
        Me.RepositoryItemCheckEditMostrarApenasContasComMovimento.AutoHeight = False
        Me.RepositoryItemCheckEditMostrarApenasContasComMovimento.Caption = ""
        Me.RepositoryItemCheckEditMostrarApenasContasComMovimento.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RepositoryItemCheckEditMostrarApenasContasComMovimento.Name = "RepositoryItemCheckEditMostrarApenasContasComMovimento"
        '
        'RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento
        '
        Me.RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento.AutoHeight = False
        Me.RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento.Caption = ""
        Me.RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento.Name = "RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento"
        '
        'RepositoryItemComboBoxEntidadeMascarasAuto
        '
        Me.RepositoryItemComboBoxEntidadeMascarasAuto.AutoHeight = False
        Me.RepositoryItemComboBoxEntidadeMascarasAuto.Name = "RepositoryItemComboBoxEntidadeMascarasAuto"
        '
        'RibbonStatusBar1
        '
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarStaticItemMensagem)
        Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 645)
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.Ribbon = Me.RibbonControlImportar
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(1684, 28)
        '
        'ImportadorInterface
        '
        Me.ImportadorInterface.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportadorInterface.ErpBS = Nothing
        Me.ImportadorInterface.Location = New System.Drawing.Point(2, 2)
        Me.ImportadorInterface.MascaraEntidade = ""
        Me.ImportadorInterface.Mensagem = Nothing
        Me.ImportadorInterface.Name = "ImportadorInterface"
        Me.ImportadorInterface.RegraEntidadeDe = ""
        Me.ImportadorInterface.RegraEntidadePara = ""
        Me.ImportadorInterface.Size = New System.Drawing.Size(1680, 526)
        Me.ImportadorInterface.TabIndex = 1
        Me.ImportadorInterface.VersaoDemo = False
        '
        'SplashScreenManager
        '
        Me.SplashScreenManager.ClosingDelay = 500
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.ImportadorInterface)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 115)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1684, 530)
        Me.PanelControl1.TabIndex = 2
        '
        'DefaultLookAndFeel
        '
        Me.DefaultLookAndFeel.LookAndFeel.SkinName = "Office 2013"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Copiar && Renumerar"
        Me.BarButtonItem1.Id = 41
        Me.BarButtonItem1.ImageOptions.Image = My.Resources.Resources.replace_16x16
        Me.BarButtonItem1.ImageOptions.LargeImage = My.Resources.Resources.replace_32x32
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Copiar && Renumerar"
        Me.BarButtonItem2.Id = 41
        Me.BarButtonItem2.ImageOptions.Image = My.Resources.Resources.replace_16x16
        Me.BarButtonItem2.ImageOptions.LargeImage = My.Resources.Resources.replace_32x32
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Suporte"
        Me.BarButtonItem3.Id = 1
        Me.BarButtonItem3.ImageOptions.Image = My.Resources.Resources.navigationbar_16x161
        Me.BarButtonItem3.ImageOptions.LargeImage = My.Resources.Resources.navigationbar_32x321
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'FormImportador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1684, 673)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.RibbonStatusBar1)
        Me.Controls.Add(Me.RibbonControlImportar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormImportador"
        Me.Text = "Importador de SAFT-PT de Contabilidade"
        CType(Me.RibbonControlImportar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEditRegraSAFTPT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEditPara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEditMascara, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBoxERPExercicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditMostrarApenasContasComMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBoxEntidadeMascarasAuto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonControlImportar As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents BarButtonItemAbrirSaftPT As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageBase As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupSAFTPT As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupRegras As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImportadorInterface As ImportadorInterface
    Friend WithEvents BarButtonItemAbrirRegras As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemGuardarRegras As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemLimparRegras As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemLimparRegraSelecionada As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAdicionarRegra As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupERP As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarEditItemRegraSAFTPT As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEditRegraSAFTPT As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemComboBoxERPExercicio As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarButtonItemCopia As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAjustar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAtualizar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemGuardaRegrasComo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemImportar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupConfiguracao As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupImportar As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarEditItemPara As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemButtonEditPara As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents RepositoryItemCheckEditMostrarApenasContasComMovimento As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditPermiteAlterarContaIntegradoraParaMovimento As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RibbonStatusBar1 As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents BarStaticItemMensagem As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents SplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents BarButtonItemParar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BarButtonItemAdicionaAlteraDescricao As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemCopiarDescricao As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemNavegadorSAFT As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemLicencas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageUtil As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupLicenca As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemProcurarAtualizacoes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAuto As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemComboBoxEntidadeMascarasAuto As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarButtonItemPais As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItemMascara As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemButtonEditMascara As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents BarButtonItemNIF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemSEQ As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemID As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupEntidades As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupFerramentas As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents DefaultLookAndFeel As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents BarButtonItemCopiarRenumerarContas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemCopiarRenumerarEntidades As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemSuporte As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemEvmevel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemExportarRelatorio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupRelatorio As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemLimparRelatorio As DevExpress.XtraBars.BarButtonItem
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImportadorDocumentos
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
        Me.RibbonControlDocumentos = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.BarButtonItemObterDoERP = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemColar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemValidar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemImportar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemParar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItemProgresso = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItemMensagem = New DevExpress.XtraBars.BarStaticItem()
        Me.RibbonPageDocumentos = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupERP = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupExcel = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupProcessar = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonStatusBarDocumentos = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.SplitContainerControlPrincipal = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlLista = New DevExpress.XtraEditors.SplitContainerControl()
        Me.ListBoxImportadores = New System.Windows.Forms.ListBox()
        Me.PropertyGridOpcoes = New System.Windows.Forms.PropertyGrid()
        Me.GridControlPrincipal = New DevExpress.XtraGrid.GridControl()
        Me.GridViewPrincipal = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControlChaves = New DevExpress.XtraEditors.PanelControl()
        Me.PanelLogistica = New System.Windows.Forms.Panel()
        Me.LabelControlTipoDoc = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEditTipoDoc = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControlSerie = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEditSerie = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControlNumDoc = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditNumDoc = New DevExpress.XtraEditors.TextEdit()
        Me.PanelContabilidade = New System.Windows.Forms.Panel()
        Me.LabelControlAno = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEditAno = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControlDiario = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEditDiario = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControlNumDiario = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditNumDiario = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControlTipoLancamento = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEditTipoLancamento = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CheckEditIgnorarErros = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.RibbonControlDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControlPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControlPrincipal.SuspendLayout()
        CType(Me.SplitContainerControlLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControlLista.SuspendLayout()
        CType(Me.GridControlPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControlChaves, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControlChaves.SuspendLayout()
        Me.PanelLogistica.SuspendLayout()
        Me.PanelContabilidade.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControlDocumentos
        '
        Me.RibbonControlDocumentos.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemObterDoERP, Me.BarButtonItemColar, Me.BarButtonItemValidar, Me.BarButtonItemImportar, Me.BarButtonItemParar, Me.BarStaticItemProgresso, Me.BarStaticItemMensagem})
        Me.RibbonControlDocumentos.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControlDocumentos.MaxItemId = 7
        Me.RibbonControlDocumentos.Name = "RibbonControlDocumentos"
        Me.RibbonControlDocumentos.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageDocumentos})
        Me.RibbonControlDocumentos.Size = New System.Drawing.Size(1184, 25)
        Me.RibbonControlDocumentos.StatusBar = Me.RibbonStatusBarDocumentos
        '
        'BarButtonItemObterDoERP
        '
        Me.BarButtonItemObterDoERP.Caption = "Obter do ERP"
        Me.BarButtonItemObterDoERP.Id = 0
        Me.BarButtonItemObterDoERP.Name = "BarButtonItemObterDoERP"
        '
        'BarButtonItemColar
        '
        Me.BarButtonItemColar.Caption = "Colar"
        Me.BarButtonItemColar.Id = 1
        Me.BarButtonItemColar.Name = "BarButtonItemColar"
        '
        'BarButtonItemValidar
        '
        Me.BarButtonItemValidar.Caption = "Validar"
        Me.BarButtonItemValidar.Id = 2
        Me.BarButtonItemValidar.Name = "BarButtonItemValidar"
        '
        'BarButtonItemImportar
        '
        Me.BarButtonItemImportar.Caption = "Importar"
        Me.BarButtonItemImportar.Id = 3
        Me.BarButtonItemImportar.Name = "BarButtonItemImportar"
        '
        'BarButtonItemParar
        '
        Me.BarButtonItemParar.Caption = "Parar"
        Me.BarButtonItemParar.Enabled = False
        Me.BarButtonItemParar.Id = 4
        Me.BarButtonItemParar.Name = "BarButtonItemParar"
        '
        'BarStaticItemProgresso
        '
        Me.BarStaticItemProgresso.Id = 5
        Me.BarStaticItemProgresso.Name = "BarStaticItemProgresso"
        '
        'BarStaticItemMensagem
        '
        Me.BarStaticItemMensagem.Id = 6
        Me.BarStaticItemMensagem.Name = "BarStaticItemMensagem"
        '
        'RibbonPageDocumentos
        '
        Me.RibbonPageDocumentos.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupERP, Me.RibbonPageGroupExcel, Me.RibbonPageGroupProcessar})
        Me.RibbonPageDocumentos.Name = "RibbonPageDocumentos"
        Me.RibbonPageDocumentos.Text = "Documentos"
        '
        'RibbonPageGroupERP
        '
        Me.RibbonPageGroupERP.ItemLinks.Add(Me.BarButtonItemObterDoERP)
        Me.RibbonPageGroupERP.Name = "RibbonPageGroupERP"
        Me.RibbonPageGroupERP.Text = "ERP"
        '
        'RibbonPageGroupExcel
        '
        Me.RibbonPageGroupExcel.ItemLinks.Add(Me.BarButtonItemColar)
        Me.RibbonPageGroupExcel.Name = "RibbonPageGroupExcel"
        Me.RibbonPageGroupExcel.Text = "Excel"
        '
        'RibbonPageGroupProcessar
        '
        Me.RibbonPageGroupProcessar.ItemLinks.Add(Me.BarButtonItemValidar)
        Me.RibbonPageGroupProcessar.ItemLinks.Add(Me.BarButtonItemImportar)
        Me.RibbonPageGroupProcessar.ItemLinks.Add(Me.BarButtonItemParar)
        Me.RibbonPageGroupProcessar.Name = "RibbonPageGroupProcessar"
        Me.RibbonPageGroupProcessar.Text = "Processar"
        '
        'RibbonStatusBarDocumentos
        '
        Me.RibbonStatusBarDocumentos.ItemLinks.Add(Me.BarStaticItemProgresso)
        Me.RibbonStatusBarDocumentos.ItemLinks.Add(Me.BarStaticItemMensagem)
        Me.RibbonStatusBarDocumentos.Location = New System.Drawing.Point(0, 639)
        Me.RibbonStatusBarDocumentos.Name = "RibbonStatusBarDocumentos"
        Me.RibbonStatusBarDocumentos.Ribbon = Me.RibbonControlDocumentos
        Me.RibbonStatusBarDocumentos.Size = New System.Drawing.Size(1184, 22)
        '
        'SplitContainerControlPrincipal
        '
        Me.SplitContainerControlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlPrincipal.Horizontal = True
        Me.SplitContainerControlPrincipal.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainerControlPrincipal.Name = "SplitContainerControlPrincipal"
        '
        'SplitContainerControlPrincipal.Panel1
        '
        Me.SplitContainerControlPrincipal.Panel1.Controls.Add(Me.SplitContainerControlLista)
        Me.SplitContainerControlPrincipal.Panel1.Text = "Panel1"
        '
        'SplitContainerControlPrincipal.Panel2
        '
        Me.SplitContainerControlPrincipal.Panel2.Controls.Add(Me.GridControlPrincipal)
        Me.SplitContainerControlPrincipal.Panel2.Controls.Add(Me.PanelControlChaves)
        Me.SplitContainerControlPrincipal.Panel2.Text = "Panel2"
        Me.SplitContainerControlPrincipal.Size = New System.Drawing.Size(1184, 614)
        Me.SplitContainerControlPrincipal.SplitterPosition = 260
        Me.SplitContainerControlPrincipal.TabIndex = 0
        Me.SplitContainerControlPrincipal.Text = "SplitContainerControlPrincipal"
        '
        'SplitContainerControlLista
        '
        Me.SplitContainerControlLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlLista.Horizontal = False
        Me.SplitContainerControlLista.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControlLista.Name = "SplitContainerControlLista"
        '
        'SplitContainerControlLista.Panel1
        '
        Me.SplitContainerControlLista.Panel1.Controls.Add(Me.ListBoxImportadores)
        Me.SplitContainerControlLista.Panel1.Text = "Panel1"
        '
        'SplitContainerControlLista.Panel2
        '
        Me.SplitContainerControlLista.Panel2.Controls.Add(Me.PropertyGridOpcoes)
        Me.SplitContainerControlLista.Panel2.Text = "Panel2"
        Me.SplitContainerControlLista.Size = New System.Drawing.Size(260, 614)
        Me.SplitContainerControlLista.SplitterPosition = 200
        Me.SplitContainerControlLista.TabIndex = 0
        Me.SplitContainerControlLista.Text = "SplitContainerControlLista"
        '
        'ListBoxImportadores
        '
        Me.ListBoxImportadores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxImportadores.IntegralHeight = False
        Me.ListBoxImportadores.Location = New System.Drawing.Point(0, 0)
        Me.ListBoxImportadores.Name = "ListBoxImportadores"
        Me.ListBoxImportadores.Size = New System.Drawing.Size(260, 200)
        Me.ListBoxImportadores.TabIndex = 0
        '
        'PropertyGridOpcoes
        '
        Me.PropertyGridOpcoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGridOpcoes.HelpVisible = False
        Me.PropertyGridOpcoes.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridOpcoes.Name = "PropertyGridOpcoes"
        Me.PropertyGridOpcoes.Size = New System.Drawing.Size(260, 409)
        Me.PropertyGridOpcoes.TabIndex = 0
        Me.PropertyGridOpcoes.ToolbarVisible = False
        '
        'GridControlPrincipal
        '
        Me.GridControlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlPrincipal.Location = New System.Drawing.Point(0, 36)
        Me.GridControlPrincipal.MainView = Me.GridViewPrincipal
        Me.GridControlPrincipal.Name = "GridControlPrincipal"
        Me.GridControlPrincipal.Size = New System.Drawing.Size(919, 578)
        Me.GridControlPrincipal.TabIndex = 1
        Me.GridControlPrincipal.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewPrincipal})
        '
        'GridViewPrincipal
        '
        Me.GridViewPrincipal.GridControl = Me.GridControlPrincipal
        Me.GridViewPrincipal.Name = "GridViewPrincipal"
        Me.GridViewPrincipal.OptionsSelection.MultiSelect = True
        Me.GridViewPrincipal.OptionsView.ShowGroupPanel = False
        '
        'PanelControlChaves
        '
        Me.PanelControlChaves.Controls.Add(Me.PanelContabilidade)
        Me.PanelControlChaves.Controls.Add(Me.PanelLogistica)
        Me.PanelControlChaves.Controls.Add(Me.CheckEditIgnorarErros)
        Me.PanelControlChaves.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControlChaves.Location = New System.Drawing.Point(0, 0)
        Me.PanelControlChaves.Name = "PanelControlChaves"
        Me.PanelControlChaves.Size = New System.Drawing.Size(919, 36)
        Me.PanelControlChaves.TabIndex = 0
        '
        'PanelLogistica
        '
        Me.PanelLogistica.Controls.Add(Me.LabelControlTipoDoc)
        Me.PanelLogistica.Controls.Add(Me.ComboBoxEditTipoDoc)
        Me.PanelLogistica.Controls.Add(Me.LabelControlSerie)
        Me.PanelLogistica.Controls.Add(Me.ComboBoxEditSerie)
        Me.PanelLogistica.Controls.Add(Me.LabelControlNumDoc)
        Me.PanelLogistica.Controls.Add(Me.TextEditNumDoc)
        Me.PanelLogistica.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLogistica.Location = New System.Drawing.Point(1, 1)
        Me.PanelLogistica.Name = "PanelLogistica"
        Me.PanelLogistica.Size = New System.Drawing.Size(717, 34)
        Me.PanelLogistica.TabIndex = 0
        '
        'LabelControlTipoDoc
        '
        Me.LabelControlTipoDoc.Location = New System.Drawing.Point(6, 10)
        Me.LabelControlTipoDoc.Name = "LabelControlTipoDoc"
        Me.LabelControlTipoDoc.TabIndex = 0
        Me.LabelControlTipoDoc.Text = "Documento"
        '
        'ComboBoxEditTipoDoc
        '
        Me.ComboBoxEditTipoDoc.Location = New System.Drawing.Point(75, 6)
        Me.ComboBoxEditTipoDoc.Name = "ComboBoxEditTipoDoc"
        Me.ComboBoxEditTipoDoc.Size = New System.Drawing.Size(80, 20)
        Me.ComboBoxEditTipoDoc.TabIndex = 1
        '
        'LabelControlSerie
        '
        Me.LabelControlSerie.Location = New System.Drawing.Point(170, 10)
        Me.LabelControlSerie.Name = "LabelControlSerie"
        Me.LabelControlSerie.TabIndex = 2
        Me.LabelControlSerie.Text = "Série"
        '
        'ComboBoxEditSerie
        '
        Me.ComboBoxEditSerie.Location = New System.Drawing.Point(210, 6)
        Me.ComboBoxEditSerie.Name = "ComboBoxEditSerie"
        Me.ComboBoxEditSerie.Size = New System.Drawing.Size(80, 20)
        Me.ComboBoxEditSerie.TabIndex = 3
        '
        'LabelControlNumDoc
        '
        Me.LabelControlNumDoc.Location = New System.Drawing.Point(305, 10)
        Me.LabelControlNumDoc.Name = "LabelControlNumDoc"
        Me.LabelControlNumDoc.TabIndex = 4
        Me.LabelControlNumDoc.Text = "Número"
        '
        'TextEditNumDoc
        '
        Me.TextEditNumDoc.Location = New System.Drawing.Point(360, 6)
        Me.TextEditNumDoc.Name = "TextEditNumDoc"
        Me.TextEditNumDoc.Size = New System.Drawing.Size(80, 20)
        Me.TextEditNumDoc.TabIndex = 5
        '
        'PanelContabilidade
        '
        Me.PanelContabilidade.Controls.Add(Me.LabelControlAno)
        Me.PanelContabilidade.Controls.Add(Me.ComboBoxEditAno)
        Me.PanelContabilidade.Controls.Add(Me.LabelControlDiario)
        Me.PanelContabilidade.Controls.Add(Me.ComboBoxEditDiario)
        Me.PanelContabilidade.Controls.Add(Me.LabelControlNumDiario)
        Me.PanelContabilidade.Controls.Add(Me.TextEditNumDiario)
        Me.PanelContabilidade.Controls.Add(Me.LabelControlTipoLancamento)
        Me.PanelContabilidade.Controls.Add(Me.ComboBoxEditTipoLancamento)
        Me.PanelContabilidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContabilidade.Location = New System.Drawing.Point(1, 1)
        Me.PanelContabilidade.Name = "PanelContabilidade"
        Me.PanelContabilidade.Size = New System.Drawing.Size(717, 34)
        Me.PanelContabilidade.TabIndex = 1
        Me.PanelContabilidade.Visible = False
        '
        'LabelControlAno
        '
        Me.LabelControlAno.Location = New System.Drawing.Point(6, 10)
        Me.LabelControlAno.Name = "LabelControlAno"
        Me.LabelControlAno.TabIndex = 0
        Me.LabelControlAno.Text = "Ano"
        '
        'ComboBoxEditAno
        '
        Me.ComboBoxEditAno.Location = New System.Drawing.Point(40, 6)
        Me.ComboBoxEditAno.Name = "ComboBoxEditAno"
        Me.ComboBoxEditAno.Size = New System.Drawing.Size(70, 20)
        Me.ComboBoxEditAno.TabIndex = 1
        '
        'LabelControlDiario
        '
        Me.LabelControlDiario.Location = New System.Drawing.Point(125, 10)
        Me.LabelControlDiario.Name = "LabelControlDiario"
        Me.LabelControlDiario.TabIndex = 2
        Me.LabelControlDiario.Text = "Diário"
        '
        'ComboBoxEditDiario
        '
        Me.ComboBoxEditDiario.Location = New System.Drawing.Point(170, 6)
        Me.ComboBoxEditDiario.Name = "ComboBoxEditDiario"
        Me.ComboBoxEditDiario.Size = New System.Drawing.Size(70, 20)
        Me.ComboBoxEditDiario.TabIndex = 3
        '
        'LabelControlNumDiario
        '
        Me.LabelControlNumDiario.Location = New System.Drawing.Point(255, 10)
        Me.LabelControlNumDiario.Name = "LabelControlNumDiario"
        Me.LabelControlNumDiario.TabIndex = 4
        Me.LabelControlNumDiario.Text = "Número"
        '
        'TextEditNumDiario
        '
        Me.TextEditNumDiario.Location = New System.Drawing.Point(310, 6)
        Me.TextEditNumDiario.Name = "TextEditNumDiario"
        Me.TextEditNumDiario.Size = New System.Drawing.Size(70, 20)
        Me.TextEditNumDiario.TabIndex = 5
        '
        'LabelControlTipoLancamento
        '
        Me.LabelControlTipoLancamento.Location = New System.Drawing.Point(395, 10)
        Me.LabelControlTipoLancamento.Name = "LabelControlTipoLancamento"
        Me.LabelControlTipoLancamento.TabIndex = 6
        Me.LabelControlTipoLancamento.Text = "Tipo de lançamento"
        '
        'ComboBoxEditTipoLancamento
        '
        Me.ComboBoxEditTipoLancamento.Location = New System.Drawing.Point(505, 6)
        Me.ComboBoxEditTipoLancamento.Name = "ComboBoxEditTipoLancamento"
        Me.ComboBoxEditTipoLancamento.Size = New System.Drawing.Size(70, 20)
        Me.ComboBoxEditTipoLancamento.TabIndex = 7
        '
        'CheckEditIgnorarErros
        '
        Me.CheckEditIgnorarErros.Dock = System.Windows.Forms.DockStyle.Right
        Me.CheckEditIgnorarErros.Location = New System.Drawing.Point(718, 1)
        Me.CheckEditIgnorarErros.Name = "CheckEditIgnorarErros"
        Me.CheckEditIgnorarErros.Properties.Caption = "Ignorar documentos com erro"
        Me.CheckEditIgnorarErros.TabIndex = 2
        '
        'FormImportadorDocumentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1184, 661)
        Me.Controls.Add(Me.SplitContainerControlPrincipal)
        Me.Controls.Add(Me.RibbonStatusBarDocumentos)
        Me.Controls.Add(Me.RibbonControlDocumentos)
        Me.Name = "FormImportadorDocumentos"
        Me.Text = "Importador de Documentos"
        CType(Me.RibbonControlDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControlPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControlPrincipal.ResumeLayout(False)
        CType(Me.SplitContainerControlLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControlLista.ResumeLayout(False)
        CType(Me.GridControlPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControlChaves, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlChaves.ResumeLayout(False)
        Me.PanelLogistica.ResumeLayout(False)
        Me.PanelLogistica.PerformLayout()
        Me.PanelContabilidade.ResumeLayout(False)
        Me.PanelContabilidade.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonControlDocumentos As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents BarButtonItemObterDoERP As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemColar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemValidar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemImportar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemParar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItemProgresso As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItemMensagem As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents RibbonPageDocumentos As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupERP As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupExcel As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupProcessar As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonStatusBarDocumentos As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents SplitContainerControlPrincipal As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents SplitContainerControlLista As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents ListBoxImportadores As System.Windows.Forms.ListBox
    Friend WithEvents PropertyGridOpcoes As System.Windows.Forms.PropertyGrid
    Friend WithEvents GridControlPrincipal As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewPrincipal As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControlChaves As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelLogistica As System.Windows.Forms.Panel
    Friend WithEvents LabelControlTipoDoc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ComboBoxEditTipoDoc As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControlSerie As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ComboBoxEditSerie As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControlNumDoc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEditNumDoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PanelContabilidade As System.Windows.Forms.Panel
    Friend WithEvents LabelControlAno As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ComboBoxEditAno As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControlDiario As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ComboBoxEditDiario As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControlNumDiario As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEditNumDiario As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControlTipoLancamento As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ComboBoxEditTipoLancamento As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CheckEditIgnorarErros As DevExpress.XtraEditors.CheckEdit
End Class

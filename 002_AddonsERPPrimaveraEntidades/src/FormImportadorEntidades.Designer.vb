<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImportadorEntidades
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
        Me.RibbonControlEntidades = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.BarButtonItemObterDoERP = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemComparar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemColar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemCopiar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemValidar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemImportar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemRemover = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemParar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemDocumentacao = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItemProgresso = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItemMensagem = New DevExpress.XtraBars.BarStaticItem()
        Me.RibbonPageEntidades = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupERP = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupExcel = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupProcessar = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupVer = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonStatusBarEntidades = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.SplitContainerControlPrincipal = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControlLista = New DevExpress.XtraEditors.SplitContainerControl()
        Me.TreeViewImportadores = New System.Windows.Forms.TreeView()
        Me.PropertyGridOpcoes = New System.Windows.Forms.PropertyGrid()
        Me.SplitContainerControlAjuda = New DevExpress.XtraEditors.SplitContainerControl()
        Me.XtraTabControlGrelhas = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPageDados = New DevExpress.XtraTab.XtraTabPage()
        Me.GridControlPrincipal = New DevExpress.XtraGrid.GridControl()
        Me.GridViewPrincipal = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.XtraTabPageDiferencas = New DevExpress.XtraTab.XtraTabPage()
        Me.GridControlDiff = New DevExpress.XtraGrid.GridControl()
        Me.GridViewDiff = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.UCAjudaColunasPrincipal = New Addons.ERP.Primavera.Entidades.UCAjudaColunas()
        CType(Me.RibbonControlEntidades, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControlPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControlPrincipal.SuspendLayout()
        CType(Me.SplitContainerControlLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControlLista.SuspendLayout()
        CType(Me.SplitContainerControlAjuda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControlAjuda.SuspendLayout()
        CType(Me.XtraTabControlGrelhas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControlGrelhas.SuspendLayout()
        Me.XtraTabPageDados.SuspendLayout()
        CType(Me.GridControlPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPageDiferencas.SuspendLayout()
        CType(Me.GridControlDiff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewDiff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControlEntidades
        '
        Me.RibbonControlEntidades.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemObterDoERP, Me.BarButtonItemComparar, Me.BarButtonItemColar, Me.BarButtonItemCopiar, Me.BarButtonItemValidar, Me.BarButtonItemImportar, Me.BarButtonItemRemover, Me.BarButtonItemParar, Me.BarButtonItemDocumentacao, Me.BarStaticItemProgresso, Me.BarStaticItemMensagem})
        Me.RibbonControlEntidades.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControlEntidades.MaxItemId = 11
        Me.RibbonControlEntidades.Name = "RibbonControlEntidades"
        Me.RibbonControlEntidades.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageEntidades})
        Me.RibbonControlEntidades.Size = New System.Drawing.Size(1184, 25)
        Me.RibbonControlEntidades.StatusBar = Me.RibbonStatusBarEntidades
        '
        'BarButtonItemObterDoERP
        '
        Me.BarButtonItemObterDoERP.Caption = "Obter do ERP"
        Me.BarButtonItemObterDoERP.Id = 0
        Me.BarButtonItemObterDoERP.Name = "BarButtonItemObterDoERP"
        '
        'BarButtonItemComparar
        '
        Me.BarButtonItemComparar.Caption = "Comparar com o ERP"
        Me.BarButtonItemComparar.Id = 1
        Me.BarButtonItemComparar.Name = "BarButtonItemComparar"
        '
        'BarButtonItemColar
        '
        Me.BarButtonItemColar.Caption = "Colar"
        Me.BarButtonItemColar.Id = 2
        Me.BarButtonItemColar.Name = "BarButtonItemColar"
        '
        'BarButtonItemCopiar
        '
        Me.BarButtonItemCopiar.Caption = "Copiar"
        Me.BarButtonItemCopiar.Id = 3
        Me.BarButtonItemCopiar.Name = "BarButtonItemCopiar"
        '
        'BarButtonItemValidar
        '
        Me.BarButtonItemValidar.Caption = "Validar"
        Me.BarButtonItemValidar.Id = 4
        Me.BarButtonItemValidar.Name = "BarButtonItemValidar"
        '
        'BarButtonItemImportar
        '
        Me.BarButtonItemImportar.Caption = "Importar"
        Me.BarButtonItemImportar.Id = 5
        Me.BarButtonItemImportar.Name = "BarButtonItemImportar"
        '
        'BarButtonItemRemover
        '
        Me.BarButtonItemRemover.Caption = "Remover do ERP"
        Me.BarButtonItemRemover.Id = 6
        Me.BarButtonItemRemover.Name = "BarButtonItemRemover"
        '
        'BarButtonItemParar
        '
        Me.BarButtonItemParar.Caption = "Parar"
        Me.BarButtonItemParar.Enabled = False
        Me.BarButtonItemParar.Id = 7
        Me.BarButtonItemParar.Name = "BarButtonItemParar"
        '
        'BarButtonItemDocumentacao
        '
        Me.BarButtonItemDocumentacao.Caption = "Documentação"
        Me.BarButtonItemDocumentacao.Id = 8
        Me.BarButtonItemDocumentacao.Name = "BarButtonItemDocumentacao"
        '
        'BarStaticItemProgresso
        '
        Me.BarStaticItemProgresso.Id = 9
        Me.BarStaticItemProgresso.Name = "BarStaticItemProgresso"
        '
        'BarStaticItemMensagem
        '
        Me.BarStaticItemMensagem.Id = 10
        Me.BarStaticItemMensagem.Name = "BarStaticItemMensagem"
        '
        'RibbonPageEntidades
        '
        Me.RibbonPageEntidades.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupERP, Me.RibbonPageGroupExcel, Me.RibbonPageGroupProcessar, Me.RibbonPageGroupVer})
        Me.RibbonPageEntidades.Name = "RibbonPageEntidades"
        Me.RibbonPageEntidades.Text = "Entidades"
        '
        'RibbonPageGroupERP
        '
        Me.RibbonPageGroupERP.ItemLinks.Add(Me.BarButtonItemObterDoERP)
        Me.RibbonPageGroupERP.ItemLinks.Add(Me.BarButtonItemComparar)
        Me.RibbonPageGroupERP.Name = "RibbonPageGroupERP"
        Me.RibbonPageGroupERP.Text = "ERP"
        '
        'RibbonPageGroupExcel
        '
        Me.RibbonPageGroupExcel.ItemLinks.Add(Me.BarButtonItemColar)
        Me.RibbonPageGroupExcel.ItemLinks.Add(Me.BarButtonItemCopiar)
        Me.RibbonPageGroupExcel.Name = "RibbonPageGroupExcel"
        Me.RibbonPageGroupExcel.Text = "Excel"
        '
        'RibbonPageGroupProcessar
        '
        Me.RibbonPageGroupProcessar.ItemLinks.Add(Me.BarButtonItemValidar)
        Me.RibbonPageGroupProcessar.ItemLinks.Add(Me.BarButtonItemImportar)
        Me.RibbonPageGroupProcessar.ItemLinks.Add(Me.BarButtonItemRemover)
        Me.RibbonPageGroupProcessar.ItemLinks.Add(Me.BarButtonItemParar)
        Me.RibbonPageGroupProcessar.Name = "RibbonPageGroupProcessar"
        Me.RibbonPageGroupProcessar.Text = "Processar"
        '
        'RibbonPageGroupVer
        '
        Me.RibbonPageGroupVer.ItemLinks.Add(Me.BarButtonItemDocumentacao)
        Me.RibbonPageGroupVer.Name = "RibbonPageGroupVer"
        Me.RibbonPageGroupVer.Text = "Ver"
        '
        'RibbonStatusBarEntidades
        '
        Me.RibbonStatusBarEntidades.ItemLinks.Add(Me.BarStaticItemProgresso)
        Me.RibbonStatusBarEntidades.ItemLinks.Add(Me.BarStaticItemMensagem)
        Me.RibbonStatusBarEntidades.Location = New System.Drawing.Point(0, 639)
        Me.RibbonStatusBarEntidades.Name = "RibbonStatusBarEntidades"
        Me.RibbonStatusBarEntidades.Ribbon = Me.RibbonControlEntidades
        Me.RibbonStatusBarEntidades.Size = New System.Drawing.Size(1184, 22)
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
        Me.SplitContainerControlPrincipal.Panel2.Controls.Add(Me.SplitContainerControlAjuda)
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
        Me.SplitContainerControlLista.Panel1.Controls.Add(Me.TreeViewImportadores)
        Me.SplitContainerControlLista.Panel1.Text = "Panel1"
        '
        'SplitContainerControlLista.Panel2
        '
        Me.SplitContainerControlLista.Panel2.Controls.Add(Me.PropertyGridOpcoes)
        Me.SplitContainerControlLista.Panel2.Text = "Panel2"
        Me.SplitContainerControlLista.Size = New System.Drawing.Size(260, 614)
        Me.SplitContainerControlLista.SplitterPosition = 420
        Me.SplitContainerControlLista.TabIndex = 0
        Me.SplitContainerControlLista.Text = "SplitContainerControlLista"
        '
        'TreeViewImportadores
        '
        Me.TreeViewImportadores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewImportadores.HideSelection = False
        Me.TreeViewImportadores.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewImportadores.Name = "TreeViewImportadores"
        Me.TreeViewImportadores.Size = New System.Drawing.Size(260, 420)
        Me.TreeViewImportadores.TabIndex = 0
        '
        'PropertyGridOpcoes
        '
        Me.PropertyGridOpcoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGridOpcoes.HelpVisible = False
        Me.PropertyGridOpcoes.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridOpcoes.Name = "PropertyGridOpcoes"
        Me.PropertyGridOpcoes.Size = New System.Drawing.Size(260, 189)
        Me.PropertyGridOpcoes.TabIndex = 0
        Me.PropertyGridOpcoes.ToolbarVisible = False
        '
        'SplitContainerControlAjuda
        '
        Me.SplitContainerControlAjuda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlAjuda.Horizontal = True
        Me.SplitContainerControlAjuda.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControlAjuda.Name = "SplitContainerControlAjuda"
        '
        'SplitContainerControlAjuda.Panel1
        '
        Me.SplitContainerControlAjuda.Panel1.Controls.Add(Me.XtraTabControlGrelhas)
        Me.SplitContainerControlAjuda.Panel1.Text = "Panel1"
        '
        'SplitContainerControlAjuda.Panel2
        '
        Me.SplitContainerControlAjuda.Panel2.Controls.Add(Me.UCAjudaColunasPrincipal)
        Me.SplitContainerControlAjuda.Panel2.Text = "Panel2"
        Me.SplitContainerControlAjuda.Size = New System.Drawing.Size(919, 614)
        Me.SplitContainerControlAjuda.SplitterPosition = 620
        Me.SplitContainerControlAjuda.TabIndex = 0
        Me.SplitContainerControlAjuda.Text = "SplitContainerControlAjuda"
        '
        'XtraTabControlGrelhas
        '
        Me.XtraTabControlGrelhas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControlGrelhas.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControlGrelhas.Name = "XtraTabControlGrelhas"
        Me.XtraTabControlGrelhas.SelectedTabPage = Me.XtraTabPageDados
        Me.XtraTabControlGrelhas.Size = New System.Drawing.Size(620, 614)
        Me.XtraTabControlGrelhas.TabIndex = 0
        Me.XtraTabControlGrelhas.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageDados, Me.XtraTabPageDiferencas})
        '
        'XtraTabPageDados
        '
        Me.XtraTabPageDados.Controls.Add(Me.GridControlPrincipal)
        Me.XtraTabPageDados.Name = "XtraTabPageDados"
        Me.XtraTabPageDados.Size = New System.Drawing.Size(612, 588)
        Me.XtraTabPageDados.Text = "Dados"
        '
        'GridControlPrincipal
        '
        Me.GridControlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.GridControlPrincipal.MainView = Me.GridViewPrincipal
        Me.GridControlPrincipal.Name = "GridControlPrincipal"
        Me.GridControlPrincipal.Size = New System.Drawing.Size(612, 588)
        Me.GridControlPrincipal.TabIndex = 0
        Me.GridControlPrincipal.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewPrincipal})
        '
        'GridViewPrincipal
        '
        Me.GridViewPrincipal.GridControl = Me.GridControlPrincipal
        Me.GridViewPrincipal.Name = "GridViewPrincipal"
        Me.GridViewPrincipal.OptionsSelection.MultiSelect = True
        Me.GridViewPrincipal.OptionsView.ShowGroupPanel = False
        '
        'XtraTabPageDiferencas
        '
        Me.XtraTabPageDiferencas.Controls.Add(Me.GridControlDiff)
        Me.XtraTabPageDiferencas.Name = "XtraTabPageDiferencas"
        Me.XtraTabPageDiferencas.Size = New System.Drawing.Size(612, 588)
        Me.XtraTabPageDiferencas.Text = "Diferenças no ERP"
        '
        'GridControlDiff
        '
        Me.GridControlDiff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlDiff.Location = New System.Drawing.Point(0, 0)
        Me.GridControlDiff.MainView = Me.GridViewDiff
        Me.GridControlDiff.Name = "GridControlDiff"
        Me.GridControlDiff.Size = New System.Drawing.Size(612, 588)
        Me.GridControlDiff.TabIndex = 0
        Me.GridControlDiff.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewDiff})
        '
        'GridViewDiff
        '
        Me.GridViewDiff.GridControl = Me.GridControlDiff
        Me.GridViewDiff.Name = "GridViewDiff"
        Me.GridViewDiff.OptionsBehavior.Editable = False
        Me.GridViewDiff.OptionsSelection.MultiSelect = True
        Me.GridViewDiff.OptionsView.ShowGroupPanel = False
        '
        'UCAjudaColunasPrincipal
        '
        Me.UCAjudaColunasPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UCAjudaColunasPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.UCAjudaColunasPrincipal.Name = "UCAjudaColunasPrincipal"
        Me.UCAjudaColunasPrincipal.Size = New System.Drawing.Size(294, 614)
        Me.UCAjudaColunasPrincipal.TabIndex = 0
        '
        'FormImportadorEntidades
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1184, 661)
        Me.Controls.Add(Me.SplitContainerControlPrincipal)
        Me.Controls.Add(Me.RibbonStatusBarEntidades)
        Me.Controls.Add(Me.RibbonControlEntidades)
        Me.Name = "FormImportadorEntidades"
        Me.Text = "Importador de Entidades"
        CType(Me.RibbonControlEntidades, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControlPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControlPrincipal.ResumeLayout(False)
        CType(Me.SplitContainerControlLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControlLista.ResumeLayout(False)
        CType(Me.SplitContainerControlAjuda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControlAjuda.ResumeLayout(False)
        CType(Me.XtraTabControlGrelhas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControlGrelhas.ResumeLayout(False)
        Me.XtraTabPageDados.ResumeLayout(False)
        CType(Me.GridControlPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPageDiferencas.ResumeLayout(False)
        CType(Me.GridControlDiff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewDiff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonControlEntidades As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents BarButtonItemObterDoERP As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemComparar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemColar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemCopiar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemValidar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemImportar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemRemover As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemParar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemDocumentacao As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItemProgresso As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItemMensagem As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents RibbonPageEntidades As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupERP As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupExcel As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupProcessar As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupVer As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonStatusBarEntidades As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents SplitContainerControlPrincipal As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents SplitContainerControlLista As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents TreeViewImportadores As System.Windows.Forms.TreeView
    Friend WithEvents PropertyGridOpcoes As System.Windows.Forms.PropertyGrid
    Friend WithEvents SplitContainerControlAjuda As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents XtraTabControlGrelhas As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPageDados As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GridControlPrincipal As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewPrincipal As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents XtraTabPageDiferencas As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GridControlDiff As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewDiff As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents UCAjudaColunasPrincipal As Addons.ERP.Primavera.Entidades.UCAjudaColunas
End Class

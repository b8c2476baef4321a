<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCAjudaColunas
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.SplitContainerControlDocumentacao = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlColunas = New DevExpress.XtraGrid.GridControl()
        Me.GridViewColunas = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.coltabela = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNomeNaTabela = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNome = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAjudaTipoDados = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValorPorDefeito = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colVisivel = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RichEditControlDocumentacao = New DevExpress.XtraRichEdit.RichEditControl()
        CType(Me.SplitContainerControlDocumentacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControlDocumentacao.SuspendLayout()
        CType(Me.GridControlColunas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewColunas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerControlDocumentacao
        '
        Me.SplitContainerControlDocumentacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControlDocumentacao.Horizontal = False
        Me.SplitContainerControlDocumentacao.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControlDocumentacao.Name = "SplitContainerControlDocumentacao"
        '
        'SplitContainerControlDocumentacao.Panel1
        '
        Me.SplitContainerControlDocumentacao.Panel1.Controls.Add(Me.GridControlColunas)
        Me.SplitContainerControlDocumentacao.Panel1.Text = "Panel1"
        '
        'SplitContainerControlDocumentacao.Panel2
        '
        Me.SplitContainerControlDocumentacao.Panel2.Controls.Add(Me.RichEditControlDocumentacao)
        Me.SplitContainerControlDocumentacao.Panel2.Text = "Panel2"
        Me.SplitContainerControlDocumentacao.Size = New System.Drawing.Size(286, 512)
        Me.SplitContainerControlDocumentacao.SplitterPosition = 218
        Me.SplitContainerControlDocumentacao.TabIndex = 3
        Me.SplitContainerControlDocumentacao.Text = "SplitContainerControl1"
        '
        'GridControlColunas
        '
        Me.GridControlColunas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlColunas.Location = New System.Drawing.Point(0, 0)
        Me.GridControlColunas.MainView = Me.GridViewColunas
        Me.GridControlColunas.Name = "GridControlColunas"
        Me.GridControlColunas.Size = New System.Drawing.Size(286, 218)
        Me.GridControlColunas.TabIndex = 0
        Me.GridControlColunas.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewColunas})
        '
        'GridViewColunas
        '
        Me.GridViewColunas.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.coltabela, Me.colNomeNaTabela, Me.colNome, Me.colAjudaTipoDados, Me.colValorPorDefeito, Me.colVisivel})
        Me.GridViewColunas.GridControl = Me.GridControlColunas
        Me.GridViewColunas.Name = "GridViewColunas"
        Me.GridViewColunas.OptionsView.ShowAutoFilterRow = True
        Me.GridViewColunas.OptionsView.ShowGroupPanel = False
        '
        'coltabela
        '
        Me.coltabela.Caption = "Tabela"
        Me.coltabela.FieldName = "Tabela"
        Me.coltabela.Name = "coltabela"
        Me.coltabela.Visible = True
        Me.coltabela.VisibleIndex = 4
        '
        'colNomeNaTabela
        '
        Me.colNomeNaTabela.Caption = "Nome (Tabela)"
        Me.colNomeNaTabela.FieldName = "NomeNaTabela"
        Me.colNomeNaTabela.Name = "colNomeNaTabela"
        Me.colNomeNaTabela.OptionsColumn.AllowEdit = False
        Me.colNomeNaTabela.Visible = True
        Me.colNomeNaTabela.VisibleIndex = 5
        '
        'colNome
        '
        Me.colNome.Caption = "Nome"
        Me.colNome.FieldName = "Nome"
        Me.colNome.Name = "colNome"
        Me.colNome.OptionsColumn.AllowEdit = False
        Me.colNome.Visible = True
        Me.colNome.VisibleIndex = 1
        Me.colNome.Width = 121
        '
        'colAjudaTipoDados
        '
        Me.colAjudaTipoDados.Caption = "Tipo Dados"
        Me.colAjudaTipoDados.FieldName = "AjudaTipoDados"
        Me.colAjudaTipoDados.Name = "colAjudaTipoDados"
        Me.colAjudaTipoDados.OptionsColumn.AllowEdit = False
        Me.colAjudaTipoDados.Visible = True
        Me.colAjudaTipoDados.VisibleIndex = 2
        Me.colAjudaTipoDados.Width = 121
        '
        'colValorPorDefeito
        '
        Me.colValorPorDefeito.Caption = "Valor Por Defeito"
        Me.colValorPorDefeito.FieldName = "AjudaValorPorDefeito"
        Me.colValorPorDefeito.Name = "colValorPorDefeito"
        Me.colValorPorDefeito.OptionsColumn.AllowEdit = False
        Me.colValorPorDefeito.Visible = True
        Me.colValorPorDefeito.VisibleIndex = 3
        Me.colValorPorDefeito.Width = 124
        '
        'colVisivel
        '
        Me.colVisivel.Caption = "Visível"
        Me.colVisivel.FieldName = "colVisivel"
        Me.colVisivel.Name = "colVisivel"
        Me.colVisivel.UnboundType = DevExpress.Data.UnboundColumnType.Boolean
        Me.colVisivel.Visible = True
        Me.colVisivel.VisibleIndex = 0
        Me.colVisivel.Width = 36
        '
        'RichEditControlDocumentacao
        '
        Me.RichEditControlDocumentacao.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        Me.RichEditControlDocumentacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichEditControlDocumentacao.Location = New System.Drawing.Point(0, 0)
        Me.RichEditControlDocumentacao.Name = "RichEditControlDocumentacao"
        Me.RichEditControlDocumentacao.ReadOnly = True
        Me.RichEditControlDocumentacao.Size = New System.Drawing.Size(286, 289)
        Me.RichEditControlDocumentacao.TabIndex = 0
        '
        'UCAjudaColunas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerControlDocumentacao)
        Me.Name = "UCAjudaColunas"
        Me.Size = New System.Drawing.Size(286, 512)
        CType(Me.SplitContainerControlDocumentacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControlDocumentacao.ResumeLayout(False)
        CType(Me.GridControlColunas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewColunas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents coltabela As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNomeNaTabela As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNome As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAjudaTipoDados As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colValorPorDefeito As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colVisivel As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents SplitContainerControlDocumentacao As DevExpress.XtraEditors.SplitContainerControl
    Private WithEvents GridControlColunas As DevExpress.XtraGrid.GridControl
    Private WithEvents GridViewColunas As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents RichEditControlDocumentacao As DevExpress.XtraRichEdit.RichEditControl
End Class

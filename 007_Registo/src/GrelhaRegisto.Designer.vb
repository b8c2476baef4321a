<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrelhaRegisto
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GrelhaRegisto))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.SplitContainerControl = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridControlLog = New DevExpress.XtraGrid.GridControl()
        Me.GridViewLog = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnCategoria = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDataHora = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTipo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCodigo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescricao = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TextBoxDetalhe = New System.Windows.Forms.TextBox()
        Me.ImageCollectionRelevancia = New DevExpress.Utils.ImageCollection(Me.components)
        Me.RepositoryItemImageComboBoxRelevancia = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.SplitContainerControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl.SuspendLayout()
        CType(Me.GridControlLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionRelevancia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBoxRelevancia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.SplitContainerControl)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1083, 613)
        Me.PanelControl1.TabIndex = 17
        '
        'SplitContainerControl
        '
        Me.SplitContainerControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl.Horizontal = False
        Me.SplitContainerControl.Location = New System.Drawing.Point(2, 2)
        Me.SplitContainerControl.Name = "SplitContainerControl"
        '
        'SplitContainerControl.Panel1
        '
        Me.SplitContainerControl.Panel1.Controls.Add(Me.GridControlLog)
        Me.SplitContainerControl.Panel1.Text = "Panel1"
        '
        'SplitContainerControl.Panel2
        '
        Me.SplitContainerControl.Panel2.Controls.Add(Me.TextBoxDetalhe)
        Me.SplitContainerControl.Panel2.Text = "Panel2"
        Me.SplitContainerControl.Size = New System.Drawing.Size(1079, 609)
        Me.SplitContainerControl.SplitterPosition = 316
        Me.SplitContainerControl.TabIndex = 16
        Me.SplitContainerControl.Text = "SplitContainerControl1"
        '
        'GridControlLog
        '
        Me.GridControlLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlLog.Location = New System.Drawing.Point(0, 0)
        Me.GridControlLog.MainView = Me.GridViewLog
        Me.GridControlLog.Name = "GridControlLog"
        Me.GridControlLog.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageComboBoxRelevancia})
        Me.GridControlLog.Size = New System.Drawing.Size(1079, 316)
        Me.GridControlLog.TabIndex = 15
        Me.GridControlLog.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewLog})
        '
        'GridViewLog
        '
        Me.GridViewLog.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnCategoria, Me.colId, Me.colDataHora, Me.colTipo, Me.colCodigo, Me.colDescricao})
        Me.GridViewLog.GridControl = Me.GridControlLog
        Me.GridViewLog.Name = "GridViewLog"
        Me.GridViewLog.OptionsLayout.StoreAllOptions = True
        Me.GridViewLog.OptionsSelection.MultiSelect = True
        Me.GridViewLog.OptionsView.ShowAutoFilterRow = True
        Me.GridViewLog.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colDataHora, DevExpress.Data.ColumnSortOrder.Descending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colId, DevExpress.Data.ColumnSortOrder.Descending)})
        '
        'GridColumnCategoria
        '
        Me.GridColumnCategoria.Caption = "Categoria"
        Me.GridColumnCategoria.FieldName = "Categoria"
        Me.GridColumnCategoria.Name = "GridColumnCategoria"
        Me.GridColumnCategoria.Visible = True
        Me.GridColumnCategoria.VisibleIndex = 2
        Me.GridColumnCategoria.Width = 193
        '
        'colId
        '
        Me.colId.Caption = "ID"
        Me.colId.FieldName = "Id"
        Me.colId.Name = "colId"
        Me.colId.OptionsColumn.AllowEdit = False
        Me.colId.Visible = True
        Me.colId.VisibleIndex = 0
        Me.colId.Width = 87
        '
        'colDataHora
        '
        Me.colDataHora.Caption = "Data/Hora"
        Me.colDataHora.FieldName = "DataHora"
        Me.colDataHora.Name = "colDataHora"
        Me.colDataHora.OptionsColumn.AllowEdit = False
        Me.colDataHora.Visible = True
        Me.colDataHora.VisibleIndex = 4
        Me.colDataHora.Width = 202
        '
        'colTipo
        '
        Me.colTipo.Caption = "Relevância"
        Me.colTipo.FieldName = "Tipo"
        Me.colTipo.Name = "colTipo"
        Me.colTipo.OptionsColumn.AllowEdit = False
        Me.colTipo.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.colTipo.Visible = True
        Me.colTipo.VisibleIndex = 1
        Me.colTipo.Width = 193
        '
        'colCodigo
        '
        Me.colCodigo.Caption = "Código"
        Me.colCodigo.FieldName = "Codigo"
        Me.colCodigo.Name = "colCodigo"
        Me.colCodigo.OptionsColumn.AllowEdit = False
        Me.colCodigo.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.colCodigo.Visible = True
        Me.colCodigo.VisibleIndex = 5
        Me.colCodigo.Width = 193
        '
        'colDescricao
        '
        Me.colDescricao.Caption = "Descrição"
        Me.colDescricao.FieldName = "Descricao"
        Me.colDescricao.Name = "colDescricao"
        Me.colDescricao.OptionsColumn.AllowEdit = False
        Me.colDescricao.Visible = True
        Me.colDescricao.VisibleIndex = 3
        Me.colDescricao.Width = 193
        '
        'TextBoxDetalhe
        '
        Me.TextBoxDetalhe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxDetalhe.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxDetalhe.Multiline = True
        Me.TextBoxDetalhe.Name = "TextBoxDetalhe"
        Me.TextBoxDetalhe.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxDetalhe.Size = New System.Drawing.Size(1079, 288)
        Me.TextBoxDetalhe.TabIndex = 0
        '
        'ImageCollectionRelevancia
        '
        Me.ImageCollectionRelevancia.ImageStream = CType(resources.GetObject("ImageCollectionRelevancia.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionRelevancia.Images.SetKeyName(0, "erro")
        Me.ImageCollectionRelevancia.Images.SetKeyName(1, "warning")
        Me.ImageCollectionRelevancia.Images.SetKeyName(2, "info")
        Me.ImageCollectionRelevancia.Images.SetKeyName(3, "sucess")
        Me.ImageCollectionRelevancia.Images.SetKeyName(4, "fail")
        '
        'RepositoryItemImageComboBoxRelevancia
        '
        Me.RepositoryItemImageComboBoxRelevancia.AutoHeight = False
        Me.RepositoryItemImageComboBoxRelevancia.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.RepositoryItemImageComboBoxRelevancia.Name = "RepositoryItemImageComboBoxRelevancia"
        '
        'GrelhaRegisto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "GrelhaRegisto"
        Me.Size = New System.Drawing.Size(1083, 613)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.SplitContainerControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl.ResumeLayout(False)
        CType(Me.GridControlLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionRelevancia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBoxRelevancia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SplitContainerControl As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents GridControlLog As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewLog As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDataHora As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTipo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCodigo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescricao As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TextBoxDetalhe As TextBox
    Friend WithEvents GridColumnCategoria As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ImageCollectionRelevancia As DevExpress.Utils.ImageCollection
    Friend WithEvents RepositoryItemImageComboBoxRelevancia As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
End Class

' Stand-in for DevExpress.XtraGrid.Views (DevExpress WinForms): the grid view over the DataGridView of
' its GridControl: one DataGridView column per GridColumn, row handles (the rows' places in the
' view), focus and selection, unbound columns, cell drawing, clipboard and footer summaries.
Imports System.Collections.ObjectModel
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace XtraGrid.Views.Base

    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Protected _GridControl As GridControl
        Protected Inicializando As Boolean
        Public Property Name As String = ""

        Public Property GridControl As GridControl
            Get
                Return _GridControl
            End Get
            Set(value As GridControl)
                _GridControl = value
                If value IsNot Nothing AndAlso value.MainView Is Nothing Then value.MainView = Me
            End Set
        End Property

        ''' <summary>True when its grid has the focus, or had it last.</summary>
        Public ReadOnly Property IsFocusedView As Boolean
            Get
                Return _GridControl IsNot Nothing AndAlso (_GridControl.ContainsFocus OrElse GridControl.UltimaFocada Is _GridControl)
            End Get
        End Property

        ''' <summary>Becomes the view its grid shows.</summary>
        Friend MustOverride Sub Ligar(Grelha As GridControl)
        ''' <summary>Builds the grid's columns and binds it to the data source again.</summary>
        Friend MustOverride Sub Vincular()
        Friend MustOverride Sub RefreshData()

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
            Inicializando = True
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            Inicializando = False
            Vincular()
        End Sub
    End Class

    Public MustInherit Class ColumnView
        Inherits BaseView

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property SortInfo As GridColumnSortInfoCollection

        Protected Sub New()
            Columns = New GridColumnCollection(Me)
            SortInfo = New GridColumnSortInfoCollection(Me)
        End Sub

        Friend MustOverride Sub OrdenarColunas()
        Friend MustOverride Function IndiceVisivel(Coluna As GridColumn) As Integer
        Friend MustOverride Function CalcularResumo(Item As GridSummaryItem) As Object
    End Class

    Public Delegate Sub CustomColumnDataEventHandler(sender As Object, e As CustomColumnDataEventArgs)

    ''' <summary>Asks for (IsGetData) or hands on (IsSetData) the value of an unbound column in a row.</summary>
    Public Class CustomColumnDataEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        ''' <summary>The row's object in the data source (a DataRowView for a DataTable).</summary>
        Public ReadOnly Property Row As Object
        Public ReadOnly Property IsGetData As Boolean
        Public Property Value As Object

        Public Sub New(Column As GridColumn, ListSourceRowIndex As Integer, Row As Object, IsGetData As Boolean, Value As Object)
            Me.Column = Column
            Me.ListSourceRowIndex = ListSourceRowIndex
            Me.Row = Row
            Me.IsGetData = IsGetData
            Me.Value = Value
        End Sub

        Public ReadOnly Property IsSetData As Boolean
            Get
                Return Not IsGetData
            End Get
        End Property
    End Class

    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer

        Public Sub New(PrevFocusedRowHandle As Integer, FocusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = PrevFocusedRowHandle
            Me.FocusedRowHandle = FocusedRowHandle
        End Sub
    End Class

    Public Delegate Sub RowCellCustomDrawEventHandler(sender As Object, e As RowCellCustomDrawEventArgs)

    ''' <summary>Raised before a cell is drawn; the colours set in Appearance are used for it.</summary>
    Public Class RowCellCustomDrawEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
        Public Property DisplayText As String
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        Public Property Handled As Boolean

        Public Sub New(RowHandle As Integer, Column As GridColumn, CellValue As Object, DisplayText As String)
            Me.RowHandle = RowHandle
            Me.Column = Column
            Me.CellValue = CellValue
            Me.DisplayText = DisplayText
        End Sub
    End Class

End Namespace

Namespace XtraGrid.Views.Grid

    Public Delegate Sub RowClickEventHandler(sender As Object, e As RowClickEventArgs)

    Public Class RowClickEventArgs
        Inherits MouseEventArgs
        Public ReadOnly Property RowHandle As Integer
        Public Property Handled As Boolean

        Public Sub New(Rato As MouseEventArgs, RowHandle As Integer)
            MyBase.New(Rato.Button, Rato.Clicks, Rato.X, Rato.Y, Rato.Delta)
            Me.RowHandle = RowHandle
        End Sub
    End Class

    ''' <summary>Options of a view; changing one shows at once.</summary>
    Public MustInherit Class OpcoesVista
        Private ReadOnly Aplicar As Action
        Protected Sub New(Aplicar As Action)
            Me.Aplicar = Aplicar
        End Sub
        Protected Sub Alterar(Of T)(ByRef Campo As T, Valor As T)
            Campo = Valor
            Aplicar()
        End Sub
    End Class

    Public Class GridOptionsView
        Inherits OpcoesVista
        Private _ShowFooter As Boolean
        Private _ShowViewCaption As Boolean
        ''' <summary>
        ''' DevExpress applies ShowAutoFilterRow, ShowGroupPanel, ShowGroupExpandCollapseButtons,
        ''' ShowIndicator and ColumnAutoWidth to the view. This stub only stores them, and nothing
        ''' in it reads them back, so setting one changes nothing on screen. Only ShowFooter and
        ''' ShowViewCaption below take effect.
        ''' </summary>
        Public Property ShowAutoFilterRow As Boolean
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowGroupExpandCollapseButtons As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ColumnAutoWidth As Boolean = True

        Friend Sub New(Aplicar As Action)
            MyBase.New(Aplicar)
        End Sub

        Public Property ShowFooter As Boolean
            Get
                Return _ShowFooter
            End Get
            Set(value As Boolean)
                Alterar(_ShowFooter, value)
            End Set
        End Property

        Public Property ShowViewCaption As Boolean
            Get
                Return _ShowViewCaption
            End Get
            Set(value As Boolean)
                Alterar(_ShowViewCaption, value)
            End Set
        End Property
    End Class

    Public Class GridOptionsBehavior
        Inherits OpcoesVista
        Private _Editable As Boolean = True

        Friend Sub New(Aplicar As Action)
            MyBase.New(Aplicar)
        End Sub

        Public Property Editable As Boolean
            Get
                Return _Editable
            End Get
            Set(value As Boolean)
                Alterar(_Editable, value)
            End Set
        End Property
    End Class

    Public Class GridOptionsSelection
        Inherits OpcoesVista
        Private _MultiSelect As Boolean

        Friend Sub New(Aplicar As Action)
            MyBase.New(Aplicar)
        End Sub

        Public Property MultiSelect As Boolean
            Get
                Return _MultiSelect
            End Get
            Set(value As Boolean)
                Alterar(_MultiSelect, value)
            End Set
        End Property
    End Class

    Public Class OptionsLayoutGrid
        Public Property StoreAllOptions As Boolean
    End Class

    ''' <summary>
    ''' The rows of the data source in a DataGridView. A row handle is the row's place in the view
    ''' (0 = first shown row); GetRowHandle and GetDataSourceRowIndex go between it and the row's
    ''' place in the data source, which differ when SortInfo sorts the rows.
    ''' </summary>
    Public Class GridView
        Inherits ColumnView

        Private _Grelha As DataGridView
        Private _Lista As IList
        Private _Vista As IList
        Private _Propriedades As PropertyDescriptorCollection
        Private _Focada As Integer = GridControl.InvalidRowHandle
        Private _ViewCaption As String = ""
        Private _APreencher As Boolean
        Private _Mestre As CurrencyManager
        Private _AFormatar As Boolean

        Public ReadOnly Property OptionsView As GridOptionsView
        Public ReadOnly Property OptionsBehavior As GridOptionsBehavior
        Public ReadOnly Property OptionsSelection As GridOptionsSelection
        Public ReadOnly Property OptionsLayout As New OptionsLayoutGrid

        Public Event CustomUnboundColumnData As CustomColumnDataEventHandler
        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        Public Event SelectionChanged As SelectionChangedEventHandler
        Public Event RowClick As RowClickEventHandler
        Public Event CustomDrawCell As RowCellCustomDrawEventHandler

        Public Sub New()
            OptionsView = New GridOptionsView(AddressOf AplicarOpcoes)
            OptionsBehavior = New GridOptionsBehavior(AddressOf AplicarOpcoes)
            OptionsSelection = New GridOptionsSelection(AddressOf AplicarOpcoes)
        End Sub

        Public Property ViewCaption As String
            Get
                Return _ViewCaption
            End Get
            Set(value As String)
                _ViewCaption = If(value, "")
                AplicarOpcoes()
            End Set
        End Property

#Region "Ligação à grelha"

        Friend Overrides Sub Ligar(Grelha As GridControl)
            _GridControl = Grelha
            If _Grelha Is Grelha.Grelha Then Return
            _Grelha = Grelha.Grelha
            AddHandler _Grelha.CellFormatting, AddressOf Grelha_CellFormatting
            AddHandler _Grelha.CellPainting, AddressOf Grelha_CellPainting
            AddHandler _Grelha.CellValueChanged, AddressOf Grelha_CellValueChanged
            AddHandler _Grelha.CurrentCellDirtyStateChanged, AddressOf Grelha_CurrentCellDirtyStateChanged
            AddHandler _Grelha.CurrentCellChanged, AddressOf Grelha_CurrentCellChanged
            ' DevExpress reports selection changes as Add or Remove with the row handle concerned.
            ' In this stub, every change of the DataGridView's selection is raised as Refresh with
            ' InvalidRowHandle, so a handler can't tell which row changed.
            AddHandler _Grelha.SelectionChanged, Sub() RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle))
            AddHandler _Grelha.CellMouseClick, AddressOf Grelha_CellMouseClick
            AddHandler _Grelha.DataError, Sub(s, e) e.ThrowException = False
            AddHandler Grelha.Rodape.Paint, AddressOf Rodape_Paint
            AddHandler _Grelha.Scroll, Sub() _GridControl.Rodape.Invalidate()
            AddHandler _Grelha.ColumnWidthChanged, Sub() _GridControl.Rodape.Invalidate()
            AddHandler _Grelha.RowsAdded, Sub() _GridControl.Rodape.Invalidate()
            AddHandler _Grelha.RowsRemoved, Sub() _GridControl.Rodape.Invalidate()
            Vincular()
        End Sub

        Friend Overrides Sub Vincular()
            If _Grelha Is Nothing OrElse Inicializando OrElse _APreencher OrElse _GridControl.Inicializando Then Return
            _Grelha.DataSource = Nothing
            _Grelha.Columns.Clear()
            Dim Origem = TryCast(_GridControl.DataSource, BindingSource)
            If Origem IsNot Nothing AndAlso Origem.DataMember = "" AndAlso _GridControl.MembroDaOrigem <> "" Then DarMembro(Origem, _GridControl.MembroDaOrigem)
            _Lista = ObterLista(_GridControl.DataSource, _GridControl.DataMember)
            _Vista = _Lista
            ' DevExpress sorts any data source by SortInfo. This stub sorts only when the list is
            ' a DataView, through a new DataView with the same filters. For any other list,
            ' OrdemDaVista gives "" and SortInfo is ignored.
            Dim Ordem = OrdemDaVista()
            If Ordem <> "" Then
                Dim V = CType(_Lista, DataView)
                _Vista = New DataView(V.Table, V.RowFilter, Ordem, V.RowStateFilter)
            End If
            SeguirMestre()
            _Propriedades = If(_Vista Is Nothing, Nothing, ListBindingHelper.GetListItemProperties(_Vista))
            If Columns.Count = 0 AndAlso _Propriedades IsNot Nothing Then PopulateColumns()
            For Each Coluna In OrdemDesejada()
                _Grelha.Columns.Add(CriarColuna(Coluna))
            Next
            AplicarOpcoes()
            _Grelha.DataSource = _Vista
        End Sub

        ''' <summary>
        ''' A BindingSource over a relation of another BindingSource shows the related rows of that
        ''' one's current row. Mono's BindingSource does not follow the current row, so its relation
        ''' is taken again whenever that row changes.
        ''' </summary>
        Private Sub SeguirMestre()
            If _Mestre IsNot Nothing Then RemoveHandler _Mestre.CurrentChanged, AddressOf Mestre_CurrentChanged
            _Mestre = Nothing
            Dim Detalhe = TryCast(_Vista, BindingSource)
            If Detalhe Is Nothing OrElse String.IsNullOrEmpty(Detalhe.DataMember) OrElse Not TypeOf Detalhe.DataSource Is ICurrencyManagerProvider Then Return
            _Mestre = CType(Detalhe.DataSource, ICurrencyManagerProvider).CurrencyManager
            AddHandler _Mestre.CurrentChanged, AddressOf Mestre_CurrentChanged
        End Sub

        Private Sub Mestre_CurrentChanged(sender As Object, e As EventArgs)
            Dim Detalhe = CType(_Vista, BindingSource)
            Dim Membro = Detalhe.DataMember
            _Grelha.DataSource = Nothing
            Detalhe.DataMember = ""
            DarMembro(Detalhe, Membro)
            ' The related rows' fields are known only once the master has a row.
            Vincular()
        End Sub

        ''' <summary>
        ''' Mono throws ArgumentException while the master (a relation itself) has no row yet, and
        ''' keeps the name: the relation is taken again when the master's row changes.
        ''' </summary>
        Private Shared Sub DarMembro(Detalhe As BindingSource, Membro As String)
            Try
                Detalhe.DataMember = Membro
            Catch ex As ArgumentException
            End Try
        End Sub

        ''' <summary>The list the grid shows: a DataTable's view, a BindingSource, a list, or any enumerable copied to a list.</summary>
        Private Shared Function ObterLista(Origem As Object, Membro As String) As IList
            If Origem Is Nothing Then Return Nothing
            Dim Lista = ListBindingHelper.GetList(Origem, Membro)
            If TypeOf Lista Is IList Then Return CType(Lista, IList)
            If Not TypeOf Lista Is IEnumerable Then Return Nothing
            Dim Tipo = (From i In Lista.GetType.GetInterfaces
                        Where i.IsGenericType AndAlso i.GetGenericTypeDefinition Is GetType(IEnumerable(Of ))
                        Select i.GetGenericArguments(0)).FirstOrDefault
            Dim Copia = CType(Activator.CreateInstance(GetType(List(Of )).MakeGenericType(If(Tipo, GetType(Object)))), IList)
            For Each Item In CType(Lista, IEnumerable)
                Copia.Add(Item)
            Next
            Return Copia
        End Function

        Private Function OrdemDaVista() As String
            Dim V = TryCast(_Lista, DataView)
            If V Is Nothing OrElse V.Table Is Nothing Then Return ""
            Return String.Join(", ", From s In SortInfo
                                     Where s.Column IsNot Nothing AndAlso V.Table.Columns.Contains(s.Column.FieldName) AndAlso s.SortOrder <> ColumnSortOrder.None
                                     Select "[" & s.Column.FieldName & "]" & If(s.SortOrder = ColumnSortOrder.Descending, " DESC", ""))
        End Function

        Private Function Propriedade(Campo As String) As PropertyDescriptor
            If _Propriedades Is Nothing OrElse String.IsNullOrEmpty(Campo) Then Return Nothing
            Return _Propriedades.Find(Campo, True)
        End Function

        Private Function EUnbound(Coluna As GridColumn) As Boolean
            Return Coluna.UnboundType <> UnboundColumnType.Bound OrElse Propriedade(Coluna.FieldName) Is Nothing
        End Function

        Private Function CriarColuna(Coluna As GridColumn) As DataGridViewColumn
            Dim Prop = Propriedade(Coluna.FieldName)
            Dim Unbound = EUnbound(Coluna)
            Dim Caixa = TypeOf Coluna.ColumnEdit Is RepositoryItemCheckEdit OrElse Coluna.UnboundType = UnboundColumnType.Boolean OrElse
                        (Not Unbound AndAlso (Prop.PropertyType Is GetType(Boolean) OrElse Prop.PropertyType Is GetType(Boolean?)))
            Dim C As DataGridViewColumn = If(Caixa, CType(New DataGridViewCheckBoxColumn, DataGridViewColumn), New DataGridViewTextBoxColumn)
            C.Tag = Coluna
            C.Name = Coluna.Name
            C.Visible = Coluna.Visible
            ' DevExpress can sort unbound columns through their CustomUnboundColumnData values. In
            ' this stub, an unbound column, or one whose field the source lacks, can't be sorted
            ' by clicking its header.
            C.SortMode = If(Unbound, DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Automatic)
            If Not Unbound Then C.DataPropertyName = Prop.Name
            Coluna.ColunaGrelha = C
            Coluna.Atualizar()
            If Not Unbound AndAlso Prop.IsReadOnly Then C.ReadOnly = True
            Return C
        End Function

        ''' <summary>Adds a visible column for each field of the data source.</summary>
        Public Sub PopulateColumns()
            If _Propriedades Is Nothing Then Return
            _APreencher = True
            Try
                Columns.Clear()
                For Each P As PropertyDescriptor In _Propriedades
                    If GetType(IList).IsAssignableFrom(P.PropertyType) Then Continue For
                    Columns.Add(New GridColumn With {.FieldName = P.Name, .Caption = P.DisplayName, .Name = "col" & P.Name, .Visible = True})
                Next
            Finally
                _APreencher = False
            End Try
        End Sub

        ''' <summary>The columns in the order they are shown: the visible ones by VisibleIndex, then the hidden ones.</summary>
        Private Function OrdemDesejada() As List(Of GridColumn)
            Return VisibleColumns.Concat(From c In Columns Where Not c.Visible).ToList
        End Function

        ''' <summary>Shows or hides the grid's columns; a change of order builds them again.</summary>
        Friend Overrides Sub OrdenarColunas()
            If _Grelha Is Nothing Then Return
            Dim Ordem = OrdemDesejada()
            Dim Atual = (From c In _Grelha.Columns.Cast(Of DataGridViewColumn) Order By c.DisplayIndex Select c.Tag).ToList
            If Not Ordem.Cast(Of Object).SequenceEqual(Atual) Then
                Vincular()
                Return
            End If
            For Each Coluna In Ordem
                Coluna.ColunaGrelha.Visible = Coluna.Visible
            Next
            _GridControl.Rodape.Invalidate()
        End Sub

        Friend Overrides Function IndiceVisivel(Coluna As GridColumn) As Integer
            Return VisibleColumns.IndexOf(Coluna)
        End Function

        Private Sub AplicarOpcoes()
            If _Grelha Is Nothing Then Return
            _Grelha.ReadOnly = Not OptionsBehavior.Editable
            For Each Coluna In Columns
                Coluna.Atualizar()
            Next
            _Grelha.MultiSelect = OptionsSelection.MultiSelect
            _GridControl.Titulo.Text = _ViewCaption
            _GridControl.Titulo.Visible = OptionsView.ShowViewCaption
            _GridControl.Rodape.Visible = OptionsView.ShowFooter
            _GridControl.Rodape.Invalidate()
        End Sub

        Friend Overrides Sub RefreshData()
            If _Lista IsNot Nothing AndAlso Not TypeOf _Lista Is IBindingList Then
                Vincular()
            ElseIf _Grelha IsNot Nothing Then
                _Grelha.Invalidate()
                _GridControl.Rodape.Invalidate()
            End If
        End Sub

#End Region

#Region "Linhas"

        Public ReadOnly Property RowCount As Integer
            Get
                Return If(_Vista Is Nothing, 0, _Vista.Count)
            End Get
        End Property

        Public Function IsDataRow(RowHandle As Integer) As Boolean
            Return RowHandle >= 0 AndAlso RowHandle < RowCount
        End Function

        ''' <summary>The row's object (a DataRowView for a DataTable), or Nothing.</summary>
        Public Function GetRow(RowHandle As Integer) As Object
            Return If(IsDataRow(RowHandle), _Vista(RowHandle), Nothing)
        End Function

        ''' <summary>The row's DataRow (typed, for a typed table), or Nothing when the rows are not DataRows.</summary>
        Public Function GetDataRow(RowHandle As Integer) As DataRow
            Return TryCast(GetRow(RowHandle), DataRowView)?.Row
        End Function

        Private Shared Function Chave(Item As Object) As Object
            Return If(TypeOf Item Is DataRowView, CType(Item, DataRowView).Row, Item)
        End Function

        Public Function GetRowHandle(DataSourceIndex As Integer) As Integer
            If _Lista Is Nothing OrElse DataSourceIndex < 0 OrElse DataSourceIndex >= _Lista.Count Then Return GridControl.InvalidRowHandle
            If _Vista Is _Lista Then Return DataSourceIndex
            Dim Procurada = Chave(_Lista(DataSourceIndex))
            For i = 0 To _Vista.Count - 1
                If Equals(Chave(_Vista(i)), Procurada) Then Return i
            Next
            Return GridControl.InvalidRowHandle
        End Function

        Public Function GetDataSourceRowIndex(RowHandle As Integer) As Integer
            If Not IsDataRow(RowHandle) Then Return -1
            If _Vista Is _Lista Then Return RowHandle
            Dim Procurada = Chave(_Vista(RowHandle))
            For i = 0 To _Lista.Count - 1
                If Equals(Chave(_Lista(i)), Procurada) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' This stub has no group rows, so a data row's visible index is its handle. In DevExpress,
        ''' grouping adds group rows and collapsing hides rows, and then the two differ.
        ''' </summary>
        Public Function GetVisibleIndex(RowHandle As Integer) As Integer
            Return If(IsDataRow(RowHandle), RowHandle, -1)
        End Function

        Public Function GetVisibleRowHandle(RowVisibleIndex As Integer) As Integer
            Return If(IsDataRow(RowVisibleIndex), RowVisibleIndex, GridControl.InvalidRowHandle)
        End Function

        Public Property FocusedRowHandle As Integer
            Get
                If _Grelha Is Nothing OrElse _Grelha.CurrentCell Is Nothing Then Return GridControl.InvalidRowHandle
                Return _Grelha.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                If _Grelha Is Nothing OrElse value < 0 OrElse value >= _Grelha.Rows.Count Then Return
                Dim Coluna = _Grelha.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).FirstOrDefault
                If Coluna IsNot Nothing Then _Grelha.CurrentCell = _Grelha.Rows(value).Cells(Coluna.Index)
            End Set
        End Property

        Public Sub MoveFirst()
            FocusedRowHandle = 0
        End Sub

        Public Property TopRowIndex As Integer
            Get
                If _Grelha Is Nothing Then Return 0
                Return Math.Max(0, _Grelha.FirstDisplayedScrollingRowIndex)
            End Get
            Set(value As Integer)
                If _Grelha Is Nothing OrElse _Grelha.Rows.Count = 0 Then Return
                Try
                    _Grelha.FirstDisplayedScrollingRowIndex = Math.Max(0, Math.Min(value, _Grelha.Rows.Count - 1))
                Catch ex As InvalidOperationException
                End Try
            End Set
        End Property

        ''' <summary>The handles of the selected rows, in order; without MultiSelect, the focused row.</summary>
        Public Function GetSelectedRows() As Integer()
            If _Grelha Is Nothing Then Return New Integer() {}
            If Not OptionsSelection.MultiSelect Then
                Return If(IsDataRow(FocusedRowHandle), New Integer() {FocusedRowHandle}, New Integer() {})
            End If
            Return (From r In _Grelha.SelectedRows.Cast(Of DataGridViewRow)() Where IsDataRow(r.Index) Select r.Index Order By Index).ToArray
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows.Length
            End Get
        End Property

        Public Sub SelectRow(RowHandle As Integer)
            If _Grelha IsNot Nothing AndAlso IsDataRow(RowHandle) AndAlso RowHandle < _Grelha.Rows.Count Then _Grelha.Rows(RowHandle).Selected = True
        End Sub

        Public Sub ClearSelection()
            _Grelha?.ClearSelection()
        End Sub

#End Region

#Region "Colunas e valores"

        ''' <summary>The visible columns, in the order they are shown.</summary>
        Public ReadOnly Property VisibleColumns As ReadOnlyCollection(Of GridColumn)
            Get
                Return (From c In Columns Where c.Visible Order By c.OrdemPedida).ToList.AsReadOnly
            End Get
        End Property

        Public Function GetRowCellValue(RowHandle As Integer, Column As GridColumn) As Object
            If Column Is Nothing OrElse Not IsDataRow(RowHandle) Then Return Nothing
            If EUnbound(Column) Then
                Dim e As New CustomColumnDataEventArgs(Column, GetDataSourceRowIndex(RowHandle), GetRow(RowHandle), True, Nothing)
                RaiseEvent CustomUnboundColumnData(Me, e)
                Return e.Value
            End If
            Return Propriedade(Column.FieldName).GetValue(GetRow(RowHandle))
        End Function

        Public Function GetRowCellValue(RowHandle As Integer, FieldName As String) As Object
            Dim Coluna = Columns.ColumnByFieldName(FieldName)
            If Coluna IsNot Nothing Then Return GetRowCellValue(RowHandle, Coluna)
            Dim P = Propriedade(FieldName)
            Return If(P Is Nothing OrElse Not IsDataRow(RowHandle), Nothing, P.GetValue(GetRow(RowHandle)))
        End Function

        Public Function GetRowCellDisplayText(RowHandle As Integer, Column As GridColumn) As String
            Return Texto(Column, GetRowCellValue(RowHandle, Column))
        End Function

        ''' <summary>A value as the column shows it: an image combo's item description, or the DisplayFormat.</summary>
        Private Shared Function Texto(Coluna As GridColumn, Valor As Object) As String
            Dim Combo = TryCast(Coluna.ColumnEdit, RepositoryItemImageComboBox)
            Dim Item = Combo?.Items.GetItem(Valor)
            If Item IsNot Nothing Then Return Item.Description
            Return Coluna.DisplayFormat.GetDisplayText(Valor)
        End Function

        Public Sub BestFitColumns()
            _Grelha?.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End Sub

        ''' <summary>Copies the selected rows' visible columns, as shown, one row a line, tab-separated.</summary>
        Public Sub CopyToClipboard()
            Dim Colunas = VisibleColumns
            Dim Linhas = From h In GetSelectedRows() Select String.Join(vbTab, From c In Colunas Select GetRowCellDisplayText(h, c))
            If Linhas.Any Then Clipboard.SetDataObject(String.Join(vbCrLf, Linhas), True)
        End Sub

        Friend Overrides Function CalcularResumo(Item As GridSummaryItem) As Object
            If Item.SummaryType = SummaryItemType.Count Then Return RowCount
            Dim Campo = If(Item.FieldName <> "", Item.FieldName, Item.Coluna?.FieldName)
            Dim Valores = (From h In Enumerable.Range(0, RowCount)
                           Let v = GetRowCellValue(h, Campo)
                           Where v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso IsNumeric(v)
                           Select CDec(v)).ToList
            Select Case Item.SummaryType
                Case SummaryItemType.Sum : Return Valores.Sum
                Case SummaryItemType.Average : Return If(Valores.Count = 0, 0D, Valores.Average)
                Case SummaryItemType.Min : Return If(Valores.Count = 0, Nothing, CObj(Valores.Min))
                Case SummaryItemType.Max : Return If(Valores.Count = 0, Nothing, CObj(Valores.Max))
                Case Else : Return Nothing
            End Select
        End Function

#End Region

#Region "Eventos da grelha"

        Private Function ColunaDe(Indice As Integer) As GridColumn
            If Indice < 0 OrElse Indice >= _Grelha.Columns.Count Then Return Nothing
            Return TryCast(_Grelha.Columns(Indice).Tag, GridColumn)
        End Function

        Private Sub Grelha_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            Dim Coluna = ColunaDe(e.ColumnIndex)
            If Coluna Is Nothing OrElse Not IsDataRow(e.RowIndex) Then Return
            Dim Unbound = EUnbound(Coluna)
            Dim Valor = If(Unbound, GetRowCellValue(e.RowIndex, Coluna), e.Value)
            If TypeOf _Grelha.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
                e.Value = Not (Valor Is Nothing OrElse IsDBNull(Valor)) AndAlso CBool(Valor)
                ' An unbound check box keeps its value in the cell too: Mono draws and toggles the cell's value.
                Dim Celula = _Grelha.Rows(e.RowIndex).Cells(e.ColumnIndex)
                If Unbound AndAlso Not Equals(Celula.Value, e.Value) Then
                    _AFormatar = True
                    Celula.Value = e.Value
                    _AFormatar = False
                End If
            Else
                e.Value = Texto(Coluna, Valor)
            End If
            e.FormattingApplied = True
            Dim Desenho As New RowCellCustomDrawEventArgs(e.RowIndex, Coluna, Valor, CStr(e.Value))
            RaiseEvent CustomDrawCell(Me, Desenho)
            ' DevExpress also takes the DisplayText a CustomDrawCell handler sets and skips its
            ' own drawing when Handled is set. In this stub, only the Appearance colours are read
            ' back, and DisplayText and Handled are ignored.
            If Not Desenho.Appearance.ForeColor.IsEmpty Then e.CellStyle.ForeColor = Desenho.Appearance.ForeColor
            If Not Desenho.Appearance.BackColor.IsEmpty Then e.CellStyle.BackColor = Desenho.Appearance.BackColor
        End Sub

        ''' <summary>An image combo's cell shows the item's image before its text.</summary>
        Private Sub Grelha_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            Dim Coluna = ColunaDe(e.ColumnIndex)
            Dim Combo = TryCast(Coluna?.ColumnEdit, RepositoryItemImageComboBox)
            If Combo Is Nothing OrElse Not IsDataRow(e.RowIndex) Then Return
            Dim Item = Combo.Items.GetItem(GetRowCellValue(e.RowIndex, Coluna))
            Dim Imagem = If(Item Is Nothing, Nothing, Combo.Imagem(Item.ImageIndex))
            If Imagem Is Nothing Then Return
            e.Paint(e.CellBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
            Dim Lado = Math.Min(Imagem.Height, e.CellBounds.Height - 2)
            e.Graphics.DrawImage(Imagem, e.CellBounds.X + 2, e.CellBounds.Y + (e.CellBounds.Height - Lado) \ 2, Lado, Lado)
            Dim Cor = If((e.State And DataGridViewElementStates.Selected) <> 0, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor)
            TextRenderer.DrawText(e.Graphics, CStr(e.FormattedValue), e.CellStyle.Font, New Rectangle(e.CellBounds.X + Lado + 4, e.CellBounds.Y, e.CellBounds.Width - Lado - 4, e.CellBounds.Height), Cor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            e.Handled = True
        End Sub

        ''' <summary>An edit of an unbound column is handed on through CustomUnboundColumnData (IsSetData).</summary>
        Private Sub Grelha_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            _GridControl.Rodape.Invalidate()
            Dim Coluna = ColunaDe(e.ColumnIndex)
            If _AFormatar OrElse Coluna Is Nothing OrElse Not IsDataRow(e.RowIndex) OrElse Not EUnbound(Coluna) Then Return
            RaiseEvent CustomUnboundColumnData(Me, New CustomColumnDataEventArgs(Coluna, GetDataSourceRowIndex(e.RowIndex), GetRow(e.RowIndex), False, _Grelha.Rows(e.RowIndex).Cells(e.ColumnIndex).Value))
        End Sub

        Private Sub Grelha_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs)
            If _Grelha.IsCurrentCellDirty AndAlso TypeOf _Grelha.CurrentCell Is DataGridViewCheckBoxCell Then _Grelha.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Private Sub Grelha_CurrentCellChanged(sender As Object, e As EventArgs)
            Dim Nova = FocusedRowHandle
            If Nova = _Focada Then Return
            Dim Anterior = _Focada
            _Focada = Nova
            ' A BindingSource follows the focused row, so the grids bound to its relations show that row's details.
            Dim Posicao = TryCast(_Vista, ICurrencyManagerProvider)?.CurrencyManager
            If Posicao IsNot Nothing AndAlso IsDataRow(Nova) AndAlso Posicao.Position <> Nova Then Posicao.Position = Nova
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(Anterior, Nova))
        End Sub

        Private Sub Grelha_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            ' DevExpress skips its own click processing when a RowClick handler sets Handled. In
            ' this stub, Handled is never read, so the DataGridView's own click handling goes on
            ' either way.
            If IsDataRow(e.RowIndex) Then RaiseEvent RowClick(Me, New RowClickEventArgs(e, e.RowIndex))
        End Sub

        ''' <summary>The footer shows each visible column's summaries under the column.</summary>
        Private Sub Rodape_Paint(sender As Object, e As PaintEventArgs)
            If _GridControl.MainView IsNot Me Then Return
            For Each Coluna In VisibleColumns
                If Coluna.Summary.Count = 0 OrElse Coluna.ColunaGrelha Is Nothing OrElse Coluna.ColunaGrelha.DataGridView IsNot _Grelha Then Continue For
                Dim Zona = _Grelha.GetColumnDisplayRectangle(Coluna.ColunaGrelha.Index, False)
                If Zona.Width = 0 Then Continue For
                Dim Texto = String.Join(" ", From s In Coluna.Summary Select s.GetDisplayText)
                TextRenderer.DrawText(e.Graphics, Texto, _Grelha.Font, New Rectangle(Zona.X, 0, Zona.Width, _GridControl.Rodape.Height), _GridControl.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            Next
        End Sub

#End Region

    End Class

End Namespace

' Stand-in for DevExpress.XtraGrid (DevExpress WinForms): GridControl over a DataGridView, its
' columns, sort info and footer summaries. The view itself (GridView) is in GridView.vb.
Imports System.Collections.ObjectModel
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace XtraGrid

    ''' <summary>
    ''' Shows DataSource (with DataMember) through its MainView in a DataGridView, with the view's
    ''' caption above it and its footer summaries below it.
    ''' </summary>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Public Const AutoFilterRowHandle As Integer = -2147483646

        Friend ReadOnly Grelha As New DataGridView
        Friend ReadOnly Titulo As New Label
        Friend ReadOnly Rodape As New Panel
        ''' <summary>The grid that last had the focus (see BaseView.IsFocusedView).</summary>
        Friend Shared UltimaFocada As GridControl

        Private _DataSource As Object
        Private _DataMember As String = ""
        Private _MainView As BaseView
        Friend Inicializando As Boolean
        Private _Atualizacoes As Integer

        Public ReadOnly Property ViewCollection As New ViewCollection
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public Property MenuManager As Object

        Public Sub New()
            With Grelha
                .Dock = DockStyle.Fill
                .AutoGenerateColumns = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .RowHeadersWidth = 24
                .BackgroundColor = SystemColors.Window
                ' Its own binding context, so it shows its rows before (or without) a form.
                .BindingContext = New BindingContext
            End With
            Titulo.Dock = DockStyle.Top
            Titulo.Height = 20
            Titulo.TextAlign = ContentAlignment.MiddleCenter
            Titulo.Visible = False
            Rodape.Dock = DockStyle.Bottom
            Rodape.Height = 20
            Rodape.Visible = False
            Controls.Add(Grelha)
            Controls.Add(Titulo)
            Controls.Add(Rodape)
            AddHandler Grelha.Enter, Sub() UltimaFocada = Me
        End Sub

        ''' <summary>
        ''' The relation last given to a BindingSource DataSource: Mono's BindingSource forgets it when
        ''' its own DataSource, a BindingSource still initializing, is set after it, as designers do.
        ''' </summary>
        Friend MembroDaOrigem As String = ""

        Public Property DataSource As Object
            Get
                Return _DataSource
            End Get
            Set(value As Object)
                _DataSource = value
                Dim Origem = TryCast(value, BindingSource)
                If Origem IsNot Nothing Then AddHandler Origem.DataMemberChanged, Sub() If Origem.DataMember <> "" Then MembroDaOrigem = Origem.DataMember
                _MainView?.Vincular()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return _DataMember
            End Get
            Set(value As String)
                _DataMember = If(value, "")
                _MainView?.Vincular()
            End Set
        End Property

        Public Property MainView As BaseView
            Get
                Return _MainView
            End Get
            Set(value As BaseView)
                _MainView = value
                If value Is Nothing Then Return
                If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                value.Ligar(Me)
            End Set
        End Property

        Public ReadOnly Property Views As ViewCollection
            Get
                Return ViewCollection
            End Get
        End Property

        ''' <summary>
        ''' FocusedView always returns MainView in this stub, unlike DevExpress, where it gives
        ''' whichever view has the focus, such as an open detail view.
        ''' </summary>
        Public ReadOnly Property FocusedView As BaseView
            Get
                Return _MainView
            End Get
        End Property

        ''' <summary>The grid's context menu opens over its rows too.</summary>
        Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
            MyBase.OnContextMenuStripChanged(e)
            Grelha.ContextMenuStrip = ContextMenuStrip
        End Sub

        Public Sub BeginUpdate()
            _Atualizacoes += 1
            Grelha.SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            If _Atualizacoes = 0 Then Return
            _Atualizacoes -= 1
            Grelha.ResumeLayout()
            If _Atualizacoes = 0 Then RefreshDataSource()
        End Sub

        ''' <summary>Shows the data source's rows again (rebinding a list that raises no change events).</summary>
        Public Sub RefreshDataSource()
            _MainView?.RefreshData()
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
            Inicializando = True
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            Inicializando = False
            _MainView?.Vincular()
        End Sub
    End Class

    Public Class ViewCollection
        Inherits Collection(Of BaseView)
        Public Sub AddRange(Vistas As BaseView())
            For Each Vista In Vistas
                If Not Contains(Vista) Then Add(Vista)
            Next
        End Sub
    End Class

    ''' <summary>A summary of a column's rows (Count, Sum, Average, Min, Max), shown in the footer.</summary>
    Public Class GridSummaryItem
        Public Property SummaryType As SummaryItemType = SummaryItemType.None
        Public Property FieldName As String = ""
        Public Property DisplayFormat As String = ""
        Friend Coluna As GridColumn

        Public Sub New()
        End Sub
        Public Sub New(SummaryType As SummaryItemType, FieldName As String, DisplayFormat As String)
            Me.SummaryType = SummaryType
            Me.FieldName = FieldName
            Me.DisplayFormat = DisplayFormat
        End Sub

        Public ReadOnly Property SummaryValue As Object
            Get
                Dim Vista = Coluna?.View
                Return If(Vista Is Nothing, Nothing, Vista.CalcularResumo(Me))
            End Get
        End Property

        Public Function GetDisplayText() As String
            Dim Valor = SummaryValue
            If Valor Is Nothing Then Return ""
            Return String.Format(If(DisplayFormat = "", "{0}", DisplayFormat), Valor)
        End Function
    End Class

    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(SummaryType As SummaryItemType, FieldName As String, DisplayFormat As String)
            MyBase.New(SummaryType, FieldName, DisplayFormat)
        End Sub
    End Class

End Namespace

Namespace XtraGrid.Columns

    Public Enum FilterPopupMode
        [Default]
        List
        CheckedList
        DateSmart
        [Date]
        Excel
    End Enum

    Public Class OptionsColumn
        Private ReadOnly Coluna As GridColumn
        Private _AllowEdit As Boolean = True
        Private _ReadOnly As Boolean
        Public Property AllowSort As Boolean = True
        Public Property AllowFocus As Boolean = True

        Friend Sub New(Coluna As GridColumn)
            Me.Coluna = Coluna
        End Sub

        Public Property AllowEdit As Boolean
            Get
                Return _AllowEdit
            End Get
            Set(value As Boolean)
                _AllowEdit = value
                Coluna.Atualizar()
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _ReadOnly
            End Get
            Set(value As Boolean)
                _ReadOnly = value
                Coluna.Atualizar()
            End Set
        End Property
    End Class

    Public Class OptionsColumnFilter
        Public Property FilterPopupMode As FilterPopupMode
        Public Property AllowFilter As Boolean = True
    End Class

    ''' <summary>
    ''' A column of a view: shows the field FieldName of each row, or, when UnboundType is set or the
    ''' rows have no such field, the values the view's CustomUnboundColumnData gives.
    ''' </summary>
    Public Class GridColumn
        Inherits Component

        Private _Caption As String = ""
        Private _FieldName As String = ""
        Private _Visible As Boolean
        Private _VisibleIndex As Integer = -1
        Private _Width As Integer = 75
        Private _ColumnEdit As RepositoryItem
        Private _UnboundType As UnboundColumnType = UnboundColumnType.Bound

        Public Property Name As String = ""
        Public ReadOnly Property OptionsColumn As OptionsColumn
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
        Public ReadOnly Property DisplayFormat As New Utils.FormatInfo
        Public ReadOnly Property Summary As GridColumnSummaryItemCollection
        Public Property Tag As Object

        Friend View As ColumnView
        Friend ColunaGrelha As DataGridViewColumn

        Public Sub New()
            OptionsColumn = New OptionsColumn(Me)
            Summary = New GridColumnSummaryItemCollection(Me)
        End Sub

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                _Caption = If(value, "")
                Atualizar()
            End Set
        End Property

        Public Property FieldName As String
            Get
                Return _FieldName
            End Get
            Set(value As String)
                _FieldName = If(value, "")
                View?.Vincular()
            End Set
        End Property

        Public Property UnboundType As UnboundColumnType
            Get
                Return _UnboundType
            End Get
            Set(value As UnboundColumnType)
                _UnboundType = value
                View?.Vincular()
            End Set
        End Property

        Public Property ColumnEdit As RepositoryItem
            Get
                Return _ColumnEdit
            End Get
            Set(value As RepositoryItem)
                _ColumnEdit = value
                View?.Vincular()
            End Set
        End Property

        ''' <summary>Showing a hidden column puts it after the visible ones; hiding it sets VisibleIndex to -1.</summary>
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                If value = _Visible Then Return
                _Visible = value
                _VisibleIndex = If(value, Integer.MaxValue - 1, -1)
                View?.OrdenarColunas()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return If(_Visible AndAlso View IsNot Nothing, View.IndiceVisivel(Me), _VisibleIndex)
            End Get
            Set(value As Integer)
                _VisibleIndex = value
                _Visible = value >= 0
                View?.OrdenarColunas()
            End Set
        End Property

        Friend ReadOnly Property OrdemPedida As Integer
            Get
                Return _VisibleIndex
            End Get
        End Property

        Public Property Width As Integer
            Get
                Return If(ColunaGrelha Is Nothing, _Width, ColunaGrelha.Width)
            End Get
            Set(value As Integer)
                _Width = value
                Atualizar()
            End Set
        End Property

        ''' <summary>
        ''' Setting AbsoluteIndex is ignored in this stub, unlike DevExpress, where it moves the
        ''' column to that position in the view's Columns.
        ''' </summary>
        Public Property AbsoluteIndex As Integer
            Get
                Return If(View Is Nothing, -1, View.Columns.IndexOf(Me))
            End Get
            Set(value As Integer)
            End Set
        End Property

        ''' <summary>Carries the settings over to the DataGridView column that shows this column.</summary>
        Friend Sub Atualizar()
            If ColunaGrelha Is Nothing Then Return
            ColunaGrelha.HeaderText = If(_Caption <> "", _Caption, _FieldName)
            ColunaGrelha.Width = Math.Max(_Width, ColunaGrelha.MinimumWidth)
            ColunaGrelha.ReadOnly = Not OptionsColumn.AllowEdit OrElse OptionsColumn.ReadOnly
        End Sub

        Public Overrides Function ToString() As String
            Return If(_Caption <> "", _Caption, _FieldName)
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)

        Private ReadOnly Vista As ColumnView

        Friend Sub New(Vista As ColumnView)
            Me.Vista = Vista
        End Sub

        Default Public Overloads ReadOnly Property Item(FieldName As String) As GridColumn
            Get
                Return ColumnByFieldName(FieldName)
            End Get
        End Property

        Public Sub AddRange(Colunas As GridColumn())
            For Each Coluna In Colunas
                Items.Add(Coluna)
                Coluna.View = Vista
            Next
            Vista.Vincular()
        End Sub

        Public Function AddField(FieldName As String) As GridColumn
            Dim Coluna As New GridColumn With {.FieldName = FieldName}
            Add(Coluna)
            Return Coluna
        End Function

        Public Function ColumnByFieldName(FieldName As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, FieldName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function ColumnByName(Name As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) c.Name = Name)
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.View = Vista
            Vista.Vincular()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).View = Nothing
            MyBase.RemoveItem(index)
            Vista.Vincular()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each Coluna In Me
                Coluna.View = Nothing
            Next
            MyBase.ClearItems()
            Vista.Vincular()
        End Sub
    End Class

    Public Class GridColumnSummaryItemCollection
        Inherits Utils.Coleccao(Of GridSummaryItem)

        Private ReadOnly Coluna As GridColumn

        Friend Sub New(Coluna As GridColumn)
            Me.Coluna = Coluna
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As GridSummaryItem)
            MyBase.InsertItem(index, item)
            item.Coluna = Coluna
        End Sub
    End Class

    Public Class GridColumnSortInfo
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property SortOrder As ColumnSortOrder

        Public Sub New(Column As GridColumn, SortOrder As ColumnSortOrder)
            Me.Column = Column
            Me.SortOrder = SortOrder
        End Sub
    End Class

    ''' <summary>The view's sort order; it sorts rows that come from a DataTable or DataView.</summary>
    Public Class GridColumnSortInfoCollection
        Inherits Collection(Of GridColumnSortInfo)

        Private ReadOnly Vista As ColumnView

        Friend Sub New(Vista As ColumnView)
            Me.Vista = Vista
        End Sub

        Public Sub AddRange(Itens As GridColumnSortInfo())
            For Each Elemento In Itens
                Items.Add(Elemento)
            Next
            Vista.Vincular()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumnSortInfo)
            MyBase.InsertItem(index, item)
            Vista.Vincular()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Vista.Vincular()
        End Sub
    End Class

End Namespace

' Stand-in for DevExpress.XtraBars and DevExpress.XtraBars.Ribbon (DevExpress WinForms): bar items
' (buttons, editors, static text) and the ribbon and status bar that show them, over a ToolStrip.
Imports System.Collections.ObjectModel
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors.Repository

Namespace XtraBars

    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink

        Public Sub New(Item As BarItem, Link As BarItemLink)
            Me.Item = Item
            Me.Link = Link
        End Sub
    End Class

    Public Class BarItemImageOptions
        Private ReadOnly Item As BarItem
        Private _Image As Image
        Private _LargeImage As Image

        Friend Sub New(Item As BarItem)
            Me.Item = Item
        End Sub

        Public Property Image As Image
            Get
                Return _Image
            End Get
            Set(value As Image)
                _Image = value
                Item.AtualizarLigacoes()
            End Set
        End Property

        Public Property LargeImage As Image
            Get
                Return _LargeImage
            End Get
            Set(value As Image)
                _LargeImage = value
                Item.AtualizarLigacoes()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' An item of the ribbon or status bar; each link to it shows as a ToolStripItem. Caption (and
    ''' BarEditItem.EditValue) can be data-bound: CaptionChanged tells a binding of a change.
    ''' </summary>
    Public MustInherit Class BarItem
        Inherits Component
        Implements IBindableComponent

        Private _Caption As String = ""
        Private _Enabled As Boolean = True
        Private _Visibility As BarItemVisibility = BarItemVisibility.Always
        Private _Hint As String = ""
        Private _BindingContext As BindingContext
        Private _DataBindings As ControlBindingsCollection
        Friend ReadOnly Ligacoes As New List(Of BarItemLink)

        Public Property Id As Integer
        Public Property Name As String = ""
        ''' <summary>
        ''' RibbonStyle is kept but never read. A button always shows one image, its Image or else
        ''' its LargeImage, whereas DevExpress uses these styles to choose between a large and a
        ''' small look.
        ''' </summary>
        Public Property RibbonStyle As RibbonItemStyles = RibbonItemStyles.All
        Public ReadOnly Property ImageOptions As BarItemImageOptions

        Public Event ItemClick As ItemClickEventHandler
        Public Event CaptionChanged As EventHandler

        Protected Sub New()
            ImageOptions = New BarItemImageOptions(Me)
        End Sub

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                If value = _Caption Then Return
                _Caption = If(value, "")
                AtualizarLigacoes()
                RaiseEvent CaptionChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
                AtualizarLigacoes()
            End Set
        End Property

        Public Property Visibility As BarItemVisibility
            Get
                Return _Visibility
            End Get
            Set(value As BarItemVisibility)
                _Visibility = value
                AtualizarLigacoes()
            End Set
        End Property

        Public Property Hint As String
            Get
                Return _Hint
            End Get
            Set(value As String)
                _Hint = If(value, "")
                AtualizarLigacoes()
            End Set
        End Property

        Public ReadOnly Property Links As ReadOnlyCollection(Of BarItemLink)
            Get
                Return Ligacoes.AsReadOnly
            End Get
        End Property

        ''' <summary>Raises ItemClick, as a click on the item does.</summary>
        Public Sub PerformClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, Ligacoes.FirstOrDefault))
        End Sub

        Friend Sub Clicar(Ligacao As BarItemLink)
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, Ligacao))
        End Sub

        ''' <summary>The ToolStripItem that shows one link to the item.</summary>
        Friend MustOverride Function CriarItem(Ligacao As BarItemLink) As ToolStripItem

        Friend Overridable Sub Mostrar(Item As ToolStripItem)
            Item.Text = _Caption
            Item.ToolTipText = _Hint
        End Sub

        Friend Sub AtualizarLigacoes()
            For Each Ligacao In Ligacoes
                Ligacao.Atualizar()
            Next
        End Sub

        Public Property BindingContext As BindingContext Implements IBindableComponent.BindingContext
            Get
                If _BindingContext Is Nothing Then _BindingContext = New BindingContext
                Return _BindingContext
            End Get
            Set(value As BindingContext)
                _BindingContext = value
            End Set
        End Property

        Public ReadOnly Property DataBindings As ControlBindingsCollection Implements IBindableComponent.DataBindings
            Get
                If _DataBindings Is Nothing Then
                    _DataBindings = New ControlBindingsCollection(Me)
                    Utils.SeguirFonte(_DataBindings)
                End If
                Return _DataBindings
            End Get
        End Property
    End Class

    Public Class BarButtonItem
        Inherits BarItem

        Friend Overrides Function CriarItem(Ligacao As BarItemLink) As ToolStripItem
            Dim Botao As New ToolStripButton
            AddHandler Botao.Click, Sub() Clicar(Ligacao)
            Return Botao
        End Function

        Friend Overrides Sub Mostrar(Item As ToolStripItem)
            MyBase.Mostrar(Item)
            Item.Image = If(ImageOptions.Image, ImageOptions.LargeImage)
        End Sub
    End Class

    Public Class BarStaticItem
        Inherits BarItem

        Friend Overrides Function CriarItem(Ligacao As BarItemLink) As ToolStripItem
            Return New ToolStripLabel
        End Function
    End Class

    ''' <summary>An editor in the ribbon: its caption, a text box and the buttons of a RepositoryItemButtonEdit.</summary>
    Public Class BarEditItem
        Inherits BarItem

        Private _EditValue As Object
        Public Property Edit As RepositoryItem
        Public Property EditWidth As Integer = 100

        Public Event EditValueChanged As EventHandler

        Public Property EditValue As Object
            Get
                Return _EditValue
            End Get
            Set(value As Object)
                ' Mono's Binding gives DBNull for a source that is Nothing: it stays Nothing, so the
                ' binding does not write DBNull back into a source of text.
                If IsDBNull(value) Then value = Nothing
                If Equals(value, _EditValue) Then Return
                _EditValue = value
                AtualizarLigacoes()
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Overrides Function CriarItem(Ligacao As BarItemLink) As ToolStripItem
            Dim Painel As New Panel With {.Margin = Padding.Empty}
            Painel.Controls.Add(New Label With {.AutoSize = True})
            Dim Caixa As New TextBox With {.Width = EditWidth}
            ' Whatever repository item Edit holds, the editor is a plain text box, and EditValue
            ' becomes its text as a String on each change of that text. DevExpress shows the
            ' repository item's own editor and keeps that editor's value type.
            AddHandler Caixa.TextChanged, Sub() EditValue = Caixa.Text
            Painel.Controls.Add(Caixa)
            Dim Edicao = TryCast(Edit, RepositoryItemButtonEdit)
            If Edicao IsNot Nothing Then
                For Each EditorButton In Edicao.Buttons
                    Dim B = EditorButton
                    Dim Botao As New Button With {.Text = B.Texto, .Size = New Size(24, Caixa.Height)}
                    AddHandler Botao.Click, Sub() Edicao.PerformClick(B)
                    Painel.Controls.Add(Botao)
                Next
            End If
            Return New ToolStripControlHost(Painel)
        End Function

        Friend Overrides Sub Mostrar(Item As ToolStripItem)
            Item.ToolTipText = Hint
            Dim Painel = CType(Item, ToolStripControlHost).Control
            Painel.Controls(0).Text = Caption
            Dim Texto = If(_EditValue Is Nothing OrElse IsDBNull(_EditValue), "", _EditValue.ToString)
            If Painel.Controls(1).Text <> Texto Then Painel.Controls(1).Text = Texto
            ' Caption, text box and buttons side by side.
            Dim x = 0
            For Each Controlo As Control In Painel.Controls
                Controlo.Location = New Point(x, If(TypeOf Controlo Is Label, 4, 0))
                x += If(TypeOf Controlo Is Label, If(Caption = "", 0, TextRenderer.MeasureText(Caption, Controlo.Font).Width + 4), Controlo.Width)
            Next
            Painel.Size = New Size(x, Painel.Controls(1).Height)
            Item.Size = Painel.Size
        End Sub
    End Class

    ''' <summary>A link that puts an item in a ribbon group or status bar.</summary>
    Public Class BarItemLink
        Public ReadOnly Property Item As BarItem
        ''' <summary>
        ''' BeginGroup is stored but nothing here reads it, so no separator is drawn before the
        ''' link. DevExpress starts a new visual group there.
        ''' </summary>
        Public Property BeginGroup As Boolean
        Friend Grupo As RibbonPageGroup
        Private _ItemMostrado As ToolStripItem

        Friend Sub New(Item As BarItem, BeginGroup As Boolean)
            Me.Item = Item
            Me.BeginGroup = BeginGroup
        End Sub

        Friend ReadOnly Property ItemMostrado As ToolStripItem
            Get
                If _ItemMostrado Is Nothing Then
                    _ItemMostrado = Item.CriarItem(Me)
                    Item.Ligacoes.Add(Me)
                    Atualizar()
                End If
                Return _ItemMostrado
            End Get
        End Property

        Friend Sub Atualizar()
            If _ItemMostrado Is Nothing Then Return
            Item.Mostrar(_ItemMostrado)
            ' Only Never hides the item, so OnlyInCustomizing items show at run time too. In
            ' DevExpress they appear only while the bars are being customized.
            _ItemMostrado.Visible = Item.Visibility <> BarItemVisibility.Never AndAlso (Grupo Is Nothing OrElse Grupo.Visible)
            _ItemMostrado.Enabled = Item.Enabled AndAlso (Grupo Is Nothing OrElse Grupo.Enabled)
        End Sub
    End Class

    Public Class BarItemLinkCollection
        Inherits Collection(Of BarItemLink)

        Private ReadOnly Grupo As RibbonPageGroup
        Private ReadOnly Aviso As Action

        Friend Sub New(Grupo As RibbonPageGroup, Aviso As Action)
            Me.Grupo = Grupo
            Me.Aviso = Aviso
        End Sub

        Public Overloads Function Add(Item As BarItem) As BarItemLink
            Return Add(Item, False)
        End Function

        Public Overloads Function Add(Item As BarItem, BeginGroup As Boolean) As BarItemLink
            Dim Ligacao As New BarItemLink(Item, BeginGroup)
            Add(Ligacao)
            Return Ligacao
        End Function

        Public Overloads Function Add(Item As BarItem, BeginGroup As Boolean, KeyTip As String, DropDownKeyTip As String, ActAsButtonGroup As Boolean) As BarItemLink
            ' KeyTip, DropDownKeyTip and ActAsButtonGroup are dropped here. DevExpress uses them
            ' for key tips and button groups.
            Return Add(Item, BeginGroup)
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As BarItemLink)
            item.Grupo = Grupo
            MyBase.InsertItem(index, item)
            Aviso()
        End Sub
    End Class

    Public Class BarItemCollection
        Inherits Utils.Coleccao(Of BarItem)
    End Class

End Namespace

Namespace XtraBars.Ribbon

    <Flags>
    Public Enum RibbonItemStyles
        [Default] = 0
        Large = 1
        SmallWithText = 2
        SmallWithoutText = 4
        All = 7
    End Enum

    Public Enum ShowPageHeadersMode
        [Default]
        Show
        Hide
        ShowOnMultiplePages
    End Enum

    Public Enum RibbonQuickAccessToolbarLocation
        [Default]
        Above
        Below
        Hidden
    End Enum

    Public Class RibbonQuickAccessToolbar
        Public Property ShowCustomizeItem As Boolean = True
    End Class

    ''' <summary>
    ''' The ribbon as one ToolStrip along the top: each page's groups in turn, a separator before
    ''' each group's items, wrapping onto more lines as needed.
    ''' </summary>
    Public Class RibbonControl
        Inherits ToolStrip
        Implements ISupportInitialize

        Private _Inicializando As Boolean

        Public ReadOnly Property Pages As RibbonPageCollection
        Public Shadows ReadOnly Property Items As New XtraBars.BarItemCollection
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public ReadOnly Property ExpandCollapseItem As New XtraBars.BarButtonItem
        Public ReadOnly Property Toolbar As New RibbonQuickAccessToolbar
        Public Property MaxItemId As Integer
        Public Property AutoSizeItems As Boolean
        ''' <summary>
        ''' ShowApplicationButton, ShowPageHeadersMode, ShowToolbarCustomizeItem and ToolbarLocation
        ''' are only kept. No application button, page tabs or quick access toolbar are drawn here,
        ''' though the DevExpress ribbon can show all of them.
        ''' </summary>
        Public Property ShowApplicationButton As Utils.DefaultBoolean = Utils.DefaultBoolean.Default
        Public Property ShowPageHeadersMode As ShowPageHeadersMode
        Public Property ShowToolbarCustomizeItem As Boolean = True
        Public Property ToolbarLocation As RibbonQuickAccessToolbarLocation
        Public Property StatusBar As RibbonStatusBar

        Public Sub New()
            MyBase.New()
            Pages = New RibbonPageCollection(Me)
            Dock = DockStyle.Top
            GripStyle = ToolStripGripStyle.Hidden
            LayoutStyle = ToolStripLayoutStyle.Flow
        End Sub

        ''' <summary>Lays the pages' groups and items out again.</summary>
        Friend Sub Dispor()
            If _Inicializando Then Return
            SuspendLayout()
            MyBase.Items.Clear()
            ' Every page's groups are laid out together, and RibbonPage.Visible and Text are never
            ' read. DevExpress shows only the selected page, chosen by its tab.
            For Each Pagina In Pages
                For Each Grupo In Pagina.Groups
                    MyBase.Items.Add(Grupo.Separador)
                    For Each Ligacao In Grupo.ItemLinks
                        MyBase.Items.Add(Ligacao.ItemMostrado)
                    Next
                    Grupo.Atualizar()
                Next
            Next
            ResumeLayout()
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
            _Inicializando = True
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            _Inicializando = False
            Dispor()
        End Sub
    End Class

    Public Class RibbonPage
        Inherits Component

        Friend Ribbon As RibbonControl
        Public ReadOnly Property Groups As RibbonPageGroupCollection
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Visible As Boolean = True

        Public Sub New()
            Groups = New RibbonPageGroupCollection(Me)
        End Sub
    End Class

    Public Class RibbonPageCollection
        Inherits Utils.Coleccao(Of RibbonPage)
        Private ReadOnly Ribbon As RibbonControl

        Friend Sub New(Ribbon As RibbonControl)
            Me.Ribbon = Ribbon
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As RibbonPage)
            item.Ribbon = Ribbon
            MyBase.InsertItem(index, item)
            Ribbon.Dispor()
        End Sub
    End Class

    Public Class RibbonPageGroup
        Inherits Component

        Friend Pagina As RibbonPage
        Friend ReadOnly Separador As New ToolStripSeparator
        Private _Text As String = ""
        Private _Visible As Boolean = True
        Private _Enabled As Boolean = True

        Public ReadOnly Property ItemLinks As XtraBars.BarItemLinkCollection
        Public Property Name As String = ""
        Public Property ShowCaptionButton As Boolean = True

        Public Sub New()
            ItemLinks = New XtraBars.BarItemLinkCollection(Me, Sub() Pagina?.Ribbon?.Dispor())
        End Sub

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = If(value, "")
                Atualizar()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                Atualizar()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
                Atualizar()
            End Set
        End Property

        Friend Sub Atualizar()
            ' The group's Text shows only as the separator's tooltip, and ShowCaptionButton is
            ' ignored. DevExpress draws the caption beneath the group, with the caption button
            ' when that option is on.
            Separador.ToolTipText = _Text
            Separador.Visible = _Visible
            For Each Ligacao In ItemLinks
                Ligacao.Atualizar()
            Next
        End Sub
    End Class

    Public Class RibbonPageGroupCollection
        Inherits Utils.Coleccao(Of RibbonPageGroup)
        Private ReadOnly Pagina As RibbonPage

        Friend Sub New(Pagina As RibbonPage)
            Me.Pagina = Pagina
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As RibbonPageGroup)
            item.Pagina = Pagina
            MyBase.InsertItem(index, item)
            Pagina.Ribbon?.Dispor()
        End Sub
    End Class

    ''' <summary>The status bar: a StatusStrip showing its item links.</summary>
    Public Class RibbonStatusBar
        Inherits StatusStrip

        Public ReadOnly Property ItemLinks As XtraBars.BarItemLinkCollection
        Public Property Ribbon As RibbonControl

        Public Sub New()
            MyBase.New()
            ItemLinks = New XtraBars.BarItemLinkCollection(Nothing, AddressOf Dispor)
            Dock = DockStyle.Bottom
        End Sub

        Private Sub Dispor()
            MyBase.Items.Clear()
            For Each Ligacao In ItemLinks
                MyBase.Items.Add(Ligacao.ItemMostrado)
            Next
        End Sub
    End Class

End Namespace

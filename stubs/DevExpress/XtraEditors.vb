' Stand-in for DevExpress.XtraEditors (DevExpress WinForms): the form, panels, splitter, labels and
' editors the project's files use, over their Windows Forms kin, with their repository items
' (editor settings) and buttons.
Imports System.Collections.ObjectModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace XtraEditors

    Public Class XtraForm
        Inherits Form
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
            Padding = New Padding(1)
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label
        Public Sub New()
            AutoSize = True
        End Sub
    End Class

    Public Enum SplitPanelVisibility
        Both
        Panel1
        Panel2
    End Enum

    ''' <summary>
    ''' A SplitContainer. Horizontal = True puts the panels side by side; SplitterPosition is the
    ''' splitter distance, kept inside the control (and applied once the control is big enough).
    ''' </summary>
    Public Class SplitContainerControl
        Inherits SplitContainer
        Implements ISupportInitialize

        Private _Posicao As Integer = -1

        Public Sub New()
            Orientation = Orientation.Vertical
        End Sub

        Public Property Horizontal As Boolean
            Get
                Return Orientation = Orientation.Vertical
            End Get
            Set(value As Boolean)
                Orientation = If(value, Orientation.Vertical, Orientation.Horizontal)
                AplicarPosicao()
            End Set
        End Property

        Public Property SplitterPosition As Integer
            Get
                ' Until a requested position has been applied (see AplicarPosicao), this returns
                ' the splitter's current distance, not the value that was set. In DevExpress,
                ' SplitterPosition returns the value that was set.
                Return SplitterDistance
            End Get
            Set(value As Integer)
                _Posicao = value
                AplicarPosicao()
            End Set
        End Property

        Public Property PanelVisibility As SplitPanelVisibility
            Get
                Return If(Panel2Collapsed, SplitPanelVisibility.Panel1, If(Panel1Collapsed, SplitPanelVisibility.Panel2, SplitPanelVisibility.Both))
            End Get
            Set(value As SplitPanelVisibility)
                Panel1Collapsed = (value = SplitPanelVisibility.Panel2)
                Panel2Collapsed = (value = SplitPanelVisibility.Panel1)
            End Set
        End Property

        Private Sub AplicarPosicao()
            If _Posicao < 0 Then Return
            Dim Maximo = If(Horizontal, Width, Height) - SplitterWidth - Panel2MinSize
            If Maximo < Panel1MinSize Then Return
            SplitterDistance = Math.Max(Panel1MinSize, Math.Min(_Posicao, Maximo))
            If SplitterDistance = _Posicao Then _Posicao = -1
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            AplicarPosicao()
        End Sub

        Private Sub IniciarInicializacao() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub TerminarInicializacao() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TextEdit
        Inherits TextBox

        Public Event EditValueChanged As EventHandler
        Public ReadOnly Property Properties As New RepositoryItemTextEdit

        Public Sub New()
            Utils.SeguirFonte(DataBindings)
        End Sub

        Public Property EditValue As Object
            Get
                ' EditValue always reads back as the box's Text, so a value set as a number or
                ' date comes back as a String, and Nothing or DBNull comes back as an empty
                ' string. This differs from DevExpress, where EditValue keeps the object that was
                ' assigned until the user edits the text.
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString)
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, e)
        End Sub
    End Class

    Public Class CheckEdit
        Inherits CheckBox

        Public ReadOnly Property Properties As New RepositoryItemCheckEdit

        Public Sub New()
            AutoSize = True
            AddHandler Properties.Alterado, Sub() Text = Properties.Caption
            Utils.SeguirFonte(DataBindings)
        End Sub

        Public Property EditValue As Object
            Get
                Return Checked
            End Get
            Set(value As Object)
                Checked = Not (value Is Nothing OrElse IsDBNull(value)) AndAlso CBool(value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A ComboBox whose EditValue is kept apart from its items, as in the editors it stands in for:
    ''' refilling the items keeps the value and raises no event.
    ''' </summary>
    Public MustInherit Class PopupBaseEdit
        Inherits ComboBox

        Private _EditValue As Object
        Private _AMostrar As Boolean
        Protected ASincronizar As Boolean

        Public Event EditValueChanged As EventHandler

        Protected Sub New()
            Utils.SeguirFonte(DataBindings)
        End Sub

        Protected MustOverride Function ValorDoItem(Item As Object) As Object

        Public Property EditValue As Object
            Get
                Return _EditValue
            End Get
            Set(value As Object)
                If Equals(value, _EditValue) Then Return
                _EditValue = value
                Mostrar()
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Sub Mostrar()
            _AMostrar = True
            Try
                Dim Indice = -1
                For i = 0 To Items.Count - 1
                    If Equals(ValorDoItem(Items(i)), _EditValue) Then Indice = i : Exit For
                Next
                If Indice <> SelectedIndex Then SelectedIndex = Indice
                If Indice < 0 AndAlso DropDownStyle <> ComboBoxStyle.DropDownList Then Text = If(_EditValue Is Nothing OrElse IsDBNull(_EditValue), "", _EditValue.ToString)
            Finally
                _AMostrar = False
            End Try
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            If ASincronizar Then Return
            If Not _AMostrar AndAlso SelectedIndex >= 0 AndAlso Not Equals(ValorDoItem(SelectedItem), _EditValue) Then
                _EditValue = ValorDoItem(SelectedItem)
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End If
            MyBase.OnSelectedIndexChanged(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If ASincronizar OrElse _AMostrar OrElse SelectedIndex >= 0 OrElse DropDownStyle = ComboBoxStyle.DropDownList Then Return
            If Not Equals(Text, _EditValue) Then
                _EditValue = Text
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End If
        End Sub
    End Class

    Public Class ComboBoxEdit
        Inherits PopupBaseEdit

        Public ReadOnly Property Properties As New RepositoryItemComboBox

        Public Sub New()
            AddHandler Properties.Items.Alterada, AddressOf SincronizarItens
            AddHandler Properties.Alterado, Sub() DropDownStyle = If(Properties.TextEditStyle = TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
        End Sub

        Private Sub SincronizarItens(sender As Object, e As EventArgs)
            ASincronizar = True
            Try
                Items.Clear()
                Items.AddRange(Properties.Items.ToArray)
                Mostrar()
            Finally
                ASincronizar = False
            End Try
        End Sub

        Protected Overrides Function ValorDoItem(Item As Object) As Object
            Return Item
        End Function
    End Class

    ''' <summary>A drop-down list over Properties.DataSource; EditValue is the ValueMember of the chosen row.</summary>
    Public Class LookUpEdit
        Inherits PopupBaseEdit

        Public ReadOnly Property Properties As New RepositoryItemLookUpEdit

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler Properties.Alterado, AddressOf AplicarPropriedades
        End Sub

        Private Sub AplicarPropriedades(sender As Object, e As EventArgs)
            ASincronizar = True
            Try
                DisplayMember = Properties.DisplayMember
                ValueMember = Properties.ValueMember
                DataSource = Properties.DataSource
            Finally
                ASincronizar = False
            End Try
            Mostrar()
        End Sub

        Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
            ASincronizar = True
            Try
                MyBase.OnBindingContextChanged(e)
            Finally
                ASincronizar = False
            End Try
            Mostrar()
        End Sub

        Protected Overrides Function ValorDoItem(Item As Object) As Object
            Return If(Properties.ValueMember = "", Item, FilterItemOnProperty(Item, Properties.ValueMember))
        End Function
    End Class

End Namespace

Namespace XtraEditors.Repository

    ''' <summary>An editor's settings, shared by the grid columns, ribbon items and editors that use it.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = ""
        Public Property AutoHeight As Boolean = True
        ''' <summary>
        ''' ReadOnly and AutoHeight are only stored here, and none of the editors in this stub reads
        ''' them. Setting Properties.ReadOnly = True therefore leaves a TextEdit editable, unlike
        ''' DevExpress, where it blocks editing.
        ''' </summary>
        Public Property [ReadOnly] As Boolean

        Friend Event Alterado As EventHandler

        Protected Sub NotificarAlteracao()
            RaiseEvent Alterado(Me, EventArgs.Empty)
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        Private _TextEditStyle As TextEditStyles
        Public ReadOnly Property Buttons As New EditorButtonCollection
        Public Event ButtonClick As ButtonPressedEventHandler

        Public Property TextEditStyle As TextEditStyles
            Get
                Return _TextEditStyle
            End Get
            Set(value As TextEditStyles)
                _TextEditStyle = value
                NotificarAlteracao()
            End Set
        End Property

        ''' <summary>Raises ButtonClick for one of the buttons, as a click on it does.</summary>
        Public Sub PerformClick(Button As EditorButton)
            RaiseEvent ButtonClick(Me, New ButtonPressedEventArgs(Button))
        End Sub
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Public ReadOnly Property Items As New ComboBoxItemCollection
    End Class

    ''' <summary>Shows a value as the description (and image) of the item holding that value.</summary>
    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItemButtonEdit

        Public ReadOnly Property Items As New ImageComboBoxItemCollection
        ''' <summary>An ImageList or a Utils.ImageCollection.</summary>
        Public Property SmallImages As Object

        Friend Function Imagem(Indice As Integer) As Image
            Dim Imagens As ImageList.ImageCollection = Nothing
            If TypeOf SmallImages Is ImageList Then Imagens = CType(SmallImages, ImageList).Images
            If TypeOf SmallImages Is Utils.ImageCollection Then Imagens = CType(SmallImages, Utils.ImageCollection).Images
            If Imagens Is Nothing OrElse Indice < 0 OrElse Indice >= Imagens.Count Then Return Nothing
            Return Imagens(Indice)
        End Function
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private _Caption As String = ""
        Public Property GlyphAlignment As Utils.HorzAlignment

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                _Caption = value
                NotificarAlteracao()
            End Set
        End Property
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemButtonEdit

        Private _DataSource As Object
        Private _DisplayMember As String = ""
        Private _ValueMember As String = ""
        ''' <summary>
        ''' NullText is only stored here, and LookUpEdit never displays it. When EditValue matches
        ''' no row, the list shows no selection. In DevExpress, the editor shows NullText when
        ''' EditValue is Nothing.
        ''' </summary>
        Public Property NullText As String = ""

        Public Property DataSource As Object
            Get
                Return _DataSource
            End Get
            Set(value As Object)
                _DataSource = value
                NotificarAlteracao()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _DisplayMember
            End Get
            Set(value As String)
                _DisplayMember = value
                NotificarAlteracao()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _ValueMember
            End Get
            Set(value As String)
                _ValueMember = value
                NotificarAlteracao()
            End Set
        End Property
    End Class

    Public Class RepositoryItemMemoExEdit
        Inherits RepositoryItemButtonEdit
    End Class

    Public Class RepositoryItemCollection
        Inherits Utils.Coleccao(Of RepositoryItem)
    End Class

End Namespace

Namespace XtraEditors.Controls

    Public Enum ButtonPredefines
        Ellipsis
        Delete
        OK
        Plus
        Minus
        Redo
        Undo
        Down
        Up
        Left
        Right
        Combo
        DropDown
        Close
        Clear
        Search
        Glyph
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Class EditorButton
        Public Property Kind As ButtonPredefines = ButtonPredefines.Ellipsis
        Public Property Caption As String = ""

        Public Sub New()
        End Sub
        Public Sub New(Kind As ButtonPredefines)
            Me.Kind = Kind
        End Sub

        ''' <summary>The text a plain button shows for this kind.</summary>
        Friend ReadOnly Property Texto As String
            Get
                If Caption <> "" Then Return Caption
                Select Case Kind
                    Case ButtonPredefines.Plus : Return "+"
                    Case ButtonPredefines.Minus : Return "-"
                    Case ButtonPredefines.Delete, ButtonPredefines.Close, ButtonPredefines.Clear : Return "x"
                    Case ButtonPredefines.Combo, ButtonPredefines.DropDown, ButtonPredefines.Down : Return "v"
                    Case Else : Return "..."
                End Select
            End Get
        End Property
    End Class

    Public Class EditorButtonCollection
        Inherits Utils.Coleccao(Of EditorButton)
    End Class

    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)

    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As EditorButton
        Public Sub New(Button As EditorButton)
            Me.Button = Button
        End Sub
    End Class

    Public Class ImageComboBoxItem
        Public Property Description As String = ""
        Public Property Value As Object
        Public Property ImageIndex As Integer = -1

        Public Sub New()
        End Sub
        Public Sub New(Description As String, Value As Object, ImageIndex As Integer)
            Me.Description = Description
            Me.Value = Value
            Me.ImageIndex = ImageIndex
        End Sub

        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    Public Class ImageComboBoxItemCollection
        Inherits Utils.Coleccao(Of ImageComboBoxItem)

        ''' <summary>The item holding Value; numbers and enums match by their numeric value.</summary>
        Public Function GetItem(Value As Object) As ImageComboBoxItem
            For Each Elemento In Me
                If Equals(Elemento.Value, Value) Then Return Elemento
            Next
            If Not ENumero(Value) Then Return Nothing
            For Each Elemento In Me
                If ENumero(Elemento.Value) AndAlso Convert.ToDecimal(Elemento.Value) = Convert.ToDecimal(Value) Then Return Elemento
            Next
            Return Nothing
        End Function

        Private Shared Function ENumero(Valor As Object) As Boolean
            If Valor Is Nothing Then Return False
            Return TypeOf Valor Is [Enum] OrElse (TypeOf Valor Is IConvertible AndAlso Type.GetTypeCode(Valor.GetType) >= TypeCode.SByte AndAlso Type.GetTypeCode(Valor.GetType) <= TypeCode.Decimal)
        End Function
    End Class

    ''' <summary>Items of a combo box; AddRange takes any collection (an Integer() as well as a String()).</summary>
    Public Class ComboBoxItemCollection
        Inherits Collection(Of Object)

        Friend Event Alterada As EventHandler

        Public Sub AddRange(Itens As ICollection)
            For Each Elemento In Itens
                Items.Add(Elemento)
            Next
            RaiseEvent Alterada(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Object)
            MyBase.InsertItem(index, item)
            RaiseEvent Alterada(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Alterada(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As Object)
            MyBase.SetItem(index, item)
            RaiseEvent Alterada(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Alterada(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

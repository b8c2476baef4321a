' Stand-in for DevExpress.Utils, DevExpress.Data and DevExpress.LookAndFeel (DevExpress WinForms):
' the enums, formats, appearance and image collection the project's files use, over Windows Forms.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.IO

Namespace Utils

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

    ''' <summary>How a column shows its values: FormatString is a .NET format ("N2") or a composite one ("{0:N2}").</summary>
    Public Class FormatInfo
        Public Property FormatType As FormatType
        Public Property FormatString As String = ""

        ''' <summary>
        ''' FormatType is never read here, so FormatString is applied to any value. DevExpress
        ''' applies the string only when FormatType is set to something other than None.
        ''' </summary>
        Public Function GetDisplayText(Valor As Object) As String
            If Valor Is Nothing OrElse IsDBNull(Valor) Then Return ""
            If FormatString = "" Then Return Convert.ToString(Valor, CultureInfo.CurrentCulture)
            If FormatString.Contains("{") Then Return String.Format(FormatString, Valor)
            If TypeOf Valor Is IFormattable Then Return CType(Valor, IFormattable).ToString(FormatString, CultureInfo.CurrentCulture)
            Return Valor.ToString
        End Function
    End Class

    ''' <summary>Colours a cell is drawn with; an empty colour keeps the grid's own.</summary>
    Public Class AppearanceObject
        Public Property ForeColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property Font As Font
    End Class

    ''' <summary>
    ''' This class only joins the container and has no settings or events. DevExpress's
    ''' ToolTipController controls how and when the tooltips of the controls it serves appear.
    ''' </summary>
    Public Class ToolTipController
        Inherits Component
        Public Sub New()
        End Sub
        Public Sub New(Contentor As IContainer)
            Contentor.Add(Me)
        End Sub
    End Class

    ''' <summary>Images kept in an ImageList; ImageStream loads them from a resource.</summary>
    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly Lista As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}

        Public Sub New()
        End Sub
        Public Sub New(Contentor As IContainer)
            Contentor.Add(Me)
        End Sub

        Public ReadOnly Property Images As ImageList.ImageCollection
            Get
                Return Lista.Images
            End Get
        End Property

        Public Property ImageSize As Size
            Get
                Return Lista.ImageSize
            End Get
            Set(value As Size)
                Lista.ImageSize = value
            End Set
        End Property

        Public Property ImageStream As ImageCollectionStreamer
            Get
                Return New ImageCollectionStreamer(Images.Cast(Of Image).ToArray)
            End Get
            Set(value As ImageCollectionStreamer)
                Images.Clear()
                If value Is Nothing OrElse value.Imagens.Length = 0 Then Return
                ImageSize = value.Imagens(0).Size
                Images.AddRange(value.Imagens)
            End Set
        End Property

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' The images of an ImageCollection as a resource: one PNG strip of square images side by side,
    ''' each as wide as the strip is high. In a .resx it is a byte array
    ''' (mimetype application/x-microsoft.net.object.bytearray.base64) that the TypeConverter turns
    ''' into the images.
    ''' </summary>
    <TypeConverter(GetType(ImageCollectionStreamerConverter))>
    Public Class ImageCollectionStreamer
        Public ReadOnly Property Imagens As Image()

        Public Sub New(Imagens As Image())
            Me.Imagens = Imagens
        End Sub

        Public Shared Function DeBytes(Bytes As Byte()) As ImageCollectionStreamer
            Using Fita As New Bitmap(New MemoryStream(Bytes))
                Dim Lado = Fita.Height
                Dim Imagens As New List(Of Image)
                For x = 0 To Fita.Width - Lado Step Lado
                    Imagens.Add(Fita.Clone(New Rectangle(x, 0, Lado, Lado), Fita.PixelFormat))
                Next
                Return New ImageCollectionStreamer(Imagens.ToArray)
            End Using
        End Function

        Public Function ParaBytes() As Byte()
            Dim Lado = If(Imagens.Length = 0, 16, Imagens(0).Height)
            Using Fita As New Bitmap(Math.Max(1, Lado * Imagens.Length), Lado), G = Graphics.FromImage(Fita), Fluxo As New MemoryStream
                For i = 0 To Imagens.Length - 1
                    G.DrawImage(Imagens(i), i * Lado, 0, Lado, Lado)
                Next
                Fita.Save(Fluxo, Imaging.ImageFormat.Png)
                Return Fluxo.ToArray
            End Using
        End Function
    End Class

    Public Class ImageCollectionStreamerConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(Byte()) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function
        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            Return destinationType Is GetType(Byte()) OrElse MyBase.CanConvertTo(context, destinationType)
        End Function
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            If TypeOf value Is Byte() Then Return ImageCollectionStreamer.DeBytes(CType(value, Byte()))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(Byte()) AndAlso TypeOf value Is ImageCollectionStreamer Then Return CType(value, ImageCollectionStreamer).ParaBytes
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

End Namespace

Namespace Data

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum

    Public Enum UnboundColumnType
        Bound
        [Integer]
        [Decimal]
        DateTime
        [String]
        [Boolean]
        [Object]
    End Enum

    Public Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)

    Public Class SelectionChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Action As CollectionChangeAction
        Public ReadOnly Property ControllerRow As Integer

        Public Sub New(Action As CollectionChangeAction, ControllerRow As Integer)
            Me.Action = Action
            Me.ControllerRow = ControllerRow
        End Sub
    End Class

End Namespace

Namespace LookAndFeel

    Public Class UserLookAndFeel
        Public Property SkinName As String = ""
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class

    ''' <summary>The application's skin: kept, not drawn (Windows Forms draws its own look).</summary>
    Public Class DefaultLookAndFeel
        Inherits Component
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel
        Public Sub New()
        End Sub
        Public Sub New(Contentor As IContainer)
            Contentor.Add(Me)
        End Sub
    End Class

End Namespace

Namespace Utils

    ''' <summary>A collection of the stand-in's, with AddRange as the designers call it.</summary>
    Public Class Coleccao(Of T)
        Inherits Collection(Of T)
        Public Sub AddRange(Itens As T())
            For Each Elemento In Itens
                Add(Elemento)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Makes the bindings of a stand-in control or item follow their data source's PropertyChanged
    ''' (Mono's Binding does not listen to INotifyPropertyChanged), so a change of the source shows.
    ''' </summary>
    Friend Module SeguirFontes
        Friend Sub SeguirFonte(Ligacoes As ControlBindingsCollection)
            AddHandler Ligacoes.CollectionChanged,
                Sub(s, e)
                    Dim Ligacao = TryCast(e.Element, Binding)
                    Dim Fonte = TryCast(Ligacao?.DataSource, INotifyPropertyChanged)
                    If e.Action <> CollectionChangeAction.Add OrElse Fonte Is Nothing Then Return
                    AddHandler Fonte.PropertyChanged,
                        Sub(f, p)
                            If Ligacao.BindingManagerBase IsNot Nothing AndAlso (String.IsNullOrEmpty(p.PropertyName) OrElse p.PropertyName = Ligacao.BindingMemberInfo.BindingField) Then Ligacao.ReadValue()
                        End Sub
                End Sub
        End Sub
    End Module

End Namespace

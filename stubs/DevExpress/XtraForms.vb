' Stand-in for DevExpress.XtraRichEdit, DevExpress.XtraSplashScreen and DevExpress.XtraWaitForm
' (DevExpress WinForms): the rich text box (its HtmlText shown as plain text), the splash screen and
' its manager, and the wait form, over Windows Forms.
Imports System.Text.RegularExpressions

Namespace XtraRichEdit

    Public Enum RichEditViewType
        PrintLayout
        Draft
        Simple
    End Enum

    ''' <summary>A read-only-able multiline text box; HtmlText is shown as its text without the markup.</summary>
    Public Class RichEditControl
        Inherits TextBox

        Private _HtmlText As String = ""
        Public Property ActiveViewType As RichEditViewType

        Public Sub New()
            Multiline = True
            ScrollBars = ScrollBars.Vertical
        End Sub

        Public Property HtmlText As String
            Get
                Return _HtmlText
            End Get
            Set(value As String)
                _HtmlText = If(value, "")
                Text = TextoDeHtml(_HtmlText)
            End Set
        End Property

        Private Shared Function TextoDeHtml(Html As String) As String
            Dim Texto = Regex.Replace(Html, "<(style|script|head)[^>]*>.*?</\1>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Texto = Regex.Replace(Texto, "\s+", " ")
            Texto = Regex.Replace(Texto, "<br\s*/?>|</p>|</div>|</li>|</tr>|</h[1-6]>", vbCrLf, RegexOptions.IgnoreCase)
            Texto = Regex.Replace(Texto, "<li[^>]*>", "- ", RegexOptions.IgnoreCase)
            Texto = Regex.Replace(Texto, "<[^>]+>", "")
            Texto = Regex.Replace(Texto, " *" & vbCrLf & " *", vbCrLf)
            Return Net.WebUtility.HtmlDecode(Texto).Trim
        End Function
    End Class

End Namespace

Namespace XtraSplashScreen

    ''' <summary>A borderless form shown in the middle of the screen while the program starts.</summary>
    Public Class SplashScreen
        Inherits XtraEditors.XtraForm

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            TopMost = True
        End Sub

        Public Overridable Sub ProcessCommand(cmd As [Enum], arg As Object)
        End Sub
    End Class

    ''' <summary>Shows one splash form at a time (on the calling thread) and closes it.</summary>
    Public Class SplashScreenManager
        Inherits Component

        Private Shared _Aberto As Form

        Public Property ClosingDelay As Integer
        Public ReadOnly Property ParentForm As Form
        Public ReadOnly Property ActiveSplashFormTypeInfo As Type

        Public Sub New()
        End Sub

        Public Sub New(ParentForm As Form, SplashFormType As Type, UseFadeIn As Boolean, UseFadeOut As Boolean)
            Me.ParentForm = ParentForm
            ActiveSplashFormTypeInfo = SplashFormType
        End Sub

        Public Shared ReadOnly Property IsSplashFormVisible As Boolean
            Get
                Return _Aberto IsNot Nothing
            End Get
        End Property

        Public Shared Sub ShowForm(SplashFormType As Type)
            If _Aberto IsNot Nothing Then Throw New InvalidOperationException("A splash form is already shown.")
            _Aberto = CType(Activator.CreateInstance(SplashFormType), Form)
            _Aberto.Show()
            ' Handles the window's first events, so it is painted before the caller goes on working.
            Application.DoEvents()
        End Sub

        Public Shared Sub CloseForm()
            If _Aberto Is Nothing Then Throw New InvalidOperationException("No splash form is shown.")
            _Aberto.Close()
            _Aberto.Dispose()
            _Aberto = Nothing
        End Sub
    End Class

End Namespace

Namespace XtraWaitForm

    ''' <summary>A small borderless form telling the user to wait; SetCaption/SetDescription change its text.</summary>
    Public Class WaitForm
        Inherits XtraEditors.XtraForm

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterParent
            ShowInTaskbar = False
        End Sub

        Public Overridable Sub SetCaption(caption As String)
            Text = caption
        End Sub

        Public Overridable Sub SetDescription(description As String)
        End Sub

        Public Overridable Sub ProcessCommand(cmd As [Enum], arg As Object)
        End Sub
    End Class

End Namespace

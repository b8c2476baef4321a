' Stand-in for DevExpress.XtraTab (DevExpress WinForms): the tab control and its pages, over
' TabControl and TabPage.
Namespace XtraTab

    Public Delegate Sub TabPageChangedEventHandler(sender As Object, e As TabPageChangedEventArgs)

    Public Class TabPageChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage

        Public Sub New(PrevPage As XtraTabPage, Page As XtraTabPage)
            Me.PrevPage = PrevPage
            Me.Page = Page
        End Sub
    End Class

    Public Class XtraTabPage
        Inherits TabPage
    End Class

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Private _Anterior As XtraTabPage
        ''' <summary>The page chosen before it was added (designers do so); shown at EndInit.</summary>
        Private _Pedida As XtraTabPage
        Public Event SelectedPageChanged As TabPageChangedEventHandler

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                _Pedida = value
                SelectedTab = value
            End Set
        End Property

        ''' <summary>
        ''' This stub reads MultiLine back only as True or False, and stores Default as single-line,
        ''' unlike DevExpress, which keeps DefaultBoolean.Default as a value of its own.
        ''' </summary>
        Public Shadows Property MultiLine As Utils.DefaultBoolean
            Get
                Return If(MyBase.Multiline, Utils.DefaultBoolean.True, Utils.DefaultBoolean.False)
            End Get
            Set(value As Utils.DefaultBoolean)
                MyBase.Multiline = (value = Utils.DefaultBoolean.True)
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Dim Nova = SelectedTabPage
            Dim Anterior = _Anterior
            _Anterior = Nova
            RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(Anterior, Nova))
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInit() Implements ISupportInitialize.EndInit
            If _Pedida IsNot Nothing AndAlso TabPages.Contains(_Pedida) Then SelectedTab = _Pedida
        End Sub
    End Class

End Namespace

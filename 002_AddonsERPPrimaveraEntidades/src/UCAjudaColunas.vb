' A control that lists a main grid's columns with a visibility checkbox and shows each column's
' help text. Both public properties call Inicializa, which binds the data only once both are set,
' so they can be assigned in either order. The unbound colVisivel column reads and writes the
' Visible flag of the main view's column with the same field name. Key columns always read as
' visible and cannot be hidden. Moving the focus to a row loads that column's AjudaDescricao into
' the rich edit control.
Imports DevExpress.XtraGrid.Views.Grid
Friend Class UCAjudaColunas

    Protected Property _Colunas As Dictionary(Of String, Coluna)
    Public Property Colunas As Dictionary(Of String, Coluna)
        Get
            Return _Colunas
        End Get
        Set(value As Dictionary(Of String, Coluna))
            _Colunas = value
            Inicializa()
        End Set
    End Property

    Protected _GridViewPrincipal As GridView
    Public Property GridViewPrincipal As GridView
        Get
            Return _GridViewPrincipal
        End Get
        Set(value As GridView)
            _GridViewPrincipal = value
            Inicializa()
        End Set
    End Property

    Protected Sub Inicializa()
        If Not IsNothing(_Colunas) And Not IsNothing(_GridViewPrincipal) Then
            ' The source is a deferred Where query over the dictionary values, and columns flagged
            ' EOculta are left out of the list.
            Me.GridControlColunas.DataSource = _Colunas.Values.Where(Function(c) c.EOculta = False)
        End If
    End Sub
    Private Sub GridViewColunas_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles GridViewColunas.CustomUnboundColumnData
        If e.Column.Equals(Me.colVisivel) Then
            ' With no main view, every row reads as visible and edits are discarded.
            If IsNothing(_GridViewPrincipal) Then
                If e.IsGetData Then
                    e.Value = True
                End If
            Else
                If e.IsGetData Then
                    ' A Coluna whose Nome matches no field in the main view reads as False.
                    If Not IsNothing(_GridViewPrincipal.Columns.ColumnByFieldName(CType(e.Row, Coluna).Nome)) Then
                        If CType(e.Row, Coluna).EChave Then
                            e.Value = True
                        Else
                            e.Value = _GridViewPrincipal.Columns.ColumnByFieldName(CType(e.Row, Coluna).Nome).Visible
                        End If
                    Else
                        e.Value = False
                    End If
                ElseIf e.IsSetData Then
                    If Not IsNothing(_GridViewPrincipal.Columns.ColumnByFieldName(CType(e.Row, Coluna).Nome)) Then
                        ' Key columns are forced visible on write, so unticking one has no effect
                        ' on the main grid.
                        If CType(e.Row, Coluna).EChave Then
                            _GridViewPrincipal.Columns.ColumnByFieldName(CType(e.Row, Coluna).Nome).Visible = True
                        Else
                            _GridViewPrincipal.Columns.ColumnByFieldName(CType(e.Row, Coluna).Nome).Visible = e.Value
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub GridViewColunas_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridViewColunas.FocusedRowChanged
        ' Clearing first means that when the focused row yields no Coluna, the viewer stays empty
        ' and does not keep the previous column's help.
        Me.RichEditControlDocumentacao.HtmlText = ""
        If Not IsNothing(TryCast(Me.GridViewColunas.GetRow(e.FocusedRowHandle), Coluna)) Then
            Me.RichEditControlDocumentacao.HtmlText = TryCast(Me.GridViewColunas.GetRow(e.FocusedRowHandle), Coluna).AjudaDescricao
        End If
    End Sub
End Class

' Shows the entries of a Registo object in a DevExpress grid with one row per entry, plus a detail
' box for the focused row. Assigning the Registo property subscribes the control to that object's
' Alterado event and sets up the editor for the type column. Each raised entry then reaches
' AddRow, which builds the DataTable columns on first use and appends a row. The grid keeps only
' the Id and the displayed fields of each entry. The detail box and the e-mail text look up the
' full entry in Registo.Entradas by that Id, so both need a Registo to have been assigned.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base

Public Class GrelhaRegisto
    Inherits UserControl

    Protected GridDataTable As DataTable = New DataTable
    Protected pRegisto As Registo

    ''' <summary>
    ''' objecto que recebe e disponibiliza os registos
    ''' </summary>
    Public Property Registo As Registo

        Get
            Return pRegisto
        End Get

        Set(value As Registo)
            ' An assignment of Nothing, or of the same object again, changes nothing, so a handler
            ' is never attached twice to one Registo. Assigning Nothing does not detach the
            ' current Registo.
            If Not IsNothing(value) AndAlso Not value.Equals(pRegisto) Then
                If Not IsNothing(pRegisto) Then RemoveHandler pRegisto.Alterado, AddressOf RegistoAlterado
                pRegisto = value
                AddHandler Me.Registo.Alterado, AddressOf RegistoAlterado
                ' Clearing first stops a switch to another Registo from duplicating the five
                ' items. Each item stores the type's integer value, which matches the integer Tipo
                ' column, and an image index from 0 to 4 in ImageCollectionRelevancia.
                Me.RepositoryItemImageComboBoxRelevancia.Items.Clear()
                RepositoryItemImageComboBoxRelevancia.SmallImages = Me.ImageCollectionRelevancia
                Me.RepositoryItemImageComboBoxRelevancia.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(TraduzirEnumEventLogEntryType(EventLogEntryType.[Error]), CInt(EventLogEntryType.[Error]), 0))
                Me.RepositoryItemImageComboBoxRelevancia.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(TraduzirEnumEventLogEntryType(EventLogEntryType.Warning), CInt(EventLogEntryType.Warning), 1))
                Me.RepositoryItemImageComboBoxRelevancia.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(TraduzirEnumEventLogEntryType(EventLogEntryType.Information), CInt(EventLogEntryType.Information), 2))
                Me.RepositoryItemImageComboBoxRelevancia.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(TraduzirEnumEventLogEntryType(EventLogEntryType.SuccessAudit), CInt(EventLogEntryType.SuccessAudit), 3))
                Me.RepositoryItemImageComboBoxRelevancia.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(TraduzirEnumEventLogEntryType(EventLogEntryType.FailureAudit), CInt(EventLogEntryType.FailureAudit), 4))
                colTipo.ColumnEdit = RepositoryItemImageComboBoxRelevancia
                Me.GridViewLog.OptionsSelection.MultiSelect = True
                ' The splitter is put at half the control's height as it is at the moment of
                ' assignment.
                SplitContainerControl.SplitterPosition = CInt(SplitContainerControl.Height / 2)
                CarregarLayout()
            End If
        End Set

    End Property

    ''' <summary>
    ''' This file name is combined with the current user's application data folder in
    ''' CarregarLayout.
    ''' </summary>
    Protected Property GridLayoutXmlFile As String = "ErpSincAppGridRegistoLayout.xml"

    Public Property ManterNoTopo As Boolean

    Private Sub RegistoAlterado(e As EntradaRegisto)
        ' Alterado may be raised off the UI thread, so the row is queued to the grid's thread.
        ' BeginInvoke returns at once, and entries are added later in the order they were queued.
        ' Before the grid has a window there is no thread to queue to, so the row is added at once.
        If GridControlLog.IsHandleCreated Then GridControlLog.BeginInvoke(New RegistoAlteradoDelegate(AddressOf AddRow), New Object() {e}) Else AddRow(e)
    End Sub

    Delegate Sub RegistoAlteradoDelegate(e As EntradaRegisto)

    ''' <summary>
    ''' Gives a Portuguese label for each of the five entry types shown in the type combo, and an
    ''' empty label for any other value.
    ''' </summary>
    Protected Function TraduzirEnumEventLogEntryType(Opcao As EventLogEntryType)

        Select Case Opcao
            Case EventLogEntryType.[Error]
                Return "Erro"
            Case EventLogEntryType.FailureAudit
                Return "Falha"
            Case EventLogEntryType.Information
                Return "Informação"
            Case EventLogEntryType.SuccessAudit
                Return "Sucesso"
            Case EventLogEntryType.Warning
                Return "Aviso"
            Case Else
                Return ""
        End Select
    End Function

    Protected Sub AddRow(e As EntradaRegisto)
        Try


            ' For the first row the DataSource is still unset, so the schema is built and bound
            ' once and later calls skip this step. The "Id" column name must match the one read
            ' back in EnviarEmail and FocusedRowChanged.
            If IsNothing(GridControlLog.DataSource) Then
                GridDataTable.Columns.Clear()
                GridDataTable.Columns.Add("Categoria", GetType(String))
                GridDataTable.Columns.Add("Id", GetType(Integer))
                GridDataTable.Columns.Add("DataHora", GetType(Date))
                GridDataTable.Columns.Add("Tipo", GetType(Integer))
                GridDataTable.Columns.Add("Codigo", GetType(String))
                GridDataTable.Columns.Add("Descricao", GetType(String))
                GridControlLog.DataSource = GridDataTable
            End If


            Dim NewRow = GridDataTable.NewRow
            NewRow("Id") = e.Id
            NewRow("Categoria") = e.Categoria
            NewRow("DataHora") = e.DataHora
            ' Tipo is stored as an integer so the combo editor can match it against its item
            ' values.
            NewRow("Tipo") = CInt(e.Tipo)
            NewRow("Codigo") = e.Codigo
            NewRow("Descricao") = e.Descricao
            GridDataTable.Rows.Add(NewRow)

            ' When ManterNoTopo is set, focus returns to the grid's first row after each added
            ' entry.
            If Me.ManterNoTopo Then
                GridViewLog.MoveFirst()
            End If
        Catch ex As Exception
            ' Errors are written through Util.EscreverExcepcao instead of being thrown, so a
            ' failing row doesn't propagate to the queued or direct caller.
            Util.EscreverExcepcao(ex)
        End Try

    End Sub

    ''' <summary>Limpa a grelha e o registo</summary>
    Public Sub Limpar()
        ' Clearing removes the rows but keeps the columns and the binding, so AddRow does not
        ' rebuild the schema.
        GridDataTable.Clear()
        Me.Registo.Limpar(True)
    End Sub

    Public Sub GuardarLayout()
    End Sub

    Public Sub CarregarLayout()
        Try
            If My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData, GridLayoutXmlFile)) Then
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub EnviarEmail(Endereco As String)
        ' For each selected row the text gets a separator and then that entry's ParaTexto, and it
        ' ends with one more separator. For example, two selected rows give separator, A,
        ' separator, B, separator.
        If GridViewLog.SelectedRowsCount > 0 Then
            Dim Texto = ""
            For Each i In Me.GridViewLog.GetSelectedRows
                Texto += Util.ConstSeparadorTextoEmail
                Texto += Me.Registo.Entradas(Me.GridViewLog.GetDataRow(i).Item("Id")).ParaTexto
            Next
            Texto += Util.ConstSeparadorTextoEmail

            ' The whole text appears in the confirmation box. The subject is the product name
            ' joined to Registo.Id by " - ".
            If MsgBox("Enviar para " + Endereco + " " + Texto, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Util.EnviarEmail(Endereco, My.Application.Info.ProductName + " - " + Me.Registo.Id, Texto)
            End If
        Else
            MsgBox("Não há linhas selecionadas")
        End If
    End Sub

    Private Sub GridViewLog_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridViewLog.FocusedRowChanged
        ' Any failure in the lookup, such as a missing focused data row or no assigned Registo, is
        ' swallowed and leaves the detail box unchanged.
        Try
            TextBoxDetalhe.Text = Me.Registo.Entradas(Me.GridViewLog.GetDataRow(Me.GridViewLog.FocusedRowHandle).Item("Id")).ParaTexto
        Catch ex As Exception
        End Try
    End Sub
End Class

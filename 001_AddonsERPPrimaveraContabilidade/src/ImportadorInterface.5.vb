' Routes the importer's rule actions to the engine held in Motor according to the selected tab
' page: adding, copying, clearing and applying mapping rules from SAF-T entities (journals,
' accounts, transaction types, customers, suppliers) to ERP entities. Each action that changes
' data wraps the engine call between GridBeginUpdate and GridEndUpdate, so the grids redraw once,
' with fresh data, afterwards. RegraEntidadeDe and RegraEntidadePara are shared state: selection
' handlers fill them from the grids and the add methods read them. A change of source selection
' recomputes De and then Para, because the account proposal reads De. Errors are logged through
' Motor.Registo and shown in a message box rather than propagated.
Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTab
Imports SAFTPT
Imports SAFTPT.DataSetSAFTPT
Imports SAFTPT.DataSetSAFTPT.ProductRow

Partial Friend Class ImportadorInterface
    Inherits UserControl
    Implements INotifyPropertyChanged

#Region "Methods"

    ''' <summary>
    ''' Asks the engine to generate automatic rules for the entity of the visible tab. Only chart of
    ''' accounts, customers and suppliers have such rules, so other tabs return True without
    ''' changes. Returns False when the engine reports a failure or an exception occurs.
    ''' </summary>
    Public Function AdicionarRegrasAutomaticas() As Boolean
        Try
            GridBeginUpdate()

            ' Stays True unless an engine call reports failure, so a tab with no action counts as
            ' success.
            Dim Resultado As Boolean = True

            ' Dispatch compares page names, so a tab page renamed in the designer falls into Case
            ' Else and does nothing.
            Select Case XtraTabControlMain.SelectedTabPage.Name
                Case XtraTabPageDiarios.Name
                    ' Não há regras automáticas para os diários
                Case XtraTabPagePlanoDeContas.Name
                    If Not Motor.PlanoContas.AdicionarRegrasAutomaticas() Then Resultado = False
                Case XtraTabPageTiposDocumento.Name
                    ' Não há regras automáticas para os tipos de documentos
                Case XtraTabPageClientes.Name
                    If Not Motor.Clientes.AdicionarRegrasAutomaticas() Then Resultado = False
                Case XtraTabPageFornecedores.Name
                    If Not Motor.Fornecedores.AdicionarRegrasAutomaticas() Then Resultado = False
                Case Else
                    ' Pass
            End Select

            GridEndUpdate()

            Return Resultado
        Catch ex As Exception
            ' Logs the exception under the importer category and informs the user. It still ends
            ' the grid update begun above, so the grids are not left frozen.
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            GridEndUpdate()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates identity rules, where each SAF-T account is mapped to the same code, for the
    ''' accounts held in RegraEntidadeDe. It acts only on the chart of accounts tab and returns True
    ''' on every other tab.
    ''' </summary>
    Public Function AdicionarRegraCopiarContas() As Boolean
        Try
            GridBeginUpdate()

            ' Asterisks are stripped and the list is split on semicolons: "62*;61" becomes
            ' "62;61", then {"62","61"}, sorted to {"61","62"}. The sort is textual, so "100"
            ' comes before "61".
            Dim ERPCoreIDs As String() = {RegraEntidadeDe.Replace("*", "")}

            ERPCoreIDs = Split(ERPCoreIDs.First(), ";")
            Array.Sort(ERPCoreIDs)

            Dim Resultado As Boolean = True

            Select Case XtraTabControlMain.SelectedTabPage.Name
                Case XtraTabPagePlanoDeContas.Name
                    For Each ERPCoreID As String In ERPCoreIDs
                        ' A failing code sets the result to False, but the loop continues, so the
                        ' remaining codes are still added.
                        If Not Motor.PlanoContas.AdicionarRegra(ERPCoreID, ERPCoreID) Then Resultado = False
                    Next
            End Select

            GridEndUpdate()

            Return Resultado
        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")

            GridEndUpdate()

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds one rule from RegraEntidadeDe to RegraEntidadePara for the entity of the visible tab,
    ''' using the values last proposed by ProporRegraEntidadeDe and ProporRegraEntidadePara.
    ''' Handling of empty or Nothing values is left to each engine method.
    ''' </summary>
    Public Function AdicionarRegra() As Boolean
        Try
            GridBeginUpdate()

            Dim Resultado As Boolean = True

            Select Case XtraTabControlMain.SelectedTabPage.Name
                Case XtraTabPageDiarios.Name
                    If Not Motor.Diarios.AdicionarRegra(RegraEntidadeDe, RegraEntidadePara) Then Resultado = False
                Case XtraTabPagePlanoDeContas.Name
                    If Not Motor.PlanoContas.AdicionarRegra(RegraEntidadeDe, RegraEntidadePara) Then Resultado = False
                Case XtraTabPageTiposDocumento.Name
                    If Not Motor.TiposDocumento.AdicionarRegra(RegraEntidadeDe, RegraEntidadePara) Then Resultado = False
                Case XtraTabPageClientes.Name
                    If Not Motor.Clientes.AdicionarRegra(RegraEntidadeDe, RegraEntidadePara) Then Resultado = False
                Case XtraTabPageFornecedores.Name
                    If Not Motor.Fornecedores.AdicionarRegra(RegraEntidadeDe, RegraEntidadePara) Then Resultado = False
                Case Else
                    ' Pass
            End Select

            GridEndUpdate()

            Return Resultado
        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            GridEndUpdate()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes rules of the visible tab's type: all of them, or with ApenasSeleccionada only the
    ''' rows selected in that tab's rules grid. It then reapplies that entity's rules so the mapping
    ''' columns reflect the removal.
    ''' </summary>
    Public Sub LimparRegras(Optional ApenasSeleccionada As Boolean = False)
        ' Begin is called outside the Try, but every path through the Try, including the Catch,
        ' ends the update.
        GridBeginUpdate()
        Try
            Select Case XtraTabControlMain.SelectedTabPage.Name
                Case XtraTabPageDiarios.Name
                    If ApenasSeleccionada Then
                        Motor.Regras.Limpar(Regras.TipoRegrasEnum.Diarios, ObterDataRowsAPartirDeUmaGridView(GridViewRegrasDiario))
                    Else
                        Motor.Regras.Limpar(Regras.TipoRegrasEnum.Diarios)
                    End If
                    Motor.Diarios.AplicarRegras()
                Case XtraTabPagePlanoDeContas.Name
                    ' This tab has two rule grids, and the one with keyboard focus decides which
                    ' rules are cleared. If neither is focused, nothing is cleared or reapplied.
                    If GridViewRegrasPlanoContas.IsFocusedView Then
                        If ApenasSeleccionada Then
                            Motor.Regras.Limpar(Regras.TipoRegrasEnum.PlanoContas, ObterDataRowsAPartirDeUmaGridView(GridViewRegrasPlanoContas))
                        Else
                            Motor.Regras.Limpar(Regras.TipoRegrasEnum.PlanoContas)
                        End If
                        Motor.PlanoContas.AplicarRegras()
                    ElseIf GridViewRegrasAlteraDescricao.IsFocusedView Then
                        If ApenasSeleccionada Then
                            Motor.Regras.Limpar(Regras.TipoRegrasEnum.DescricaoConta, ObterDataRowsAPartirDeUmaGridView(GridViewRegrasAlteraDescricao))
                        Else
                            Motor.Regras.Limpar(Regras.TipoRegrasEnum.DescricaoConta)
                        End If
                        Motor.PlanoContas.AplicarRegrasAlteraDescricao()
                    End If

                Case XtraTabPageTiposDocumento.Name
                    If ApenasSeleccionada Then
                        Motor.Regras.Limpar(Regras.TipoRegrasEnum.TiposDocumento, ObterDataRowsAPartirDeUmaGridView(GridViewRegrasTipoDocumento))
                    Else
                        Motor.Regras.Limpar(Regras.TipoRegrasEnum.TiposDocumento)
                    End If
                    Motor.TiposDocumento.AplicarRegras()
                Case XtraTabPageClientes.Name
                    If ApenasSeleccionada Then
                        Motor.Regras.Limpar(Regras.TipoRegrasEnum.Cliente, ObterDataRowsAPartirDeUmaGridView(GridViewRegrasClientes))
                    Else
                        Motor.Regras.Limpar(Regras.TipoRegrasEnum.Cliente)
                    End If
                    Motor.Clientes.AplicarRegras()
                Case XtraTabPageFornecedores.Name
                    If ApenasSeleccionada Then
                        Motor.Regras.Limpar(Regras.TipoRegrasEnum.Fornecedor, ObterDataRowsAPartirDeUmaGridView(GridViewRegrasFornecedores))
                    Else
                        Motor.Regras.Limpar(Regras.TipoRegrasEnum.Fornecedor)
                    End If
                    Motor.Fornecedores.AplicarRegras()
                Case Else
                    ' Pass
            End Select


            GridEndUpdate()
        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            GridEndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Suspends redraw on every data grid control, so engine changes to the bound tables do not
    ''' repaint row by row. Must be paired with GridEndUpdate.
    ''' </summary>
    Protected Sub GridBeginUpdate()
        GridControlJournal.BeginUpdate()
        GridControlTransactionType.BeginUpdate()
        GridControlGeneralLedger.BeginUpdate()
        GridControlPlanoContas.BeginUpdate()
        GridControlCustomer.BeginUpdate()
        GridControlSupplier.BeginUpdate()
    End Sub

    ''' <summary>
    ''' Resumes each grid, rereads its data source and repaints it. It is called on both success and
    ''' failure paths so no grid stays locked.
    ''' </summary>
    Protected Sub GridEndUpdate()
        GridControlGeneralLedger.EndUpdate()
        GridControlGeneralLedger.RefreshDataSource()
        GridControlGeneralLedger.Refresh()

        GridControlPlanoContas.EndUpdate()
        GridControlPlanoContas.RefreshDataSource()
        GridControlPlanoContas.Refresh()

        GridControlJournal.EndUpdate()
        GridControlJournal.RefreshDataSource()
        GridControlJournal.Refresh()

        GridControlTransactionType.EndUpdate()
        GridControlTransactionType.RefreshDataSource()
        GridControlTransactionType.Refresh()

        GridControlCustomer.EndUpdate()
        GridControlCustomer.RefreshDataSource()
        GridControlCustomer.Refresh()

        GridControlSupplier.EndUpdate()
        GridControlSupplier.RefreshDataSource()
        GridControlSupplier.Refresh()
    End Sub

    ''' <summary>
    ''' Applies all rule types through the engine in one pass, unlike LimparRegras, which reapplies
    ''' only the current tab's entity.
    ''' </summary>
    Public Sub AplicarRegras()
        Try

            GridBeginUpdate()
            Motor.AplicarRegras()
            GridEndUpdate()
        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            GridEndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the columns of every view to their content, across all tabs at once rather than only
    ''' the visible one.
    ''' </summary>
    Public Sub RedimensionarColunas()
        Try
            GridViewPlanosContas.BestFitColumns()
            GridViewGeneralLedger.BestFitColumns()
            GridViewRegrasPlanoContas.BestFitColumns()
            GridViewRegrasAlteraDescricao.BestFitColumns()

            GridViewJournal.BestFitColumns()
            GridViewDiario.BestFitColumns()
            GridViewRegrasDiario.BestFitColumns()

            GridViewTransactionType.BestFitColumns()
            GridViewTipoDocumento.BestFitColumns()
            GridViewRegrasTipoDocumento.BestFitColumns()

            GridViewCustomer.BestFitColumns()
            GridViewRegrasClientes.BestFitColumns()

            GridViewSupplier.BestFitColumns()
            GridViewRegrasFornecedores.BestFitColumns()

        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    ''' <summary>
    ''' Proposes the rule source from the current selection in the SAF-T grid of the visible tab.
    ''' Journals, accounts and transaction types pass all selected rows, while customers and
    ''' suppliers pass only the first selected one.
    ''' </summary>
    Public Sub ProporRegraEntidadeDe()
        Try
            Select Case XtraTabControlMain.SelectedTabPage.Name
                Case XtraTabPageDiarios.Name
                    RegraEntidadeDe = Motor.Diarios.ProporJournalID(ObterDataRowsAPartirDeUmaGridView(GridViewJournal))
                Case XtraTabPagePlanoDeContas.Name
                    RegraEntidadeDe = Motor.PlanoContas.ProporAccountID(ObterDataRowsAPartirDeUmaGridView(GridViewGeneralLedger))
                    ' Scrolls the rule and ERP account grids to the rows matching the selected
                    ' ledger account. This changes their focus and so can fire
                    ' GridViewPlanosContas_FocusedRowChanged.
                    AlinharLinhasGrelhaPlanoContas()
                Case XtraTabPageTiposDocumento.Name
                    RegraEntidadeDe = Motor.TiposDocumento.ProporTransactionType(ObterDataRowsAPartirDeUmaGridView(GridViewTransactionType))
                Case XtraTabPageFornecedores.Name
                    RegraEntidadeDe = Motor.Fornecedores.ProporDe(ObterDataRowAPartirDeUmaGridView(GridViewSupplier))
                    AlinharLinhasGrelhaFornecedores()
                Case XtraTabPageClientes.Name
                    RegraEntidadeDe = Motor.Clientes.ProporDe(ObterDataRowAPartirDeUmaGridView(GridViewCustomer))
                    AlinharLinhasGrelhaClientes()
                Case Else
                    ' Pass
            End Select

            ' Runs after the Select so that ProporConta reads the RegraEntidadeDe just assigned.
            ProporRegraEntidadePara()

        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    ''' <summary>
    ''' Proposes the rule target from the first selected row of the visible tab's ERP grid. For
    ''' accounts the engine also receives RegraEntidadeDe, so the source must already be proposed.
    ''' </summary>
    Public Sub ProporRegraEntidadePara()
        Try
            Select Case XtraTabControlMain.SelectedTabPage.Name
                Case XtraTabPageDiarios.Name
                    RegraEntidadePara = Motor.Diarios.ProporDiario(ObterDataRowAPartirDeUmaGridView(GridViewDiario))
                Case XtraTabPagePlanoDeContas.Name
                    RegraEntidadePara = Motor.PlanoContas.ProporConta(RegraEntidadeDe, ObterDataRowAPartirDeUmaGridView(GridViewPlanosContas))
                Case XtraTabPageTiposDocumento.Name
                    RegraEntidadePara = Motor.TiposDocumento.ProporTipoDocumento(ObterDataRowAPartirDeUmaGridView(GridViewTipoDocumento))
                Case XtraTabPageClientes.Name
                    RegraEntidadePara = Motor.Clientes.ProporPara(ObterDataRowAPartirDeUmaGridView(GridViewClientes))
                Case XtraTabPageFornecedores.Name
                    RegraEntidadePara = Motor.Fornecedores.ProporPara(ObterDataRowAPartirDeUmaGridView(GridViewFornecedores))
                Case Else
                    ' Pass
            End Select

        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    ''' <summary>
    ''' Notifies listeners of the new view through VistaMudou, including the summary, options and
    ''' report tabs, then refreshes both proposals for the new tab. Those three tabs match no case
    ''' in the proposal methods, so the properties keep their previous values.
    ''' </summary>
    Private Sub XtraTabControlMain_SelectedPageChanged(sender As Object, e As TabPageChangedEventArgs) Handles XtraTabControlMain.SelectedPageChanged
        Try
            Select Case XtraTabControlMain.SelectedTabPage.Name
                Case XtraTabPageDiarios.Name
                    RaiseEvent VistaMudou(VistaEnum.Diarios)
                Case XtraTabPagePlanoDeContas.Name
                    RaiseEvent VistaMudou(VistaEnum.Planocontas)
                Case XtraTabPageTiposDocumento.Name
                    RaiseEvent VistaMudou(VistaEnum.TiposDeDocumentos)
                Case XtraTabPageSumarioSAFTPT.Name
                    RaiseEvent VistaMudou(VistaEnum.Sumario)
                Case XtraTabPageOpcoes.Name
                    RaiseEvent VistaMudou(VistaEnum.Opcoes)
                Case XtraTabPageRelatorio.Name
                    RaiseEvent VistaMudou(VistaEnum.Relatorio)
                Case XtraTabPageClientes.Name
                    RaiseEvent VistaMudou(VistaEnum.Clientes)
                Case XtraTabPageFornecedores.Name
                    RaiseEvent VistaMudou(VistaEnum.Fornecedores)
                Case Else
                    ' Pass
            End Select

            ProporRegraEntidadeDe()
            ProporRegraEntidadePara()

        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    ''' <summary>
    ''' Source-grid selection changes re-propose the source and, through it, the target.
    ''' </summary>
    Private Sub GridViewTransactionType_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles GridViewTransactionType.SelectionChanged
        ProporRegraEntidadeDe()
    End Sub

    ''' <summary>
    ''' Target-grid focus changes re-propose only the target, keeping the current source.
    ''' </summary>
    Private Sub GridViewPlanosContas_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridViewPlanosContas.FocusedRowChanged
        ProporRegraEntidadePara()
    End Sub

    Private Sub GridViewDiario_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridViewDiario.FocusedRowChanged
        ProporRegraEntidadePara()
    End Sub

    Private Sub GridViewTipoDocumento_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridViewTipoDocumento.FocusedRowChanged
        ProporRegraEntidadePara()
    End Sub

    Private Sub GridViewJournal_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles GridViewJournal.SelectionChanged
        ProporRegraEntidadeDe()
    End Sub

    Private Sub GridViewGeneralLedger_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles GridViewGeneralLedger.SelectionChanged
        ProporRegraEntidadeDe()
    End Sub

    ''' <summary>
    ''' Collects the DataRows behind every selected row handle, skipping group rows, for which
    ''' IsDataRow is False. Returns an empty array when nothing is selected or on error, so callers
    ''' can iterate the result without a Nothing check.
    ''' </summary>
    Protected Function ObterDataRowsAPartirDeUmaGridView(GridView As DevExpress.XtraGrid.Views.Grid.GridView) As DataRow()
        Try
            Dim DataRows As New List(Of DataRow)

            For Each iLinha As Integer In GridView.GetSelectedRows
                If GridView.IsDataRow(iLinha) Then DataRows.Add(GridView.GetDataRow(iLinha))
            Next

            Return DataRows.ToArray
        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            Return New DataRow() {}
        End Try
    End Function

    ''' <summary>
    ''' Returns the DataRow of the first selected data row in GetSelectedRows order. Returns Nothing
    ''' when no data row is selected or an error occurs, and callers then pass Nothing to the engine
    ''' as the proposal input.
    ''' </summary>
    Protected Function ObterDataRowAPartirDeUmaGridView(GridView As DevExpress.XtraGrid.Views.Grid.GridView) As DataRow
        Try
            Dim DataRows As New List(Of DataRow)

            For Each iLinha As Integer In GridView.GetSelectedRows
                If GridView.IsDataRow(iLinha) Then Return GridView.GetDataRow(iLinha)
            Next

            Return Nothing
        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Aligns the rule grid and the ERP chart of accounts grid with the first selected SAF-T ledger
    ''' account. It finds the matching rule and ERP account rows through the engine, focuses them
    ''' and scrolls each so it sits at the same distance from the top as the source row.
    ''' </summary>
    Protected Sub AlinharLinhasGrelhaPlanoContas()
        Try
            ' There is nothing to align without a selected source row or with an empty target
            ' grid.
            If GridViewGeneralLedger.GetSelectedRows.Length = 0 Then Exit Sub
            If GridViewPlanosContas.RowCount = 0 Then Exit Sub

            ' Group rows have no DataRow, so only a data row is aligned.
            If GridViewGeneralLedger.IsDataRow(GridViewGeneralLedger.GetSelectedRows(0)) Then
                Dim RowIndexGeneralLedger As Integer = GridViewGeneralLedger.GetVisibleIndex(GridViewGeneralLedger.GetSelectedRows(0))
                Dim TopRowIndex As Integer = GridViewGeneralLedger.TopRowIndex
                Dim GeneralLedger As DataSetSAFTPT.GeneralLedgerRow = GridViewGeneralLedger.GetDataRow(GridViewGeneralLedger.GetSelectedRows(0))

                Dim RegraPlanosContasChaveGeneralLedgerRow As DataSetERP.RegrasPlanoContasRow = Motor.PlanoContas.EncontrarRegrasPlanoContasRowCorrespondente(GeneralLedger)
                Dim PlanoContasERPRow As DataSetERP.PlanoContasERPRow = Motor.PlanoContas.EncontrarPlanoContasERPRowCorrespondente(GeneralLedger)

                If Not IsNothing(RegraPlanosContasChaveGeneralLedgerRow) Then
                    ' IndexOf gives the row's position in the DataTable, which GetRowHandle
                    ' converts into the grid's row handle.
                    GridViewRegrasPlanoContas.FocusedRowHandle = GridViewRegrasPlanoContas.GetRowHandle(Motor.DataSetERP.RegrasPlanoContas.Rows.IndexOf(RegraPlanosContasChaveGeneralLedgerRow))
                    ' Keeps the same offset from the top. With the source row at visible index 12
                    ' and top index 10 the offset is 2, so a target handle of 40 gives TopRowIndex
                    ' 38.
                    GridViewRegrasPlanoContas.TopRowIndex = GridViewRegrasPlanoContas.FocusedRowHandle - (RowIndexGeneralLedger - TopRowIndex)
                End If

                If Not IsNothing(PlanoContasERPRow) Then
                    ' Applies the same alignment to the ERP account row, with the offset taken
                    ' from the ledger grid.
                    GridViewPlanosContas.FocusedRowHandle = GridViewPlanosContas.GetRowHandle(Motor.DataSetERP.PlanoContasERP.Rows.IndexOf(PlanoContasERPRow))
                    GridViewPlanosContas.TopRowIndex = GridViewPlanosContas.FocusedRowHandle - (RowIndexGeneralLedger - TopRowIndex)
                End If
            End If
        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

#End Region

End Class

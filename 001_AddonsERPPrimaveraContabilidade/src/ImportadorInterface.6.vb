' Keeps the control's SAF-T grids and ERP grids in step, fills their computed cells, and relays
' import options and rule clipboard actions to the shared Motor object. The alignment methods take
' the first selected SAF-T customer or supplier, ask Motor for the matching ERP entity and rule
' rows, and focus them at the same screen offset. The CustomUnboundColumnData handlers get ERP
' codes, descriptions and a green/white state from Motor for each cell the grid requests. The
' option editors write every change straight back into Motor's option properties. Paste and copy
' act on the rules grid of whichever tab is open.
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports SAFTPT
Imports Addons.ERP.Primavera.Partilhado.General
Imports Addons.ERP.Primavera.Partilhado

Partial Friend Class ImportadorInterface
  Inherits System.Windows.Forms.UserControl
  Implements INotifyPropertyChanged

#Region "Alinhar Fornecedores/Clientes das grelhas Pai Filhas quando mudamos de separador"

  ''' <summary>
  ''' Gets the first selected supplier row and asks Motor.Fornecedores for its ERP supplier and rule
  ''' rows. Each match is focused and scrolled to sit at the same distance from the top as the
  ''' source row. Example: source row at visible index 12 with top row 8 gives an offset of 4, so an
  ''' ERP row with handle 40 gets TopRowIndex 36.
  ''' </summary>
  Protected Sub AlinharLinhasGrelhaFornecedores()

    Try

      ' With nothing selected there is no source row, so the other grids are left as they are.
      If Me.GridViewSupplier.GetSelectedRows().Length = 0 Then Return

      ' Only data rows are aligned. A selected group row has no SupplierRow behind it for the
      ' lookups.
      If Me.GridViewSupplier.IsDataRow(Me.GridViewSupplier.GetSelectedRows()(0)) Then

        ' The offset is read before either target grid moves, so both targets use the same offset.
        Dim startRowIndex = Me.GridViewSupplier.GetVisibleIndex(Me.GridViewSupplier.GetSelectedRows()(0))
        Dim topVisibleIndex = Me.GridViewSupplier.TopRowIndex

        Dim rowSAFTPT As DataSetSAFTPT.SupplierRow = Me.GridViewSupplier.GetDataRow(Me.GridViewSupplier.GetSelectedRows()(0))
        Dim rowRegra = Motor.Fornecedores.EncontrarRegrasFornecedoresRowCorrespondente(rowSAFTPT)

        Dim rowEntidade As DataSetERP.FornecedoresRow = Motor.Fornecedores.EncontrarEntidadeCorrespondente(rowSAFTPT)

        If Not IsNothing(rowEntidade) Then
          ' The handle comes from the row's position in Motor.DataSetERP.Fornecedores, so this
          ' relies on that table being the grid's data source.
          GridViewFornecedores.FocusedRowHandle = Me.GridViewFornecedores.GetRowHandle(Motor.DataSetERP.Fornecedores.Rows.IndexOf(rowEntidade))
          GridViewFornecedores.TopRowIndex = GridViewFornecedores.FocusedRowHandle - (startRowIndex - topVisibleIndex)
        End If

        ' The rule grid is aligned on its own. If only one match exists, only that grid moves.
        If Not IsNothing(rowRegra) Then
          GridViewRegrasFornecedores.FocusedRowHandle = GridViewRegrasFornecedores.GetRowHandle(Motor.DataSetERP.RegrasFornecedores.Rows.IndexOf(rowRegra))
          GridViewRegrasFornecedores.TopRowIndex = GridViewRegrasFornecedores.FocusedRowHandle - (startRowIndex - topVisibleIndex)
        End If

      End If

    Catch ex As Exception
      ' Errors are logged under the Importador category and shown, not rethrown, so a failed
      ' lookup does not stop the tab switch that called this.
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
    End Try


  End Sub

  ''' <summary>
  ''' Works the same way as the supplier alignment, using the customer grids, Motor.Clientes and the
  ''' RegrasClientes table.
  ''' </summary>
  Protected Sub AlinharLinhasGrelhaClientes()

    Try

      ' Nothing is selected, so there is no source row to align from.
      If GridViewCustomer.GetSelectedRows().Length = 0 Then Return

      If Me.GridViewCustomer.IsDataRow(Me.GridViewCustomer.GetSelectedRows()(0)) Then

        ' The visible offset of the source row is captured first and then reused for both target
        ' grids.
        Dim startRowIndex = GridViewCustomer.GetVisibleIndex(Me.GridViewCustomer.GetSelectedRows()(0))
        Dim topVisibleIndex = GridViewCustomer.TopRowIndex

        Dim rowSAFTPT As DataSetSAFTPT.CustomerRow = GridViewCustomer.GetDataRow(Me.GridViewCustomer.GetSelectedRows()(0))
        Dim rowRegra = Motor.Clientes.EncontrarRegrasClienteRowCorrespondente(rowSAFTPT)
        Dim rowEntidade As DataSetERP.ClientesRow = Motor.Clientes.EncontrarEntidadeCorrespondente(rowSAFTPT)

        If Not IsNothing(rowEntidade) Then
          GridViewClientes.FocusedRowHandle = Me.GridViewClientes.GetRowHandle(Motor.DataSetERP.Clientes.Rows.IndexOf(rowEntidade))
          GridViewClientes.TopRowIndex = GridViewClientes.FocusedRowHandle - (startRowIndex - topVisibleIndex)
        End If

        ' The customer rule row is aligned even when no ERP customer was found, and the other way
        ' round.
        If Not IsNothing(rowRegra) Then
          GridViewRegrasClientes.FocusedRowHandle = GridViewRegrasClientes.GetRowHandle(Motor.DataSetERP.RegrasClientes.Rows.IndexOf(rowRegra))
          GridViewRegrasClientes.TopRowIndex = GridViewRegrasClientes.FocusedRowHandle - (startRowIndex - topVisibleIndex)
        End If


      End If

    Catch ex As Exception
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
    End Try

  End Sub

#End Region

  ''' <summary>
  ''' Fills the unbound journal columns from the mapping Motor.Diarios holds for the row's
  ''' JournalID.
  ''' </summary>
  Private Sub GridViewJournal_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles GridViewJournal.CustomUnboundColumnData

    Try

      ' The event also fires when a cell is written back. Only reads are answered here.
      If Not e.IsGetData Then Return

      Dim rowSAFT = CType(e.Row.row, DataSetSAFTPT.JournalRow)

      ' Columns are matched by comparing FieldName with the column's Name, so each unbound
      ' column's FieldName must equal its control name.
      If e.Column.FieldName = GridColumnlDiario.Name Then
        e.Value = Motor.Diarios.ObterDiario(rowSAFT.JournalID).Codigo
      ElseIf e.Column.FieldName = GridColumnDiarioDescricao.Name Then
        e.Value = Motor.Diarios.ObterDiario(rowSAFT.JournalID).Descricao
      ElseIf e.Column.FieldName = GridColumnJournalEstado.Name Then

        ' The state is green when the journal maps to a non-empty ERP code, otherwise white.
        e.Value = IIf(Motor.Diarios.ObterDiario(rowSAFT.JournalID).Codigo <> "", IEstado.Verde, IEstado.Branco)

      End If

    Catch ex As Exception
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
    End Try

  End Sub

  ''' <summary>
  ''' Fills the unbound general ledger columns from the chart-of-accounts mapping held by
  ''' Motor.PlanoContas for the row's AccountID.
  ''' </summary>
  Private Sub GridViewGeneralLedger_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles GridViewGeneralLedger.CustomUnboundColumnData
    Try

      If Not e.IsGetData Then Return

      Dim rowSAFT = CType(e.Row.row, DataSetSAFTPT.GeneralLedgerRow)

      If e.Column.FieldName = GridColumnConta.Name Then
        e.Value = Motor.PlanoContas.ObterAccountID(rowSAFT.AccountID).Conta
      ElseIf e.Column.FieldName = GridColumnDescricao.Name Then
        e.Value = Motor.PlanoContas.ObterAccountID(rowSAFT.AccountID).Descricao
      ElseIf e.Column.FieldName = GridColumnGeneralLedgerEstado.Name Then

        'rotinas para encontrar o estado correcto do plano de contas

        If Not Repositorio.IsGroupingCategoryMovimento(rowSAFT.GroupingCategory) Then
          ' For grouping categories that Repositorio does not treat as movement, the state depends
          ' only on whether the account is assigned.
          If Motor.PlanoContas.Atribuida(rowSAFT) Then
            e.Value = IEstado.Verde
          Else
            e.Value = IEstado.Branco
          End If
        Else
          ' For movement categories, the state stored on the account's mapping is cast straight to
          ' IEstado. Its numeric values must therefore match the enum.
          e.Value = CType(Motor.PlanoContas.ObterAccountID(rowSAFT.AccountID).Estado, IEstado)
        End If

      ElseIf e.Column.FieldName = GridColumnAtribuida.Name Then
        e.Value = Motor.PlanoContas.Atribuida(rowSAFT)
      ElseIf e.Column.FieldName = GridColumnAccountIDErro.Name Then
        ' Shows the message recorded on the account mapping, the same source as the state above.
        e.Value = Motor.PlanoContas.ObterAccountID(rowSAFT.AccountID).Msg
      ElseIf e.Column.FieldName = GridColumnCodigoEntidade.Name Then

        ' The customer code is tried first. The supplier lookup runs only when it returns an empty
        ' string, so an AccountID known to both shows the customer code.
        e.Value = Motor.Clientes.ObterCodigoAPartirDeAccountID(rowSAFT.AccountID)
        If e.Value = "" Then
          e.Value = Motor.Fornecedores.ObterCodigoAPartirDeAccountID(rowSAFT.AccountID)
        End If

      End If

    Catch ex As Exception
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
    End Try
  End Sub

  ''' <summary>
  ''' Fills the unbound document type columns from the mapping Motor.TiposDocumento holds for the
  ''' row's TransactionType.
  ''' </summary>
  Private Sub GridViewTransactionType_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles GridViewTransactionType.CustomUnboundColumnData
    Try

      If Not e.IsGetData Then Return

      Dim rowSAFT = CType(e.Row.row, DataSetSAFTPT.TransactionTypeRow)

      If e.Column.FieldName = GridColumnTipoDeDocumento.Name Then
        e.Value = Motor.TiposDocumento.ObterTipoDocumento(rowSAFT.TransactionType).Codigo
      ElseIf e.Column.FieldName = GridColumnTipoDeDocumentoDescricao.Name Then
        e.Value = Motor.TiposDocumento.ObterTipoDocumento(rowSAFT.TransactionType).Descricao
      ElseIf e.Column.FieldName = GridColumnTransactionTypeEstado.Name Then
        ' The state is green when the transaction type maps to a non-empty ERP document type code,
        ' otherwise white.
        e.Value = IIf(Motor.TiposDocumento.ObterTipoDocumento(rowSAFT.TransactionType).Codigo <> "", IEstado.Verde, IEstado.Branco)
      End If

    Catch ex As Exception
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
    End Try
  End Sub

  ''' <summary>
  ''' A click on a chart-of-accounts row runs the target-side entity rule proposal.
  ''' </summary>
  Private Sub GridViewPlanosContas_RowClick(sender As Object, e As RowClickEventArgs) Handles GridViewPlanosContas.RowClick
    ProporRegraEntidadePara()
  End Sub

  ''' <summary>
  ''' Reloads the option editors from Motor. Assigning each EditValue fires the change handlers
  ''' below, which write the same value back into Motor.
  ''' </summary>
  Protected Sub AtualizaOpcoes()

    Try

      ' The items are cleared before AddRange, so repeated calls do not duplicate the years or
      ' entry types.
      ComboBoxEditExercicio.Properties.Items.Clear()
      ComboBoxEditExercicio.Properties.Items.AddRange(Motor.Exercicios)
      ComboBoxEditExercicio.EditValue = Motor.OpcaoExercicioDestino

      ComboBoxEditTipoLancamento.Properties.Items.Clear()
      ComboBoxEditTipoLancamento.Properties.Items.AddRange(Motor.TiposLancamento)
      ComboBoxEditTipoLancamento.EditValue = Motor.OpcaoTipoLancamento


      'Opções de abertura

      LookUpEditDiarioAbertura.Properties.DataSource = Motor.DataSetERP.Diario
      LookUpEditTipoDocumentoAbertura.Properties.DataSource = Motor.DataSetERP.TipoDocumento

      ' All four opening-document editors are enabled only when Motor is set to create an opening
      ' document.
      LookUpEditDiarioAbertura.Enabled = Motor.OpcaoCriaDocumentoAbertura
      LookUpEditTipoDocumentoAbertura.Enabled = Motor.OpcaoCriaDocumentoAbertura

      ComboBoxEditDiaAbertura.Enabled = Motor.OpcaoCriaDocumentoAbertura
      ComboBoxEditMesAbertura.Enabled = Motor.OpcaoCriaDocumentoAbertura

      ' The first journal and document type are used as defaults. An empty table leaves the
      ' editor's current value in place.
      If Motor.DataSetERP.Diario.Count > 0 Then LookUpEditDiarioAbertura.EditValue = Motor.DataSetERP.Diario.First.Diario
      If Motor.DataSetERP.TipoDocumento.Count > 0 Then LookUpEditTipoDocumentoAbertura.EditValue = Motor.DataSetERP.TipoDocumento.First.TipoDocumento

      ComboBoxEditDiaAbertura.EditValue = 31
      ComboBoxEditMesAbertura.EditValue = "00"

      ' The defaults are pushed into Motor explicitly, because EditValueChanged does not fire when
      ' the editor already held 31 and "00".
      Motor.OpcaoDiaAbertura = ComboBoxEditDiaAbertura.EditValue
      Motor.OpcaoMesAbertura = ComboBoxEditMesAbertura.EditValue


    Catch ex As Exception
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
    End Try

  End Sub

  ''' <summary>
  ''' Writes the chosen opening journal into Motor.DiarioAbertura.
  ''' </summary>
  Private Sub LookUpEditDiarioAbertura_EditValueChanged(sender As Object, e As EventArgs) Handles LookUpEditDiarioAbertura.EditValueChanged
    Motor.DiarioAbertura = LookUpEditDiarioAbertura.EditValue
  End Sub

  Private Sub LookUpEditTipoDocumentoAbertura_EditValueChanged(sender As Object, e As EventArgs) Handles LookUpEditTipoDocumentoAbertura.EditValueChanged
    Motor.OpcaoTipoDocumentoAbertura = LookUpEditTipoDocumentoAbertura.EditValue
  End Sub

  ''' <summary>
  ''' This handler is bound to EditValueChanged despite its name, so every value change, not just a
  ''' list pick, updates Motor.
  ''' </summary>
  Private Sub ComboBoxEditDiaAbertura_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEditDiaAbertura.EditValueChanged
    Motor.OpcaoDiaAbertura = ComboBoxEditDiaAbertura.EditValue
  End Sub

  Private Sub ComboBoxEditMesAbertura_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEditMesAbertura.EditValueChanged
    Motor.OpcaoMesAbertura = ComboBoxEditMesAbertura.EditValue
  End Sub

  ''' <summary>
  ''' The entry type chosen here is the value AtualizaOpcoes reads back from
  ''' Motor.OpcaoTipoLancamento.
  ''' </summary>
  Private Sub ComboBoxEditTipoLancamento_EditValueChanged(sender As Object, e As EventArgs) Handles ComboBoxEditTipoLancamento.EditValueChanged
    Motor.OpcaoTipoLancamento = ComboBoxEditTipoLancamento.EditValue
  End Sub

  ''' <summary>
  ''' Pastes rules into the rule set matching the open tab, then reapplies that set so the mapped
  ''' codes and states reflect the pasted rules. Grid updates stay suspended for the whole
  ''' operation.
  ''' </summary>
  Public Sub ColarRegras()

    GridBeginUpdate()

    Try

      Dim tab = XtraTabControlMain.SelectedTabPage.Name

      If tab = XtraTabPageDiarios.Name Then
        'Diario
        Motor.Regras.ColarRegras(Regras.TipoRegrasEnum.Diarios)
        Motor.Diarios.AplicarRegras()
      ElseIf tab = XtraTabPagePlanoDeContas.Name Then

        ' On the chart-of-accounts tab, only a paste into the focused accounts rules grid does
        ' anything.
        If GridViewRegrasPlanoContas.IsFocusedView Then
          Motor.Regras.ColarRegras(Regras.TipoRegrasEnum.PlanoContas)
          Motor.PlanoContas.AplicarRegras()

        ElseIf GridViewRegrasAlteraDescricao.IsFocusedView Then
          ' Preparado suporte para alterar descrição

        End If

      ElseIf tab = XtraTabPageTiposDocumento.Name Then
        Motor.Regras.ColarRegras(Regras.TipoRegrasEnum.TiposDocumento)
        Motor.TiposDocumento.AplicarRegras()
      ElseIf tab = XtraTabPageClientes.Name Then
        Motor.Regras.ColarRegras(Regras.TipoRegrasEnum.Cliente)
        Motor.Clientes.AplicarRegras()

      ElseIf tab = XtraTabPageFornecedores.Name Then
        Motor.Regras.ColarRegras(Regras.TipoRegrasEnum.Fornecedor)
        Motor.Fornecedores.AplicarRegras()

      End If

      ' GridEndUpdate is called both here and in the Catch, so it runs once on either path and
      ' matches the GridBeginUpdate above.
      GridEndUpdate()

    Catch ex As Exception
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
      GridEndUpdate()
    End Try

  End Sub

  ''' <summary>
  ''' Copies the rules grid of the open tab to the clipboard. On the chart-of-accounts tab it copies
  ''' whichever of the two rules grids has focus.
  ''' </summary>
  Public Sub CopiarRegras()

    GridBeginUpdate()

    Try

      Dim tab = XtraTabControlMain.SelectedTabPage.Name

      If tab = XtraTabPageDiarios.Name Then
        'Diario
        GridViewRegrasDiario.CopyToClipboard()
      ElseIf tab = XtraTabPagePlanoDeContas.Name Then

        If GridViewRegrasPlanoContas.IsFocusedView Then
          GridViewRegrasPlanoContas.CopyToClipboard()
        ElseIf GridViewRegrasAlteraDescricao.IsFocusedView Then
          GridViewRegrasAlteraDescricao.CopyToClipboard()
        End If

      ElseIf tab = XtraTabPageTiposDocumento.Name Then
        GridViewRegrasTipoDocumento.CopyToClipboard()
      ElseIf tab = XtraTabPageClientes.Name Then
        GridViewRegrasClientes.CopyToClipboard()
      ElseIf tab = XtraTabPageFornecedores.Name Then
        GridViewRegrasFornecedores.CopyToClipboard()
      End If

      ' Ends the update on success. The Catch ends it on failure, so begin and end always stay
      ' paired.
      GridEndUpdate()

    Catch ex As Exception
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
      GridEndUpdate()
    End Try

  End Sub

  Private Sub ToolStripMenuItemColar_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemColar.Click
    ColarRegras()
  End Sub

  Private Sub ToolStripMenuItemCopiar_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemCopiar.Click
    CopiarRegras()
  End Sub

  ''' <summary>
  ''' Copies the whole general ledger grid through Util.CopiarGrelha, not just a rules grid.
  ''' </summary>
  Private Sub ToolStripMenuItemCopiarGeneralLedger_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemCopiarGeneralLedger.Click
    Util.CopiarGrelha(GridViewGeneralLedger)
  End Sub

  Private Sub ToolStripMenuItemCopiarPlanoContas_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemCopiarPlanoContas.Click
    Util.CopiarGrelha(GridViewPlanosContas)
  End Sub

  ''' <summary>
  ''' Stores the chosen fiscal year as the import's target year in Motor.
  ''' </summary>
  Private Sub ComboBoxEditExercicio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEditExercicio.SelectedIndexChanged
    Motor.OpcaoExercicioDestino = ComboBoxEditExercicio.EditValue
  End Sub

  ''' <summary>
  ''' A new selection in the SAF-T customer grid runs the source-side entity rule proposal.
  ''' </summary>
  Private Sub GridViewCustomer_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GridViewCustomer.SelectionChanged
    ProporRegraEntidadeDe()
  End Sub

  Private Sub GridViewSupplier_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GridViewSupplier.SelectionChanged
    ProporRegraEntidadeDe()
  End Sub

  ''' <summary>
  ''' Fills the unbound customer columns. The ERP code comes from the CustomerID, and the country,
  ''' address, city and postal code come from Motor.Clientes given the whole row.
  ''' </summary>
  Private Sub GridViewCustomer_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles GridViewCustomer.CustomUnboundColumnData

    Try

      If Not e.IsGetData Then Return

      Dim rowSAFT = CType(e.Row.row, DataSetSAFTPT.CustomerRow)

      If e.Column.FieldName = GridColumnCustomerCodigoCliente.Name Then
        e.Value = Motor.Clientes.ObterCodigo(rowSAFT.CustomerID)
      ElseIf e.Column.FieldName = GridColumnCustomerCountry.Name Then
        e.Value = Motor.Clientes.ObterCountry(rowSAFT)
      ElseIf e.Column.FieldName = GridColumnCustomerAddressDetail.Name Then
        e.Value = Motor.Clientes.ObterAddressDetail(rowSAFT)
      ElseIf e.Column.FieldName = GridColumnCustomerCity.Name Then
        e.Value = Motor.Clientes.ObterCity(rowSAFT)
      ElseIf e.Column.FieldName = GridColumnCustomerPostalCode.Name Then
        e.Value = Motor.Clientes.ObterPostalCode(rowSAFT)
      ElseIf e.Column.FieldName = GridColumnCustomerEstado.Name Then
        ' The state is green when the CustomerID resolves to a non-empty ERP customer code,
        ' otherwise white.
        e.Value = IIf(Motor.Clientes.ObterCodigo(rowSAFT.CustomerID) <> "", IEstado.Verde, IEstado.Branco)
      End If

    Catch ex As Exception
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
    End Try

  End Sub

  ''' <summary>
  ''' Fills the unbound supplier columns the same way as for customers, through Motor.Fornecedores
  ''' and the SupplierID.
  ''' </summary>
  Private Sub GridViewSupplier_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles GridViewSupplier.CustomUnboundColumnData

    Try

      If Not e.IsGetData Then Return

      Dim rowSAFT = CType(e.Row.row, DataSetSAFTPT.SupplierRow)

      If e.Column.FieldName = GridColumnSupplierCodigoFornecedor.Name Then
        e.Value = Motor.Fornecedores.ObterCodigo(rowSAFT.SupplierID)
      ElseIf e.Column.FieldName = GridColumnSupplierCountry.Name Then
        e.Value = Motor.Fornecedores.ObterCountry(rowSAFT)
      ElseIf e.Column.FieldName = GridColumnSupplierAddressDetail.Name Then
        e.Value = Motor.Fornecedores.ObterAddressDetail(rowSAFT)
      ElseIf e.Column.FieldName = GridColumnSupplierCity.Name Then
        e.Value = Motor.Fornecedores.ObterCity(rowSAFT)
      ElseIf e.Column.FieldName = GridColumnSupplierPostalCode.Name Then
        e.Value = Motor.Fornecedores.ObterPostalCode(rowSAFT)
      ElseIf e.Column.FieldName = GridColummSupplierEstado.Name Then
        ' The state is green when the SupplierID resolves to a non-empty ERP supplier code,
        ' otherwise white.
        e.Value = IIf(Motor.Fornecedores.ObterCodigo(rowSAFT.SupplierID) <> "", IEstado.Verde, IEstado.Branco)
      End If

    Catch ex As Exception
      Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
    End Try

  End Sub

  ''' <summary>
  ''' Moving the focus in the ERP supplier grid, including the programmatic moves made by the
  ''' alignment methods, runs the target-side proposal.
  ''' </summary>
  Private Sub GridViewFornecedores_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridViewFornecedores.FocusedRowChanged
    ProporRegraEntidadePara()
  End Sub

  ''' <summary>
  ''' Moving the focus in the ERP customer grid also runs the target-side proposal, including when
  ''' AlinharLinhasGrelhaClientes sets FocusedRowHandle.
  ''' </summary>
  Private Sub GridViewClientes_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridViewClientes.FocusedRowChanged
    ProporRegraEntidadePara()
  End Sub

End Class

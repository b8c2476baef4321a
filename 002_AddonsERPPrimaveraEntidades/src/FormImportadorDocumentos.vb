Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' The document importer window: the importers in a list, the chosen one's rows (a document line
''' each) in the grid, the keys of the document to read from the ERP above them, its options under
''' the list and its commands in the ribbon. ERP and SMO are set before it is shown.
''' </summary>
Friend Class FormImportadorDocumentos

    Public Property ERP As ErpBS900.ErpBS
    Public Property SMO As Server

    Friend ReadOnly Importadores As New List(Of ImportadorDocumentos)

    ''' <summary>The importer chosen in the list.</summary>
    Friend WithEvents ImportadorAtual As ImportadorDocumentos

    ''' <summary>The chosen logistics importer's series, as (document type, series).</summary>
    Private Series As New List(Of Tuple(Of String, String))

    Private Sub FormImportadorDocumentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Importadores.AddRange(New ImportadorDocumentos() {
            New IDVendas(ERP, SMO), New IDCompras(ERP, SMO), New IDDocumentosInternos(ERP, SMO), New IDStock(ERP, SMO),
            New IDPendentes(ERP, SMO), New IDContabilidade(ERP, SMO), New IDContabilidadeCompras(ERP, SMO)})
        ListBoxImportadores.Items.AddRange(Importadores.Select(Function(Item) Item.Nome.Trim("|"c)).ToArray)
    End Sub

    Private Sub ListBoxImportadores_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxImportadores.SelectedIndexChanged
        If ListBoxImportadores.SelectedIndex < 0 Then Exit Sub
        Dim Escolhido As ImportadorDocumentos = Importadores(ListBoxImportadores.SelectedIndex)
        If Not Escolhido.Inicializar() Then Exit Sub
        ImportadorAtual = Escolhido
        PropertyGridOpcoes.SelectedObject = ImportadorAtual
        VincularGrelha(GridViewPrincipal, ImportadorAtual.Tabela.DefaultView, ImportadorAtual.Colunas)
        Text = "Importador de Documentos - " & ListBoxImportadores.SelectedItem

        ' The keys ObterDoERP takes, from the importer's own lists: type, series and number of a
        ' document, or year, journal, number and entry type of an accounting entry.
        Dim Logistica As IDLogistica = TryCast(ImportadorAtual, IDLogistica)
        PanelLogistica.Visible = Not IsNothing(Logistica)
        PanelContabilidade.Visible = IsNothing(Logistica)
        If Not IsNothing(Logistica) Then
            Series = If(Logistica.TiposDocumentoSeries(), Series)
            Preencher(ComboBoxEditTipoDoc, Logistica.TiposDocumento())
        Else
            ' IDContabilidade or IDContabilidadeCompras, which share these members.
            Dim Contabilidade As Object = ImportadorAtual
            Preencher(ComboBoxEditAno, Contabilidade.Exercicios())
            Preencher(ComboBoxEditDiario, Contabilidade.Diarios())
            Preencher(ComboBoxEditTipoLancamento, Contabilidade.TiposLancamento())
        End If
    End Sub

    ''' <summary>Offers the values of a one-column list, and chooses the first.</summary>
    Private Sub Preencher(Combo As ComboBoxEdit, Lista As List(Of Tuple(Of String)))
        Combo.Properties.Items.Clear()
        If IsNothing(Lista) Then Exit Sub
        Combo.Properties.Items.AddRange(Lista.Select(Function(Item) Item.Item1).ToArray)
        Combo.EditValue = Lista.Select(Function(Item) Item.Item1).FirstOrDefault
    End Sub

    Private Sub ComboBoxEditTipoDoc_EditValueChanged(sender As Object, e As EventArgs) Handles ComboBoxEditTipoDoc.EditValueChanged
        Preencher(ComboBoxEditSerie, Series.Where(Function(Serie) Serie.Item1 = ComboBoxEditTipoDoc.EditValue).Select(Function(Serie) Tuple.Create(Serie.Item2)).ToList)
    End Sub

    ''' <summary>
    ''' Runs a command of the chosen importer with the rest of the window off, Parar on, and tells
    ''' in the status bar whether it ended well.
    ''' </summary>
    Private Sub Executar(Comando As BarItem, Accao As Func(Of Boolean))
        If IsNothing(ImportadorAtual) Then Exit Sub
        EmCurso(True)
        Try
            BarStaticItemProgresso.Caption = ""
            BarStaticItemMensagem.Caption = Comando.Caption & If(Accao(), ": concluído.", ": não concluído.")
        Finally
            EmCurso(False)
        End Try
    End Sub

    Private Sub EmCurso(Valor As Boolean)
        For Each Item As BarItem In {BarButtonItemObterDoERP, BarButtonItemColar, BarButtonItemValidar, BarButtonItemImportar}
            Item.Enabled = Not Valor
        Next
        BarButtonItemParar.Enabled = Valor
        SplitContainerControlPrincipal.Enabled = Not Valor
        Cursor = If(Valor, Cursors.WaitCursor, Cursors.Default)
    End Sub

    Private Sub ImportadorAtual_ProgressoAlterou(Progresso As Integer) Handles ImportadorAtual.ProgressoAlterou
        BarStaticItemProgresso.Caption = Progresso & " %"
        ' Lets Parar be pressed while the importer runs.
        Application.DoEvents()
    End Sub

    Private Sub BarButtonItemObterDoERP_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemObterDoERP.ItemClick
        Executar(e.Item,
            Function()
                If TypeOf ImportadorAtual Is IDLogistica Then
                    Return CType(ImportadorAtual, IDLogistica).ObterDoERP(ComboBoxEditTipoDoc.EditValue, ComboBoxEditSerie.EditValue, Val(TextEditNumDoc.EditValue))
                End If
                Dim Contabilidade As Object = ImportadorAtual
                Return Contabilidade.ObterDoERP(ComboBoxEditAno.EditValue, ComboBoxEditDiario.EditValue, Val(TextEditNumDiario.EditValue), ComboBoxEditTipoLancamento.EditValue)
            End Function)
    End Sub

    Private Sub BarButtonItemColar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemColar.ItemClick
        Executar(e.Item, Function() ImportadorAtual.Colar())
    End Sub

    Private Sub BarButtonItemValidar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemValidar.ItemClick
        Executar(e.Item, Function() ImportadorAtual.Processa(True, CheckEditIgnorarErros.Checked))
    End Sub

    Private Sub BarButtonItemImportar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemImportar.ItemClick
        Executar(e.Item, Function() ImportadorAtual.Processa(False, CheckEditIgnorarErros.Checked))
    End Sub

    Private Sub BarButtonItemParar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemParar.ItemClick
        ImportadorAtual.StopProcess()
    End Sub

    Private Sub GridViewPrincipal_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GridViewPrincipal.CustomDrawCell
        PintarEstado(sender, e)
    End Sub

End Class

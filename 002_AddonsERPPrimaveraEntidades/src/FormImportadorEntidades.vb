Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' The entity importer window: the importers in a tree by their Nome paths, the chosen one's rows
''' in the grid with the help on its columns beside them, its options under the tree and its
''' commands in the ribbon. ERP and SMO are set before it is shown.
''' </summary>
Friend Class FormImportadorEntidades

    Public Property ERP As ErpBS900.ErpBS
    Public Property SMO As Server

    ''' <summary>Every entity importer, in the order of their dependencies.</summary>
    Friend ReadOnly Importadores As New List(Of ImportadorEntidade)

    ''' <summary>The importer chosen in the tree.</summary>
    Friend WithEvents ImportadorAtual As ImportadorEntidade

    Private Sub FormImportadorEntidades_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Registados pela ordem de dependência: o que outras entidades referem vem antes delas
        ' (moedas, países e zonas antes dos clientes; famílias antes dos artigos; artigos antes dos
        ' seus preços; apólices antes dos funcionários).
        Importadores.AddRange(New ImportadorEntidade() {
            New IEMoedas(ERP, SMO), New IETaxasIva(ERP, SMO), New IEPaises(ERP, SMO), New IEIdiomas(ERP, SMO),
            New IETipoTerceiro(ERP, SMO), New IENacionalidades(ERP, SMO), New IECondicoesPagamento(ERP, SMO),
            New IEZonas(ERP, SMO), New IEVendedores(ERP, SMO), New IESeccoes(ERP, SMO), New IEViaturas(ERP, SMO),
            New IEIntrastatMercadoria(ERP, SMO), New IEEstabelecimento(ERP, SMO), New IEDepartamento(ERP, SMO),
            New IEPlanosAlternativos(ERP, SMO), New IEGrupoContas(ERP, SMO), New IEPlanoContas(ERP, SMO),
            New IEContasPlanosAlternativos(ERP, SMO), New IEPlanoCentros(ERP, SMO), New IEPlanoFuncional(ERP, SMO),
            New IEPlanoIva(ERP, SMO), New IEPlanoSelo(ERP, SMO), New IEDiarios(ERP, SMO), New IETiposDocumento(ERP, SMO),
            New IERubricasContaCorrente(ERP, SMO), New IEBancos(ERP, SMO), New IEContasBancarias(ERP, SMO),
            New IERubricasTesouraria(ERP, SMO), New IEDocumentosVenda(ERP, SMO), New IEDocumentosCompras(ERP, SMO),
            New IEDocumentosInternos(ERP, SMO), New IEDocumentosStocks(ERP, SMO), New IEDocumentosContaCorrente(ERP, SMO),
            New IEDocumentosTesouraria(ERP, SMO), New IEDocumentosBancos(ERP, SMO), New IESeriesVendas(ERP, SMO),
            New IESeriesCompras(ERP, SMO), New IESeriesInternos(ERP, SMO), New IESeriesStocks(ERP, SMO),
            New IESeriesContasCorrentes(ERP, SMO), New IESeriesTesouraria(ERP, SMO), New IEUnidades(ERP, SMO),
            New IETipoArtigo(ERP, SMO), New IEFamilia(ERP, SMO), New IESubFamilia(ERP, SMO), New IEMarcas(ERP, SMO),
            New IEModelos(ERP, SMO), New IEArmazens(ERP, SMO), New IEArmazensLocalizacao(ERP, SMO), New IEArtigos(ERP, SMO),
            New IEArtigoMoedas(ERP, SMO), New IEArtigosIdiomas(ERP, SMO), New IEClientes(ERP, SMO),
            New IEMoradasAlternativasClientes(ERP, SMO), New IEArtigoCliente(ERP, SMO), New IEFornecedores(ERP, SMO),
            New IEMoradasAlternativasFornecedores(ERP, SMO), New IEArtigoFornecedor(ERP, SMO), New IEOutrosTerceiros(ERP, SMO),
            New IESocios(ERP, SMO), New IEContasBancariasTerceiros(ERP, SMO), New IECompanhias(ERP, SMO), New IEApolices(ERP, SMO),
            New IETiposContacto(ERP, SMO), New IEContactos(ERP, SMO), New IELinhasContactoEntidades(ERP, SMO),
            New IECargos(ERP, SMO), New IECategoriasProfissionais(ERP, SMO), New IEProfissoes(ERP, SMO),
            New IEReparticaoFinancas(ERP, SMO), New IESindicato(ERP, SMO), New IEFuncionarios(ERP, SMO),
            New IEFuncionariosOutrosMovimentosDescontos(ERP, SMO), New IEFuncionariosOutrosMovimentosRemuneracoes(ERP, SMO),
            New IEFuncionariosPagamentos(ERP, SMO), New IEUnidadesTempo(ERP, SMO), New IEProducaoSeccoes(ERP, SMO),
            New IECentroTrabalho(ERP, SMO), New IEPostosTrabalho(ERP, SMO), New IEOperadores(ERP, SMO),
            New IEOperacoes(ERP, SMO), New IEAlternativa(ERP, SMO)})
        For Each Item In Importadores
            ' "Gerais|Terceiros|Clientes|Clientes" goes to Gerais › Terceiros › Clientes.
            Dim Partes() As String = Item.Nome.Split("|"c).Where(Function(Parte) Parte <> "").ToArray
            Dim Nos As TreeNodeCollection = TreeViewImportadores.Nodes
            For i As Integer = 0 To Partes.Length - 2
                If Not Nos.ContainsKey(Partes(i)) Then Nos.Add(Partes(i), Partes(i))
                Nos = Nos(Partes(i)).Nodes
            Next
            Nos.Add(Partes.Last).Tag = Item
        Next
        UCAjudaColunasPrincipal.GridViewPrincipal = GridViewPrincipal
        MostrarDocumentacao()
    End Sub

    Private Sub MostrarDocumentacao()
        SplitContainerControlAjuda.PanelVisibility = If(My.Settings.EntidadesVerDocumentacao, SplitPanelVisibility.Both, SplitPanelVisibility.Panel1)
    End Sub

    Private Sub TreeViewImportadores_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeViewImportadores.AfterSelect
        Dim Escolhido As ImportadorEntidade = TryCast(e.Node.Tag, ImportadorEntidade)
        If IsNothing(Escolhido) OrElse Not Escolhido.Inicializar() Then Exit Sub
        ImportadorAtual = Escolhido
        PropertyGridOpcoes.SelectedObject = ImportadorAtual
        VincularGrelha(GridViewPrincipal, ImportadorAtual.Tabela.DefaultView, ImportadorAtual.Colunas)
        ' The comparison shows only the ERP's rows that are new or changed (see Comparar).
        VincularGrelha(GridViewDiff, New DataView(ImportadorAtual.TabelaDiff, _estado & " <> " & CInt(Importador.EnumEstado.Ok), "", DataViewRowState.CurrentRows), ImportadorAtual.Colunas)
        UCAjudaColunasPrincipal.Colunas = ImportadorAtual.Colunas
        XtraTabControlGrelhas.SelectedTabPage = XtraTabPageDados
        Text = "Importador de Entidades - " & e.Node.FullPath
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
        For Each Item As BarItem In {BarButtonItemObterDoERP, BarButtonItemComparar, BarButtonItemColar, BarButtonItemCopiar, BarButtonItemValidar, BarButtonItemImportar, BarButtonItemRemover}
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
        Executar(e.Item, Function() ImportadorAtual.ObterDoERP())
    End Sub

    ''' <summary>
    ''' Reads the ERP again and shows, on its own page, its rows that the grid lacks (Só no ERP) or
    ''' holds with other values (Diferente no ERP).
    ''' </summary>
    Private Sub BarButtonItemComparar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemComparar.ItemClick
        Executar(e.Item,
            Function()
                If Not ImportadorAtual.ObterDoERPDiff() Then Return False
                For Each Indice As Integer In ImportadorAtual.DiffLinhasNovas.Keys
                    ImportadorAtual.TabelaDiff.Rows(Indice)(_estado) = Importador.EnumEstado.Insere
                    ImportadorAtual.TabelaDiff.Rows(Indice)(_mensagem) = "Só no ERP"
                Next
                For Each Indice As Integer In ImportadorAtual.DiffLinhasAlteradas.Keys
                    ImportadorAtual.TabelaDiff.Rows(Indice)(_estado) = Importador.EnumEstado.Atualiza
                    ImportadorAtual.TabelaDiff.Rows(Indice)(_mensagem) = "Diferente no ERP"
                Next
                XtraTabControlGrelhas.SelectedTabPage = XtraTabPageDiferencas
                Return True
            End Function)
    End Sub

    Private Sub BarButtonItemColar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemColar.ItemClick
        XtraTabControlGrelhas.SelectedTabPage = XtraTabPageDados
        Executar(e.Item, Function() ImportadorAtual.Colar())
    End Sub

    Private Sub BarButtonItemCopiar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemCopiar.ItemClick
        CopiarGrelha(If(XtraTabControlGrelhas.SelectedTabPage Is XtraTabPageDiferencas, GridViewDiff, GridViewPrincipal))
    End Sub

    Private Sub BarButtonItemValidar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemValidar.ItemClick
        Executar(e.Item, Function() ImportadorAtual.ProcessarAtualizacao(True))
    End Sub

    Private Sub BarButtonItemImportar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemImportar.ItemClick
        Executar(e.Item, Function() ImportadorAtual.ProcessarAtualizacao(False))
    End Sub

    ''' <summary>Removes from the ERP the entities of the rows selected in the grid.</summary>
    Private Sub BarButtonItemRemover_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemRemover.ItemClick
        Dim Linhas() As DataRow = GridViewPrincipal.GetSelectedRows.Select(Function(Linha) GridViewPrincipal.GetDataRow(Linha)).Where(Function(Linha) Not IsNothing(Linha)).ToArray
        Executar(e.Item, Function() ImportadorAtual.ProcessarRemocao(Linhas))
    End Sub

    Private Sub BarButtonItemParar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemParar.ItemClick
        ImportadorAtual.StopProcess()
    End Sub

    Private Sub BarButtonItemDocumentacao_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemDocumentacao.ItemClick
        My.Settings.EntidadesVerDocumentacao = Not My.Settings.EntidadesVerDocumentacao
        My.Settings.Save()
        MostrarDocumentacao()
    End Sub

    Private Sub GridViewPrincipal_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GridViewPrincipal.CustomDrawCell, GridViewDiff.CustomDrawCell
        PintarEstado(sender, e)
    End Sub

End Class

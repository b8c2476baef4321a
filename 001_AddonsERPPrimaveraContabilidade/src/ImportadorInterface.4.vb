' Provides the user control that drives the import of a SAF-T PT accounting file into the ERP
' through the shared Motor object, which owns the log, the ERP and SAF-T data sets, the rules and
' the import options. Inicializar must run first: it connects the log grid, configures the status
' icon editors, binds the option check boxes to Motor properties, sets the default entity mask and
' binds the ERP and rule tables to their grids. AbreSAFT then loads a file and attaches its
' tables, and the rule, import and stop methods delegate to Motor. The mask helpers rewrite the
' RegraEntidadePara and MascaraEntidade strings token by token, and the setters raise
' NotifyPropertyChanged so two-way bound editors refresh. Most public operations catch exceptions,
' log them to Motor.Registo and show a message box, pairing GridBeginUpdate with GridEndUpdate on
' both paths.
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns

Partial Friend Class ImportadorInterface
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Starts as an empty string, so the getter never returns Nothing even before the setter has
    ''' run.
    ''' </summary>
    Private _RegraEntidadeDe As String = ""
    '
    ' Valor: descrição que está a ser procurada no sistema PRIMAVERA
    '
    <Bindable(True, BindingDirection.TwoWay)>
    Public Property RegraEntidadeDe() As String
        Get
            Return _RegraEntidadeDe
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string and always raises the notification, while a
            ' non-null value notifies only when it differs from the stored one.
            If _
            IsNothing(value) Then
                _RegraEntidadeDe = ""
                NotifyPropertyChanged("RegraEntidadeDe")
            Else
                ' The empty Then branch skips both the assignment and the notification when the
                ' value is unchanged, so bound editors are not refreshed needlessly.
                If _RegraEntidadeDe = value Then
                Else
                    _RegraEntidadeDe = value
                    NotifyPropertyChanged("RegraEntidadeDe")
                End If
            End If

        End Set
    End Property

    '
    ' Valor:
    '   descrição do que está a acontecer no objecto selecionado
    '   utilizado apenas como meio de visualização/debug do utilizador
    '
    Private _Mensagem As String
    ''' <summary>
    ''' Unlike the other bindable properties, this one stores the value as given, including Nothing,
    ''' and notifies on every assignment even when the value is unchanged.
    ''' </summary>
    <Bindable(True, BindingDirection.TwoWay)>
    Public Property Mensagem() As String
        Get
            Return _Mensagem
        End Get
        Set(ByVal value As String)
            _Mensagem = value
            NotifyPropertyChanged("Mensagem")
        End Set
    End Property
    ''' <summary>
    ''' Holds the replacement text used by the plan-of-accounts rules; the increment and decrement
    ''' mask methods edit its "[#" tokens.
    ''' </summary>
    Private _RegraEntidadePara As String = ""

    '
    ' Valor: descrição para a qual a string de pesquisa vai ser alterada caso efetue um match
    '
    <Bindable(True, BindingDirection.TwoWay)>
    Public Property RegraEntidadePara() As String
        Get
            Return _RegraEntidadePara
        End Get
        Set(ByVal value As String)
            ' Nothing becomes an empty string, and the notification fires on every assignment,
            ' including one that repeats the current value.
            If _
            IsNothing(value) Then
                _RegraEntidadePara = ""
            Else
                _RegraEntidadePara = value
            End If

            NotifyPropertyChanged("RegraEntidadePara")
        End Set
    End Property
    ''' <summary>
    ''' Has no initializer, so it is Nothing until first assigned; Inicializar gives it the default
    ''' "[CP][NIF]".
    ''' </summary>
    Private _MascaraEntidade As String

    '
    ' Valor: Máscara utilizada na criação de ids para entidades
    '
    <Bindable(True, BindingDirection.TwoWay)>
    Public Property MascaraEntidade() As String
        Get
            Return _MascaraEntidade
        End Get
        Set(ByVal value As String)
            ' Normalising Nothing to an empty string lets the mask helpers call Contains and
            ' Replace on the value directly.
            If _
            IsNothing(value) Then
                _MascaraEntidade = ""
            Else
                _MascaraEntidade = value
            End If

            NotifyPropertyChanged("MascaraEntidade")
        End Set
    End Property

#Region "VersaoDemo"
    ''' <summary>
    ''' Keeps no local state; reads and writes go straight to Motor.VersaoDemo.
    ''' </summary>
    Property VersaoDemo() As Boolean
        Get
            VersaoDemo = Motor.VersaoDemo
        End Get
        Set(ByVal Valor As Boolean)
            Motor.VersaoDemo = Valor
        End Set
    End Property

#End Region 'VersaoDemo

#Region "Inicializar"
    ''' <summary>
    ''' The order matters: the log grid and handler come first, then the status editors, then the
    ''' two-way bindings of each option check box to a Motor property (formatting enabled, updated
    ''' on OnPropertyChanged, so Motor sees every toggle immediately), then the default mask, the
    ''' grid data sources, and finally AtualizaOpcoes.
    ''' </summary>
    Protected Sub Inicializar()
        Try
            '
            ' Passa o registo à grelha do registo
            '
            GrelhaRegisto.Registo = Motor.Registo
            ' AddHandler attaches a new subscription each time it runs, so every call to
            ' Inicializar adds one more RegistoAlterado handler.
            AddHandler Motor.Registo.Alterado, AddressOf RegistoAlterado

            '
            ' general ledger icone
            '
            RepositoryItemImageComboBoxIconeGeneralLedger.Items.Clear()
            ' Each ImageComboBoxItem takes a caption, a cell value and an image index; here a cell
            ' value of 2 shows "OK" with image 2, 1 shows "Erro", 0 shows "Aguarda regra" and 3
            ' shows "Aviso".
            RepositoryItemImageComboBoxIconeGeneralLedger.SmallImages =
            ImageListContaIcone
            RepositoryItemImageComboBoxIconeGeneralLedger.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("OK", 2, 2))
            RepositoryItemImageComboBoxIconeGeneralLedger.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Erro", 1, 1))
            RepositoryItemImageComboBoxIconeGeneralLedger.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Aguarda regra", 0, 0))
            RepositoryItemImageComboBoxIconeGeneralLedger.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Aviso", 3, 3))
            ' Disabling editing makes the status column display-only, so its values come only from
            ' the data and never from user input.
            GridColumnGeneralLedgerEstado.ColumnEdit =
            RepositoryItemImageComboBoxIconeGeneralLedger
            GridColumnGeneralLedgerEstado.OptionsColumn.AllowEdit = False
            '
            ' journal
            '
            RepositoryItemImageComboBoxJournalEstado.Items.Clear()
            RepositoryItemImageComboBoxJournalEstado.SmallImages =
            ImageListContaIcone
            ' The journal editor is given only two entries: value 2 for "OK" and value 0 for
            ' "Aguarda regra".
            RepositoryItemImageComboBoxJournalEstado.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("OK", 2, 2))
            RepositoryItemImageComboBoxJournalEstado.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Aguarda regra", 0, 0))
            ' This column, like the transaction type, customer and supplier status columns below,
            ' displays through the general-ledger editor with its four entries, not through the
            ' editor configured just above.
            GridColumnJournalEstado.ColumnEdit = RepositoryItemImageComboBoxIconeGeneralLedger
            GridColumnJournalEstado.OptionsColumn.AllowEdit = False
            '
            ' transaction type
            '
            RepositoryItemImageComboBoxTransactionTypeEstado.Items.Clear()
            RepositoryItemImageComboBoxTransactionTypeEstado.SmallImages =
            ImageListContaIcone
            RepositoryItemImageComboBoxTransactionTypeEstado.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("OK", 2, 2))
            RepositoryItemImageComboBoxTransactionTypeEstado.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Aguarda regra", 0, 0))
            GridColumnTransactionTypeEstado.ColumnEdit = RepositoryItemImageComboBoxIconeGeneralLedger
            GridColumnTransactionTypeEstado.OptionsColumn.AllowEdit = False
            '
            ' customer
            '
            RepositoryItemImageComboBoxCustomerEstado.Items.Clear()
            RepositoryItemImageComboBoxCustomerEstado.SmallImages =
            ImageListContaIcone
            RepositoryItemImageComboBoxCustomerEstado.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("OK", 2, 2))
            RepositoryItemImageComboBoxCustomerEstado.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Aguarda regra", 0, 0))
            GridColumnCustomerEstado.ColumnEdit = RepositoryItemImageComboBoxIconeGeneralLedger
            GridColumnCustomerEstado.OptionsColumn.AllowEdit = False

            '
            ' supplier
            '
            RepositoryItemImageComboBoxSupplierEstado.Items.Clear()
            RepositoryItemImageComboBoxSupplierEstado.SmallImages =
            ImageListContaIcone
            RepositoryItemImageComboBoxSupplierEstado.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("OK", 2, 2))
            RepositoryItemImageComboBoxSupplierEstado.Items.Add(
            New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Aguarda regra", 0, 0))
            GridColummSupplierEstado.ColumnEdit = RepositoryItemImageComboBoxIconeGeneralLedger
            GridColummSupplierEstado.OptionsColumn.AllowEdit = False


            '
            ' Utilização de bindings
            ' juntamente com o interface notifyPropertyChanged
            '

            '
            ' Cria ficha pormenor Documentos
            '
            CheckEditCriaDocumentoAbertura.DataBindings.Add(
            New Binding("Checked", Motor, "OpcaoCriaDocumentoAbertura", True,
            DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Separador: CP
            '
            '
            ' Cria fichas de clientes
            '
            CheckEditCriaFichasClientes.DataBindings.Add(
            New Binding("Checked", Motor, "OpcaoCriarClientes", True,
            DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Cria fichas de fornecedores
            '
            CheckEditCriaFichasFornecedores.DataBindings.Add(
            New Binding("Checked", Motor, "OpcaoCriarFornecedores", True,
            DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Mostrar apenas contas com movimento no saft
            '
            CheckEditSAFTMostrarApenasContasComMovimento.DataBindings.Add(
            New Binding("Checked", Motor, "OpcaoSaftptMostrarApenasContasComMovimento", True,
            DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Mostrar apenas clientes com movimento no saft
            '
            CheckEditSAFTMostrarApenasCustomersComMovimento.DataBindings.Add(
            New Binding("Checked", Motor, "OpcaoSaftptMostrarApenasCustomersComMovimento", True,
            DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Mostrar apenas fornecedores com movimento no saft
            '
            CheckEditSAFTMostrarApenasSuppliersComMovimento.DataBindings.Add(
            New Binding("Checked", Motor, "OpcaoSaftptMostrarApenasSuppliersComMovimento", True,
            DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Permite alterar conta integradora para conta de movimento
            '
            CheckEditPermiteAlterarContaIntegradoraParaMovimento.DataBindings.Add(
        New Binding("Checked", Motor, "OpcaoPermiteAlterarContaIntegradoraParaMovimento", True,
        DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Permite substituir movimentos
            '
            CheckEditPermiteSubstituirMovimentos.DataBindings.Add(
        New Binding("Checked", Motor, "OpcaoPermiteSubstituirMovimentos", True,
        DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Permite ativar inserção de informação recapitulativa
            '
            CheckEditInserirInformacaoRecapitulativos.DataBindings.Add(
            New Binding("Checked", Motor, "OpcaoInserirInformacaoRecapitulativos", True,
            DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Permite renumerar os movimentos
            '
            CheckEditRenumerarMovimentos.DataBindings.Add(
        New Binding("Checked", Motor, "OpcaoRenumerarMovimentos", True,
       DataSourceUpdateMode.OnPropertyChanged))

            '
            ' Importar movimentos contabilísticos ativar / desativar
            '
            CheckEditImportarMovimentos.DataBindings.Add(
       New Binding("Checked", Motor, "OpcaoImportarMovimentos", True,
       DataSourceUpdateMode.OnPropertyChanged))

            '
            ' Permite simular a atualização de movimentos contabilísticos
            '
            CheckEditSimularImportacaoMovimentos.DataBindings.Add(
            New Binding("Checked", Motor, "OpcaoSimularImportarMovimentos", True,
           DataSourceUpdateMode.OnPropertyChanged))
            '
            ' Permite ignorar registos com valor total igual a zero
            '

            CheckEditIgnorarMovimentosZero.DataBindings.Add(
    New Binding("Checked", Motor, "OpcaoIgnorarMovimentosZero", True,
   DataSourceUpdateMode.OnPropertyChanged))

            ' Permite movimentos não balanceados
            '

            CheckEditPermiteMovimentosNaoBalanceados.DataBindings.Add( _
    New Binding("Checked", Motor, "OpcaoPermiteMovimentosNaoBalanceados", True, _
   DataSourceUpdateMode.OnPropertyChanged))

            '
            ' Coloca máscara por omissão
            '
            MascaraEntidade = "[CP][NIF]"

            '
            ' Carrega fonte dos dados para grids
            ' Grids são usadas para proceder a pesquisas
            '
            GridControlDiarios.DataSource = Motor.DataSetERP.Diario
            ' The ERP lookup grids are bound directly to tables of Motor.DataSetERP, so rows that
            ' Motor adds or changes in those tables appear without rebinding.
            GridControlPlanoContas.DataSource = Motor.DataSetERP.PlanoContasERP
            GridControlTipoDocumento.DataSource = Motor.DataSetERP.TipoDocumento
            GridControlClientes.DataSource = Motor.DataSetERP.Clientes
            GridControlFornecedores.DataSource = Motor.DataSetERP.Fornecedores
            '
            ' Regras
            '
            GridControlRegras.DataSource = Motor.DataSetERP.RegrasPlanoContas
            ' Each rule grid shows the matching rule table; rules added through Motor.PlanoContas,
            ' Motor.Clientes or Motor.Fornecedores appear here through the same binding.
            GridControlRegrasDescricaoPlanocontas.DataSource = Motor.DataSetERP.RegrasAlteraDescricaoPlanoContas
            GridControlRegrasDiario.DataSource = Motor.DataSetERP.RegrasDiario
            GridControlRegrasTipoDocumento.DataSource = Motor.DataSetERP.RegrasTipoDocumento
            GridControlRegrasClientes.DataSource = Motor.DataSetERP.RegrasClientes
            GridControlRegrasFornecedores.DataSource = Motor.DataSetERP.RegrasFornecedores

            '
            ' Atualizar opções de entidades suportadas
            '
            AtualizaOpcoes()
        Catch ex As Exception
            ' An exception stops the rest of Inicializar, so later bindings, grid sources or
            ' AtualizaOpcoes may be left unset; the error is logged in the Importador category
            ' with level 1 before the message box is shown.
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub
#End Region

#Region "refresca exercicio"
    ''' <summary>
    ''' Has no exception handling, so any error raised by Motor.RefrescaExercicio reaches the
    ''' caller.
    ''' </summary>
    Public Sub RefrescaExercicio()
        Motor.RefrescaExercicio()
    End Sub
#End Region 'refresca exercicio

#Region "DecrementarMascaraPlano"
    ''' <summary>
    ''' Replace acts on every "[##" in the string, removing one '#' from each token: "[####]"
    ''' becomes "[###]", while "[#]" has no "[##" and stays unchanged, so a token never drops below
    ''' one '#'.
    ''' </summary>
    Public Sub DecrementarMascaraPlano()

        If _
        RegraEntidadePara.Contains("[##") Then
            RegraEntidadePara = _
                RegraEntidadePara.Replace("[##", "[#")
        End If

    End Sub
#End Region 'DecrementarMascaraPlano

#Region "IncrementarMascaraPlano"
    ''' <summary>
    ''' Every token starting with "[#" gains one '#': "[###]" becomes "[####]"; there is no upper
    ''' limit, and a string without "[#" is left as it is.
    ''' </summary>
    Public Sub IncrementarMascaraPlano()
        If _
        RegraEntidadePara.Contains("[#") Then
            RegraEntidadePara = _
                RegraEntidadePara.Replace("[#", "[##")
        End If
    End Sub
#End Region 'IncrementarMascaraPlano

#Region "DecrementarMascaraEntidade"
    ''' <summary>
    ''' Uses the same rule as DecrementarMascaraPlano, but on the entity mask: "[CP][###]" becomes
    ''' "[CP][##]", and a single "[#]" is the minimum.
    ''' </summary>
    Public Sub DecrementarMascaraEntidade()

        If _
        MascaraEntidade.Contains("[##") Then
            MascaraEntidade = _
                MascaraEntidade.Replace("[##", "[#")
        End If

    End Sub
#End Region 'DecrementarMascaraEntidade

#Region "Guardar registo"
    ''' <summary>
    ''' Passes the window title to Motor.Registo.GuardarTexto; there is no Try block here, so errors
    ''' propagate to the caller.
    ''' </summary>
    Public Sub GuardarRegisto()
        Motor.Registo.GuardarTexto("Importador de SAFT-PT de Contabilidade")
    End Sub
#End Region 'Guardar registo

#Region "LimparMascaraEntidade"
    ''' <summary>
    ''' Assigning an empty string goes through the setter, so bound editors are notified of the
    ''' cleared mask.
    ''' </summary>
    Public Sub LimparMascaraEntidade()
        MascaraEntidade = ""
    End Sub
#End Region 'LimparMascaraEntidade

#Region "LimparRegisto"
    ''' <summary>
    ''' Clearing is delegated to the log grid, which received Motor.Registo in Inicializar.
    ''' </summary>
    Public Sub LimparRegisto()
        GrelhaRegisto.Limpar()
    End Sub
#End Region 'LimparRegisto

#Region "MascaraEntidadeInserirTokenPais"
    ''' <summary>
    ''' Removing every existing "[CP]" before appending keeps the token unique and moves it to the
    ''' end: "[CP][NIF]" becomes "[NIF][CP]".
    ''' </summary>
    Public Sub MascaraEntidadeInserirTokenPais()

        MascaraEntidade = _
            MascaraEntidade.Replace("[CP]", "") & "[CP]"
    End Sub
#End Region 'MascaraEntidadeInserirTokenPais

#Region "MascaraEntidadeInserirTokenSEQ"
    ''' <summary>
    ''' The pattern matches a bracketed run of one or more '#', so a sequence token of any width is
    ''' removed before a four-digit "[####]" is appended: "[CP][##][NIF]" becomes "[CP][NIF][####]".
    ''' </summary>
    Public Sub MascaraEntidadeInserirTokenSEQ()
        Dim Match As Regex = New Regex("\[#+\]")

        MascaraEntidade = _
            Match.Replace(MascaraEntidade, "")

        MascaraEntidade = _
            MascaraEntidade.Replace("[####]", "") & "[####]"

    End Sub
#End Region 'MascaraEntidadeInserirTokenSEQ

#Region "MascaraEntidadeInserirTokenCodigo"
    ''' <summary>
    ''' Follows the same remove-then-append rule as the other token methods, so "[ID]" appears
    ''' exactly once, at the end of the mask.
    ''' </summary>
    Public Sub MascaraEntidadeInserirTokenCodigo()

        MascaraEntidade = _
            MascaraEntidade.Replace("[ID]", "") & "[ID]"

    End Sub
#End Region 'MascaraEntidadeInserirTokenCodigo

#Region "MascaraEntidadeInserirTokenNIF"
    ''' <summary>
    ''' "[NIF][CP]" becomes "[CP][NIF]", since the existing "[NIF]" is removed before it is appended
    ''' again.
    ''' </summary>
    Public Sub MascaraEntidadeInserirTokenNIF()
        '
        ' Adiciona ao fim do valor do campo
        '
        MascaraEntidade = _
            MascaraEntidade.Replace("[NIF]", "") & "[NIF]"
    End Sub
#End Region 'MascaraEntidadeInserirTokenNIF

#Region "IncrementarMascaraEntidade"
    ''' <summary>
    ''' Widens every "[#" token in the entity mask by one '#', so "[CP][####]" becomes
    ''' "[CP][#####]"; a mask without a sequence token is left unchanged.
    ''' </summary>
    Public Sub IncrementarMascaraEntidade()

        If MascaraEntidade.Contains("[#") Then

            MascaraEntidade = _
                MascaraEntidade.Replace("[#", "[##")

        End If
    End Sub
#End Region 'IncrementarMascaraEntidade

#Region "AlinharSplits"
    ''' <summary>
    ''' Both positions come from the width of the plan-of-accounts container and are applied to all
    ''' five tabs; for a width of 1000 the outer splitter goes to 780 and the inner one to 390.
    ''' </summary>
    Public Sub AlinharSplits()

        ' The Double product is converted implicitly to Integer with rounding, so a width of 1001
        ' gives 780.78 and a position of 781.
        Dim SplitterPosition As Integer =
            SplitContainerControlPlanoContas.Width * 0.78

        Dim SplitterPositionInner As Integer =
            SplitContainerControlPlanoContas.Width * 0.39
        SplitContainerControlPlanoContas.SplitterPosition = _
            SplitterPosition
        SplitContainerControlPlanoContasInterno.SplitterPosition = _
            SplitterPositionInner

        SplitContainerControlDiario.SplitterPosition = _
            SplitterPosition
        SplitContainerControlDiarioInterno.SplitterPosition = _
            SplitterPositionInner

        SplitContainerControlTipoDocumento.SplitterPosition = _
            SplitterPosition
        SplitContainerControlTipoDocumentoInterno.SplitterPosition = _
            SplitterPositionInner

        SplitContainerControlClientes.SplitterPosition = _
            SplitterPosition
        SplitContainerControlClientesInterno.SplitterPosition = _
            SplitterPositionInner

        SplitContainerControlFornecedores.SplitterPosition = _
            SplitterPosition
        SplitContainerControlFornecedoresInterno.SplitterPosition = _
            SplitterPositionInner

    End Sub
#End Region 'AlinharSplits


#Region "Abertura SAFT"
    ''' <summary>
    ''' Returns the result of Motor.AbreSAFT, or False on an exception; on success it shows the file
    ''' name, attaches the six SAF-T tables and then runs AplicarRegras so existing rules are
    ''' matched against the new data at once.
    ''' </summary>
    Public Function AbreSAFT() As Boolean
        Try
            ' GridBeginUpdate is matched by GridEndUpdate on the success path and in the Catch, so
            ' the grids are never left suspended.
            GridBeginUpdate()
            '
            ' De modo a ganhar performance retirar as fontes de dados
            '
            GridControlGeneralLedger.DataSource = Nothing
            ' Once detached, a grid keeps no reference to the previous file's tables, and if
            ' opening fails all these grids stay empty.
            GridControlInfoSAFTPT.DataSource = Nothing

            GridControlJournal.DataSource = Nothing
            GridControlTransactionType.DataSource = Nothing
            GridControlCustomer.DataSource = Nothing
            GridControlSupplier.DataSource = Nothing
            '
            ' Limpa informação sobre ficheiro
            '
            TextEditFicheiroSAFTPT.Text = ""

            '
            ' Abre o ficheiro SAFTPT
            '
            Dim resposta As Boolean = Motor.AbreSAFT()
            ' When the open fails without an exception, the file name box and the SAF-T grids
            ' remain empty and no rules are applied.
            If resposta Then
                TextEditFicheiroSAFTPT.Text = Motor.SAFTPTRepo.Ficheiro

                ' Each grid is rebound only after Motor has loaded the file, so the tables come
                ' from the current Motor.SAFTPTRepo.DataSet.
                GridControlGeneralLedger.DataSource = Motor.SAFTPTRepo.DataSet.GeneralLedger
                GridControlInfoSAFTPT.DataSource = Motor.SAFTPTRepo.DataSet.Info
                '
                ' jornais / transaction type
                '
                GridControlJournal.DataSource = Motor.SAFTPTRepo.DataSet.Journal
                GridControlTransactionType.DataSource = Motor.SAFTPTRepo.DataSet.TransactionType

                '
                ' customer e supplier
                '
                GridControlCustomer.DataSource = Motor.SAFTPTRepo.DataSet.Customer
                GridControlSupplier.DataSource = Motor.SAFTPTRepo.DataSet.Supplier
                '
                ' Aplica automaticamente as regras pre-existentes
                ' Uma que o ficheiro foi aberto
                '
                AplicarRegras()
            End If
            GridEndUpdate()
            Return resposta
        Catch ex As Exception
            ' On an exception the grids may remain detached from their data sources, and the
            ' function ends updates and returns False.
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
            GridEndUpdate()
            Return False
        End Try
    End Function
#End Region

#Region "Custom draw"
    Private Sub GridViewPlanosContasERP_CustomDrawCell(
            sender As Object, e As RowCellCustomDrawEventArgs) _
            Handles GridViewPlanosContas.CustomDrawCell

        Try
            ' IsDataRow excludes group and other non-data rows, which have no PlanoContasERPRow to
            ' read.
            If _
            GridViewPlanosContas.IsDataRow(e.RowHandle) Then

                Dim linha As DataSetERP.PlanoContasERPRow =
                CType(GridViewPlanosContas.GetDataRow(e.RowHandle), _
                      DataSetERP.PlanoContasERPRow)
                ' GetDataRow can return Nothing for a data-row handle, so the handler leaves the
                ' default appearance in that case.
                If _
                IsNothing(linha) _
                Then Exit Sub

                If _
                linha.TipoConta = "CM" Then
                    '
                    ' A verde as contas do tipo CM
                    '
                    e.Appearance.ForeColor = Color.Green

                ElseIf _
                linha.TipoConta = "AI" Then
                    '
                    ' A azul as contas do tipo AI
                    '
                    e.Appearance.ForeColor = Color.Blue

                ElseIf _
                linha.TipoConta = "I" Or _
                linha.TipoConta = "R" Then
                    '
                    ' A cinzento as contas do tipo I ou R
                    '
                    e.Appearance.ForeColor = Color.Gray

                Else
                    '
                    ' Os outros a preto normal
                    '
                    e.Appearance.ForeColor = Color.Black

                End If

            End If

        Catch ex As Exception
            ' A failure while drawing is logged and reported like any other operation, then
            ' drawing continues.
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")

        End Try
    End Sub

    ''' <summary>
    ''' A general ledger row is drawn black only when its grouping category counts as a movement
    ''' account and Motor.PlanoContas has no assignment for it; every other row is drawn gray.
    ''' </summary>
    Private Sub GridViewPlanosContasSAFTPT_CustomDrawCell(
        ByVal sender As Object,
        ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) _
            Handles GridViewGeneralLedger.CustomDrawCell

        Try
            If GridViewGeneralLedger.IsDataRow(e.RowHandle) Then
                Dim linha As SAFTPT.DataSetSAFTPT.GeneralLedgerRow =
                CType(GridViewGeneralLedger.GetDataRow(e.RowHandle), _
                      SAFTPT.DataSetSAFTPT.GeneralLedgerRow)

                ' And does not short-circuit, so Atribuida is evaluated even for rows whose
                ' grouping category is not a movement account.
                If _
                SAFTPT.Repositorio.IsGroupingCategoryMovimento(linha.GroupingCategory) And _
                Not Motor.PlanoContas.Atribuida(linha) Then
                    e.Appearance.ForeColor = Color.Black

                Else
                    e.Appearance.ForeColor = Color.Gray
                End If
            End If

        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
        End Try

    End Sub

#End Region


#Region "Alterar descricao de conta"
    ''' <summary>
    ''' Dispatches on the selected tab's name. Only the plan-of-accounts tab creates a
    ''' description-change rule from RegraEntidadeDe and RegraEntidadePara; the journal and document
    ''' type cases do nothing, and any other tab also returns True.
    ''' </summary>
    Public Function AdicionarRegraDescricaoConta() As Boolean
        Try
            GridBeginUpdate()
            Dim resposta As Boolean = True
            ' The cases compare tab Name strings, so renaming a tab page at design time changes
            ' which branch runs.
            Select Case _
            XtraTabControlMain.SelectedTabPage.Name

                Case XtraTabPageDiarios.Name

                Case XtraTabPagePlanoDeContas.Name
                    If Not Motor.PlanoContas.AdicionarRegraAlteraDescricao(RegraEntidadeDe, RegraEntidadePara) Then
                        resposta = False
                    End If

                Case XtraTabPageTiposDocumento.Name

            End Select

            GridEndUpdate()
            Return resposta

        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
            GridEndUpdate()
            Return False
        End Try

    End Function

#End Region


#Region "Regras"
    ''' <summary>
    ''' Loads the rules through Motor.Regras.Abrir and then re-applies them with
    ''' Motor.AplicarRegras, so the grids reflect the loaded rules straight away.
    ''' </summary>
    Public Overloads Sub AbrirRegras()
        Try
            GridBeginUpdate()
            Motor.Regras.Abrir()
            Motor.AplicarRegras()
            GridEndUpdate()
        Catch ex As System.Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
            GridEndUpdate()
        End Try
    End Sub
#End Region

#Region "Para"
    ''' <summary>
    ''' Sets Motor.ParaProcesso to True and returns immediately; this method neither waits for the
    ''' running process nor resets the flag.
    ''' </summary>
    Public Overloads Sub Para()
        Try
            Motor.ParaProcesso = True
        Catch ex As System.Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub
#End Region

#Region "Importar"
    ''' <summary>
    ''' Brings the report tab to the front before the import starts, then returns Motor.Importar's
    ''' result, or False if it throws.
    ''' </summary>
    Function Importar() As Boolean
        Try
            XtraTabControlMain.SelectedTabPage = XtraTabPageRelatorio
            Return Motor.Importar()
        Catch ex As System.Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
            Return False
        End Try
    End Function
#End Region


#Region "Regras"


    ''' <summary>
    ''' Saves through Motor.Regras.Guardar; failures are logged and shown, and nothing is returned
    ''' to the caller.
    ''' </summary>
    Public Overloads Sub GuardarRegras()
        Try
            Motor.Regras.Guardar()
        Catch ex As System.Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    ''' <summary>
    ''' Delegates the save-as to Motor.Regras.GuardarComo, with the same error handling as
    ''' GuardarRegras.
    ''' </summary>
    Public Overloads Sub GuardarComoRegras()
        Try
            Motor.Regras.GuardarComo()
        Catch ex As System.Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Adds rules according to the selected tab. The plan of accounts uses the RegraEntidadeDe and
    ''' RegraEntidadePara pair; customers and suppliers pass the rows obtained from their SAF-T grid
    ''' view together with MascaraEntidade. The journal and document type tabs add nothing, and the
    ''' result is False only when the chosen Motor call reports failure or an exception occurs.
    ''' </summary>
    Public Function AdicionarRegrasCopiarRenumerar() As Boolean

        Try
            GridBeginUpdate()
            Dim resposta As Boolean =
            True

            '
            ' Adicionar regras de substituição
            '
            Select Case XtraTabControlMain.SelectedTabPage.Name
                Case XtraTabPageDiarios.Name

                Case XtraTabPagePlanoDeContas.Name
                    If Not Motor.PlanoContas.AdicionarRegrasViaMascara(RegraEntidadeDe, RegraEntidadePara) Then
                        resposta =
                        False
                    End If

                Case XtraTabPageTiposDocumento.Name

                Case XtraTabPageClientes.Name
                    If Not Motor.Clientes.AdicionarRegrasViaMascara(ObterDataRowsAPartirDeUmaGridView(GridViewCustomer), _
                    MascaraEntidade) Then
                        resposta =
                        False
                    End If

                Case XtraTabPageFornecedores.Name
                    If Not Motor.Fornecedores.AdicionarRegrasViaMascara(ObterDataRowsAPartirDeUmaGridView(GridViewSupplier), _
                    MascaraEntidade) Then
                        resposta =
                        False
                    End If
            End Select
            ' Reached after any case, including the empty ones, so the updates begun above are
            ' always ended on the normal path.
            GridEndUpdate()
            Return resposta

        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "Importador de SAFT-PT de Contabilidade")
            GridEndUpdate()
            Return False
        End Try

    End Function

End Class

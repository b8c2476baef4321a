' Imports a SAF-T(PT) accounting file into an ERP, exposing the user's import options as bindable
' properties that raise PropertyChanged. Setting ErpBS to a non-null object builds the helpers for
' accounts, journals, document types, rules, customers, suppliers and validations, plus the two
' engines, then refreshes the fiscal year. A refresh loads ERP data through the engines and
' reapplies rules. AbreSAFT loads the file into a fresh repository and reports countries and tax
' IDs that need attention. Importar runs the validations, creates entities, adapts the chart, then
' refreshes and imports movements. Exceptions are logged through Registo and turned into False or
' a silent return rather than rethrown.
Imports System.ComponentModel
Imports Addons.ERP.Primavera.SAFTPT

Friend Class Importador
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' These helper and engine fields stay Nothing until Inicializar runs, which happens only when
    ''' a non-null object is assigned to ErpBS.
    ''' </summary>
    Friend PlanoContas As PlanoContas
    Friend Diarios As Diarios
    Friend TiposDocumento As TiposDocumento
    Friend Clientes As Clientes
    Friend Fornecedores As Fornecedores
    Friend Regras As Regras
    Friend MotorCbl As IMotorCblInterface
    Friend MotorGcp As IMotorGcpInterface
    Friend Validacoes As Validacoes
    ''' <summary>
    ''' AbreSAFT replaces this repository on every call, so data from an earlier file is dropped;
    ''' DataSetSAFTPT always reads through the current instance.
    ''' </summary>
    Friend SAFTPTRepo As New SAFTPT.Repositorio
    Friend DataSetERP As New DataSetERP
    ''' <summary>
    ''' Importar resets this to False at its start; nothing in this class sets it to True.
    ''' </summary>
    Public ParaProcesso As Boolean = False
    Private _VersaoDemo As Boolean = False

    Public Property VersaoDemo() As Boolean
        Get
            Return _VersaoDemo
        End Get
        Set(ByVal value As Boolean)
            _VersaoDemo = value
        End Set
    End Property


    Private _ErpBS As Object

    Public Property ErpBS() As Object
        Get
            Return _ErpBS
        End Get
        Set(ByVal value As Object)
            ' Assigning Nothing is ignored and keeps the previous object; each non-null assignment
            ' rebuilds every helper and engine, discarding whatever state they held.
            If Not IsNothing(value) Then
                _ErpBS = value
                Inicializar(_ErpBS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The collection helpers are created before the engines, and RefrescaExercicio runs last
    ''' because it calls MotorCbl and MotorGcp. If a constructor throws, the exception is logged,
    ''' and the helpers created before it stay assigned while the rest keep their old values.
    ''' </summary>
    Protected Sub Inicializar(ByVal ErpBS As Object)
        Try
            PlanoContas = New PlanoContas(Me)
            Diarios = New Diarios(Me)
            TiposDocumento = New TiposDocumento(Me)
            Regras = New Regras(Me)
            Clientes = New Clientes(Me)
            Fornecedores = New Fornecedores(Me)
            Validacoes = New Validacoes(Me)
            ' The parameter shadows the property, so the engines receive the value just stored in
            ' _ErpBS.
            MotorCbl = New MotorCbl900(Me, ErpBS)
            MotorGcp = New MotorGcp900(Me, ErpBS)
            RefrescaExercicio()
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies rules in a fixed order: account rules, then the account-description rules, then
    ''' journals, document types, customers and suppliers. An exception stops the sequence, so later
    ''' collections get no rules and the "Termina" entry is not written.
    ''' </summary>
    Public Sub AplicarRegras()
        Try
            Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Regras, "Inicia")
            PlanoContas.AplicarRegras()
            PlanoContas.AplicarRegrasAlteraDescricao()
            Diarios.AplicarRegras()
            TiposDocumento.AplicarRegras()
            Clientes.AplicarRegras()
            Fornecedores.AplicarRegras()
            Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Regras, "Termina")
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Collects four string arrays and shows at most two message boxes, one for missing countries
    ''' and one for duplicate tax IDs. Each non-empty array then gets its own warning entry, with
    ''' its items joined by CRLF. For example, two customer countries missing and no other problems
    ''' gives one message box and one warning whose detail has two lines.
    ''' </summary>
    Protected Sub AnalisaPaisNIF()
        Try
            Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Entidades, "Verifica Países")
            Dim PaisesNaoExistentesClientes() As String = Clientes.VerificaEntidadesNoSAFTComPaisEmFaltaNoERP()
            Dim DuplicadosClientes() As String = Clientes.VerificaEntidadesNoSAFTComTaxIDDuplicados()
            Dim PaisesNaoExistentesFornecedores() As String = Fornecedores.VerificaEntidadesNoSAFTComPaisEmFaltaNoERP()
            Dim DuplicadosFornecedores() As String = Fornecedores.VerificaEntidadesNoSAFTComTaxIDDuplicados()
            ' Or evaluates both counts; the message box appears once even when both customers and
            ' suppliers have missing countries.
            If PaisesNaoExistentesClientes.Count > 0 Or PaisesNaoExistentesFornecedores.Count > 0 Then
                MsgBox("Existem Países usados nas Entidades no SAFT-T(PT) que não existem no ERP, verifique o Relatório de Operações", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
                If PaisesNaoExistentesClientes.Count > 0 Then
                    Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "Existem Países (Customer.BiilingAddress.Country) usados nas Entidades no SAFT-T(PT) que não existem no ERP, verifique o Relatório de Operações", Join(PaisesNaoExistentesClientes, vbCrLf))
                End If
                If PaisesNaoExistentesFornecedores.Count > 0 Then
                    Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "Existem Países (Supplier.BiilingAddress.Country) usados nas Entidades no SAFT-T(PT) que não existem no ERP, verifique o Relatório de Operações", Join(PaisesNaoExistentesFornecedores, vbCrLf))
                End If
            End If
            If DuplicadosClientes.Count > 0 Or DuplicadosFornecedores.Count > 0 Then
                MsgBox("Existem NIFs (TaxId) usados nas Entidades no SAFT-T(PT) que estão duplicados, verifique o Relatório de Operações", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
                If DuplicadosClientes.Count > 0 Then
                    Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "Existem NIFs de Clientes (Customer.TaxId) usados nas Entidades no SAFT-T(PT) que estão duplicados, verifique o Relatório de Operações", Join(DuplicadosClientes, vbCrLf))
                End If
                If DuplicadosFornecedores.Count > 0 Then
                    Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "Existem NIFs de Fornecedores (Supplier.TaxId) usados nas Entidades no SAFT-T(PT) que estão duplicados, verifique o Relatório de Operações", Join(DuplicadosFornecedores, vbCrLf))
                End If
            End If
        Catch ex As Exception
            ' This handler logs under a literal category string rather than a CategoriasDeRegisto
            ' value.
            Registo.AdicionaEntrada(EventLogEntryType.Error, "Verifica países e NIFs", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads everything that depends on the destination year. A zero destination year is treated
    ''' as unset and replaced by MotorCbl.DaUltimoAno. Because that assignment goes through the
    ''' property setter, a new nonzero value makes the setter call this method again. The load
    ''' sequence then runs once inside that nested call and once more here. If DaUltimoAno returns
    ''' zero, nothing changes and there is no nested call.
    ''' </summary>
    Public Sub RefrescaExercicio()
        Try
            Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Exercicio, "Atualiza exercício")
            If OpcaoExercicioDestino = 0 Then OpcaoExercicioDestino = MotorCbl.DaUltimoAno
            ' The Exercicios and TiposLancamento setters always raise PropertyChanged, so bound
            ' lists refresh on each reload.
            Exercicios = MotorCbl.ObterExercicios()
            TiposLancamento = MotorCbl.ObterTiposLancamento()
            ' OpcaoTipoLancamento is reset to the engine's base type on every refresh, replacing
            ' any earlier selection.
            OpcaoTipoLancamento = MotorCbl.TipoLancamentoBase
            MotorCbl.CarregaDiarios()
            MotorCbl.CarregaTiposDocumento()
            ' The chart of accounts is loaded for the destination year, so changing that year
            ' reloads a different chart.
            MotorCbl.CarregaPlanoContas(OpcaoExercicioDestino)
            MotorGcp.CarregaPaises()
            MotorGcp.CarregaEntidades()
            ' Rules are reapplied after the loads so they act on the freshly loaded data.
            AplicarRegras()
            Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Exercicio, "Terminou de atualizar o exercício")
        Catch ex As Exception
            Registo.AdicionaEntrada(EventLogEntryType.Error, "Refresca Exercício", ex)
        End Try
    End Sub

    Friend ReadOnly Property DataSetSAFTPT() As SAFTPT.DataSetSAFTPT
        Get
            Return SAFTPTRepo.DataSet
        End Get
    End Property


    ''' <summary>
    ''' Runs all read-only validations before any write step and returns False at the first one that
    ''' fails. The movement checks run only when OpcaoImportarMovimentos is on. Among those, the
    ''' zero-movement check is skipped when OpcaoIgnorarMovimentosZero is True. The unbalanced check
    ''' is skipped when OpcaoPermiteMovimentosNaoBalanceados is True.
    ''' </summary>
    Public Function Importar() As Boolean
        ParaProcesso = False
        Try
            Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Importador, "Inicia Importação")
            If Not Validacoes.ValidaExerciciosCBL() Then Return False
            If Not Validacoes.ValidaExercicioSAFTPT() Then Return False
            If Not Validacoes.ValidaNIF() Then Return False
            If Not Validacoes.ValidaDimensaoContaPlanoContas() Then Return False
            If OpcaoImportarMovimentos Then
                If Not Validacoes.ValidaConversoes() Then Return False
                If Not Validacoes.ValidaPaisesEmTransaccoes() Then Return False
                ' A single-line nested If: opening-movement data is validated only when
                ' OpcaoCriaDocumentoAbertura is on.
                If OpcaoCriaDocumentoAbertura Then If Not Validacoes.ValidaDadosMovimentoAbertura() Then Return False
                If Not Validacoes.ValidaDocArchivalNumberNaoNumericos() Then Return False
                If Not Validacoes.ValidaColisaoDocumentos() Then Return False
                If Not OpcaoIgnorarMovimentosZero Then
                    If Not Validacoes.ValidaExistenciaMovimentoZero() Then Return False
                End If
                If Not OpcaoPermiteMovimentosNaoBalanceados Then
                    If Not Validacoes.ValidaExistenciaMovimentoNaoBlanceados() Then Return False
                End If
            End If
            ' From here on the steps write to the ERP. If entity creation fails, the chart is not
            ' adapted and nothing is imported.
            If Not MotorGcp.CriarEntidades Then Return False
            If Not MotorCbl.AdaptarPlano() Then Return False
            If OpcaoImportarMovimentos Then
                ' Refreshing after entities and the chart have changed reloads them and reapplies
                ' rules. Conversions are then checked again, and line accounts are checked against
                ' the reloaded chart before movements are imported.
                RefrescaExercicio()
                If Not Validacoes.ValidaConversoes() Then Return False
                If Not Validacoes.ValidaLineAccountIdParaPlanoContas() Then Return False
                ' The engine's import result becomes the result of the whole import.
                Return MotorCbl.ImportarMovimentos
            Else
                Return True
            End If
        Catch ex As Exception
            ' Any exception, including one from a validation or an engine, is logged and reported
            ' as False.
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The repository is replaced before loading, so a failed load still discards the previous
    ''' file. The three filter options are copied in before Carregar, so later changes to them take
    ''' effect only on the next open. On failure, the repository's errors are joined with CRLF and
    ''' logged, and the country and tax-ID analysis is skipped.
    ''' </summary>
    Public Function AbreSAFT() As Boolean
        Try
            Registo.AdicionaEntrada(EventLogEntryType.Information, "SAF-T(PT)", "Abre SAF-T(PT)")
            SAFTPTRepo = New SAFTPT.Repositorio
            SAFTPTRepo.RemoverContasSemMovimentoNoGeneralLedger = OpcaoSaftptMostrarApenasContasComMovimento
            SAFTPTRepo.RemoverCustomersSemMovimentoEmTransactions = OpcaoSaftptMostrarApenasCustomersComMovimento
            SAFTPTRepo.RemoverSuppliersSemMovimentoEmTransactions = OpcaoSaftptMostrarApenasSuppliersComMovimento
            If Not SAFTPTRepo.Carregar() Then
                Registo.AdicionaEntrada(EventLogEntryType.Error, "SAF-T(PT)", "Não foi possível abrir o SAF-T(PT)", Join(SAFTPTRepo.Erros.ToArray, vbCrLf))
                Return False
            End If
            AnalisaPaisNIF()
            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.SAFT, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike the option setters below, this setter and the one for Exercicios notify even when the
    ''' new array equals the old one.
    ''' </summary>
    Protected _TiposLancamento() As String
    <Bindable(True, BindingDirection.TwoWay)> Public Property TiposLancamento() As String()
        Get
            Return _TiposLancamento
        End Get
        Set(ByVal value As String())
            _TiposLancamento = value
            NotifyPropertyChanged("TiposLancamento")
        End Set
    End Property

    Protected _Exercicios() As Integer
    <Bindable(True, BindingDirection.TwoWay)> Public Property Exercicios() As Integer()
        Get
            Return _Exercicios
        End Get
        Set(ByVal value As Integer())
            _Exercicios = value
            NotifyPropertyChanged("Exercicios")
        End Set
    End Property

    Protected _OpcaoRenumerarMovimentos As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoRenumerarMovimentos() As Boolean
        Get
            Return _OpcaoRenumerarMovimentos
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoRenumerarMovimentos <> value Then
                _OpcaoRenumerarMovimentos = value
                NotifyPropertyChanged("OpcaoRenumerarMovimentos")
            End If
        End Set
    End Property


    Private __ExercioOrigem As Integer

    ''' <summary>
    ''' Protected wrapper over the private field; the public ExercioOrigem setter goes through it
    ''' and always notifies.
    ''' </summary>
    Protected Property _ExercioOrigem() As Integer
        Get
            Return __ExercioOrigem
        End Get
        Set(ByVal value As Integer)
            __ExercioOrigem = value
        End Set
    End Property

    <Bindable(True, BindingDirection.TwoWay)> Public Property ExercioOrigem() As Integer
        Get
            Return _ExercioOrigem
        End Get
        Set(ByVal value As Integer)
            _ExercioOrigem = value
            NotifyPropertyChanged("ExercioOrigem")
        End Set
    End Property

    Protected _OpcaoExercicioDestino As Integer
    ''' <summary>
    ''' Setting a different year reloads the ERP data and reapplies rules before notifying.
    ''' Listeners therefore see the change only after the reload, and setting the same year does
    ''' nothing.
    ''' </summary>
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoExercicioDestino() As Integer
        Get
            Return _OpcaoExercicioDestino
        End Get
        Set(ByVal value As Integer)
            If _OpcaoExercicioDestino <> value Then
                _OpcaoExercicioDestino = value
                RefrescaExercicio()
                NotifyPropertyChanged("OpcaoExercicioDestino")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as Integer behind a Boolean property, so VB converts True to -1 on write and back to
    ''' True on read; the &lt;&gt; comparison works after the same conversion.
    ''' </summary>
    Protected _OpcaoIgnorarMovimentosZero As Integer = True

    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoIgnorarMovimentosZero() As Boolean
        Get
            Return _OpcaoIgnorarMovimentosZero
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoIgnorarMovimentosZero <> value Then
                _OpcaoIgnorarMovimentosZero = value
                NotifyPropertyChanged("OpcaoIgnorarMovimentosZero")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Integer-backed like OpcaoIgnorarMovimentosZero; when True, Importar skips the
    ''' unbalanced-movement check.
    ''' </summary>
    Protected _OpcaoPermiteMovimentosNaoBalanceados As Integer = False

    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoPermiteMovimentosNaoBalanceados() As Boolean
        Get
            Return _OpcaoPermiteMovimentosNaoBalanceados
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoPermiteMovimentosNaoBalanceados <> value Then
                _OpcaoPermiteMovimentosNaoBalanceados = value
                NotifyPropertyChanged("OpcaoPermiteMovimentosNaoBalanceados")
            End If
        End Set
    End Property

    Protected _OpcaoSimularImportarMovimentos As Boolean = False
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoSimularImportarMovimentos() As Boolean
        Get
            Return _OpcaoSimularImportarMovimentos
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoSimularImportarMovimentos <> value Then
                _OpcaoSimularImportarMovimentos = value
                NotifyPropertyChanged("OpcaoSimularImportarMovimentos")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gates every movement validation in Importar and the final movement import; when False,
    ''' Importar ends after entities and the chart are handled.
    ''' </summary>
    Protected _OpcaoImportarMovimentos As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoImportarMovimentos() As Boolean
        Get
            Return _OpcaoImportarMovimentos
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoImportarMovimentos <> value Then
                _OpcaoImportarMovimentos = value
                NotifyPropertyChanged("OpcaoImportarMovimentos")
            End If
        End Set
    End Property

    Protected _OpcaoInserirInformacaoRecapitulativos As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoInserirInformacaoRecapitulativos() As Boolean
        Get
            Return _OpcaoInserirInformacaoRecapitulativos
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoInserirInformacaoRecapitulativos <> value Then
                _OpcaoInserirInformacaoRecapitulativos = value
                NotifyPropertyChanged("OpcaoInserirInformacaoRecapitulativos")
            End If
        End Set
    End Property


    Protected _OpcaoTipoLancamento As String
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoTipoLancamento() As String
        Get
            Return _OpcaoTipoLancamento
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so changing one to
            ' the other raises no notification.
            If _OpcaoTipoLancamento <> value Then
                _OpcaoTipoLancamento = value
                NotifyPropertyChanged("OpcaoTipoLancamento")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This option and the customer and supplier variants below are read only in AbreSAFT, when the
    ''' repository is created.
    ''' </summary>
    Protected _OpcaoSaftptMostrarApenasContasComMovimento As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoSaftptMostrarApenasContasComMovimento() As Boolean
        Get
            Return _OpcaoSaftptMostrarApenasContasComMovimento
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoSaftptMostrarApenasContasComMovimento <> value Then
                _OpcaoSaftptMostrarApenasContasComMovimento = value
                NotifyPropertyChanged("OpcaoSaftptMostrarApenasContasComMovimento")
            End If
        End Set
    End Property

    Protected _OpcaoSaftptMostrarApenasCustomersComMovimento As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoSaftptMostrarApenasCustomersComMovimento() As Boolean
        Get
            Return _OpcaoSaftptMostrarApenasCustomersComMovimento
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoSaftptMostrarApenasCustomersComMovimento <> value Then
                _OpcaoSaftptMostrarApenasCustomersComMovimento = value
                NotifyPropertyChanged("OpcaoSaftptMostrarApenasCustomersComMovimento")
            End If
        End Set
    End Property

    Protected _OpcaoSaftptMostrarApenasSuppliersComMovimento As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoSaftptMostrarApenasSuppliersComMovimento() As Boolean
        Get
            Return _OpcaoSaftptMostrarApenasSuppliersComMovimento
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoSaftptMostrarApenasSuppliersComMovimento <> value Then
                _OpcaoSaftptMostrarApenasSuppliersComMovimento = value
                NotifyPropertyChanged("OpcaoSaftptMostrarApenasSuppliersComMovimento")
            End If
        End Set
    End Property

    Protected _OpcaoPermiteAlterarContaIntegradoraParaMovimento As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoPermiteAlterarContaIntegradoraParaMovimento() As Boolean
        Get
            Return _OpcaoPermiteAlterarContaIntegradoraParaMovimento
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoPermiteAlterarContaIntegradoraParaMovimento <> value Then
                _OpcaoPermiteAlterarContaIntegradoraParaMovimento = value
                NotifyPropertyChanged("OpcaoPermiteAlterarContaIntegradoraParaMovimento")
            End If
        End Set
    End Property

    Protected _OpcaoCriarClientes As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoCriarClientes() As Boolean
        Get
            Return _OpcaoCriarClientes
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoCriarClientes <> value Then
                _OpcaoCriarClientes = value
                NotifyPropertyChanged("OpcaoCriarClientes")
            End If
        End Set
    End Property

    Protected _OpcaoPermiteSubstituirMovimentos As Boolean
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoPermiteSubstituirMovimentos() As Boolean
        Get
            Return _OpcaoPermiteSubstituirMovimentos
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoPermiteSubstituirMovimentos <> value Then
                _OpcaoPermiteSubstituirMovimentos = value
                NotifyPropertyChanged("OpcaoPermiteSubstituirMovimentos")
            End If
        End Set
    End Property

    ''' <summary>
    ''' When True, Importar also runs ValidaDadosMovimentoAbertura before any write step.
    ''' </summary>
    Protected _OpcaoCriaDocumentoAbertura As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoCriaDocumentoAbertura() As Boolean
        Get
            Return _OpcaoCriaDocumentoAbertura
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoCriaDocumentoAbertura <> value Then
                _OpcaoCriaDocumentoAbertura = value
                NotifyPropertyChanged("OpcaoCriaDocumentoAbertura")
            End If
        End Set
    End Property

    Protected _DiarioAbertura As String
    <Bindable(True, BindingDirection.TwoWay)> Public Property DiarioAbertura() As String
        Get
            Return _DiarioAbertura
        End Get
        Set(ByVal value As String)
            If _DiarioAbertura <> value Then
                _DiarioAbertura = value
                NotifyPropertyChanged("DiarioAbertura")
            End If
        End Set
    End Property

    Protected _OpcaoTipoDocumentoAbertura As String
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoTipoDocumentoAbertura() As String
        Get
            Return _OpcaoTipoDocumentoAbertura
        End Get
        Set(ByVal value As String)
            If _OpcaoTipoDocumentoAbertura <> value Then
                _OpcaoTipoDocumentoAbertura = value
                NotifyPropertyChanged("OpcaoTipoDocumentoAbertura")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Day and month of the opening document are kept as strings; no conversion or range check
    ''' happens in this class.
    ''' </summary>
    Protected _OpcaoDiaAbertura As String
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoDiaAbertura() As String
        Get
            Return _OpcaoDiaAbertura
        End Get
        Set(ByVal value As String)
            If _OpcaoDiaAbertura <> value Then
                _OpcaoDiaAbertura = value
                NotifyPropertyChanged("OpcaoDiaAbertura")
            End If
        End Set
    End Property

    Protected _OpcaoMesAbertura As String
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoMesAbertura() As String
        Get
            Return _OpcaoMesAbertura
        End Get
        Set(ByVal value As String)
            If _OpcaoMesAbertura <> value Then
                _OpcaoMesAbertura = value
                NotifyPropertyChanged("OpcaoMesAbertura")
            End If
        End Set
    End Property


    Protected _OpcaoCriarFornecedores As Boolean = True
    <Bindable(True, BindingDirection.TwoWay)> Public Property OpcaoCriarFornecedores() As Boolean
        Get
            Return _OpcaoCriarFornecedores
        End Get
        Set(ByVal value As Boolean)
            If _OpcaoCriarFornecedores <> value Then
                _OpcaoCriarFornecedores = value
                NotifyPropertyChanged("OpcaoCriarFornecedores")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The methods above log through this instance via the Registo property. Replacing it redirects
    ''' later entries, and the setter raises no notification.
    ''' </summary>
    Private _Registo As New Registo.Registo(1)

    Public Property Registo() As Registo.Registo
        Get
            Return _Registo
        End Get
        Set(ByVal value As Registo.Registo)
            _Registo = value
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The name passed must match the property name exactly for bound controls to pick up the
    ''' change.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

End Class

' Reads reference data from the Primavera accounting module into the DataSetERP tables, and turns
' SAF-T transactions into ERP accounting documents. Each loader clears its table and walks a
' StdBELista from Inicio until NoFim, adding one row per record. It then accepts the changes and
' writes a success entry, or the caught exception, to Importador.Registo, so errors are logged
' rather than thrown. ImportarMovimentos may first create an opening document, then calls
' CriaNovoDocumento for each SAF-T Transaction row, stopping on the first failure or a stop
' request. ConfirmarGravacaoDocumento combines the zero-total and balance checks with the importer
' options to decide whether a document is saved. AdaptarPlano first creates accounts in Conta
' order, then copies descriptions wherever a rule matches both a ledger row and an ERP account.
Imports Interop.ErpBS900
Imports Interop.ICblBS900
Imports Interop.StdBE900
Imports Interop.CblBE900
Imports Interop.GcpBE900

Imports Addons.ERP.Primavera.Contabilidade.Util

Partial Friend Class MotorCbl
    Inherits BaseClass

    ''' <summary>
    ''' Hands the importer to the base constructor; the rest of the class reads options, the log and
    ''' the stop flag through Me.Importador.
    ''' </summary>
    Sub New(ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub

#Region " Criar Objectos e Preencher DataSetERP"

    ''' <summary>
    ''' Obter todos os Tipos de Lancamento necessários.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ObterTiposLancamento() As String()
        ' The list is created outside the Try so that the final Return always yields an array,
        ' never Nothing: it is empty when ERP is unset and partial if reading failed midway.
        Dim Lista As List(Of String) = New List(Of String)
        Try
            If Not IsNothing(Me.ERP) Then
                Dim TiposLancamento As ICblBSTiposLancamento
                TiposLancamento = Me.ERP.Contabilidade.TiposLancamento


                Dim l As StdBELista
                l = TiposLancamento.ListaTiposLancamento()
                ' Do...Loop Until runs its body before testing NoFim, so the Vazia check is what
                ' keeps an empty list from being read at all.
                If Not l.Vazia Then
                    l.Inicio()
                    Do
                        Lista.Add(l.Valor("TipoLancamento"))
                        l.Seguinte()
                    Loop Until l.NoFim
                End If

            End If

            ' This success entry is also written when ERP is Nothing and nothing was read.
            Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.TipoLancamento, "Obter Tipos de Lançamento", 1)
        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.TipoLancamento, ex, 1)
        End Try
        Return Lista.ToArray
    End Function

    ''' <summary>
    ''' Preenche o dataSet com todos os diarios exixtentes na aplicacao.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CarregaDiarios()
        Try
            ' Clear followed by AcceptChanges leaves the table empty with no pending row states,
            ' so a reload never mixes old and new journals.
            Me.DataSetERP.Diario.Clear()
            Me.DataSetERP.Diario.AcceptChanges()

            Dim l As StdBELista

            ' ERP is not checked here; if it is unset, the member access throws and the catch logs
            ' the exception under the Diario category.
            l = Me.ERP.Contabilidade.Diarios.LstDiarios()
            If Not l.Vazia Then
                l.Inicio()
                Do
                    Dim RegistoNovo As DataSetERP.DiarioRow
                    RegistoNovo = Me.DataSetERP.Diario.NewDiarioRow
                    RegistoNovo.Diario = l.Valor("Diario")
                    RegistoNovo.Descricao = l.Valor("Descricao")
                    Me.DataSetERP.Diario.Rows.Add(RegistoNovo)
                    l.Seguinte()
                Loop Until l.NoFim
                ' AcceptChanges marks the loaded rows as Unchanged, so any later row-state check
                ' sees only edits made after the load.
                Me.DataSetERP.Diario.AcceptChanges()

            End If
            Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Diario, "Carrega Diários", 1)
        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Diario, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Preenche o dataSet com todos os tipos de documento existentes na aplicacao.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CarregaTiposDocumento()
        Try
            Me.DataSetERP.TipoDocumento.Clear()
            Me.DataSetERP.TipoDocumento.AcceptChanges()

            Dim l As StdBELista

            ' The document type code is read from the "Documento" column and stored in the
            ' TipoDocumento field.
            l = Me.ERP.Contabilidade.tiposdocumento.LstTiposDocumento
            If Not l.Vazia Then
                l.Inicio()
                Do
                    Dim RegistoNovo As DataSetERP.TipoDocumentoRow
                    RegistoNovo = Me.DataSetERP.TipoDocumento.NewTipoDocumentoRow
                    RegistoNovo.TipoDocumento = l.Valor("Documento")
                    RegistoNovo.Descricao = l.Valor("Descricao")

                    Me.DataSetERP.TipoDocumento.Rows.Add(RegistoNovo)
                    l.Seguinte()
                Loop Until l.NoFim
                Me.DataSetERP.TipoDocumento.AcceptChanges()

            End If
            Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.TiposDocumentos, "Carrega Tipos de Documento", 1)
        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.TiposDocumentos, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Preenche o datatable com as Contas existentes no BSO.
    ''' </summary>
    ''' <param name="Exercicio">Exercicio de Destino</param>
    ''' <remarks></remarks>
    Public Sub CarregaPlanoContas(Exercicio As Integer)
        Try
            ' A zero year is rejected before the table is cleared, so a previously loaded chart of
            ' accounts stays intact and an Error entry is logged.
            If Exercicio = 0 Then
                Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.PlanoContas, "O exercíco está errado", "Exercicio = 0", 1)
                Exit Sub
            End If
            Me.DataSetERP.PlanoContasERP.Clear()
            Me.DataSetERP.PlanoContasERP.AcceptChanges()

            Dim l As StdBELista
            ' LstContas returns the accounts of every year; only the rows whose Ano equals
            ' Exercicio are copied into PlanoContasERP.
            l = Me.ERP.Contabilidade.PlanoContas.LstContas()

            If Not l.Vazia Then
                l.Inicio()
                Do
                    'Filtrar Ano pedido
                    If l.Valor("Ano") = Exercicio Then
                        Dim RegistoNovo As DataSetERP.PlanoContasERPRow
                        RegistoNovo = Me.DataSetERP.PlanoContasERP.NewPlanoContasERPRow
                        RegistoNovo.Conta = l.Valor("Conta")
                        RegistoNovo.Descricao = l.Valor("Descricao")
                        RegistoNovo.TipoConta = l.Valor("TipoConta")

                        Me.DataSetERP.PlanoContasERP.Rows.Add(RegistoNovo)
                    End If
                    ' Seguinte sits outside the year filter so the cursor also advances past the
                    ' accounts of other years; inside the If, a skipped record would repeat
                    ' forever.
                    l.Seguinte()
                Loop Until l.NoFim
                Me.DataSetERP.PlanoContasERP.AcceptChanges()

            End If
            Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Carrega Plano Contas", 1)
        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.PlanoContas, ex, 1)
        End Try

    End Sub

#End Region

#Region "Movimentos"

    ''' <summary>
    ''' Obtem todas os Exercicios na aplicacao.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function ObterExercicios() As Integer()
        Try
            If Me.ERP Is Nothing Then
                ' Returns an empty array when there is no ERP, but Nothing when an exception is
                ' caught, so callers must handle both results.
                Return New Integer() {}
            End If
            Dim Lista As New List(Of Integer)
            Dim l As StdBELista
            l = Me.ERP.Contabilidade.ExerciciosCBL.LstExercicios
            If Not l.Vazia Then
                l.Inicio()
                Do
                    Lista.Add(l.Valor("Ano"))
                    l.Seguinte()
                Loop Until l.NoFim
            End If
            Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Exercicio, "Obter Exercicios", 1)

            Return Lista.ToArray

        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Exercicio, ex, 1)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Fills Documentos with each distinct Ano, Diario, NumDiario and TipoLancamento combination
    ''' among the existing ERP movements of the target year chosen in the importer options.
    ''' </summary>
    Public Sub ObterChavesMovimentos()
        Try
            If IsNothing(Me.ERP) Then Exit Sub

            Me.DataSetERP.Documentos.Clear()
            Me.DataSetERP.Documentos.AcceptChanges()

            Dim l As StdBELista
            ' The target year is appended directly to the WHERE clause text; DISTINCT collapses
            ' the many movement lines of one journal entry into a single key row.
            l = Me.ERP.Consulta("SELECT DISTINCT Ano, Diario, NumDiario ,[TipoLancamento] FROM [Movimentos] WHERE Ano = " & Me.Importador.OpcaoExercicioDestino)
            If Not l.Vazia Then
                l.Inicio()
                Do
                    Dim RegistoNovo As DataSetERP.DocumentosRow
                    RegistoNovo = Me.DataSetERP.Documentos.NewDocumentosRow
                    RegistoNovo.Ano = l.Valor("Ano")
                    RegistoNovo.Diario = l.Valor("Diario")
                    RegistoNovo.NumDiario = l.Valor("NumDiario")
                    RegistoNovo.TipoLancamento = l.Valor("TipoLancamento")

                    Me.DataSetERP.Documentos.Rows.Add(RegistoNovo)
                    l.Seguinte()
                Loop Until l.NoFim
            End If

            Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Obter Chaves Movimentos", 1)
        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
        End Try

    End Sub

    ''' <summary>
    ''' Verifica se o documento tem o total a débito e o total a crédito a zeros
    ''' </summary>
    ''' <param name="CblBEDocumento">Document a ser verificado</param>
    ''' <returns>True se os totais a débito e a crédito são 0, False caso contrário ou numa situação de erro</returns>
    ''' <remarks></remarks>
    Protected Function VerificaMovimentoIgual0(ByVal CblBEDocumento As CblBEDocumento) As Boolean
        Try
            Dim TotalDebito As Double
            Dim TotalCredito As Double

            ' LinhasGeral is indexed from 1 to NumItens here. With no lines, the loop does not run
            ' and both totals stay 0, so the document counts as zero. Lines whose Natureza is
            ' neither "D" nor "C" are not summed.
            For index As Integer = 1 To CblBEDocumento.LinhasGeral.NumItens
                If CblBEDocumento.LinhasGeral.Edita(index).Natureza = "D" Then
                    TotalDebito += CblBEDocumento.LinhasGeral.Edita(index).Valor
                Else
                    If CblBEDocumento.LinhasGeral.Edita(index).Natureza = "C" Then
                        TotalCredito += CblBEDocumento.LinhasGeral.Edita(index).Valor
                    End If
                End If
            Next

            ' Both totals must be exactly 0: debit 100 with credit 0 returns False, and so does
            ' debit 50 with credit -50.
            If TotalDebito = 0 And TotalCredito = 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Verifica se o documento a criar necessita de sofrer gravação
    ''' </summary>
    ''' <param name="CblBEDocumento">Documento que contem os dados a gravar</param>
    ''' <returns>True se deve gravar, False se por algum motivo definido não deve ser gravado o documento</returns>
    ''' <remarks></remarks>
    Protected Function ConfirmarGravacaoDocumento(ByVal CblBEDocumento As CblBEDocumento, ByVal TransactionRow As SAFTPT.DataSetSAFTPT.TransactionRow) As Boolean

        Try
            'Movimento 0
            If Me.Importador.OpcaoIgnorarMovimentosZero Then 'Se é para ignorar os movimentos a zero
                ' With the ignore option on, a zero document is logged as Information and accepted
                ' at once (True), skipping the balance check. A non-zero document goes on to the
                ' balance checks below.
                If Not VerificaMovimentoIgual0(CblBEDocumento) Then 'O documento não tem débitos ou crédito = 0
                    GoTo continuar
                Else
                    Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Ignora Movimento com Débito = 0 ou Crédito = 0", DetalheTransactionParatexto(TransactionRow), 1)
                    Return True
                End If
            Else
                ' With the option off, a zero document is logged as an Error and refused (False);
                ' a non-zero one falls through to the balance checks.
                If VerificaMovimentoIgual0(CblBEDocumento) Then 'O documento tem débitos ou créditos a 0
                    Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.Movimentos, "Ignora Movimento com Débito = 0 ou Crédito = 0", DetalheTransactionParatexto(TransactionRow), 1)
                    Return False
                End If

            End If

' Overall, False comes only from a disabled option meeting a zero or unbalanced document, or from
' a caught exception; every other path ends in True.
continuar:
            'Movimento não Balanceado
            If Me.Importador.OpcaoPermiteMovimentosNaoBalanceados Then
                ' With unbalanced movements allowed, an unbalanced document is logged as
                ' Information and accepted; a balanced one reaches continuar2 and is accepted as
                ' well.
                If Not VerificaMovimentoNaoBalanceado(CblBEDocumento) Then 'Se o movimento é balanceado
                    'Vai para a gravação do movimento
                    GoTo continuar2
                Else
                    'Se é desbalanceado regista e grava
                    Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Movimento não Balanceado", DetalheTransactionParatexto(TransactionRow), 1)
                    Return True ' Se é um movimento desbalanceado
                End If
            Else
                ' With unbalanced movements not allowed, an unbalanced document is logged as an
                ' Error and refused, while a balanced one is accepted.
                If VerificaMovimentoNaoBalanceado(CblBEDocumento) Then 'Se está desbalanceado, não grava
                    Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.Movimentos, "Movimento não Balanceado", DetalheTransactionParatexto(TransactionRow), 1)
                    Return False
                Else
                    GoTo continuar2
                End If
            End If

continuar2:
            Return True

        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Verifica se o Documento tem movimentos que estão desbalanceados
    ''' </summary>
    ''' <param name="CblBEDocumento">Documento a verificar os seus movimentos</param>
    ''' <returns>True se o documento tem movimentos desbalanceados, False caso contrário ou numa situação de erro</returns>
    ''' <remarks></remarks>
    Protected Function VerificaMovimentoNaoBalanceado(ByVal CblBEDocumento As CblBEDocumento) As Boolean
        Try
            Dim TotalDebito As Double
            Dim TotalCredito As Double

            For index As Integer = 1 To CblBEDocumento.LinhasGeral.NumItens
                If CblBEDocumento.LinhasGeral.Edita(index).Natureza = "D" Then
                    TotalDebito += CblBEDocumento.LinhasGeral.Edita(index).Valor
                Else
                    If CblBEDocumento.LinhasGeral.Edita(index).Natureza = "C" Then
                        TotalCredito += CblBEDocumento.LinhasGeral.Edita(index).Valor
                    End If
                End If
            Next
            ' Absolute totals are compared with a 0.01 tolerance, which also absorbs Double
            ' rounding. For example, D 100.00 against C 99.995 differs by 0.005 and counts as
            ' balanced, while C 99.98 differs by 0.02 and does not. Debit 100 against credit -100
            ' also counts as balanced.
            If Math.Abs(Math.Abs(TotalDebito) - Math.Abs(TotalCredito)) >= 0.01 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Para cada Transcition do ficheiro SAFT cria um documento no ERP, tendo em conta so parametros de renumeração, totais 0 ou não balanceamento
    ''' </summary>
    ''' <returns>True se no final do processamento não forem registrados erros, caso contrário Falso</returns>
    ''' <remarks></remarks>
    Public Function ImportarMovimentos() As Boolean
        Try
            ' The opening document is created before any transaction, and its failure ends the
            ' import with False before any movement is processed.
            If Me.Importador.OpcaoCriaDocumentoAbertura Then
                'Se foi definido que cria documento de abertura de exercicio, devido a existencia de contas I ou R, vai criar o documento de abertura
                Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Cria documento de Abertura", 1)
                If Not CriaDocumentoAbertura() Then
                    Return False
                End If
            End If

            Dim QuantidadeImportada As Integer = 0
            Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Iniciou Importação de Movimentos", 1)
            ' Rows are processed in Transaction table order. The first CriaNovoDocumento that
            ' returns False ends the import, and nothing in this method undoes documents already
            ' created.
            For Each TransactionRow As SAFTPT.DataSetSAFTPT.TransactionRow In Me.DataSetSAFTPT.Transaction.Rows
                If CriaNovoDocumento(TransactionRow, Me.Importador.OpcaoRenumerarMovimentos) = False Then
                    Return False
                End If
                ' DoEvents lets the Windows Forms message loop run between documents, so the
                ' window stays responsive before ParaProcesso is checked.
                Windows.Forms.Application.DoEvents()
                QuantidadeImportada += 1
                ' A stop request returns False, so the caller sees it the same way as a failed
                ' import.
                If Me.Importador.ParaProcesso Then Return False

                'REALIZA SÓ 250 Registros - VERSÃO DE DEMONSTRAÇÃO
                If Me.Importador.VersaoDemo And QuantidadeImportada >= 250 Then
                    ' In demo mode, the 250th processed row ends the import with True, after three
                    ' log entries and a modal message box that blocks until it is dismissed.
                    Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "RALRIVEL Versão de Demonstração", 1)
                    Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Atingiu o máximo de registos para Versão de Demonstração", 1)
                    MsgBox("Atingiu o máximo de registos para Versão de Demonstração", MsgBoxStyle.OkOnly, "RALRIVEL Versão de Demonstração")
                    Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Terminou a Importação de Movimentos", 1)
                    Return True
                End If
            Next

            ' This closing entry is reached only when every Transaction row was processed without
            ' failure or stop.
            Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Terminou a Importação de Movimentos", 1)
            Return True
        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True only if every account creation and every description change succeeded and no
    ''' stop was requested; the first False ends the method.
    ''' </summary>
    Public Function AdaptarPlano() As Boolean
        Try
            ' The accounts are sorted by Conta, so a code such as 21 is created before 211, which
            ' begins with it.
            Dim ListadePlanoContasERP = (From PlanoContasERPRow As DataSetERP.PlanoContasERPRow In Me.DataSetERP.PlanoContasERP.Rows Select PlanoContasERPRow Order By PlanoContasERPRow.Conta)

            'CRIA CONTAS
            For Each PlanoContasERPRow As DataSetERP.PlanoContasERPRow In ListadePlanoContasERP
                If CriarContaPlanoContas(PlanoContasERPRow) = False Then
                    Return False
                End If
                If Me.Importador.ParaProcesso Then Return False
                Windows.Forms.Application.DoEvents()
            Next

            ' Each rule pairs a SAF-T general ledger AccountID with an ERP Conta whose description
            ' should be replaced.
            Dim ListaCopiarDescricao = (From RegrasPlanoContasCopiarDescricaoRow As DataSetERP.RegrasAlteraDescricaoPlanoContasRow In Me.DataSetERP.RegrasAlteraDescricaoPlanoContas.Rows Select RegrasPlanoContasCopiarDescricaoRow)

            'ALTERA DESCRIÇÂO Contas
            For Each PlanoContasAlteraDescricaoRow As DataSetERP.RegrasAlteraDescricaoPlanoContasRow In ListaCopiarDescricao
                Dim GeneralLedgerRow As SAFTPT.DataSetSAFTPT.GeneralLedgerRow = Me.DataSetSAFTPT.GeneralLedger.FindByAccountID(PlanoContasAlteraDescricaoRow.AccountID)
                Dim PlanoContasERPRow As DataSetERP.PlanoContasERPRow = Me.DataSetERP.PlanoContasERP.FindByConta(PlanoContasAlteraDescricaoRow.Conta)
                ' A rule whose AccountID or Conta is not found is skipped without a log entry; the
                ' stop flag and DoEvents are reached only for matched rules.
                If Not IsNothing(GeneralLedgerRow) And Not IsNothing(PlanoContasERPRow) Then

                    If AlteraDescricaoContaPlanoContas(GeneralLedgerRow, PlanoContasERPRow) = False Then
                        Return False
                    End If
                    If Me.Importador.ParaProcesso Then Return False
                    Windows.Forms.Application.DoEvents()
                End If

            Next

            ' The success entry is written only after both passes have finished without failure or
            ' stop.
            Me.Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Adaptar o Plano de Contas", 1)

            Return True
        Catch ex As Exception
            Me.Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try

    End Function

#End Region


End Class

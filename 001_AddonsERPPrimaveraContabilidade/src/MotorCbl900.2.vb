Imports Interop
Imports SAFTPT

Partial Class MotorCbl900

#Region "Classe Movimentos"
    ''' <summary>
    ''' Creates the opening document: one line for each movement account of the GeneralLedger with
    ''' an opening balance, posted to the account its rule gives. An account with both balances
    ''' gets the difference. With the simulation option the document is built but not saved.
    ''' </summary>
    Protected Function CriaDocumentoAbertura() As Boolean
        Try
            Dim Documento As New CblBE900.CblBEDocumento
            Documento.Ano = CShort(Importador.OpcaoExercicioDestino)
            Documento.Mes = CShort(Importador.OpcaoMesAbertura)
            Documento.Dia = CShort(Importador.OpcaoDiaAbertura)
            ' Month 0 is the opening period and 13 to 15 the closing ones; the date falls in the
            ' nearest calendar month, on the chosen day or that month's last.
            Dim MesData As Integer = Math.Min(Math.Max(CInt(Documento.Mes), 1), 12)
            Documento.Data = New Date(Documento.Ano, MesData, Math.Min(CInt(Documento.Dia), Date.DaysInMonth(Documento.Ano, MesData)))
            Documento.Diario = Importador.DiarioAbertura
            Documento.Doc = Importador.OpcaoTipoDocumentoAbertura
            Documento.TipoLancamento = Importador.OpcaoTipoLancamento
            Documento.Descricao = "Abertura " & Documento.Ano

            Dim ContasComSaldo = From GeneralLedgerRow In DataSetSAFTPT.GeneralLedger
                                 Where Repositorio.IsGroupingCategoryMovimento(GeneralLedgerRow.GroupingCategory) And (GeneralLedgerRow.OpeningDebitBalance <> 0 Or GeneralLedgerRow.OpeningCreditBalance <> 0)
                                 Order By GeneralLedgerRow.AccountID

            For Each GeneralLedgerRow In ContasComSaldo
                Dim Saldo As Double = CDbl(GeneralLedgerRow.OpeningDebitBalance) - CDbl(GeneralLedgerRow.OpeningCreditBalance)
                If Saldo = 0 Then Continue For
                Dim Conta As String = PlanoContas.ObterAccountID(GeneralLedgerRow.AccountID).Conta
                If String.IsNullOrEmpty(Conta) Then
                    Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.DocumentoAbertura, "A conta " & GeneralLedgerRow.AccountID & " não tem correspondência no Plano de Contas", 1)
                    Return False
                End If
                Dim Linha As New CblBE900.CblBELinhaDocGeral
                Linha.Conta = Conta
                Linha.Natureza = If(Saldo > 0, "D", "C")
                Linha.Valor = Math.Abs(Saldo)
                Linha.Descricao = Documento.Descricao
                Documento.LinhasGeral.Insere(Linha)
            Next

            If Documento.LinhasGeral.NumItens = 0 Then
                Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.DocumentoAbertura, "Não existem saldos de abertura no SAF-T(PT)", 1)
                Return True
            End If

            If Importador.OpcaoSimularImportarMovimentos Then
                Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.DocumentoAbertura, "Simula o documento de Abertura (não gravado)", 1)
                Return True
            End If

            ERP.Contabilidade.Documentos.Actualiza(Documento)
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.DocumentoAbertura, "Documento de Abertura criado", "Diário: " & Documento.Diario & " Número: " & Documento.NumDiario, 1)
            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.DocumentoAbertura, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the ERP document of one SAF-T transaction, with the year, journal, document type,
    ''' number and entry type ValidaDocArchivalNumberNaoNumericos wrote into the row. Renumerar
    ''' leaves the number to the ERP. A skipped document (zero totals) returns True; an unbalanced
    ''' one that is not allowed returns False. With the simulation option nothing is saved.
    ''' </summary>
    Protected Function CriaNovoDocumento(ByVal TransactionRow As DataSetSAFTPT.TransactionRow, ByVal Renumerar As Boolean) As Boolean
        Try
            Dim Documento As New CblBE900.CblBEDocumento
            Documento.Ano = TransactionRow.Ano
            Documento.Data = If(TransactionRow.IsTransactionDateNull, New Date(TransactionRow.Ano, 1, 1), TransactionRow.TransactionDate)
            Documento.Mes = If(TransactionRow.IsPeriodNull, Documento.Data.Month, TransactionRow.Period)
            Documento.Dia = Documento.Data.Day
            Documento.Diario = TransactionRow.Diario
            Documento.NumDiario = If(Renumerar, 0, CInt(TransactionRow.NumDiario))
            Documento.TipoLancamento = TransactionRow.TipoLancamento
            Documento.Doc = TransactionRow.TipoDocumento
            Documento.NumDoc = TransactionRow.TransactionID
            Documento.Descricao = TransactionRow.Description

            ' The customer's or supplier's current account lines carry the entity, for the
            ' recapitulative statements.
            Dim CustomerRow As DataSetSAFTPT.CustomerRow = Nothing
            Dim SupplierRow As DataSetSAFTPT.SupplierRow = Nothing
            If Importador.OpcaoInserirInformacaoRecapitulativos Then
                CustomerRow = DataSetSAFTPT.Customer.FindByCustomerID(TransactionRow.CustomerID)
                SupplierRow = DataSetSAFTPT.Supplier.FindBySupplierID(TransactionRow.SupplierID)
            End If

            For Each LineRow In TransactionRow.GetLineRows
                Dim Linha As New CblBE900.CblBELinhaDocGeral
                Linha.Conta = PlanoContas.ObterAccountID(LineRow.AccountID).Conta
                If LineRow.DebitAmount <> 0 Then
                    Linha.Natureza = "D"
                    Linha.Valor = LineRow.DebitAmount
                Else
                    Linha.Natureza = "C"
                    Linha.Valor = LineRow.CreditAmount
                End If
                Linha.Descricao = LineRow.Description
                If CustomerRow IsNot Nothing AndAlso LineRow.AccountID = CustomerRow.AccountID Then
                    Linha.TipoEntidade = "C"
                    Linha.Entidade = Clientes.ObterCodigo(CustomerRow.CustomerID)
                ElseIf SupplierRow IsNot Nothing AndAlso LineRow.AccountID = SupplierRow.AccountID Then
                    Linha.TipoEntidade = "F"
                    Linha.Entidade = Fornecedores.ObterCodigo(SupplierRow.SupplierID)
                End If
                Documento.LinhasGeral.Insere(Linha)
            Next

            If IgnoraGravacaoDocumento(Documento, TransactionRow) Then Return True
            If Not ConfirmarGravacaoDocumento(Documento, TransactionRow) Then Return False

            If Importador.OpcaoSimularImportarMovimentos Then
                Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Simula o movimento (não gravado)", CabecalhoTransactionParatexto(TransactionRow), 1)
                Return True
            End If

            ' Without renumbering, a document with the same key is replaced only when the option
            ' allows it.
            If Not Renumerar AndAlso ERP.Contabilidade.Documentos.Existe(Documento.Ano, Documento.Diario, Documento.NumDiario, Documento.TipoLancamento) Then
                If Not Importador.OpcaoPermiteSubstituirMovimentos Then
                    Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.Movimentos, "O movimento já existe no ERP", CabecalhoTransactionParatexto(TransactionRow), 1)
                    Return False
                End If
                ERP.Contabilidade.Documentos.Remove(Documento.Ano, Documento.Diario, Documento.NumDiario, Documento.TipoLancamento)
                Registo.AdicionaEntrada(EventLogEntryType.Warning, CategoriasDeRegisto.Movimentos, "Substitui o movimento existente no ERP", CabecalhoTransactionParatexto(TransactionRow), 1)
            End If

            ERP.Contabilidade.Documentos.Actualiza(Documento)
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Movimento criado: Diário " & Documento.Diario & " Número " & Documento.NumDiario, CabecalhoTransactionParatexto(TransactionRow), 1)
            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function
#End Region

#Region "Classe Adaptar Plano de Contas"
    ''' <summary>
    ''' Applies one row of the chart the rules built: CM, CR and CI create a movement, razão or
    ''' integradora account; AI turns an existing movement account into an integradora, when the
    ''' option allows it. M, I and R are already in the ERP. In demo mode the description is the
    ''' demo text.
    ''' </summary>
    Protected Function CriarContaPlanoContas(ByVal Row As DataSetERP.PlanoContasERPRow) As Boolean
        Try
            Dim Ano As Short = CShort(Importador.OpcaoExercicioDestino)
            Select Case Row.TipoConta
                Case ConstPlanocontasCriaContaTipoMovimento, ConstPlanocontasCriaContaTipoRazao, ConstPlanocontasCriaContaTipoIntegradora
                    Dim Conta As New CblBE900.CblBEConta
                    Conta.Ano = Ano
                    Conta.Conta = Row.Conta
                    Conta.Descricao = If(Importador.VersaoDemo, WICVERSAODEMOTEXTO, Row.Descricao)
                    ' CM, CR and CI create an account of type M, R and I.
                    Conta.TipoConta = Row.TipoConta.Substring(1)
                    ERP.Contabilidade.PlanoContas.Actualiza(Conta)
                    Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Conta criada: " & Conta.Conta & " " & Conta.Descricao, 1)
                Case ConstPlanocontasAlteraContaParaTipoIntegradora
                    If Not Importador.OpcaoPermiteAlterarContaIntegradoraParaMovimento Then
                        Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.PlanoContas, "A conta de movimento " & Row.Conta & " teria de passar a integradora, o que as opções não permitem", 1)
                        Return False
                    End If
                    Dim Conta As CblBE900.CblBEConta = ERP.Contabilidade.PlanoContas.Edita(Ano, Row.Conta)
                    Conta.TipoConta = ConstPlanocontasTipoContaIntegradora
                    ERP.Contabilidade.PlanoContas.Actualiza(Conta)
                    Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Conta alterada para integradora: " & Row.Conta, 1)
            End Select
            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gives the ERP account the description of the SAF-T account (the demo text in demo mode).
    ''' </summary>
    Protected Function AlteraDescricaoContaPlanoContas(ByVal GeneralLedgerRow As DataSetSAFTPT.GeneralLedgerRow, ByVal Row As DataSetERP.PlanoContasERPRow) As Boolean
        Try
            Dim Conta As CblBE900.CblBEConta = ERP.Contabilidade.PlanoContas.Edita(CShort(Importador.OpcaoExercicioDestino), Row.Conta)
            Conta.Descricao = If(Importador.VersaoDemo, WICVERSAODEMOTEXTO, GeneralLedgerRow.AccountDescription)
            ERP.Contabilidade.PlanoContas.Actualiza(Conta)
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Descrição da conta alterada: " & Conta.Conta & " " & Conta.Descricao, 1)
            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
    End Function
#End Region

End Class

' Moves accounting data between an ERP engine and the importer's datasets. Each Carrega/Obter
' method clears a DataSetERP table or builds a list, then walks an ERP cursor in the same way:
' check Vazia, call Inicio, read Valor, call Seguinte until NoFim. Errors are caught and written
' to Registo instead of being thrown, so callers get an empty table, an empty array, Nothing or
' False. CarregaPlanoContas has to fill PlanoContasERP before AdaptarPlano, which walks that
' table. ImportarMovimentos and the protected checks decide, for each DataSetSAFTPT transaction,
' whether a document is skipped or saved.
Imports Interop
Imports SAFTPT

Partial Class MotorCbl900
    Inherits BaseClass
    Implements IMotorCblInterface

    ''' <summary>
    ''' ERP engine session used for every read. ObterTiposLancamento, ObterExercicios and
    ''' ObterChavesMovimentos test it for Nothing first. The three Carrega methods do not, so there
    ''' a missing engine ends in their catch as a logged exception.
    ''' </summary>
    Private ERP As ErpBS900.ErpBS

    ''' <summary>
    ''' The importer is handed to BaseClass. The engine is kept for all later ERP calls.
    ''' </summary>
    Public Sub New(ImportadorCBL As Importador, ERP As ErpBS900.ErpBS)
        MyBase.New(ImportadorCBL)
        Me.ERP = ERP
    End Sub

#Region "Classe Diários"
    ''' <summary>
    ''' Returns the TipoLancamento column of every row in the list. If ERP is Nothing or the list is
    ''' empty, the result is an empty array. If an exception happens partway through, the values
    ''' read before it are still returned.
    ''' </summary>
    Public Function ObterTiposLancamento() As String() Implements IMotorCblInterface.ObterTiposLancamento
        Dim Resultado As New List(Of String)
        Try
            If IsNothing(ERP) = False Then
                With ERP.Contabilidade.TiposLancamento.ListaTiposLancamento(-1)
                    If .Vazia = False Then
                        .Inicio()
                        ' Do...Loop While runs its body once before testing NoFim. The Vazia check
                        ' above keeps Valor from being read on an empty cursor.
                        Do
                            Resultado.Add(.Valor("TipoLancamento"))
                            .Seguinte()
                        Loop While .NoFim = False
                    End If
                End With
            End If
            ' The success entry is logged even when ERP was Nothing and nothing was read.
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.TipoLancamento, "Obter Tipos de Lançamento", 1)
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.TipoLancamento, ex, 1)
        End Try
        Return Resultado.ToArray
    End Function

    Public Sub CarregaDiarios() Implements IMotorCblInterface.CarregaDiarios
        Try
            ' Clear followed by AcceptChanges leaves the table empty with no pending deletions.
            ' The later AcceptChanges marks the loaded rows Unchanged, so any RowState seen
            ' afterwards reflects only edits made after the load.
            DataSetERP.Diario.Clear()
            DataSetERP.Diario.AcceptChanges()
            With ERP.Contabilidade.Diarios.LstDiarios
                If .Vazia = False Then
                    .Inicio()
                    Do
                        Dim objDiarioRow As DataSetERP.DiarioRow
                        objDiarioRow = DataSetERP.Diario.NewDiarioRow
                        objDiarioRow.Diario = .Valor("Diario")
                        objDiarioRow.Descricao = .Valor("Descricao")
                        DataSetERP.Diario.Rows.Add(objDiarioRow)
                        .Seguinte()
                    Loop While .NoFim = False
                    DataSetERP.Diario.AcceptChanges()
                End If
            End With
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Diario, "Carrega Diários", 1)
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Diario, ex, 1)
        End Try
    End Sub
#End Region

#Region "Classe Tipo Documento"
    Public Sub CarregaTiposDocumento() Implements IMotorCblInterface.CarregaTiposDocumento
        Try
            DataSetERP.TipoDocumento.Clear()
            DataSetERP.TipoDocumento.AcceptChanges()
            With ERP.Contabilidade.TiposDocumento.LstTiposDocumento
                If .Vazia = False Then
                    .Inicio()
                    Do
                        Dim objTipoDocumentoRow As DataSetERP.TipoDocumentoRow
                        objTipoDocumentoRow = DataSetERP.TipoDocumento.NewTipoDocumentoRow
                        objTipoDocumentoRow.TipoDocumento = .Valor("Documento")
                        objTipoDocumentoRow.Descricao = .Valor("Descricao")
                        DataSetERP.TipoDocumento.Rows.Add(objTipoDocumentoRow)
                        .Seguinte()
                    Loop While .NoFim = False
                    DataSetERP.TipoDocumento.AcceptChanges()
                End If
            End With
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.TiposDocumentos, "Carrega Tipos de Documento", 1)
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.TiposDocumentos, ex, 1)
        End Try
    End Sub
#End Region

#Region "Classe Plano de Contas"
    ''' <summary>
    ''' LstContas yields accounts for all years. Only rows whose Ano equals Exercicio are copied.
    ''' When Exercicio is 0, an error is logged and the method returns before Clear, so the table
    ''' keeps whatever it held before.
    ''' </summary>
    Public Sub CarregaPlanoContas(ByVal Exercicio As Int32) Implements IMotorCblInterface.CarregaPlanoContas
        Try
            If Exercicio = 0 Then
                Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.PlanoContas, "O exercíco está errado", "Exercicio = 0", 1)
                Exit Sub
            End If
            DataSetERP.PlanoContasERP.Clear()
            DataSetERP.PlanoContasERP.AcceptChanges()
            With ERP.Contabilidade.PlanoContas.LstContas
                If .Vazia = False Then
                    .Inicio()
                    Do
                        ' Rows from other years are skipped, but Seguinte still runs below.
                        ' Without that the cursor would never advance.
                        If .Valor("Ano") = Exercicio Then
                            Dim NovaLinha As DataSetERP.PlanoContasERPRow
                            NovaLinha = DataSetERP.PlanoContasERP.NewPlanoContasERPRow
                            NovaLinha.Conta = .Valor("Conta")
                            NovaLinha.Descricao = .Valor("Descricao")
                            NovaLinha.TipoConta = .Valor("TipoConta")
                            DataSetERP.PlanoContasERP.Rows.Add(NovaLinha)
                        End If
                        .Seguinte()
                    Loop While .NoFim = False
                    DataSetERP.PlanoContasERP.AcceptChanges()
                End If
            End With
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Carrega Plano Contas", 1)
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.PlanoContas, ex, 1)
        End Try
    End Sub
#End Region

#Region "Classe Exercício"
    ''' <summary>
    ''' Callers must handle two empty outcomes: an empty array when ERP is Nothing, and Nothing when
    ''' an exception is caught.
    ''' </summary>
    Public Function ObterExercicios() As Int32() Implements IMotorCblInterface.ObterExercicios
        Dim Resultado As Int32()
        Try
            If ERP Is Nothing Then
                Return {}
            End If
            Dim Exercicios As New List(Of Int32)
            With ERP.Contabilidade.ExerciciosCBL.LstExercicios
                If .Vazia = False Then
                    .Inicio()
                    Do
                        Exercicios.Add(.Valor("Ano"))
                        .Seguinte()
                    Loop While .NoFim = False
                End If
            End With
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Exercicio, "Obter Exercicios", 1)
            Resultado = Exercicios.ToArray
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Exercicio, ex, 1)
            Resultado = Nothing
        End Try
        Return Resultado
    End Function
#End Region

#Region "Classe Movimentos"
    ''' <summary>
    ''' Loads the distinct Ano/Diario/NumDiario/TipoLancamento keys of movements already stored for
    ''' Importador.OpcaoExercicioDestino. The year is concatenated into the query text. No
    ''' AcceptChanges follows the load, so the added rows keep the Added state.
    ''' </summary>
    Public Sub ObterChavesMovimentos() Implements IMotorCblInterface.ObterChavesMovimentos
        Try
            If IsNothing(ERP) = True Then
                Exit Sub
            End If
            DataSetERP.Documentos.Clear()
            DataSetERP.Documentos.AcceptChanges()
            With ERP.Consulta("SELECT DISTINCT Ano, Diario, NumDiario ,[TipoLancamento] FROM [Movimentos] WHERE Ano = " & Importador.OpcaoExercicioDestino)
                If .Vazia = False Then
                    .Inicio()
                    Do
                        Dim Novalinha As DataSetERP.DocumentosRow
                        Novalinha = DataSetERP.Documentos.NewDocumentosRow
                        Novalinha.Ano = .Valor("Ano")
                        Novalinha.Diario = .Valor("Diario")
                        Novalinha.NumDiario = .Valor("NumDiario")
                        Novalinha.TipoLancamento = .Valor("TipoLancamento")
                        DataSetERP.Documentos.Rows.Add(Novalinha)
                        .Seguinte()
                    Loop While .NoFim = False
                End If
            End With
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Obter Chaves Movimentos", 1)
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Adds up Valor separately for Natureza "D" and "C" over the 1-based LinhasGeral. Lines with
    ''' any other Natureza are ignored. The result is True only when both totals are exactly 0. D
    ''' 100 and C 100 gives False. A document with no lines gives True, because the loop never runs.
    ''' An exception gives False.
    ''' </summary>
    Protected Function VerificaMovimentoIgual0(ByVal CblBEDocumento As CblBE900.CblBEDocumento) As Boolean
        Dim TotalDebito As Double
        Dim TotalCredito As Double
        Try
            For i As Integer = 1 To CblBEDocumento.LinhasGeral.NumItens
                If (CblBEDocumento.LinhasGeral(i).Natureza = "D") Then
                    TotalDebito += CblBEDocumento.LinhasGeral(i).Valor
                ElseIf (CblBEDocumento.LinhasGeral(i).Natureza = "C") Then
                    TotalCredito += CblBEDocumento.LinhasGeral(i).Valor
                End If
            Next
            If TotalDebito = 0 And TotalCredito = 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True means the document should not be saved. That happens only when it totals zero and
    ''' OpcaoIgnorarMovimentosZero is set. A zero document without the option is logged as an error,
    ''' yet False is returned, so it is not skipped by this check.
    ''' </summary>
    Protected Function IgnoraGravacaoDocumento(ByVal CblBEDocumento As CblBE900.CblBEDocumento, ByVal TransactionRow As DataSetSAFTPT.TransactionRow) As Boolean
        Try
            If VerificaMovimentoIgual0(CblBEDocumento) = True Then
                If Importador.OpcaoIgnorarMovimentosZero = True Then
                    Registo.AdicionaEntrada(EventLogEntryType.Warning, CategoriasDeRegisto.Movimentos, "Ignora Movimento com Débito = 0 ou Crédito = 0", DetalheTransactionParatexto(TransactionRow), 1)
                    Return True
                Else
                    Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.Movimentos, "Movimento com Débito = 0 ou Crédito = 0", DetalheTransactionParatexto(TransactionRow), 1)
                    Return False
                End If
            End If
            Return False
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True means saving may go ahead. A balanced document returns True. An unbalanced one returns
    ''' True with a warning when OpcaoPermiteMovimentosNaoBalanceados is set, and False with an
    ''' error otherwise. An exception returns False and blocks the save.
    ''' </summary>
    Protected Function ConfirmarGravacaoDocumento(ByVal CblBEDocumento As CblBE900.CblBEDocumento, ByVal TransactionRow As DataSetSAFTPT.TransactionRow) As Boolean
        Try
            If VerificaMovimentoNaoBalanceado(CblBEDocumento) = True Then
                If Importador.OpcaoPermiteMovimentosNaoBalanceados = True Then
                    Registo.AdicionaEntrada(EventLogEntryType.Warning, CategoriasDeRegisto.Movimentos, "Movimento não Balanceado", DetalheTransactionParatexto(TransactionRow), 1)
                    Return True
                Else
                    Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.Movimentos, "Movimento não Balanceado", DetalheTransactionParatexto(TransactionRow), 1)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares absolute D and C totals with a 0.01 tolerance. D 100.00 against C 99.995 differs by
    ''' 0.005, so it counts as balanced. D 100 against C 99.98 differs by 0.02, so it counts as
    ''' unbalanced. Because of the Abs, D -50 against C 50 counts as balanced.
    ''' </summary>
    Protected Function VerificaMovimentoNaoBalanceado(ByVal CblBEDocumento As CblBE900.CblBEDocumento) As Boolean
        Dim TotalDebito As Double
        Dim TotalCredito As Double
        Try
            For i As Integer = 1 To CblBEDocumento.LinhasGeral.NumItens
                If (CblBEDocumento.LinhasGeral(i).Natureza = "D") Then
                    TotalDebito += CblBEDocumento.LinhasGeral(i).Valor
                ElseIf (CblBEDocumento.LinhasGeral(i).Natureza = "C") Then
                    TotalCredito += CblBEDocumento.LinhasGeral(i).Valor
                End If
            Next
            If Math.Abs(Math.Abs(TotalDebito) - Math.Abs(TotalCredito)) >= 0.01 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passed straight through from the engine with no catch, so a failure or a Nothing ERP
    ''' surfaces to the caller.
    ''' </summary>
    Public ReadOnly Property DaUltimoAno As Int32 Implements IMotorCblInterface.DaUltimoAno
        Get
            Return ERP.Contabilidade.ExerciciosCBL.DaUltimoAno
        End Get
    End Property

    Public ReadOnly Property TipoLancamentoBase As String Implements IMotorCblInterface.TipoLancamentoBase
        Get
            Return ERP.Contabilidade.Params.TipoLancamentoBase
        End Get
    End Property

    ''' <summary>
    ''' When OpcaoCriaDocumentoAbertura is set, the opening document is created first, and its
    ''' failure stops the import. Then each TransactionRow, in table order, goes through
    ''' CriaNovoDocumento with the renumber option. The first False ends the run with False. Rows
    ''' already processed are not rolled back here.
    ''' </summary>
    Public Function ImportarMovimentos() As Boolean Implements IMotorCblInterface.ImportarMovimentos
        Try
            If Importador.OpcaoCriaDocumentoAbertura = True Then
                Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Cria documento de Abertura", 1)
                If CriaDocumentoAbertura() = False Then
                    Return False
                End If
            End If
            Dim NumMovimentos As Integer = 0
            Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Iniciou Importação de Movimentos", 1)
            For Each Linha As DataSetSAFTPT.TransactionRow In DataSetSAFTPT.Transaction.Rows
                If CriaNovoDocumento(Linha, Importador.OpcaoRenumerarMovimentos) = False Then
                    Return False
                End If
                ' Lets pending UI messages run between rows. ParaProcesso is checked right after,
                ' so a stop takes effect once the current row is done and reports False.
                Application.DoEvents()
                NumMovimentos += 1
                If Importador.ParaProcesso = True Then
                    Return False
                End If
                ' In demo mode the run ends after 250 rows have passed through CriaNovoDocumento,
                ' whether or not they were saved. It shows a blocking message box and returns
                ' True, so hitting the limit counts as success.
                If Importador.VersaoDemo And NumMovimentos >= 250 Then
                    Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "RALRIVEL Versão de Demonstração", 1)
                    Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Atingiu o máximo de registos para Versão de Demonstração", 1)
                    MsgBox("Atingiu o máximo de registos para Versão de Demonstração", MsgBoxStyle.OkOnly, "RALRIVEL Versão de Demonstração")
                    Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Terminou a Importação de Movimentos", 1)
                    Return True
                End If
            Next
            Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Movimentos, "Terminou a Importação de Movimentos", 1)
            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function
#End Region

#Region "Classe Adaptar Plano de Contas"
    ''' <summary>
    ''' Works in two passes. First every loaded ERP account, in ascending Conta order, goes through
    ''' CriarContaPlanoContas. Then each description rule links a DataSetSAFTPT account (AccountID)
    ''' to an ERP account (Conta). Any failure or stop request returns False.
    ''' </summary>
    Public Function AdaptarPlano() As Boolean Implements IMotorCblInterface.AdaptarPlano
        Try
            Dim PlanoERP = (From B As DataSetERP.PlanoContasERPRow In DataSetERP.PlanoContasERP.Rows
                                Order By B.Conta)

            For Each ContaERP In PlanoERP
                If CriarContaPlanoContas(ContaERP) = False Then
                    Return False
                End If
                If Importador.ParaProcesso = True Then
                    Return False
                End If
                Application.DoEvents()
            Next
            Dim RegrasCopiarDescricao = (From B In DataSetERP.RegrasAlteraDescricaoPlanoContas.Rows
                                          Select CType(B, DataSetERP.RegrasAlteraDescricaoPlanoContasRow))

            For Each ItemRegras In RegrasCopiarDescricao
                Dim GeneralLedger = DataSetSAFTPT.GeneralLedger.FindByAccountID(ItemRegras.AccountID)
                Dim RecordRowERP = Me.DataSetERP.PlanoContasERP.FindByConta(ItemRegras.Conta)
                ' A rule whose AccountID or Conta is not found is skipped silently. It logs
                ' nothing and does not count as a failure.
                If IsNothing(GeneralLedger) = False And IsNothing(RecordRowERP) = False Then
                    If AlteraDescricaoContaPlanoContas(GeneralLedger, RecordRowERP) = False Then
                        Return False
                    End If
                    If Importador.ParaProcesso = True Then
                        Return False
                    End If
                    Application.DoEvents()
                End If
            Next
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Adaptar o Plano de Contas", 1)
            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
    End Function

#End Region

#Region "Funções não utilizadas"
    ''' <summary>
    ''' Each of these three checks returns the engine's Existe result. An exception also gives
    ''' False, so a failed lookup looks the same as a missing item.
    ''' </summary>
    Public Function DiarioExiste(ByVal Diario As String) As Boolean Implements IMotorCblInterface.DiarioExiste
        Try
            Return ERP.Contabilidade.Diarios.Existe(Diario)
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Diario, ex, 1)
            Return False
        End Try
    End Function

    Public Function ExercicioExiste(ByVal Exercicio As Integer) As Boolean Implements IMotorCblInterface.ExercicioExiste
        Try
            Return ERP.Contabilidade.ExerciciosCBL.Existe(Exercicio)

        Catch ex As Exception
            ' Failures here and in TipoDocumentoExiste are logged under the Diario category.
            Registo.AdicionaEntrada(CategoriasDeRegisto.Diario, ex, 1)
            Return False
        End Try
    End Function

    Public Function TipoDocumentoExiste(ByVal TipoDocumento As String) As Boolean Implements IMotorCblInterface.TipoDocumentoExiste
        Try
            Return ERP.Contabilidade.TiposDocumento.Existe(TipoDocumento)
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.Diario, ex, 1)
            Return False
        End Try
    End Function
#End Region

End Class

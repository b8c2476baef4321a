' Validates a SAF-T (PT) accounting file against the target ERP company before import. Each public
' function returns True to go on and False to abort, and writes a success-audit, warning or error
' entry to Registo. Some discrepancies are put to the user through MsgBox, where Yes continues
' with a warning and No aborts. The checks read the SAF-T and ERP datasets, the MotorGcp and
' MotorCbl engines, and the mappings kept by PlanoContas, Diarios, TiposDocumento, Clientes and
' Fornecedores. ValidaDocArchivalNumberNaoNumericos writes the Transaction columns that
' ValidaColisaoDocumentos joins on, so it must run first.
Imports System.Text.RegularExpressions

''' <summary>
''' Declares no fields, so it keeps no state of its own. Every check reads the datasets and the
''' importer's options at the moment it is called, so a check can be rerun after those change.
''' </summary>
Friend Class Validacoes
    Inherits BaseClass

    ''' <summary>
    ''' Hands the importer to BaseClass. The options read below through Me.Importador must already
    ''' be set when a check runs: exercise, renumbering, customer and supplier creation, and the
    ''' opening-entry settings.
    ''' </summary>
    Public Sub New(ByVal ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub

#Region "Métodos Gerais"

    ''' <summary>
    ''' Rejects the import when any ERP chart-of-accounts code is longer than 20 characters. A code
    ''' of exactly 20 characters passes and one of 21 fails. Each offending code goes on its own
    ''' line of the log detail.
    ''' </summary>
    Public Function ValidaDimensaoContaPlanoContas() As Boolean
        Try
            Dim lOK As Boolean = True

            ' Only Length > 20 is tested and codes are not trimmed, so trailing spaces count
            ' toward the length.
            Dim PCs = DataSetERP.PlanoContasERP.Select(Function(PlanoContasERPRow) PlanoContasERPRow.Conta).Where(Function(Conta) Conta.Length > 20)

            ' The query is lazy, so Count here and ToArray below each walk the chart again. Both
            ' see the same rows because nothing changes the table in between.
            If PCs.Count > 0 Then
                Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.PlanoContas, "Estas contas no Plano de Contas têm mais do que 20 caractéres", Join(PCs.ToArray, vbNewLine), 1)

                lOK = False
            Else
                Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Valida a dimensão das Contas no Plano de Contas", 1)
            End If

            Return lOK
        Catch ex As Exception
            ' Any exception is logged with its details under the chart-of-accounts category and
            ' returned as False, the same result as a failed check. Every method below follows
            ' this pattern.
            Registo.AdicionaEntrada(CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks for accounts used on SAF-T transaction lines that have no counterpart in the
    ''' chart-of-accounts mapping, so that no line would be posted to an undefined ERP account.
    ''' </summary>
    Public Function ValidaLineAccountIdParaPlanoContas() As Boolean
        Try
            Dim lOK As Boolean = True

            ' Distinct keeps each AccountID once, so an account used on many lines is looked up
            ' and listed only once.
            Dim CTsSaft = Me.Importador.DataSetSAFTPT.Line.Select(Function(LineRow) LineRow.AccountID).Distinct

            Dim CtsERP As New List(Of String)

            For Each CT As String In CTsSaft
                ' An account counts as unmapped when PlanoContas.ObterAccountID returns Nothing.
                ' Any other result counts as mapped.
                If PlanoContas.ObterAccountID(CT) Is Nothing Then
                    CtsERP.Add(CT)
                End If
            Next

            ' One unmapped account is enough to make the result False. The unmapped accounts are
            ' listed one per line in the log detail.
            If CtsERP.Count > 0 Then
                Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Estas contas são utilizadas no SAF-T (PT) mas não têm correspondência no Plano de Contas", Join(CtsERP.ToArray, vbNewLine), 1)

                lOK = False
            Else
                Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Validar Contas no SAF-T (PT) que não têm correspondência no Plano de Contas", 1)
            End If

            Return lOK
        Catch ex As Exception
            Registo.AdicionaEntrada(CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the mappings in a fixed cascade: accounts, journals, several journals sharing one
    ''' diary, transaction types, then customer and supplier creation. Each of the first four stages
    ''' runs only when the one before it passed. The first failure among them logs an error and
    ''' drops through to the final Return False. The entity stages instead return False directly.
    ''' </summary>
    Public Function ValidaConversoes() As Boolean
        Try
            ' When unassigned accounts exist, no later stage runs or logs anything.
            If PlanoContas.ExistemContasNaoAtribuidas Then
                Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.PlanoContas, "Existem Contas de Movimento no GeneralLedger do SAFT-PT que não foram atribuídas a Contas do ERP", 1)
            Else
                Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.PlanoContas, "Valida Contas de Movimento no GeneralLedger do SAFT-PT que não foram atribuídas a Contas do ERP", 1)

                If Diarios.ExistemJournalsNaoAtribuidos Then
                    Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Diario, "Existem Diários do SAFT-PT que não foram atribuídos a Diários do ERP", 1)
                Else
                    Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Diario, "Valida Diários do SAFT-PT que não foram atribuídos a Diários do ERP", 1)

                    ' Several SAF-T journals mapped to one ERP diary are accepted only when the
                    ' renumber option is on. With the option off this stage fails, using the
                    ' message that Diarios supplies.
                    If Diarios.ExistemMultiplosJournalsParaUmDiario And Not Me.Importador.OpcaoRenumerarMovimentos Then
                        Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Diario, Diarios.Mensagem01, 1)
                    Else
                        Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Diario, "Valida um Diário de destino para mais que um Diário de Origem (JournalID)", 1)

                        ' Every SAF-T transaction type must map to an ERP document type before any
                        ' entity check is attempted.
                        If TiposDocumento.ExistemTransactionTypesNaoAtribuidos Then
                            Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.TiposDocumentos, "Existem Diários do SAFT-PT que não foram atribuídos a Tipos de Documento do ERP", 1)
                        Else
                            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.TiposDocumentos, "Valida Diários do SAFT-PT que não foram atribuídos a Tipos de Documento do ERP", 1)

                            ' Customer checks run only when customers are to be created. Each
                            ' sub-check runs only after the previous one passed, and any failure
                            ' returns False at once, so the supplier checks are never reached.
                            If Me.Importador.OpcaoCriarClientes Then
                                If Clientes.ExistemCodigosNaoAtribuidos Then
                                    Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Entidades, "Existem Clientes no SAFT (Costumer) que não têm regra para o Código de Entidade, defina a regra ou desmarque a opção Criar Clientes", 1)

                                    Return False
                                Else
                                    Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Entidades, "Valida Códigos de Clientes", 1)

                                    ' Lists countries that the customers to be created need but
                                    ' the ERP lacks. An empty array means none is missing.
                                    Dim PaisesERPEmFaltaEntidades As String() = Clientes.VerificaEntidadesACriarComPaisEmFaltaNoERP

                                    If PaisesERPEmFaltaEntidades.Count > 0 Then
                                        Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Entidades, "Existem Países em Falta para a criação das Fichas de Clientes", Join(PaisesERPEmFaltaEntidades, vbNewLine), 1)

                                        Return False
                                    Else
                                        Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Entidades, "Valida Países em Falta para a criação das Fichas de Clientes", 1)

                                        Dim AvisoNIFDuplicadoClientes As String() = Clientes.VerificaEntidadesACriarComNIFSDuplicados

                                        ' A shared tax number is a warning, not an error, and the
                                        ' user decides. Yes continues with the warning logged. No
                                        ' logs the same detail again as an error and aborts.
                                        If AvisoNIFDuplicadoClientes.Count > 0 Then
                                            Registo.AdicionaEntrada(EventLogEntryType.Warning, CategoriasDeRegisto.Entidades, "O mesmo NIF associado a mais um Cliente", Join(AvisoNIFDuplicadoClientes, vbNewLine), 1)

                                            If MsgBox("O mesmo NIF será associado a mais um Cliente, deseja continuar?" + vbCrLf + "Nota: para continuar a opção [O mesmo Número de Contribuinte não pode ser associado a mais do que uma Entidade] deve estar inactiva no Administrador", MsgBoxStyle.YesNo, "Importador de SAFT-PT de Contabilidade") = MsgBoxResult.No Then
                                                Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Entidades, "O mesmo NIF associado a mais um Cliente", Join(AvisoNIFDuplicadoClientes, vbNewLine), 1)

                                                Return False
                                            End If
                                        Else
                                            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Entidades, "Valida NIFs de Clientes", 1)
                                        End If
                                    End If
                                End If
                            End If

                            ' The supplier checks mirror the customer block. They run whether or
                            ' not the customer block ran, provided it did not return False.
                            If Me.Importador.OpcaoCriarFornecedores Then
                                If Fornecedores.ExistemCodigosNaoAtribuidos Then
                                    Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Entidades, "Existem Fornecedores no SAFT (Supplier) que não têm regra para o Código de Entidade, defina a regra ou desmarque a opção Criar Fornecedores", 1)

                                    Return False
                                Else
                                    Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Entidades, "Valida Códigos de Fornecedores", 1)

                                    Dim PaisesERPEmFaltaEntidades As String() = Fornecedores.VerificaEntidadesACriarComPaisEmFaltaNoERP

                                    If PaisesERPEmFaltaEntidades.Count > 0 Then
                                        Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Entidades, "Existem Países em Falta para a criação das Fichas de Fornecedores", Join(PaisesERPEmFaltaEntidades, vbNewLine), 1)

                                        Return False
                                    Else
                                        Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Entidades, "Valida Países em Falta para a criação das Fichas de Fornecedores", 1)

                                        Dim AvisoNIFDuplicadoFornecedores As String() = Fornecedores.VerificaEntidadesACriarComNIFSDuplicados

                                        If AvisoNIFDuplicadoFornecedores.Count > 0 Then
                                            Registo.AdicionaEntrada(EventLogEntryType.Warning, CategoriasDeRegisto.Entidades, "O mesmo NIF associado a mais um Fornecedor", Join(AvisoNIFDuplicadoFornecedores, vbNewLine), 1)

                                            If MsgBox("O mesmo NIF será associado a mais um Fornecedor, deseja continuar?" + vbCrLf + "Nota: para continuar a opção [O mesmo Número de Contribuinte não pode ser associado a mais do que uma Entidade] deve estar inactiva no Administrador", MsgBoxStyle.YesNo, "Importador de SAFT-PT de Contabilidade") = MsgBoxResult.No Then
                                                Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Entidades, "O mesmo NIF associado a mais um Fornecedor", Join(AvisoNIFDuplicadoFornecedores, vbNewLine), 1)

                                                Return False
                                            End If
                                        Else
                                            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Entidades, "Valida NIFs de Fornecedores", 1)
                                        End If
                                    End If
                                End If
                            End If

                            ' Reached only when all four mapping stages passed and neither entity
                            ' block returned False. With both create options off, the four stages
                            ' alone decide the result.
                            Return True
                        End If
                    End If
                End If
            End If
            ' Reached when any of the first four stages failed; that stage has already logged its
            ' error.
            Return False
        Catch ex As Exception
            ' Exceptions from this cascade are filed under the conversions category rather than
            ' the category of the stage that threw.
            Registo.AdicionaEntrada(CategoriasDeRegisto.Conversoes, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Verifica se existem códigos com dimensão superior ao número de caratéres disponiveis em código dostipos de entidade em que a opção [Criar ...] está activa.
    ''' </summary>
    ''' <param name="Lista">Lista a verificar</param>
    ''' <param name="Nome">Nome do tipo de entidades</param>
    ''' <returns>True se não existem problemas com o tipo de entidades</returns>
    ''' <remarks>
    ''' A verificação é feita em várias etapas;
    ''' 1 - Se não existirem códigos maiores que NumeroCaracteresCodigoEntidades, por exemplo 30, consideramos que não existem problemas com entidades.
    ''' 2 - Foram seleccionadas as entidades com NumeroCaracteresCodigoEntidades ou mais, e os códigos de cada um são truncados a NumeroCaracteresCodigoEntidades, formando-se um dicionário com CodigoTruncado e o Código Original.
    ''' 3 - No passo anterior, como as entidades são truncadas podem ocorrer colisões fazendo com que pares {CodigoTruncado,CodigoOriginal} distintos se repitam vários CodigoOriginal com um CodigoTruncado, aqui são apuradas essas collisões e apresentandas ao utilizador no Registo. Além disso consideramos que é impossível continuar o processo de Migração uma vez que provocaria o cruzamento de informação de Clientes diferentes.
    '''     Alertamos o utilizador para que não dplique a opção [Criar ErpPrimavera clientes] no separador Opções, ou seja não criar as entidades atraves da migração e criá-las manualmente no ERP Primavera.
    ''' 4 - No último caso, existem códigos maiores que NumeroCaracteresCodigoEntidades , mas que após truncados não entram em colisão com outros códigos truncados, por exemplo se NumeroCaracteresCodigoEntidades =6, os código "CL0000001","CL0000002" não colidem apesar de ao ser truncados, terem o mesmo valor "CL0000" truncado estes códigos permanecem diferentes {"CL0000001","CL0000002"}. Neste caso informamos o utilizador, via Registo, que os códigos vão ser truncados na migração.
    ''' </remarks>
    Public Function ValidaCodigosEntidades(ByVal Lista As List(Of String), ByVal Nome As String) As Boolean
        Try
            ' An empty Lista passes with a success entry. A Nothing Lista raises an exception, and
            ' the Catch turns it into False.
            Dim lOK As Boolean = True

            ' Set only when at least one code exceeds the limit. Without it the method logs
            ' success and returns True, and no grouping is done.
            Dim Problema As Boolean = False


            ' Counts only codes strictly longer than MotorGcp.NumeroCaracteresCodigoEntidades, so
            ' a code exactly at the limit raises nothing on its own. The same filter is run again
            ' to build the warning's detail list.
            If Lista.Where(Function(Codigo) Codigo.Length > MotorGcp.NumeroCaracteresCodigoEntidades).Count > 0 Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.Warning, CategoriasDeRegisto.Entidades, "Existem " & Nome & " com códigos superiores as " & MotorGcp.NumeroCaracteresCodigoEntidades & " caratéres", Join(Lista.Where(Function(Codigo) Codigo.Length > MotorGcp.NumeroCaracteresCodigoEntidades).ToArray, vbNewLine), 1)
                Problema = True
            End If

            If Problema Then
                ' Codes longer than the limit are truncated and grouped with the codes of exactly its
                ' length, and only groups with more than one code count as collisions. With a limit
                ' of 6, "CL0000001" and "CL0000002" both become "CL0000", which is a collision and
                ' blocks the import, and so do "CL0000" and "CL00001". "CL0000001" and "CL0001002"
                ' become "CL0000" and "CL0001", which are distinct, so the user is only asked to
                ' accept truncation.
                Dim CodigosTruncados = Lista.Where(Function(Codigo) Codigo.Length >= MotorGcp.NumeroCaracteresCodigoEntidades).Select(Function(Codigo) New With {.CodigoTruncado = Codigo.Substring(0, MotorGcp.NumeroCaracteresCodigoEntidades), .Codigo = Codigo}).GroupBy(Function(c) c.CodigoTruncado,
                                                                                                                                                                Function(CodigoTruncado,
                                       c) New With {.CodigoTruncado = CodigoTruncado, .Grupo = c}).Where(Function(c) c.Grupo.Count > 1).OrderBy(Function(c) c.CodigoTruncado)

                ' Any colliding group blocks the import. Each group's rows are written as
                ' truncated and original code pairs under a header line, followed by advice to
                ' untick the create option for this entity type.
                If CodigosTruncados.Count > 0 Then
                    Dim Texto As New List(Of String)

                    Texto.Add("Código Truncado" + vbTab + "Código Orginal")

                    For Each item In CodigosTruncados
                        For Each C In item.Grupo
                            Texto.Add(C.CodigoTruncado + vbTab + C.Codigo)
                        Next
                    Next

                    Texto.Add("Não é possível continuar, pode não selecionar a opção Criar " + Nome + ", no separador Opções ")

                    Me.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.Entidades, "Existem " & Nome & " com códigos com mais do que " & MotorGcp.NumeroCaracteresCodigoEntidades & " caractéres, ainda que truncados a " & MotorGcp.NumeroCaracteresCodigoEntidades & " caractéres iriam causar colisões", Join(Texto.ToArray, vbNewLine), 1)

                    lOK = False
                Else
                    ' Without collisions the user decides. No returns False and logs nothing. Yes
                    ' logs an informational entry, and lOK stays True.
                    If MsgBox("Existem " + Nome + " com códigos superiores as " & MotorGcp.NumeroCaracteresCodigoEntidades & " caractéres, é possível continuar mas os códigos serão truncados a " & MotorGcp.NumeroCaracteresCodigoEntidades & " caractéres, continuar?", MsgBoxStyle.YesNo, "Importador de SAFT-PT de Contabilidade") = MsgBoxResult.No Then
                        lOK = False
                        Return lOK
                    Else
                        Me.Registo.AdicionaEntrada(EventLogEntryType.Information, CategoriasDeRegisto.Entidades, "Existem " & Nome & " com códigos superiores as " & MotorGcp.NumeroCaracteresCodigoEntidades & " caractéres, os códigos serão truncados a " & MotorGcp.NumeroCaracteresCodigoEntidades & " caractéres", 1)
                    End If
                End If
            Else
                ' Success names the entity type so that the customer and supplier runs can be told
                ' apart in the log.
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Entidades, "Verifica problemas com os códigos das entidades do tipo:" & Nome, 1)
            End If

            Return lOK
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Valida Nis da empresa em exporação com o NIF da empresa seleccionada
    ''' </summary>
    ''' <returns>Verdadeiro se o processo deve continuar lOK, e falso se se deve abortar</returns>
    Public Function ValidaNIF() As Boolean
        Try
            Dim lOK As Boolean = True

            'Verificar se o NIF da empresa de destino e origem são iguais
            Dim SaftTaxRegistrationNumber = From info In DataSetSAFTPT.Info
                  Where info.Etiqueta.ToLower = "taxregistrationnumber"
                  Select info

            ' Info rows are matched on their label, lower-cased, so the label's case does not
            ' matter. If no row carries the tax registration number, the check cannot be made and
            ' fails.
            If SaftTaxRegistrationNumber.Count = 0 Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Exercicio, "Não foi possível verificar o TaxRegistrationNumber no SAF-T(PT)", 1)

                lOK = False
            Else
                ' Only the first matching Info row is compared, by plain string inequality. No
                ' trimming or normalising is done, so any extra character on either side counts as
                ' a mismatch.
                If MotorGcp.NIF <> SaftTaxRegistrationNumber.First.Valor Then

                    ' A mismatch is not fatal. Yes logs a warning and keeps lOK True. No logs an
                    ' error and returns False.
                    If MsgBox("O NIF da empresa seleccionada " & MotorGcp.NIF & " é diferente do TaxRegistrationNumber no SAF-T(PT) " & SaftTaxRegistrationNumber.First.Valor & ", continua? ",
                              MsgBoxStyle.YesNo, "Importador de SAFT-PT de Contabilidade") = MsgBoxResult.No Then
                        Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Exercicio, "O NIF da empresa seleccionada " & MotorGcp.NIF & "  é diferente do TaxRegistrationNumber no SAF-T(PT) " & SaftTaxRegistrationNumber.First.Valor, 1)

                        lOK = False
                    Else
                        Me.Registo.AdicionaEntrada(EventLogEntryType.Warning, CategoriasDeRegisto.Exercicio, "O NIF da empresa seleccionada " & MotorGcp.NIF & "  é diferente do TaxRegistrationNumber no SAF-T(PT) " & SaftTaxRegistrationNumber.First.Valor, 1)
                    End If
                Else
                    Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Exercicio, "Valida NIF da empresa e TaxRegistrationNumber no SAF-T(PT)", 1)
                End If
            End If

            Return lOK
        Catch ex As Exception
            ' Failures here are filed under the SAF-T category, because the data read comes from
            ' the file's header.
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.SAFT, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Valida o exercício em exportação com exercício seleccionado
    ''' </summary>
    Public Function ValidaExercicioSAFTPT() As Boolean
        Try
            Dim lOK As Boolean = True

            'Verificar se o exercício da empresa de destino e origem são iguais
            Dim SaftFiscalYear = From info In DataSetSAFTPT.Info
                                 Where info.Etiqueta.ToLower = "fiscalyear"
                                 Select info

            ' There are three outcomes. A missing FiscalYear label fails. A value that differs
            ' from OpcaoExercicioDestino after CDbl asks the user, as ValidaNIF does. An equal
            ' value passes. A FiscalYear text that CDbl cannot convert throws, and the Catch
            ' returns False.
            If SaftFiscalYear.Count = 0 Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Exercicio, "Não foi possível verificar o FiscalYear no SAF-T(PT)", 1)

                lOK = False
            ElseIf Me.Importador.OpcaoExercicioDestino <> CDbl(SaftFiscalYear.First.Valor) Then

                If MsgBox("O Exercício selecionado " & Me.Importador.OpcaoExercicioDestino & " é diferente do FiscalYear no SAF-T(PT) " & SaftFiscalYear.First.Valor & ", continua? ",
                          MsgBoxStyle.YesNo, "Importador de SAFT-PT de Contabilidade") = MsgBoxResult.No Then

                    Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Exercicio, "O Exercício selecionado " & Me.Importador.OpcaoExercicioDestino & "  é diferente do FiscalYear no SAF-T(PT) " & SaftFiscalYear.First.Valor, 1)

                    lOK = False
                Else
                    Me.Registo.AdicionaEntrada(EventLogEntryType.Warning, CategoriasDeRegisto.Exercicio, "O Exercício selecionado " & Me.Importador.OpcaoExercicioDestino & "  é diferente do FiscalYear no SAF-T(PT) " & SaftFiscalYear.First.Valor, 1)
                End If
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Exercicio, "Valida Exercício da empresa e FiscalYear no SAF-T(PT)", 1)
            End If

            Return lOK
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.SAFT, ex, 1)
            Return False
        End Try
    End Function

    Public Function ValidaExerciciosCBL() As Boolean
        Try
            Dim lOK As Boolean = True

            ' Only confirms that the target exercise exists in the accounting engine. Comparing it
            ' with the file is left to ValidaExercicioSAFTPT.
            If Not MotorCbl.ExercicioExiste(Me.Importador.OpcaoExercicioDestino) Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Exercicio, "O exercício selecionado não existe", 1)

                lOK = False
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Exercicio, "Valida o exercício selecionado", 1)
            End If

            Return lOK
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.Exercicio, ex, 1)
            Return False
        End Try
    End Function

    Public Function ValidaPaisesEmEntidades() As Boolean
        Try
            ' Checks suppliers only, and only when suppliers are to be created. With the option
            ' off it returns True without logging.
            If Me.Importador.OpcaoCriarFornecedores Then
                'Obter Conjunto dos Países a criar fornecedores
                Dim PaisesAcriarEmFornecedores As New HashSet(Of String)
                Dim CountryCode As String
                For Each SupplierRow In DataSetSAFTPT.Supplier
                    ' Empty country codes are skipped, so a supplier without a country never fails
                    ' this check. The HashSet keeps each code once, so each country is checked
                    ' against the ERP only once.
                    CountryCode = Fornecedores.ObterCountry(SupplierRow)

                    If CountryCode.Length > 0 And Not PaisesAcriarEmFornecedores.Contains(CountryCode) Then
                        PaisesAcriarEmFornecedores.Add(CountryCode)
                    End If
                Next

                'Eliminar os países existentes no ERP Primavera
                Dim PaisesNaoExistentes As New HashSet(Of String)

                For Each CountryCode In PaisesAcriarEmFornecedores
                    If Not MotorGcp.PaisExiste(CountryCode) Then
                        PaisesNaoExistentes.Add(CountryCode)
                    End If
                Next
                ' Any country unknown to the ERP fails the check, and the missing codes are listed
                ' one per line.
                If PaisesNaoExistentes.Count > 0 Then
                    Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Entidades, "Existem Países em falta no ERP Primavera para a criação das Fichas de Fornecedor, veja a lista de Países em falta no Relatório", Join(PaisesNaoExistentes.ToArray, vbNewLine), 1)

                    Return False
                Else
                    Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Valida Países em falta no ERP Primavera", 1)
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function


    Public Function ValidaPaisesEmTransaccoes() As Boolean
        Try
            ' Runs only when recapitulative information is to be inserted. Otherwise it returns
            ' True at once.
            If Me.Importador.OpcaoInserirInformacaoRecapitulativos Then
                'Obter conjunto de Países presentes nas transações
                Dim CodigosDeClientesDoSaft As String() = (From r In DataSetSAFTPT.Transaction Select r.CustomerID).Distinct.ToArray
                Dim CodigosDeFornecedoresNoSAft As String() = (From r In DataSetSAFTPT.Transaction Select r.SupplierID).Distinct.ToArray

                'Verificar se existem países no ERP Primavera
                Dim PaisesNaoExistentes As New HashSet(Of String)

                Dim PaisDoCliente As String

                ' Each distinct customer ID found on transactions is resolved to its Customer row,
                ' and that row's country is checked against the ERP. The PaisDoCliente variable is
                ' reused for suppliers in the next loop.
                For Each CustomerID As String In CodigosDeClientesDoSaft
                    PaisDoCliente = Clientes.ObterCountry(DataSetSAFTPT.Customer.FindByCustomerID(CustomerID))

                    ' A missing country is recorded once, even when many customers or suppliers
                    ' share it.
                    If Not MotorGcp.PaisExiste(PaisDoCliente) And Not PaisesNaoExistentes.Contains(PaisDoCliente) Then
                        PaisesNaoExistentes.Add(PaisDoCliente)
                    End If
                Next

                For Each SupplierID As String In CodigosDeFornecedoresNoSAft
                    PaisDoCliente = Fornecedores.ObterCountry(DataSetSAFTPT.Supplier.FindBySupplierID(SupplierID))

                    If Not MotorGcp.PaisExiste(PaisDoCliente) And Not PaisesNaoExistentes.Contains(PaisDoCliente) Then
                        PaisesNaoExistentes.Add(PaisDoCliente)
                    End If
                Next

                ' Missing countries for customers and suppliers are reported together in a single
                ' error entry.
                If PaisesNaoExistentes.Count > 0 Then
                    Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Movimentos, "Existem Países em falta no ERP Primavera, é necessário criar esses países ou desmarcar a opção [Inserir informação para Recapitulativos], veja lista de Países em falta no Relatório", Join(PaisesNaoExistentes.ToArray, vbNewLine), 1)
                    Return False
                Else
                    Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Valida Países em falta no ERP Primavera", 1)
                End If
            End If

            Return True
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prepares every SAF-T transaction for import and checks that its DocArchivalNumber can serve
    ''' as a numeric diary number.
    ''' </summary>
    Public Function ValidaDocArchivalNumberNaoNumericos() As Boolean
        Try
            Dim lOK As Boolean = True

            ' Collects non-numeric numbers for all rows first. The decision waits until the loop
            ' ends so that every row is still filled in.
            Dim lExisteNaoNumericos As Boolean = False

            ' Besides checking DocArchivalNumber, this loop fills Ano, Diario, TipoDocumento,
            ' NumDiario and TipoLancamento on every Transaction row, and ValidaColisaoDocumentos
            ' joins on those columns. So run this before that check, and after ValidaConversoes,
            ' which confirms every JournalID maps to a diary and every TransactionType to a document
            ' type. CShort throws OverflowException for an exercise above 32767, and the Catch turns
            ' that into False.
            For Each Transaction As SAFTPT.DataSetSAFTPT.TransactionRow In DataSetSAFTPT.Transaction.Rows
                'Atribui Ano do exercício a transação
                Transaction.Ano = CShort(Me.Importador.OpcaoExercicioDestino)

                'Acerta o Diário
                Transaction.Diario = Diarios.ObterDiario(Transaction.JournalID).Codigo

                'Usa Transaction.TransactionType para atribuir o Tipo de Documento
                Transaction.TipoDocumento = TiposDocumento.ObterTipoDocumento(Transaction.TransactionType).Codigo

                'Verifica se o valor presente em DocArchivalNumber é Numérico, se não for tem que ser renumerado para que fique numérico
                If Regex.Match(Transaction.DocArchivalNumber.Replace(" ", ""), "^[0-9]+$").Success Then
                    'Toma o número limpo
                    Transaction.NumDiario = Convert.ToInt64(Transaction.DocArchivalNumber)
                Else
                    ' Spaces are removed before matching ^[0-9]+$, so "000123" and " 123 " both
                    ' count as numeric, and "000123" gives NumDiario 123. A value with any other
                    ' character, such as a letter or a slash, only sets this flag and leaves
                    ' NumDiario untouched. A digit string too large for Int64 throws, and the
                    ' Catch returns False.
                    lExisteNaoNumericos = True
                End If

                ' Every row gets the same option value, so all imported transactions share one
                ' entry type in the collision key.
                Transaction.TipoLancamento = Me.Importador.OpcaoTipoLancamento

                ' ParaProcesso is polled after each row, so a stop request returns False at once.
                ' Rows already visited keep the values written to them.
                If Me.Importador.ParaProcesso Then Return False
            Next

            ' Non-numeric numbers are tolerated only when renumbering is on. Otherwise the result
            ' is False.
            If lExisteNaoNumericos And Not Me.Importador.OpcaoRenumerarMovimentos Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Existem números de diário que não são compatíveis com o ERP Primavera, é necessário renumerar os lançamentos, verifique as opções", 1)

                lOK = False
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Valida números de diário que não são compatíveis com o ERP Primavera", 1)
            End If

            Return lOK
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the opening-entry settings and the SAF-T opening balances. The diary, document type,
    ''' day, month and unmapped-account checks all run and accumulate into lOK. The prompts for
    ''' mixed balances and for the imbalance can return False early.
    ''' </summary>
    Public Function ValidaDadosMovimentoAbertura() As Boolean
        Try
            Dim lOK As Boolean = True

            ' The opening diary comes from the importer and must exist in the accounting engine.
            If Not MotorCbl.DiarioExiste(Me.Importador.DiarioAbertura) Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.DocumentoAbertura, "O Diário para o Movimento de Abertura não está correctamente definido", 1)

                lOK = False
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.DocumentoAbertura, "Valida Diário para o Movimento de Abertura não estar correctamente definido", 1)
            End If

            If Not MotorCbl.TipoDocumentoExiste(Me.Importador.OpcaoTipoDocumentoAbertura) Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.DocumentoAbertura, "O Tipo de Documento para o Movimento de Abertura não está correctamente definido", 1)

                lOK = False
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.DocumentoAbertura, "Valida o Tipo de Documento para o Movimento de Abertura não estar correctamente definido", 1)
            End If

            ' The day must be 1 to 31 whatever the month. CInt throws on a non-numeric option, and
            ' the Catch returns False.
            If Not (CInt(Me.Importador.OpcaoDiaAbertura) >= 1 And CInt(Me.Importador.OpcaoDiaAbertura) <= 31) Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.DocumentoAbertura, "O Dia para o Movimento de Abertura não está correctamente definido", 1)

                lOK = False
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.DocumentoAbertura, "Valida o Dia para o Movimento de Abertura não estar correctamente definido", 1)
            End If

            ' Accepts months 0 to 15 inclusive, a wider range than the twelve calendar months.
            If Not (CInt(Me.Importador.OpcaoMesAbertura) >= 0 And CInt(Me.Importador.OpcaoMesAbertura) <= 15) Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.DocumentoAbertura, "O Mês para o Movimento de Abertura não está correctamente definido", 1)

                lOK = False
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.DocumentoAbertura, "Valida o Mês para o Movimento de Abertura não está correctamente definido", 1)
            End If

            'Verifica se o código de contas de abertura existem no Plano obterAccountPorID
            Dim CodigosContas = (From GeneralLedgerRow In DataSetSAFTPT.GeneralLedger Where SAFTPT.Repositorio.IsGroupingCategoryMovimento(GeneralLedgerRow.GroupingCategory) And (GeneralLedgerRow.OpeningCreditBalance <> 0 Or GeneralLedgerRow.OpeningDebitBalance <> 0) Select GeneralLedgerRow.AccountID).Distinct

            ' Only movement-level GeneralLedger accounts with a nonzero opening debit or credit
            ' are checked, each distinct AccountID once. An account whose opening balances are
            ' both zero needs no mapping here.
            Dim CodigosNaoDefinidos As New List(Of String)
            For Each Codigo As String In CodigosContas
                If PlanoContas.ObterAccountID(Codigo) Is Nothing Then
                    CodigosNaoDefinidos.Add(Codigo)
                End If
            Next

            If CodigosNaoDefinidos.Count > 0 Then
                Me.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.DocumentoAbertura, "Estas contas não têm correspondência no Plano de Contas", Join(CodigosNaoDefinidos.ToArray, vbNewLine), 1)

                lOK = False
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.DocumentoAbertura, "Valida contas que não têm correspondência no Plano de Contas, no Movimento de Abertura", 1)
            End If

            'Verifica se existem contas simultaneamente com saldo de abertura devedor e credor
            Dim ContasComSaldosDevedorECredor = From GeneralLedgerRow In DataSetSAFTPT.GeneralLedger Where SAFTPT.Repositorio.IsGroupingCategoryMovimento(GeneralLedgerRow.GroupingCategory) And (GeneralLedgerRow.OpeningCreditBalance <> 0 And GeneralLedgerRow.OpeningDebitBalance <> 0) Select GeneralLedgerRow

            ' An account with both opening balances nonzero is flagged, for example debit 100.00
            ' and credit 40.00. The prompt offers to post the difference, here 60.00. Yes logs a
            ' warning and goes on. No logs an error and returns False.
            If ContasComSaldosDevedorECredor.Count > 0 Then
                ' The list is emptied and reused as a tab-separated table of account, debit and
                ' credit, with a header row first.
                CodigosNaoDefinidos.Clear()

                CodigosNaoDefinidos.Add("Conta" + vbTab + "Débito" + vbTab + "Crédito")
                For Each Row In ContasComSaldosDevedorECredor
                    CodigosNaoDefinidos.Add(Row.AccountID & vbTab & Format(Row.OpeningDebitBalance, "N2") + vbTab + Format(Row.OpeningCreditBalance, "N2"))
                Next

                If MsgBox("Estas contas têm Saldo de Abertura simultaneamente Devedor e Credor " + vbNewLine + Join(CodigosNaoDefinidos.ToArray, vbNewLine) + vbNewLine + "deseja continuar e lançar no movimento de Abertura a diferença entre Saldos?", MsgBoxStyle.YesNo, "Importador de SAFT-PT de Contabilidade") = MsgBoxResult.No Then
                    Me.Registo.AdicionaEntrada(EventLogEntryType.Error, CategoriasDeRegisto.DocumentoAbertura, "Estas contas têm Saldo de Abertura simultaneamente Devedor e Credor", Join(CodigosNaoDefinidos.ToArray, vbNewLine), 1)

                    Return False
                Else
                    Me.Registo.AdicionaEntrada(EventLogEntryType.Warning, CategoriasDeRegisto.DocumentoAbertura, "Estas contas têm Saldo de Abertura simultaneamente Devedor e Credor", Join(CodigosNaoDefinidos.ToArray, vbNewLine), 1)
                End If
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.DocumentoAbertura, "Valida contas com saldo de abertura simultaneamente Devedor e Credor", 1)
            End If

            'Verifica se existe um erro de arredondamento, ou seja se os saldos de abertura lançados não anulam 
            Dim ErroArredondamento As Double = (From g In DataSetSAFTPT.GeneralLedger Where SAFTPT.Repositorio.IsGroupingCategoryMovimento(g.GroupingCategory) Select g.OpeningDebitBalance - g.OpeningCreditBalance).Sum

            ' Debit minus credit, summed over every movement account, should be zero. With debits
            ' 1000.00 and credits 999.995, the error of 0.005 passes. With credits 999.98, the
            ' error of 0.02 asks the user, and No returns False without a log entry.
            If Math.Abs(ErroArredondamento) >= 0.01 Then
                If MsgBox("O Movimento de Abertura tem um erro de " & Format(ErroArredondamento, "N2") & ", deseja continuar?", MsgBoxStyle.YesNo, "Importador de SAFT-PT de Contabilidade") = MsgBoxResult.No Then

                    Return False
                Else
                    Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.DocumentoAbertura, "O Movimento de Abertura tem um erro de " & Format(ErroArredondamento, "N2"), 1)
                End If
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.DocumentoAbertura, "Valida Balanceamento do Movimento de Abertura", 1)
            End If

            ' Reaching here means both prompts were passed, so the result reflects only the checks
            ' accumulated into lOK.
            Return lOK
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function
#End Region

#Region "Validações de Movimentos"

    ''' <summary>
    ''' Fails when incoming transactions would take numbers already used by ERP movements. When
    ''' replacing movements is allowed, it returns True without checking.
    ''' </summary>
    Public Function ValidaColisaoDocumentos() As Boolean
        Try
            Dim lOK As Boolean = True

            If Not Me.Importador.OpcaoPermiteSubstituirMovimentos Then
                ' Carregar movimentos do ERP Primavera
                MotorCbl.ObterChavesMovimentos()
                ' Documentos is read right after ObterChavesMovimentos. When it has no rows there
                ' is nothing to collide with, and the result is True with nothing logged.
                If Me.DataSetERP.Documentos.Rows.Count > 0 Then
                    'Pesquisar IDs de Movimentos existentes no ERP Primavera, 
                    '' ATENÇÃO ESTA COMPARAÇÃO TEM QUE TER EM LINHA DE CONTA TODOS OS TIPOS DE LANÇAMENTOS EXISTENTES NO ERP PRIMAVERA
                    Dim Colisoes = From TransactionRow As SAFTPT.DataSetSAFTPT.TransactionRow In DataSetSAFTPT.Transaction.Rows
                                   Join DocumentosRow As DataSetERP.DocumentosRow In Me.DataSetERP.Documentos.Rows
                                   On TransactionRow.Ano Equals DocumentosRow.Ano And TransactionRow.Diario Equals DocumentosRow.Diario And TransactionRow.NumDiario Equals DocumentosRow.NumDiario And TransactionRow.TipoLancamento Equals DocumentosRow.TipoLancamento

                    ' A transaction collides when Ano, Diario, NumDiario and TipoLancamento all
                    ' equal those of an ERP document, for example the same diary and number 15 in
                    ' the same year and entry type. Each joined pair produces one line. The lazy
                    ' join is evaluated again by the loop.
                    If Colisoes.Count > 0 Then
                        'Texto com Movimentos ERP Existentes
                        Dim Mensagem As New List(Of String)
                        For Each Colisao In Colisoes
                            Mensagem.Add("Ano: " & Colisao.DocumentosRow.Ano & vbTab & " Diário: " & Colisao.DocumentosRow.Diario & vbTab & " Número Diário: " & Colisao.DocumentosRow.NumDiario & vbTab & " Tipo de Lançamento: " & Colisao.DocumentosRow.TipoLancamento)
                        Next

                        Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Movimentos, "Existem movimentos cuja a numeração se sobprõe a movimentos no ERP Primavera!", Join(Mensagem.ToArray, vbNewLine), 1)

                        lOK = False
                    Else
                        Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Valida movimentos cuja a numeração se sobprõe a movimentos no ERP Primavera", 1)
                    End If
                End If
            End If

            Return lOK
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fails when the lines of any transaction add up to zero debit plus credit. For example, a
    ''' transaction whose every line has debit 0 and credit 0 gives a SubTotal of 0 and is reported.
    ''' </summary>
    Public Function ValidaExistenciaMovimentoZero() As Boolean
        Try
            Dim lOK As Boolean = True

            'Mensagem de erro
            Dim MsgEmConta As List(Of String)

            'Para cada Transação é somado | Deb | + | Cred | 
            'Se a soma for zero quer dizer que Deb = 0 e Cred = 0, transação inválida.
            'Aqui estamos apenas a verificar se existem Transações com Deb + Cred = 0
            Dim T = From LineRow As SAFTPT.DataSetSAFTPT.LineRow In DataSetSAFTPT.Line.Rows Group By TransactionID = LineRow.TransactionID Into Grupo = Group Select Transacao = TransactionID, SubTotal = Grupo.Sum(Function(x) x.DebitAmount + x.CreditAmount) Where SubTotal = 0

            'Se T tiver elementos existem linhas inválidas, portanto vamos apresentá-las no Registo, 'T' é a lista de transações com problemas, ou seja cada transação tem Deb + Cred = 0
            If T.Count > 0 Then
                ' Only transactions that have Line rows are grouped, so a transaction with no
                ' lines is not reported here. Each reported transaction adds two entries: its
                ' details from Util.DetalheTransactionParatexto, then a fixed error line.
                MsgEmConta = New List(Of String)

                For Each c In T
                    MsgEmConta.Add(Util.DetalheTransactionParatexto(DataSetSAFTPT.Transaction.FindByTransactionID(c.Transacao)))
                    MsgEmConta.Add("Erro: Débito + Crédito = 0")
                Next

                Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Movimentos, "Existem movimentos cujo o Total a Débito e Crédito é igual a 0 !", Join(MsgEmConta.ToArray, vbNewLine), 1)

                lOK = False
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Valida movimentos cujo o Total a Débito e Crédito é igual a 0", 1)
            End If


            Return lOK
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fails when the lines of any transaction do not balance, tolerating a difference below 0.01.
    ''' </summary>
    Public Function ValidaExistenciaMovimentoNaoBlanceados() As Boolean
        Try
            Dim lOK As Boolean = True

            'Mensagem de erro
            Dim MsgEmConta As List(Of String)

            'Verifica se existe pelo menos um movimento que não está balanceados, ou seja Debito - Credito é diferente de zero com margem de tolerância de 0.01,
            'T traz uma lista das transações não balanceadas e o respectivo erro detectado
            Dim T = From LineRow As SAFTPT.DataSetSAFTPT.LineRow In DataSetSAFTPT.Line.Rows Group By TransactionID = LineRow.TransactionID Into Grupo = Group Select TransactionID, SubTotal = Grupo.Sum(Function(x) x.DebitAmount - x.CreditAmount) Where SubTotal <> 0 And Math.Abs(SubTotal) >= 0.01

            'Se T não tiver elementos não existem problemas com movimentos, se existir elementos, temos que os enumerar individualmente.
            If T.Count > 0 Then
                'Inicilizar List<String> que guarda as mensagens
                MsgEmConta = New List(Of String)

                'Enumerar cada tansação
                For Each c In T
                    ' For example, debits of 100.00 against credits of 99.98 give a SubTotal of
                    ' 0.02, which is reported after the transaction's details with the amount
                    ' formatted to two decimals. Credits of 99.995 give 0.005, which is tolerated.
                    ' Each unbalanced transaction adds two entries.
                    MsgEmConta.Add(Util.DetalheTransactionParatexto(DataSetSAFTPT.Transaction.FindByTransactionID(c.TransactionID)))
                    MsgEmConta.Add("Erro:" & Format(c.SubTotal, "N2"))
                Next

                'Apresentar o Erro constituído
                Me.Registo.AdicionaEntrada(EventLogEntryType.[Error], CategoriasDeRegisto.Movimentos, "Existem movimentos não Balanceados, Débito - Crédito é diferente de 0!", Join(MsgEmConta.ToArray, vbNewLine), 1)

                ' One unbalanced transaction is enough to make the result False, and all of them
                ' are listed in one error entry.
                lOK = False
            Else
                Me.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, CategoriasDeRegisto.Movimentos, "Valida movimentos não Balanceados", 1)
            End If

            Return lOK
        Catch ex As Exception
            Me.Registo.AdicionaEntrada(CategoriasDeRegisto.Movimentos, ex, 1)
            Return False
        End Try
    End Function
#End Region
End Class

Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Interop.StdBE900
Imports Interop.ErpBS900
Imports Interop.CblBE900
Imports Interop.GcpBE900
Imports SAFTPT

Imports System.Data.OleDb
Imports System.Windows.Forms

Class PlanoContas
    Inherits BaseClass

    ''' <summary>
    ''' A rule source ending in this token matches every SAF-T account with that prefix.
    ''' </summary>
    Public Const ConstTokenExplodirConta = "*"
    Public Const ConstTipoContaMovimento = "M"
    Public Const ConstMinimoContasMascara = 1

    ''' <summary>
    ''' One ERP target account. DestinoDeMovimento records whether the SAF-T account that first
    ''' mapped to it is a movement account.
    ''' </summary>
    Class Conta
        Public Property Conta As String
        Public Property Descricao As String
        Public Property DestinoDeMovimento As Boolean = False

        Sub New(Conta As String, Descricao As String, DestinoDeMovimento As Boolean)
            Me.Conta = Conta
            Me.Descricao = Descricao
            Me.DestinoDeMovimento = DestinoDeMovimento
        End Sub
    End Class


    ''' <summary>
    ''' The outcome of mapping one SAF-T account: rule source, target, state and message.
    ''' </summary>
    Class AccountId
        Public Sub New(RegraAccountid As String, Accountid As String, Conta As String, Descricao As String, Estado As Util.LinhaEstadoEnum, Msg As String)
            Me.RegraAccountid = RegraAccountid
            Me.Accountid = Accountid
            Me.Conta = Conta
            Me.Descricao = Descricao
            Me.Estado = Estado
            Me.Msg = Msg
        End Sub

        Public Property Conta As String
        Public Property Descricao As String
        Public Property RegraAccountid As String
        Public Property Accountid As String
        Public Property Estado As Util.LinhaEstadoEnum = Util.LinhaEstadoEnum.OK
        Public Property Msg As String
    End Class

    ''' <summary>
    ''' Keyed by SAF-T AccountID, holding at most one outcome per account per run.
    ''' </summary>
    Protected DicionarioAccountIdCache As New Dictionary(Of String, AccountId)
    ''' <summary>
    ''' Keyed by ERP account number.
    ''' </summary>
    Protected DicionarioContaCache As New Dictionary(Of String, Conta)
    ''' <summary>
    ''' SAF-T AccountIDs counted as assigned, movement and grouping accounts alike.
    ''' </summary>
    Protected DicionarioAtribuidas As New HashSet(Of String)

    Sub New(ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub

    ''' <summary>
    ''' Adiciona Regras que contenham * no FromAccount
    ''' </summary>
    Public Function AdicionarRegrasViaMascara(De As String, Para As String) As Boolean
        ' Generates one exact rule per unassigned SAF-T movement account under the wildcard
        ' prefix. Target suffixes are numbered sequentially rather than copied from the SAF-T
        ' suffix.
        Try
            If Not De.Contains(ConstTokenExplodirConta) Then
                MsgBox("Apenas para regras em que o ""De"" contém o Token " & ConstTokenExplodirConta, MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
                Return False
            End If

            Dim Expressao As New System.Text.RegularExpressions.Regex("\[#*\]")

            If Expressao.Matches(Para).Count = 0 Then
                MsgBox("Apenas para regras em que o ""Para"" contém máscara de Sufixo ex. 2111[" & StrDup(3, "#") & "] ", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
                Return False
            End If

            ' Example: Para "2111[###]" gives PartePara "[###]", novoPara "2111" and mascara
            ' "000", so suffix 7 becomes "2111007".
            Dim PartePara = Expressao.Matches(Para)(0).Groups(0).Value

            Dim novoPara = Para.Replace(PartePara, "")

            Expressao = New System.Text.RegularExpressions.Regex("\[(#+)\]")
            Dim mascara = Expressao.Matches(Para)(0).Groups(1).Value
            mascara = mascara.Replace("#", "0")

            Dim PrefixoDe = De.Replace(ConstTokenExplodirConta, "")

            Dim ParaAdicionar = From LinhaSAFPT As DataSetSAFTPT.GeneralLedgerRow In DataSetSAFTPT.GeneralLedger.Rows
                                Where Not Atribuida(LinhaSAFPT) And Not SAFTPT.Repositorio.IsGroupingCategoryMovimento(LinhaSAFPT.GroupingCategory) And LinhaSAFPT.AccountID.StartsWith(PrefixoDe) And LinhaSAFPT.AccountID <> PrefixoDe
                                Select LinhaSAFPT
                                Order By LinhaSAFPT.AccountID

            Dim ParaAdicionarMovimento = From LinhaSAFPT As DataSetSAFTPT.GeneralLedgerRow In DataSetSAFTPT.GeneralLedger.Rows
                                         Where Not Atribuida(LinhaSAFPT) And SAFTPT.Repositorio.IsGroupingCategoryMovimento(LinhaSAFPT.GroupingCategory) And LinhaSAFPT.AccountID.StartsWith(PrefixoDe)
                                         Select LinhaSAFPT
                                         Order By LinhaSAFPT.AccountID

            Dim Existentes = From Conta In DataSetERP.PlanoContasERP
                             Where Conta.Conta.StartsWith(novoPara) And Conta.Conta <> novoPara
                             Select Conta.Conta
                             Order By Conta

            ' Capacity is the largest number the mask holds, "000" giving 999. More movement
            ' accounts than that are rejected before anything is added.
            If ParaAdicionarMovimento.Count > CDbl(mascara.Replace("0", "9")) Then
                MsgBox("A máscara de sufixo " & PartePara & " é insuficiente para o número de contas copiar (" & CStr(ParaAdicionarMovimento.Count) & ") altere máscara de sufixo.", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
                Return False
            End If

            Dim AtribuicoesParaAdicionar As New Dictionary(Of String, String)
            Dim ContadorAviaNovoPara As Integer = 0

            For Each Linha In ParaAdicionarMovimento
                ' A movement account that starts with any unassigned grouping SAF-T account below
                ' the prefix gets no generated rule.
                If ParaAdicionar.Where(Function(x) Linha.AccountID.StartsWith(x.AccountID)).Count = 0 Then
                    Dim aViaNovoPara As String = Para
                    Dim Maximo As Double = CDbl(StrDup(mascara.Length, "9"))
                    ' True only once a free suffix is found: when an earlier account took the last one
                    ' the loop below does not run, and the mask is reported as too short.
                    Dim Disponivel As Boolean = False

                    ' Numbering continues from the last suffix used, so each movement account
                    ' takes the next free number.
                    For i = (ContadorAviaNovoPara + 1) To Maximo
                        aViaNovoPara = Para.Replace(PartePara, Format(i, mascara))
                        Disponivel = True
                        'Quando a proxima conta começa por uma conta que já existe, só pode ser essa mesma conta de movimento
                        For Each NovoDe In Existentes
                            ' A candidate equal to an existing movement account is skipped for the
                            ' next suffix. A candidate that would fall under any other existing
                            ' account aborts the whole operation.
                            If aViaNovoPara.StartsWith(NovoDe) Then
                                'verificar se a conta encontrada se pode adicionar (basta ser conta de movimento)
                                Dim ContaErp = DataSetERP.PlanoContasERP.FindByConta(NovoDe)
                                'Se a conta a adicionar for igual à existente e for de movimento, procura o sufixo seguinte
                                If ContaErp.Conta = aViaNovoPara And (ContaErp.TipoConta = "CM" Or ContaErp.TipoConta = ConstTipoContaMovimento) Then
                                    Disponivel = False
                                Else
                                    MsgBox("A máscara de sufixo " & PartePara & " iria gerar a conta " & aViaNovoPara & " que  ficaria como subconta da conta " & NovoDe & ", altere máscara de sufixo.", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
                                    Return False
                                End If
                            End If
                        Next

                        ContadorAviaNovoPara = i

                        If Disponivel Then
                            Exit For
                        End If
                    Next

                    If Not Disponivel Then
                        MsgBox("A máscara de sufixo " & PartePara & " é insuficiente para o número de contas copiar (" & CStr(ParaAdicionarMovimento.Count) & ") altere máscara de sufixo.", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
                        Return False
                    End If

                    AtribuicoesParaAdicionar.Add(Linha.AccountID, aViaNovoPara)
                End If

            Next

            ' Rules are added only after every suffix is resolved, so an abort above adds none.
            For Each Conta In AtribuicoesParaAdicionar
                AdicionarRegra(Conta.Key, Conta.Value)
            Next

            Return True
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    Public Function ObterAccountID(AccountID As String) As AccountId
        Try
            ' An unknown ID gets a fresh "Aguarda" entry, which is not stored in the cache.
            If DicionarioAccountIdCache.ContainsKey(AccountID) Then Return DicionarioAccountIdCache(AccountID)
            Return New AccountId(Nothing, Nothing, Nothing, Nothing, Util.LinhaEstadoEnum.Aguarda, Nothing)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            Return New AccountId(Nothing, Nothing, Nothing, Nothing, Util.LinhaEstadoEnum.Aguarda, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Indica se a linha do plano de contas é uma conta de movimento
    ''' </summary>
    ''' <param name="PlanoContasERPRow">Linha Do Plano de Conta</param>
    Protected Function EContadeMovimento(PlanoContasERPRow As DataSetERP.PlanoContasERPRow) As Boolean
        Try
            ' Both "M" and "CM" count as movement accounts.
            Return PlanoContasERPRow.TipoConta = ConstTipoContaMovimento Or PlanoContasERPRow.TipoConta = "CM"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adiciona Regra da conta SAFTPT ao DataSet do Plano de Contas do PRI
    ''' </summary>
    ''' <param name="LinhaSAFPT">Conta de movimento original do SAFTPT</param>
    ''' <param name="Regra">Regra associada à Conta</param>
    ''' <param name="Conta">Conta de destino</param>
    ''' <returns>Se falso não adicionou conta ao plano de contas</returns>
    ''' <remarks></remarks>
    Public Function AdicionarContaAoPlano(LinhaSAFPT As DataSetSAFTPT.GeneralLedgerRow, Regra As DataSetERP.RegrasPlanoContasRow, Conta As String, Descricao As String) As Boolean

        ' Every outcome is added to DicionarioAccountIdCache. A second call for the same AccountID
        ' throws on the duplicate key, is logged and returns False, so a SAF-T account gets one
        ' outcome per run. Callers mark the source assigned only on True.
        Try

            Dim PlanoContasERPRow = DataSetERP.PlanoContasERP.FindByConta(Conta)

            If Not IsNothing(PlanoContasERPRow) Then
                ' Está no plano de contas e é conta de movimento, a atribuição já foi feita
                If Not EContadeMovimento(PlanoContasERPRow) Then
                    ' An existing target that is not a movement account is recorded as an error,
                    ' and the source stays unassigned.
                    DicionarioAccountIdCache.Add(LinhaSAFPT.AccountID, New AccountId(Regra.AccountID, LinhaSAFPT.AccountID, Conta, "", Util.LinhaEstadoEnum.Erro, LinhaSAFPT.AccountID & " > " & Conta & " A conta de destino não é uma conta de movimento"))
                    Return False
                Else
                    ' DestinoDeMovimento comes from the first SAF-T row that maps to this target;
                    ' later rows never overwrite it.
                    If Not DicionarioContaCache.ContainsKey(Conta) Then DicionarioContaCache.Add(Conta, New Conta(Conta, Descricao, SAFTPT.Repositorio.IsGroupingCategoryMovimento(LinhaSAFPT.GroupingCategory)))

                    DicionarioAccountIdCache.Add(LinhaSAFPT.AccountID, New AccountId(Regra.AccountID, LinhaSAFPT.AccountID, Conta, Descricao, Util.LinhaEstadoEnum.OK, LinhaSAFPT.AccountID & " > " & Conta & " A conta de destino é uma conta de movimento"))
                    Return True
                End If
            Else
                ' These are the strict prefixes of the target that exist in the ERP plan; Last is
                ' the longest, i.e. the nearest parent. Example: target "211101" with "2", "21"
                ' and "2111" present gives "2111".
                Dim Existentes = From c In DataSetERP.PlanoContasERP
                                 Where c.Conta <> Conta And Conta.StartsWith(c.Conta)
                                 Order By c.Conta

                If Existentes.Count = 0 Then


                    ' A two-digit target with no parent is created as "CR"; any longer target with
                    ' no parent is recorded as an error.
                    If Conta.Length = 2 Then
                        DataSetERP.PlanoContasERP.Rows.Add(Conta, Descricao, "CR") 'Damos CR porque partimos do pressuposto que não existia nada com essa primeira classe
                        DicionarioAccountIdCache.Add(LinhaSAFPT.AccountID, New AccountId(Regra.AccountID, LinhaSAFPT.AccountID, Conta, Descricao, Util.LinhaEstadoEnum.OK, ""))
                        If Not DicionarioContaCache.ContainsKey(Conta) Then DicionarioContaCache.Add(Conta, New Conta(Conta, Descricao, SAFTPT.Repositorio.IsGroupingCategoryMovimento(LinhaSAFPT.GroupingCategory)))
                        Return True
                    Else
                        DicionarioAccountIdCache.Add(LinhaSAFPT.AccountID, New AccountId(Regra.AccountID, LinhaSAFPT.AccountID, "", "", Util.LinhaEstadoEnum.Erro, LinhaSAFPT.AccountID & " > " & Conta & " A conta de destino não tem nenhuma conta integradora correspondente "))
                        Return False
                    End If
                ElseIf Existentes.Last.TipoConta = "AI" Then
                    DataSetERP.PlanoContasERP.Rows.Add(Conta, Descricao, "CM")
                    DicionarioAccountIdCache.Add(LinhaSAFPT.AccountID, New AccountId(Regra.AccountID, LinhaSAFPT.AccountID, Conta, Descricao, Util.LinhaEstadoEnum.OK, ""))
                    If Not DicionarioContaCache.ContainsKey(Conta) Then DicionarioContaCache.Add(Conta, New Conta(Conta, Descricao, SAFTPT.Repositorio.IsGroupingCategoryMovimento(LinhaSAFPT.GroupingCategory)))

                    Return True
                ElseIf Existentes.Last.TipoConta = "M" Or Existentes.Last.TipoConta = "CM" Then
                    ' Se a conta de destino já estava definida como destino de movimento não pode transformar a existente em integradora

                    If DicionarioContaCache.ContainsKey(Existentes.Last.Conta) AndAlso DicionarioContaCache(Existentes.Last.Conta).DestinoDeMovimento Then
                        DicionarioAccountIdCache.Add(LinhaSAFPT.AccountID, New AccountId(Regra.AccountID, LinhaSAFPT.AccountID, Conta, Descricao, Util.LinhaEstadoEnum.Erro, LinhaSAFPT.AccountID & " > " & Conta & " A conta de destino  ao ser criada iria transformar a conta " & Existentes.Last.Conta & " numa conta integradora, esta conta estava definida como conta destino de movimento!"))
                        Return False
                    End If

                    ' The existing movement parent is demoted to "AI" so the new account can sit
                    ' below it. The RejectChanges in AplicarRegras undoes this on the next run.
                    Existentes.Last.TipoConta = "AI"
                    DataSetERP.PlanoContasERP.Rows.Add(Conta, Descricao, "CM")
                    DicionarioAccountIdCache.Add(LinhaSAFPT.AccountID, New AccountId(Regra.AccountID, LinhaSAFPT.AccountID, Conta, Descricao, Util.LinhaEstadoEnum.Aviso, LinhaSAFPT.AccountID & " > " & Conta & " A conta de destino ao ser criada vai transformar a conta " & Existentes.Last.Conta & " numa conta integradora!"))
                    If Not DicionarioContaCache.ContainsKey(Conta) Then DicionarioContaCache.Add(Conta, New Conta(Conta, Descricao, SAFTPT.Repositorio.IsGroupingCategoryMovimento(LinhaSAFPT.GroupingCategory)))

                    Return True
                ElseIf Existentes.Last.TipoConta = "R" Or Existentes.Last.TipoConta = "I" Or Existentes.Last.TipoConta = "CR" Then
                    DataSetERP.PlanoContasERP.Rows.Add(Conta, Descricao, "CM")
                    DicionarioAccountIdCache.Add(LinhaSAFPT.AccountID, New AccountId(Regra.AccountID, LinhaSAFPT.AccountID, Conta, Descricao, Util.LinhaEstadoEnum.OK, LinhaSAFPT.AccountID & " > " & Conta))
                    If Not DicionarioContaCache.ContainsKey(Conta) Then DicionarioContaCache.Add(Conta, New Conta(Conta, Descricao, SAFTPT.Repositorio.IsGroupingCategoryMovimento(LinhaSAFPT.GroupingCategory)))
                    Return True
                Else
                    Importador.Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.PlanoContas, "Situação não contemplada", 1)
                    MsgBox("Situação não contemplada", MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
                    Return False
                End If
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Aplica todas as regras
    ''' </summary>
    Public Sub AplicarRegras()
        Try
            ' Clears all assignment state. Together with the RejectChanges below, this discards
            ' accounts added or retyped by earlier runs, so every run starts from the plan as of
            ' its last AcceptChanges.
            DicionarioAccountIdCache.Clear()
            DicionarioContaCache.Clear()
            DicionarioAtribuidas.Clear()

            '' Rejeita alterações ao plano de contas original
            DataSetERP.PlanoContasERP.RejectChanges()

            ' Rules run in AccountID order. A source already recorded is excluded from wildcard
            ' queries, or fails on the duplicate cache key. So this order decides which rule wins
            ' when an exact rule and a wildcard cover the same account.
            For Each Regra In (From r As DataSetERP.RegrasPlanoContasRow In DataSetERP.RegrasPlanoContas.Rows Select r Order By r.AccountID)
                AplicarRegraPlanoContas(Regra)
            Next
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Aplica as regras de Alteração de Descrição da conta!!
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AplicarRegrasAlteraDescricao()
        Try
            For Each RegraAlteraDescricao As DataSetERP.RegrasAlteraDescricaoPlanoContasRow In DataSetERP.RegrasAlteraDescricaoPlanoContas.Rows
                AplicarRegraAlteraDescricaoPlanoContas(RegraAlteraDescricao)
            Next
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Aplica a Regra de Alteração da Descrição!
    ''' </summary>
    ''' <param name="Regra"></param>
    ''' <remarks></remarks>
    Private Sub AplicarRegraAlteraDescricaoPlanoContas(Regra As DataSetERP.RegrasAlteraDescricaoPlanoContasRow)
        Try
            Dim GeneralLedgerRow = DataSetSAFTPT.GeneralLedger.FindByAccountID(Regra.AccountID)
            Dim PlanoContasRow = DataSetERP.PlanoContasERP.FindByConta(Regra.Conta)
            ' A rule whose SAF-T account or ERP account is missing is skipped without a message.
            If Not IsNothing(GeneralLedgerRow) AndAlso Not IsNothing(PlanoContasRow) Then
                PlanoContasRow.Descricao = GeneralLedgerRow.AccountDescription
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
        End Try
    End Sub


#Region "Métodos de Manipulação de Atribuídas"
    ''' <summary>
    ''' Marca a conta Saft como atribuída
    ''' </summary>
    Private Sub MarcaAtribuida(GeneralLedgerRow As DataSetSAFTPT.GeneralLedgerRow)
        Try
            If Not DicionarioAtribuidas.Contains(GeneralLedgerRow.AccountID) Then
                DicionarioAtribuidas.Add(GeneralLedgerRow.AccountID)
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Desmarca a conta Saft como atribuída
    ''' </summary>
    Private Sub DesMarcaAtribuida(GeneralLedgerRow As DataSetSAFTPT.GeneralLedgerRow)
        Try
            If DicionarioAtribuidas.Contains(GeneralLedgerRow.AccountID) Then
                DicionarioAtribuidas.Remove(GeneralLedgerRow.AccountID)
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
        End Try
    End Sub


    ''' <summary>
    ''' Em debugging apresenta o acount de dado array de contas
    ''' </summary>
    ''' <param name="Conta"></param>
    ''' <returns></returns>
    Public Function AccountIDsParaConta(Conta As Object) As String()
        Try
            Dim qaccountids = From d In DicionarioAccountIdCache.Values
                              Where d.Conta = Conta
                              Select d.Accountid

            If qaccountids.Count > 0 Then
                Return qaccountids.ToArray
            Else

                Return {}
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return {}
        End Try
    End Function

    ''' <summary>
    ''' Retorna se conta saft foi atribuida
    ''' </summary>
    Public Function Atribuida(GeneralLedgerRow As DataSetSAFTPT.GeneralLedgerRow) As Boolean
        Try
            Return DicionarioAtribuidas.Contains(GeneralLedgerRow.AccountID)
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Dada uma regra do Plano de contas, decide se deve ser criada uma nova conta no plano de contas do ERP ou não se deve fazer nada!
    ''' </summary>
    ''' <param name="Regra">Regra do plano de contas a aplicar</param>
    Private Sub AplicarRegraPlanoContas(Regra As DataSetERP.RegrasPlanoContasRow)
        Try
            Dim TerminaPor As String = ""

            Dim GeneralLedgerRow = DataSetSAFTPT.GeneralLedger.FindByAccountID(Regra.AccountID)
            Dim PlanoContasRow = DataSetERP.PlanoContasERP.FindByConta(Regra.Conta)

            ' The three category checks make the same call. A row in none of them stays
            ' unassigned, but TerminaPor is still set, so the ancestor pass below runs.
            If Not IsNothing(GeneralLedgerRow) Then
                TerminaPor = GeneralLedgerRow.AccountID

                If SAFTPT.Repositorio.IsGroupingCategoryMovimento(GeneralLedgerRow.GroupingCategory) Then
                    If AdicionarContaAoPlano(GeneralLedgerRow, Regra, Regra.Conta, GeneralLedgerRow.AccountDescription) Then MarcaAtribuida(GeneralLedgerRow)
                ElseIf SAFTPT.Repositorio.IsGroupingCategoryAcumulado(GeneralLedgerRow.GroupingCategory) Then
                    If AdicionarContaAoPlano(GeneralLedgerRow, Regra, Regra.Conta, GeneralLedgerRow.AccountDescription) Then MarcaAtribuida(GeneralLedgerRow)
                ElseIf SAFTPT.Repositorio.IsGroupingCategoryRazao(GeneralLedgerRow.GroupingCategory) Then
                    If AdicionarContaAoPlano(GeneralLedgerRow, Regra, Regra.Conta, GeneralLedgerRow.AccountDescription) Then MarcaAtribuida(GeneralLedgerRow)
                End If

            ElseIf IsNothing(GeneralLedgerRow) AndAlso Regra.AccountID.EndsWith("*") Then
                ' Replace removes every "*", not only the trailing one. Rules reach this branch
                ' only when no SAF-T account has the rule's exact ID.
                TerminaPor = Regra.AccountID.Replace("*", "")

                ' Assigned accounts are excluded, so an earlier rule in AccountID order keeps the
                ' accounts it took.
                Dim GeneralLedgerRows = From LinhaSAFPT As DataSetSAFTPT.GeneralLedgerRow In DataSetSAFTPT.GeneralLedger.Rows
                                        Where Not Atribuida(LinhaSAFPT) And LinhaSAFPT.AccountID.StartsWith(TerminaPor)
                                        Select LinhaSAFPT
                                        Order By LinhaSAFPT.AccountID

                If Regra.Conta.Contains("[") Then
                    Dim Primeira = Regra.Conta.Substring(0, Regra.Conta.IndexOf("["))
                    Dim Mascara = Regra.Conta.Substring(Regra.Conta.IndexOf("[") + 1, (Regra.Conta.IndexOf("]") - Regra.Conta.IndexOf("[")) - 1)
                    For Each LinhaSAFPT In GeneralLedgerRows
                        ' A source whose suffix after TerminaPor is longer than the mask is
                        ' skipped and stays unassigned. The prefix row itself has an empty suffix
                        ' and becomes Primeira followed by zeros, e.g. "2111000".
                        If (TerminaPor & Mascara).Length >= LinhaSAFPT.AccountID.Length Then
                            ' Example: TerminaPor "21" and Regra.Conta "2111[###]" give Primeira
                            ' "2111" and Mascara "###". SAF-T "2105" keeps its suffix "05", which
                            ' is padded to "005", so the target is "2111005". Only the mask's
                            ' length is used, not its characters.
                            Dim res = StrDup((Mascara.Length - LinhaSAFPT.AccountID.Substring(TerminaPor.Length).Length), "0") & LinhaSAFPT.AccountID.Substring(TerminaPor.Length)

                            Dim NovaContaDefinida = Primeira & res

                            'Aplica apenas se a conta não estiver já atribuída
                            If AdicionarContaAoPlano(LinhaSAFPT, Regra, NovaContaDefinida, LinhaSAFPT.AccountDescription) Then MarcaAtribuida(LinhaSAFPT)
                        End If
                    Next
                Else
                    ' Every matching source, grouping accounts included, maps to the same
                    ' Regra.Conta. Later calls find it in the plan and succeed only while its type
                    ' counts as movement.
                    For Each LinhaSAFPT In GeneralLedgerRows
                        'Aplica apenas se a conta não estiver já atribuída
                        If AdicionarContaAoPlano(LinhaSAFPT, Regra, Regra.Conta, LinhaSAFPT.AccountDescription) Then MarcaAtribuida(LinhaSAFPT)
                    Next
                End If
            End If

            'Verifica as contas integradoras, para as desatribuir, caso possa existir inconsistencias
            'Ex. AccountID = "61" conta de periodo anterior e estamos a importar 2011|2012, nesse caso, a conta de periodo anterior não pode fazer parte da segunda transferencia 
            '   para nao existiram duas 61 erros em lançamento.

            'Vai Buscar Todas as contas que não são de movimento e pelas quais começa o TerminaPor
            Dim Todas = From LinhaSAFPT As DataSetSAFTPT.GeneralLedgerRow In DataSetSAFTPT.GeneralLedger.Rows
                        Where Not SAFTPT.Repositorio.IsGroupingCategoryMovimento(LinhaSAFPT.GroupingCategory) And TerminaPor.StartsWith(LinhaSAFPT.AccountID)
                        Select LinhaSAFPT
                        Order By LinhaSAFPT.AccountID Descending

            ' Grouping SAF-T accounts that are prefixes of TerminaPor, that is, its ancestors and
            ' the account itself, are visited longest first. A shorter ancestor also contains
            ' every descendant of a longer one. So once one ancestor has an unassigned movement
            ' account, every remaining ancestor is unmarked without querying again.
            Dim MarcaDesmarca As Boolean = False

            For Each LinhaSAFPT In Todas

                ' Example: TerminaPor "2111" visits "2111", "211", "21" and "2". If only "21120"
                ' is unassigned, "2111" is marked, and "211", "21" and "2" are unmarked.
                If MarcaDesmarca Then
                    ' * Importate porque as contas de movimento futuras devem ser desmarcadas por estarem no SAFTPT de período anterior
                    DesMarcaAtribuida(LinhaSAFPT)
                Else
                    'Se todas as contas de movimento que começam por esta conta já estão atribuídas marca-a,
                    '    se houver alguma por atribuir desmarca-a a ela e às seguintes

                    Dim ContaEncontrada = LinhaSAFPT.AccountID

                    Dim NaoAtribuidas = From LinhaSAFPT2 As DataSetSAFTPT.GeneralLedgerRow In DataSetSAFTPT.GeneralLedger.Rows
                                        Where Not Atribuida(LinhaSAFPT2) And SAFTPT.Repositorio.IsGroupingCategoryMovimento(LinhaSAFPT2.GroupingCategory) And LinhaSAFPT2.AccountID.StartsWith(ContaEncontrada)
                                        Select LinhaSAFPT2
                                        Order By LinhaSAFPT2.AccountID

                    If NaoAtribuidas.Count = 0 Then
                        MarcaAtribuida(LinhaSAFPT)
                    Else
                        DesMarcaAtribuida(LinhaSAFPT)
                        MarcaDesmarca = True
                    End If

                End If
            Next

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
        End Try
    End Sub


    ''' <summary>
    ''' Adiciona regra do FromAccountID para o ToAccountID
    ''' </summary>
    ''' <param name="De"></param>
    ''' <param name="Para"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AdicionarRegra(De As String, Para As String) As Boolean

        Dim Result As Boolean = True

        Try
            Dim ListaDe = Split(De, ";")
            ' A list of sources separated by ";", the format ProporAccountID builds for several
            ' rows, cannot share a suffix-mask target.
            If ListaDe.Length > 1 Then
                If System.Text.RegularExpressions.Regex.Matches(Para, "^[0-9][0-9]*\[#+\]$").Count > 0 Then
                    MsgBox("Não é possível processar a conta de origem: " & Para, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
                    Return False
                End If
            End If


            ' Sources must be at least two digits, or digits followed by "*": "21" and "2*" pass,
            ' "2" does not. A rule identical in source and target is skipped silently.
            For Each ContaDe In ListaDe

                'Recuperar a regra existente
                Dim qregras = From r In DataSetERP.RegrasPlanoContas
                              Where r.AccountID = ContaDe And r.Conta = Para

                'Não adiciona regras que já existem
                If qregras.Count = 0 Then
                    'Verificar se de e para
                    If System.Text.RegularExpressions.Regex.Matches(ContaDe, "^[0-9]([0-9]+|[0-9]*\*)$").Count Then
                        ' The target must be digits only, or digits followed by a "[#...]" suffix
                        ' mask such as "2111[###]".
                        If System.Text.RegularExpressions.Regex.Matches(Para, "(^[0-9]+$|^[0-9][0-9]*\[#+\]$)").Count Then
                            ' Only one rule per source: a source that already has a rule to
                            ' another target is skipped without a message.
                            If IsNothing(DataSetERP.RegrasPlanoContas.FindByAccountID(ContaDe)) Then

                                'Apresenta a regra encontrada
                                Dim Regra = DataSetERP.RegrasPlanoContas.Rows.Add(ContaDe, Para)
                                ' The rule is applied at once, so its assignment shows without
                                ' rerunning every rule.
                                AplicarRegraPlanoContas(Regra)
                            Else
                                Continue For
                            End If
                        Else
                            MsgBox("Não é possível processar a conta de destino: " & Para, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
                            Result = False
                            ' Stops at the first invalid source or target. Rules already added for
                            ' earlier sources in the list remain.
                            Exit For
                        End If
                    Else
                        MsgBox("Não é possível processar a conta de origem: " & ContaDe, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
                        Result = False
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Adiciona regra Da Conta que Altera para qual Conta Descrição deverá ser Alterada
    ''' </summary>

    ''' <remarks></remarks>
    Public Function AdicionarRegraAlteraDescricao(De As String, Para As String) As Boolean

        Dim Result As Boolean = True

        Try

            'Recuperar a regra existente
            Dim qregras = From r In DataSetERP.RegrasAlteraDescricaoPlanoContas
                          Where r.Conta = Para

            'Não adiciona regras que já existem
            If qregras.Count = 0 Then
                'Verificar se de e para
                If System.Text.RegularExpressions.Regex.Matches(De, "^[0-9][0-9]+$").Count Then
                    ' Both accounts must be at least two digits. Only one description rule is
                    ' allowed per target account.
                    If System.Text.RegularExpressions.Regex.Matches(Para, "^[0-9][0-9]+$").Count Then
                        'Apresenta a regra encontrada
                        Dim Regra = DataSetERP.RegrasAlteraDescricaoPlanoContas.Rows.Add(De, Para)
                        AplicarRegraAlteraDescricaoPlanoContas(Regra)
                    Else
                        MsgBox("Não é possível processar a conta de destino: " & Para, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
                        Result = False
                    End If
                Else
                    MsgBox("Não é possível processar a conta de origem: " & De, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
                    Result = False
                End If
            Else
                ' Result stays True here although no rule is added.
                MsgBox("Não é possível adicionar esta regra, conta destino já tem regra definida: " & Para, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            End If

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Adiciona Regras automaticamente
    ''' </summary>
    Public Function AdicionarRegrasAutomaticas() As Boolean
        Try
            ' Matches only SAF-T movement accounts whose number equals an ERP account of type "M";
            ' "CM" accounts are not matched.
            Dim MapCont = From linhasaftpt As DataSetSAFTPT.GeneralLedgerRow In DataSetSAFTPT.GeneralLedger.Rows
                          Join linhaerp As DataSetERP.PlanoContasERPRow In DataSetERP.PlanoContasERP.Rows On linhasaftpt.AccountID Equals linhaerp.Conta
                          Where Not Atribuida(linhasaftpt) And SAFTPT.Repositorio.IsGroupingCategoryMovimento(linhasaftpt.GroupingCategory) And linhaerp.TipoConta = "M"
                          Select erp = linhaerp, saftpt = linhasaftpt

            For Each Mapeamento In MapCont
                If IsNothing(DataSetERP.RegrasPlanoContas.FindByAccountID(Mapeamento.saftpt.AccountID)) Then
                    AdicionarRegra(Mapeamento.saftpt.AccountID, Mapeamento.erp.Conta)
                End If
            Next

            ' Rebuilds all assignments from scratch in AccountID order, replacing the one-by-one
            ' application done inside AdicionarRegra.
            AplicarRegras()
            Return True
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
    End Function

#Region "Sugestão de Regras e Condições"
    ''' <summary>
    ''' Calcula a mascara a usar em caso de Máscara
    ''' </summary>
    ''' <param name="GeneralLedgerRow">Conta Mãe a partir da qual se pretende obter a máscara</param>
    Protected Function ObterMascara(GeneralLedgerRow As DataSetSAFTPT.GeneralLedgerRow) As String
        Try
            ' Mask length comes from the lowest-sorted descendant: "2111" with first descendant
            ' "2111001" gives "###". With no descendants, First throws; the exception is logged
            ' and Nothing is returned rather than "".
            Dim GeneralLedgerRowsQ = From r As DataSetSAFTPT.GeneralLedgerRow In DataSetSAFTPT.GeneralLedger.Rows
                                     Where r.AccountID.StartsWith(GeneralLedgerRow.AccountID) And r.AccountID <> GeneralLedgerRow.AccountID
                                     Order By r.AccountID
                                     Select r

            If SAFTPT.Repositorio.IsGroupingCategoryMovimento(GeneralLedgerRowsQ.First.GroupingCategory) And GeneralLedgerRowsQ.Count >= ConstMinimoContasMascara Then
                'Tem N caracteres a máscara
                Return StrDup(GeneralLedgerRowsQ.First.AccountID.Length - GeneralLedgerRow.AccountID.Length, "#")
            Else
                Return ""
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Sugere AccountId
    ''' </summary>
    ''' <param name="GeneralLedgerRows"></param>
    Public Function ProporAccountID(GeneralLedgerRows() As DataRow) As String
        Try
            If GeneralLedgerRows.Length = 0 Then
                Return ""
            ElseIf GeneralLedgerRows.Length = 1 Then
                Dim GeneralLedgerRow = DirectCast(GeneralLedgerRows(0), DataSetSAFTPT.GeneralLedgerRow)

                'Se o Accountid da conta for de movimento sugerir essa
                If SAFTPT.Repositorio.IsGroupingCategoryMovimento(GeneralLedgerRow.GroupingCategory) Then
                    Return GeneralLedgerRow.AccountID
                Else
                    Dim GeneralLedgerRowsQ = From r As DataSetSAFTPT.GeneralLedgerRow In DataSetSAFTPT.GeneralLedger.Rows
                                             Where r.AccountID.StartsWith(GeneralLedgerRow.AccountID) And r.AccountID <> GeneralLedgerRow.AccountID
                                             Order By r.AccountID
                                             Select r

                    ' A grouping account whose first descendant is a movement account is proposed
                    ' as a wildcard, e.g. "21*".
                    If GeneralLedgerRowsQ.Count >= 1 AndAlso SAFTPT.Repositorio.IsGroupingCategoryMovimento(GeneralLedgerRowsQ.First.GroupingCategory) Then
                        Return GeneralLedgerRow.AccountID & ConstTokenExplodirConta
                    Else
                        Return GeneralLedgerRow.AccountID
                    End If
                End If
            Else
                Dim Resultado As New List(Of String)
                For Each GeneralLedgerRow As DataSetSAFTPT.GeneralLedgerRow In GeneralLedgerRows
                    If Not Atribuida(GeneralLedgerRow) Then Resultado.Add(GeneralLedgerRow.AccountID)
                Next

                ' Assigned rows are dropped, so if every selected row is assigned the result is
                ' "".
                Return Join(Resultado.ToArray, ";")
            End If

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Propõe Uma Conta
    ''' </summary>
    ''' <param name="RegraAccountId">Conta de origem da regra</param>
    ''' <param name="PlanoContasERPRow">Linha do plano de contas do ERP</param>

    Public Function ProporConta(RegraAccountId As String, PlanoContasERPRow As DataSetERP.PlanoContasERPRow) As String
        Try
            If IsNothing(PlanoContasERPRow) Then
                Return ""
            End If

            If RegraAccountId.EndsWith("*") Then 'igual à condição onde a sugestão anterior foi *
                Dim GeneralLedgerRow = DataSetSAFTPT.GeneralLedger.FindByAccountID(RegraAccountId.Replace("*", ""))
                ' Example: ERP account "2111" with mask "###" gives "2111[###]". If the prefix has
                ' no SAF-T row, ObterMascara returns Nothing and the result ends in "[]".
                Return PlanoContasERPRow.Conta & "[" & ObterMascara(GeneralLedgerRow) & "]"
            ElseIf PlanoContasERPRow.TipoConta = ConstTipoContaMovimento Or PlanoContasERPRow.TipoConta = "CM" Then
                Return PlanoContasERPRow.Conta
            Else
                Return ""
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Verifica se o import já atribuiu todas as contas Saft ao plano de contas do PRI
    ''' </summary>
    ''' <returns>false se já está tudo atribuido</returns>
    ''' <remarks></remarks>
    Public Function ExistemContasNaoAtribuidas() As Boolean
        Try
            ' Grouping accounts count too; they become assigned only through the ancestor pass in
            ' AplicarRegraPlanoContas.
            Return (From r As DataSetSAFTPT.GeneralLedgerRow In DataSetSAFTPT.GeneralLedger.Rows
                    Where Not Atribuida(r)).Count > 0
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Encontra a linha do plano de contas do ERP que corresponde à conta SAFT
    ''' </summary>
    ''' <param name="GeneralLedgerRow">Conta de movimento original do SAFTPT</param>
    Public Function EncontrarPlanoContasERPRowCorrespondente(GeneralLedgerRow As DataSetSAFTPT.GeneralLedgerRow) As DataSetERP.PlanoContasERPRow
        Try

            If DicionarioAccountIdCache.ContainsKey(GeneralLedgerRow.AccountID) Then
                'Se estivermos em processo de criação não encontra a conta que está a ser criada correctamente por isso vamos em cache
                Return DataSetERP.PlanoContasERP.FindByConta(DicionarioAccountIdCache(GeneralLedgerRow.AccountID).Conta)
            Else
                'Ordem do comprimento a procurar Primeiro a mais compridas até às mais pequenas
                For Tamanho = GeneralLedgerRow.AccountID.Length To 1 Step -1
                    ' Shortens the SAF-T number one digit at a time and returns the lowest ERP
                    ' account that starts with it. Example: "2111", with ERP "211101" and "211102"
                    ' but no "2111", returns "211101".
                    Dim Prefixo = GeneralLedgerRow.AccountID.Substring(0, Tamanho)
                    Dim RowsDePlanoContas = From r As DataSetERP.PlanoContasERPRow In DataSetERP.PlanoContasERP.Rows
                                            Where r.Conta.StartsWith(Prefixo)
                                            Order By r.Conta
                                            Select r
                    If RowsDePlanoContas.Count > 0 Then
                        ' Se houver alguém que começa por lá acha que deve fazer match, o que se provar que não é verdadeiro
                        ' por a conta de movimento não existir é um erro que pode ser indentificado pelo registo
                        Return RowsDePlanoContas.First
                    End If
                Next

                'Não se encontou conta
                Return Nothing
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Decide se qual a RegraPlanoContasRow a associar à AccountID
    ''' </summary>
    ''' <param name="GeneralLedgerRow">Conta de movimento original do SAFTPT</param>
    Public Function EncontrarRegrasPlanoContasRowCorrespondente(GeneralLedgerRow As DataSetSAFTPT.GeneralLedgerRow) As DataSetERP.RegrasPlanoContasRow
        Try

            ' Only sources already processed by a rule in this run resolve; all others get
            ' Nothing.
            If DicionarioAccountIdCache.ContainsKey(GeneralLedgerRow.AccountID) Then
                'Se estivermos em processo de criação não encontra a conta que está a ser criada correctamente por isso vamos em cache
                Return DataSetERP.RegrasPlanoContas.FindByAccountID(DicionarioAccountIdCache(GeneralLedgerRow.AccountID).RegraAccountid)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.PlanoContas, ex, 1)
            Return Nothing
        End Try
    End Function

End Class

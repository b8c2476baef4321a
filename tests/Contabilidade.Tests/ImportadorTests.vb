Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Addons.ERP.Primavera.Contabilidade
Imports Xunit

''' <summary>
''' Each test opens its own copy of the DEMO company through NovaEmpresa and runs every action that
''' can show a dialog inside Respostas.Executar, whose timer answers the message boxes and file
''' dialogs.
''' </summary>
Public Class ImportadorTests

    <Fact>
    Public Sub AbrirSAFTCarregaOExemploNasGrelhas()
        ' This test drives the form rather than the bare Importador, so it can check what the
        ' grids are bound to after the file is opened.
        Dim Interface1 As New ImportadorInterface
        Interface1.ErpBS = NovaEmpresa()
        ' Ficheiro answers the open dialog with the sample's path. Any message box is answered
        ' with the default Yes and its text is kept in Mensagens.
        Dim Respostas As New Respostas With {.Ficheiro = Exemplo}

        ' Executar starts a 50 ms timer that answers dialogs while AbreSAFT blocks on them, and it
        ' returns the action's own result.
        Assert.True(Respostas.Executar(Function() Interface1.AbreSAFT()))

        Assert.Equal(Exemplo, Interface1.TextEditFicheiroSAFTPT.Text)
        ' The options to show only what moves are on: 22 of the 26 accounts, C001 and F001.
        Assert.Equal(22, DirectCast(Interface1.GridControlGeneralLedger.DataSource, DataTable).Rows.Count)
        Assert.Equal({"C001"}, DirectCast(Interface1.GridControlCustomer.DataSource, SAFTPT.DataSetSAFTPT.CustomerDataTable).Select(Function(r) r.CustomerID))
        ' The sample has two journals, VND and CMP, the same two that ImportadorMapeado maps
        ' together with one rule.
        Assert.Equal(2, DirectCast(Interface1.GridControlJournal.DataSource, DataTable).Rows.Count)
        ' An empty Mensagens shows that opening the sample raised no message box at all.
        Assert.Empty(Respostas.Mensagens)

        ' Relatório → Exportar twice to one file, the second time over the first.
        Dim Relatorio = Path.GetTempFileName
        ' The same Respostas now answers the save dialog with the temporary file. GetTempFileName
        ' has already created that file, so even the first export writes over an existing file.
        Respostas.Ficheiro = Relatorio
        ' Exportar wraps GuardarRegisto in a function that returns True, because Executar only
        ' takes a Func(Of T).
        Respostas.Executar(Function() Exportar(Interface1))
        Respostas.Executar(Function() Exportar(Interface1))
        Dim Texto = File.ReadAllText(Relatorio)
        ' The first and last positions of the "[Id]: 0" line are equal, so the second export
        ' replaced the report rather than appending a second copy to it.
        Assert.Equal(Texto.IndexOf("[Id]: 0" & Environment.NewLine), Texto.LastIndexOf("[Id]: 0" & Environment.NewLine))
        File.Delete(Relatorio)
    End Sub

    <Fact>
    Public Sub RegrasAutomaticasEPorMascaraMapeiamContasDiariosTiposEEntidades()
        ' The optional fields below are nulled before AbreSAFT loads the ERP data.
        Dim Erp = NovaEmpresa()
        ' Optional fields the ERP holds as null.
        Erp.Empresa.Tabela("Clientes").Select("Cliente = 'C001'")(0)("Fac_Fax") = DBNull.Value
        Erp.Empresa.Tabela("Fornecedores").Select("Fornecedor = 'F001'")(0)("Morada2") = DBNull.Value
        Dim Motor = NovoImportador(Erp)
        AbreSAFT(Motor)
        ' F001 still loads into the ERP dataset with a null Morada2.
        Assert.NotNull(Motor.DataSetERP.Fornecedores.FindByFornecedor("F001"))

        With Motor
            ' Same AccountID as an ERP movement account.
            Assert.True(.PlanoContas.AdicionarRegrasAutomaticas())
            Assert.Equal("2111", .PlanoContas.ObterAccountID("2111").Conta)
            Assert.Equal("2211", .PlanoContas.ObterAccountID("2211").Conta)
            ' 7111 has no ERP account of the same code, so the automatic rules leave it unmapped.
            Assert.Null(.PlanoContas.ObterAccountID("7111").Conta)
            ' 2111 is the target of a SAF-T movement account, so it gets no account below it.
            Assert.True(.PlanoContas.AdicionarRegra("6226", "211101"))
            ' AdicionarRegra still returns True; the rejection shows up only as the Erro state on
            ' the SAF-T account's line.
            Assert.Equal(Util.LinhaEstadoEnum.Erro, .PlanoContas.ObterAccountID("6226").Estado)
            ' 2111 stays a movement account because the rejected rule created nothing below it.
            Assert.Equal("M", .DataSetERP.PlanoContasERP.FindByConta("2111").TipoConta)

            ' Each movement account under 243 gets the next free suffix of the mask.
            Assert.True(.PlanoContas.AdicionarRegrasViaMascara("243*", "2432[##]"))
            ' With "[##]" the suffix is two digits and counts up over the accounts matching 243*:
            ' 2432 gets 01 and 2433 gets 02.
            Assert.Equal("243201", .PlanoContas.ObterAccountID("2432").Conta)
            Assert.Equal("243202", .PlanoContas.ObterAccountID("2433").Conta)
            ' The account the mask creates sits only in the ERP dataset, with TipoConta "CM".
            Assert.Equal("CM", .DataSetERP.PlanoContasERP.FindByConta("243202").TipoConta)

            ' An account under an ERP movement account turns that one into an integradora.
            Assert.True(.PlanoContas.AdicionarRegra("7111", "7111"))
            ' 71 is the ERP account above 7111.
            Assert.Equal("AI", .DataSetERP.PlanoContasERP.FindByConta("71").TipoConta)

            ' One rule with "VND;CMP" maps both SAF-T journals to ERP journal 1.
            Assert.True(.Diarios.AdicionarRegra("VND;CMP", "1"))
            Assert.Equal("1", .Diarios.ObterDiario("CMP").Codigo)
            Assert.True(.TiposDocumento.AdicionarRegra("N", "LG"))
            Assert.Equal("LG", .TiposDocumento.ObterTipoDocumento("N").Codigo)
            ' N is the sample's only transaction type, so once it is mapped none is left
            ' unassigned.
            Assert.False(.TiposDocumento.ExistemTransactionTypesNaoAtribuidos)

            ' Automatic entity rules match by code: the ERP already has C001 and F001.
            Assert.True(.Clientes.AdicionarRegrasAutomaticas())
            Assert.Equal("C001", .Clientes.ObterCodigo("C001"))
            ' The mask makes a new supplier from the SAF-T data.
            Assert.True(.Fornecedores.AdicionarRegrasViaMascara(.DataSetSAFTPT.Supplier.ToArray, "[CP][NIF]"))
            ' "[CP][NIF]" joins the country prefix and the tax number: PT and 501000003 give
            ' PT501000003.
            Assert.Equal("PT501000003", .Fornecedores.ObterCodigo("F001"))
            Dim Novo = .DataSetERP.Fornecedores.FindByFornecedor("PT501000003")
            ' Added means the supplier exists so far only in the dataset; Importar is what writes
            ' it.
            Assert.Equal(DataRowState.Added, Novo.RowState)
            Assert.Equal("Fornecedor Exemplo, SA", Novo.Nome)
            Assert.Equal("Aveiro", Novo.Localidade)
            Assert.Equal("3800-001", Novo.CodigoPostal)
        End With
    End Sub

    <Fact>
    Public Sub ImportarEscreveContasEntidadesEMovimentosNaEmpresa()
        Dim Erp = NovaEmpresa()
        Dim Motor = ImportadorMapeado(Erp)
        ' The tipo de lançamento chosen in the Opções tab.
        Dim Opcoes As New ImportadorInterface
        GetType(ImportadorInterface).GetProperty("Motor", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Opcoes, Motor)
        ' "001" is checked further down on every document header of journal 1.
        Opcoes.ComboBoxEditTipoLancamento.EditValue = "001"
        Dim Respostas As New Respostas

        ' When the import fails, the assertion message lists the errors from the importer's log.
        Assert.True(Respostas.Executar(Function() Motor.Importar()), String.Join(vbCrLf, Erros(Motor)))
        Assert.Empty(Respostas.Mensagens)

        ' Reabrir reads the company back from its file, so every check below sees only what was
        ' saved.
        Dim Empresa = Reabrir(Erp)
        ' Single fails when the year 2024 has no row or more than one row for the account.
        Dim Conta = Function(Numero As String) Linhas(Empresa, "PlanoContas", "Ano = 2024 AND Conta = '" & Numero & "'").Single
        ' The account the mask created as "CM" in the dataset is saved as a movement account.
        Assert.Equal("M", Conta("243201")("TipoConta"))
        Assert.Equal("IVA dedutível", Conta("243201")("Descricao"))
        Assert.Equal("M", Conta("7111")("TipoConta"))
        Assert.Equal("I", Conta("71")("TipoConta"))
        Assert.Equal("R", Conta("51")("TipoConta"))
        Assert.Equal("M", Conta("511")("TipoConta"))

        ' Customer C001 was mapped by "[CP][NIF]", so it is saved under PT510000002.
        Dim Cliente = Linhas(Empresa, "Clientes", "Cliente = 'PT510000002'").Single
        Assert.Equal("Cliente Exemplo, Lda", Cliente("Nome"))
        Assert.Equal("510000002", Cliente("NumContrib"))
        Assert.Equal("PT", Cliente("Pais"))
        ' "F[####]" pads the supplier number to four digits, so F001 becomes F0001.
        Assert.Equal("Fornecedor Exemplo, SA", Linhas(Empresa, "Fornecedores", "Fornecedor = 'F0001'").Single()("Nome"))

        ' The five transactions, numbered by the ERP in journal 1, and the opening document.
        Dim Documentos = Linhas(Empresa, "CabecMovCBL", "Ano = 2024 AND Diario = '1'")
        ' VND and CMP share journal 1, so their entries are renumbered 1 to 5 in that journal.
        Assert.Equal({1, 2, 3, 4, 5}, Documentos.Select(Function(d) CInt(d("NumDiario"))).OrderBy(Function(n) n))
        ' Every header carries document type LG, from the N → LG rule, and the tipo de lançamento
        ' 001.
        Assert.All(Documentos, Sub(d) Assert.Equal({"LG", "001"}, {CStr(d("Doc")), CStr(d("TipoLancamento"))}))
        ' NumDoc keeps the SAF-T TransactionID, which is how the invoice is found here.
        Dim Fatura = Documentos.Single(Function(d) CStr(d("NumDoc")) = "2024-01-15 VND 1")
        Dim LinhasFatura = Linhas(Empresa, "Movimentos", "Ano = 2024 AND Diario = '1' AND NumDiario = " & CInt(Fatura("NumDiario")), "NumLinha")
        ' In NumLinha order the lines are the customer account 2111, the revenue account 7111 and
        ' 2433, which was mapped to 243202.
        Assert.Equal({"2111", "7111", "243202"}, LinhasFatura.Select(Function(l) CStr(l("Conta"))))
        Assert.Equal({"D", "C", "C"}, LinhasFatura.Select(Function(l) CStr(l("Natureza"))))
        Assert.Equal(1230D, CDec(LinhasFatura(0)("Valor")))
        ' Only the customer line is checked for its entity: type C and the mapped code.
        Assert.Equal({"C", "PT510000002"}, {CStr(LinhasFatura(0)("TipoEntidade")), CStr(LinhasFatura(0)("Entidade"))})

        ' The opening entry goes to journal 0, the DiarioAbertura that NovoImportador sets, and is
        ' read sorted by account.
        Dim Abertura = Linhas(Empresa, "Movimentos", "Ano = 2024 AND Diario = '0'", "Conta")
        Assert.Equal({"11", "12", "511"}, Abertura.Select(Function(l) CStr(l("Conta"))))
        Assert.Equal({"D", "D", "C"}, Abertura.Select(Function(l) CStr(l("Natureza"))))
        ' The debits balance the credit: 150 + 5000 = 5150.
        Assert.Equal({150D, 5000D, 5150D}, Abertura.Select(Function(l) CDec(l("Valor"))))
    End Sub

    <Fact>
    Public Sub SimularImportacaoNaoGravaMovimentos()
        Dim Erp = NovaEmpresa()
        Dim Motor = ImportadorMapeado(Erp)
        ' With simulation on, Importar runs through the movements but writes none of them.
        Motor.OpcaoSimularImportarMovimentos = True

        ' A simulated import still returns True.
        Assert.True(New Respostas().Executar(Function() Motor.Importar()), String.Join(vbCrLf, Erros(Motor)))

        Dim Empresa = Reabrir(Erp)
        ' DEMO starts with 2 headers and 4 movement lines, so unchanged counts mean that no
        ' movement was written.
        Assert.Equal(2, Linhas(Empresa, "CabecMovCBL").Length)
        Assert.Equal(4, Linhas(Empresa, "Movimentos").Length)
    End Sub

    ''' <summary>Each check that stops an import says why in the log, and nothing is written.</summary>
    <Theory>
    <InlineData("NIF", "O NIF da empresa seleccionada 500000000  é diferente do TaxRegistrationNumber no SAF-T(PT) 509999999")>
    <InlineData("Exercicio", "O Exercício selecionado 2023  é diferente do FiscalYear no SAF-T(PT) 2024")>
    <InlineData("Conta", "Existem Contas de Movimento no GeneralLedger do SAFT-PT que não foram atribuídas a Contas do ERP")>
    <InlineData("Balanco", "Existem movimentos não Balanceados, Débito - Crédito é diferente de 0!")>
    <InlineData("Partilhado", "Para poder utilizar um Diário de destino para mais que um Diário de Origem (JournalID) active a opção renumerar movimentos (caso contrário poderia existir sobreposição de Movimentos)")>
    <InlineData("Colisao", "Existem movimentos cuja a numeração se sobprõe a movimentos no ERP Primavera!")>
    Public Sub ValidacaoQueFalhaParaAImportacao(Caso As String, Erro As String)
        Dim Erp = NovaEmpresa()
        Dim Motor = ImportadorMapeado(Erp)
        ' No declines any message box that asks whether to go on.
        Dim Respostas As New Respostas With {.Resposta = DialogResult.No}
        Select Case Caso
            Case "NIF"
                ' The SAF-T TaxRegistrationNumber is 509999999, so the company's NIF no longer
                ' matches.
                Erp.Contexto.IFNIF = "500000000"
            Case "Exercicio"
                ' The SAF-T FiscalYear is 2024.
                Motor.OpcaoExercicioDestino = 2023
            Case "Conta"
                ' Clearing the 6226 rule and reapplying the rules leaves one SAF-T movement
                ' account without an ERP account.
                Motor.Regras.Limpar(Regras.TipoRegrasEnum.PlanoContas, Motor.DataSetERP.RegrasPlanoContas.FindByAccountID("6226"))
                Motor.PlanoContas.AplicarRegras()
            Case "Balanco"
                ' Adding 10 to one credit line makes that transaction's debit minus credit equal
                ' -10.
                Motor.DataSetSAFTPT.Transaction.FindByTransactionID("2024-01-15 VND 1").GetLineRows()(1).CreditAmount += 10
            Case "Partilhado"
                ' VND and CMP both go to journal 1.
                Motor.OpcaoRenumerarMovimentos = False
            Case "Colisao"
                ' Journal 2 of DEMO already has entry 1, and so has VND 1.
                Motor.Regras.Limpar(Regras.TipoRegrasEnum.Diarios)
                Motor.Diarios.AdicionarRegra("VND", "2")
                Motor.Diarios.AdicionarRegra("CMP", "3")
        End Select

        Assert.False(Respostas.Executar(Function() Motor.Importar()))

        ' Assert.Contains on the array needs one log entry equal to the whole expected text.
        Assert.Contains(Erro, Erros(Motor))
        Dim Empresa = Reabrir(Erp)
        ' The company still has its 2 original headers and no mapped customer, so the failed check
        ' stopped the import before anything was saved.
        Assert.Equal(2, Linhas(Empresa, "CabecMovCBL").Length)
        Assert.Empty(Linhas(Empresa, "Clientes", "Cliente = 'PT510000002'"))
    End Sub

    <Fact>
    Public Sub CodigoNoLimiteIgualAOutroTruncadoEColisao()
        Dim Motor = NovoImportador(NovaEmpresa())
        ' The first code is 12 characters long and the second 13; cut to 12, the second equals the
        ' first.
        Dim Codigos As New List(Of String) From {"C00000000001", "C000000000011"}
        Assert.False(New Respostas().Executar(Function() Motor.Validacoes.ValidaCodigosEntidades(Codigos, "Clientes")))
        Assert.Contains("Existem Clientes com códigos com mais do que 12 caractéres, ainda que truncados a 12 caractéres iriam causar colisões", Erros(Motor))
    End Sub

    <Fact>
    Public Sub VersaoDemoParaNos250MovimentosEUsaADescricaoDemo()
        Dim Ficheiro = Path.GetTempFileName
        ' This builds 260 transactions, T1 to T260, each a balanced 1.00 debit on 131 and credit
        ' on 111.
        Dim Transacoes = String.Concat(Enumerable.Range(1, 260).Select(Function(i) String.Format(
            "<Transaction><TransactionID>T{0}</TransactionID><Period>1</Period><TransactionDate>2024-01-02</TransactionDate><DocArchivalNumber>{0}</DocArchivalNumber><TransactionType>N</TransactionType>" &
            "<Lines><DebitLine><RecordID>{0}1</RecordID><AccountID>131</AccountID><DebitAmount>1.00</DebitAmount></DebitLine>" &
            "<CreditLine><RecordID>{0}2</RecordID><AccountID>111</AccountID><CreditAmount>1.00</CreditAmount></CreditLine></Lines></Transaction>", i)))
        ' This is a minimal SAF-T file whose tax number and year match the defaults NovaEmpresa
        ' and the importer expect.
        File.WriteAllText(Ficheiro, "<AuditFile><Header><TaxRegistrationNumber>509999999</TaxRegistrationNumber><FiscalYear>2024</FiscalYear></Header><MasterFiles>" &
            "<Account><AccountID>111</AccountID><AccountDescription>Caixa</AccountDescription><GroupingCategory>GM</GroupingCategory></Account>" &
            "<Account><AccountID>131</AccountID><AccountDescription>Outros depósitos</AccountDescription><GroupingCategory>GM</GroupingCategory></Account></MasterFiles>" &
            "<GeneralLedgerEntries><Journal><JournalID>D</JournalID>" & Transacoes & "</Journal></GeneralLedgerEntries></AuditFile>")
        Dim Erp = NovaEmpresa()
        Dim Motor = NovoImportador(Erp)
        Motor.VersaoDemo = True
        AbreSAFT(Motor, Ficheiro)
        ' Account 13 has to be created in the ERP, and its description is checked below.
        Motor.PlanoContas.AdicionarRegra("111", "11")
        Motor.PlanoContas.AdicionarRegra("131", "13")
        Motor.Diarios.AdicionarRegra("D", "1")
        Motor.TiposDocumento.AdicionarRegra("N", "LG")
        ' OK answers the message that tells the demo limit was reached.
        Dim Respostas As New Respostas With {.Resposta = DialogResult.OK}

        Assert.True(Respostas.Executar(Function() Motor.Importar()), String.Join(vbCrLf, Erros(Motor)))

        ' The limit message is the only message box shown during the import.
        Assert.Equal({"Atingiu o máximo de registos para Versão de Demonstração"}, Respostas.Mensagens)
        Dim Empresa = Reabrir(Erp)
        ' Journal 1 of DEMO starts empty, so all 250 headers come from the import and the other 10
        ' transactions are dropped.
        Assert.Equal(250, Linhas(Empresa, "CabecMovCBL", "Diario = '1'").Length)
        ' In demo mode the new account gets this description instead of the SAF-T's "Outros
        ' depósitos".
        Assert.Equal("RALRIVEL Versão de Demonstração", Linhas(Empresa, "PlanoContas", "Ano = 2024 AND Conta = '13'").Single()("Descricao"))
        File.Delete(Ficheiro)
    End Sub

    <Fact>
    Public Sub RegrasGuardadasEAbertasVoltamIguais()
        Dim Motor = ImportadorMapeado(NovaEmpresa())
        Dim Ficheiro = Path.Combine(Path.GetTempPath, "regras-" & Guid.NewGuid.ToString("N") & ".xml")
        ' This XML snapshot of the rules is compared after the failed and the real reopening.
        Dim Antes = Motor.Regras.Configuracao.GetXml

        ' Call lets the statement begin with a New expression.
        Call New Respostas With {.Ficheiro = Ficheiro}.Executar(Function() Guardar(Motor))
        ' Abrir cancelled keeps the rules.
        Call New Respostas().Executar(Function() Abrir(Motor))
        Assert.Equal(Antes, Motor.Regras.Configuracao.GetXml)
        ' Limpar with no arguments clears every kind of rule, and AplicarRegras then clears the
        ' mappings, so 7111 is unmapped.
        Motor.Regras.Limpar()
        Motor.AplicarRegras()
        Assert.Null(Motor.PlanoContas.ObterAccountID("7111").Conta)
        Call New Respostas With {.Ficheiro = Ficheiro}.Executar(Function() Abrir(Motor))

        ' Abrir remembers the path it read the rules from.
        Assert.Equal(Ficheiro, Motor.Regras.FicheiroRegras)
        Assert.Equal(Antes, Motor.Regras.Configuracao.GetXml)
        Assert.Equal("7111", Motor.PlanoContas.ObterAccountID("7111").Conta)
        ' The entity mappings come back too, not only the accounts and journals.
        Assert.Equal("PT510000002", Motor.Clientes.ObterCodigo("C001"))
        Assert.Equal("1", Motor.Diarios.ObterDiario("VND").Codigo)
        File.Delete(Ficheiro)
    End Sub

    ''' <summary>
    ''' GuardarComo is wrapped in a function that returns True so that it fits Executar's Func(Of
    ''' T).
    ''' </summary>
    Private Shared Function Guardar(Motor As Importador) As Boolean
        Motor.Regras.GuardarComo()
        Return True
    End Function

    Private Shared Function Exportar(Interface1 As ImportadorInterface) As Boolean
        Interface1.GuardarRegisto()
        Return True
    End Function

    ''' <summary>
    ''' AplicarRegras runs after reading, so the mappings checked afterwards come from the rules
    ''' just opened.
    ''' </summary>
    Private Shared Function Abrir(Motor As Importador) As Boolean
        Motor.Regras.Abrir()
        Motor.AplicarRegras()
        Return True
    End Function

End Class

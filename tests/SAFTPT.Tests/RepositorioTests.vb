Imports System.IO
Imports Xunit

Public Class RepositorioTests

    ' The sample shipped beside the library (008_SAFTPT/exemplo), copied next to the tests.
    Private Shared ReadOnly Exemplo As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(RepositorioTests).Assembly.CodeBase).LocalPath), "SAFT-PT_Exemplo.xml")

    ''' <summary>
    ''' Writes the XML to a temporary file and deletes it even when Carregar throws.
    ''' </summary>
    Private Shared Function Carregar(Conteudo As String, Repositorio As Repositorio) As Boolean
        Dim Ficheiro = Path.GetTempFileName()
        File.WriteAllText(Ficheiro, Conteudo)
        Try
            Return Repositorio.Carregar(Ficheiro)
        Finally
            File.Delete(Ficheiro)
        End Try
    End Function

    <Fact>
    Public Sub CarregarExemploPreencheTabelasERelacoes()
        Dim Repositorio As New Repositorio
        ' On failure, the joined Erros become the assertion message.
        Assert.True(Repositorio.Carregar(Exemplo), String.Join(vbCrLf, Repositorio.Erros))
        Assert.Equal(Exemplo, Repositorio.Ficheiro)
        With Repositorio.DataSet
            ' Header fields are stored as label and value rows in Info, one row each.
            Assert.Equal("509999999", (From Info In .Info Where Info.Etiqueta = "TaxRegistrationNumber" Select Info.Valor).Single)
            Assert.Equal("2024", (From Info In .Info Where Info.Etiqueta = "FiscalYear" Select Info.Valor).Single)

            Assert.Equal(26, .GeneralLedger.Count)
            Dim Conta = .GeneralLedger.FindByAccountID("2111")
            Assert.Equal("Clientes gerais", Conta.AccountDescription)
            Assert.Equal("GM", Conta.GroupingCategory)
            ' GetLineRows follows the relation from an account to the Line rows that carry its
            ' AccountID.
            Assert.Equal(2, Conta.GetLineRows.Length)
            Assert.Equal(5000D, .GeneralLedger.FindByAccountID("121").OpeningDebitBalance)

            Assert.Equal({"VND", "CMP"}, .Journal.Select(Function(r) r.JournalID))
            Assert.Equal(3, .Journal.FindByJournalID("CMP").GetTransactionRows.Length)
            Assert.Equal({"N"}, .TransactionType.Select(Function(r) r.TransactionType))
            Assert.Equal(5, .Transaction.Count)
            Assert.Equal(12, .Line.Count)

            Dim Fatura = .Transaction.FindByTransactionID("2024-01-15 VND 1")
            Assert.Equal("VND", Fatura.JournalID)
            Assert.Equal("C001", Fatura.CustomerID)
            ' An absent SupplierID reads as an empty string, as does Fax below.
            Assert.Equal("", Fatura.SupplierID)
            Assert.Equal(New Date(2024, 1, 15), Fatura.TransactionDate)
            Dim Linhas = Fatura.GetLineRows
            Assert.Equal({"2111", "7111", "2433"}, Linhas.Select(Function(r) r.AccountID))
            ' Debits and credits both total 1230, so the entry balances.
            Assert.Equal(1230D, Linhas.Sum(Function(r) r.DebitAmount))
            Assert.Equal(1230D, Linhas.Sum(Function(r) r.CreditAmount))
            ' A line without DebitAmount reads as 0.
            Assert.Equal(0D, Linhas(1).DebitAmount)

            Dim Cliente = .Customer.FindByCustomerID("C001")
            Assert.Equal(2, .Customer.Count)
            Assert.Equal("Porto", Cliente.GetCustomerBillingAddressRows.Single.City)
            Assert.Equal("Maia", Cliente.GetCustomerShipToAddressRows.Single.City)
            Assert.Equal("", Cliente.Fax)
            Assert.Equal(2, Cliente.GetTransactionRows.Length)

            Dim Fornecedor = .Supplier.FindBySupplierID("F001")
            Assert.Equal(2, .Supplier.Count)
            Assert.Equal("Aveiro", Fornecedor.GetSupplierBillingAddressRows.Single.City)
            Assert.Equal("Ílhavo", Fornecedor.GetSupplierShipToAddressRows.Single.City)
            Assert.Equal(2, Fornecedor.GetTransactionRows.Length)

            ' The relations can be navigated, yet no table holds a ForeignKeyConstraint.
            Assert.Empty(From Tabela In .Tables.Cast(Of DataTable)() From Restricao In Tabela.Constraints.OfType(Of ForeignKeyConstraint)())
        End With
    End Sub

    <Fact>
    Public Sub OpcoesRemoverDescartamOQueNaoTemMovimento()
        ' All three removal options are on for one load.
        Dim Repositorio As New Repositorio With {.RemoverContasSemMovimentoNoGeneralLedger = True, .RemoverCustomersSemMovimentoEmTransactions = True, .RemoverSuppliersSemMovimentoEmTransactions = True}
        Assert.True(Repositorio.Carregar(Exemplo), String.Join(vbCrLf, Repositorio.Erros))
        With Repositorio.DataSet
            Dim Contas = .GeneralLedger.Select(Function(r) r.AccountID).ToList
            ' No line and no balance; 72 has nothing left under it.
            For Each Conta In {"122", "6221", "721", "72"}
                Assert.DoesNotContain(Conta, Contas)
            Next
            ' 511 has balances only; 62 and 622 still hold 6226.
            For Each Conta In {"511", "62", "622", "6226"}
                Assert.Contains(Conta, Contas)
            Next
            ' 26 accounts minus the four removed gives 22.
            Assert.Equal(22, Contas.Count)

            ' Customers and suppliers without transactions are dropped, together with their
            ' billing address rows.
            Assert.Equal({"C001"}, .Customer.Select(Function(r) r.CustomerID))
            Assert.Equal({"C001"}, .CustomerBillingAddress.Select(Function(r) r.CustomerID))
            Assert.Equal({"F001"}, .Supplier.Select(Function(r) r.SupplierID))
            Assert.Equal({"F001"}, .SupplierBillingAddress.Select(Function(r) r.SupplierID))
            ' Transaction and line counts match the full load, so the options leave the entries
            ' untouched.
            Assert.Equal(5, .Transaction.Count)
            Assert.Equal(12, .Line.Count)
        End With
    End Sub

    <Fact>
    Public Sub Versao101ComGeneralLedgerELine()
        Dim Repositorio As New Repositorio
        ' Version 1.01 puts accounts directly in GeneralLedger elements under MasterFiles. The
        ' opening balance 10.50 is written with a dot.
        Assert.True(Carregar("<AuditFile xmlns=""urn:OECD:StandardAuditFile-Tax:PT_1.01_01""><Header><FiscalYear>2008</FiscalYear></Header><MasterFiles>" &
                             "<GeneralLedger><AccountID>111</AccountID><AccountDescription>Caixa</AccountDescription><OpeningDebitBalance>10.50</OpeningDebitBalance></GeneralLedger>" &
                             "<GeneralLedger><AccountID>511</AccountID><AccountDescription>Capital</AccountDescription></GeneralLedger></MasterFiles>" &
                             "<GeneralLedgerEntries><Journal><JournalID>1</JournalID><Transaction><TransactionID>T1</TransactionID><TransactionType>A</TransactionType>" &
                             "<Line><RecordID>1</RecordID><AccountID>111</AccountID><DebitAmount>7</DebitAmount></Line>" &
                             "<Line><RecordID>2</RecordID><AccountID>511</AccountID><CreditAmount>7</CreditAmount></Line></Transaction></Journal></GeneralLedgerEntries></AuditFile>", Repositorio), String.Join(vbCrLf, Repositorio.Erros))
        With Repositorio.DataSet
            Assert.Equal(10.5D, .GeneralLedger.FindByAccountID("111").OpeningDebitBalance)
            ' A missing OpeningDebitBalance reads as 0.
            Assert.Equal(0D, .GeneralLedger.FindByAccountID("511").OpeningDebitBalance)
            ' The JournalID of the enclosing Journal is copied onto the transaction.
            Assert.Equal("1", .Transaction.FindByTransactionID("T1").JournalID)
            Assert.Equal("A", .TransactionType.Single.TransactionType)
            Dim Linhas = .Transaction.FindByTransactionID("T1").GetLineRows
            ' Each line lacks one of the two amounts, and the missing amount reads as 0.
            Assert.Equal({7D, 0D}, Linhas.Select(Function(r) r.DebitAmount))
            Assert.Equal({0D, 7D}, Linhas.Select(Function(r) r.CreditAmount))
        End With
    End Sub

    ''' <summary>
    ''' The cases are: XML cut short, a root other than AuditFile, a balance that is not a number,
    ''' and a duplicate CustomerID.
    ''' </summary>
    <Theory>
    <InlineData("<AuditFile xmlns=""urn:OECD:StandardAuditFile-Tax:PT_1.04_01""><Header><FiscalYear>2024</FiscalYear></Header><MasterFiles>")>
    <InlineData("<Invoice><Header><FiscalYear>2024</FiscalYear></Header></Invoice>")>
    <InlineData("<AuditFile><Header><FiscalYear>2024</FiscalYear></Header><MasterFiles><Account><AccountID>11</AccountID><OpeningDebitBalance>1,5x</OpeningDebitBalance></Account></MasterFiles></AuditFile>")>
    <InlineData("<AuditFile><Header><FiscalYear>2024</FiscalYear></Header><MasterFiles><Customer><CustomerID>C1</CustomerID></Customer><Customer><CustomerID>C1</CustomerID></Customer></MasterFiles></AuditFile>")>
    Public Sub FicheiroIlegivelDaFalsoEErros(Conteudo As String)
        Dim Repositorio As New Repositorio
        Assert.False(Carregar(Conteudo, Repositorio))
        Assert.NotEmpty(Repositorio.Erros)
        ' Nothing read before the fault stays.
        Assert.Empty(Repositorio.DataSet.Info)
        Assert.Empty(Repositorio.DataSet.Customer)
    End Sub

    <Theory>
    <InlineData("GM", True, False, False)>
    <InlineData("AM", True, False, False)>
    <InlineData("GA", False, True, False)>
    <InlineData("AA", False, True, False)>
    <InlineData("GR", False, False, True)>
    <InlineData("AR", False, False, True)>
    <InlineData("", False, False, False)>
    Public Sub IsGroupingCategory(GroupingCategory As String, Movimento As Boolean, Acumulado As Boolean, Razao As Boolean)
        ' The expected results depend only on the second letter, M, A or R; G and A in front
        ' behave alike, and an empty string matches none.
        Assert.Equal(Movimento, Repositorio.IsGroupingCategoryMovimento(GroupingCategory))
        Assert.Equal(Acumulado, Repositorio.IsGroupingCategoryAcumulado(GroupingCategory))
        Assert.Equal(Razao, Repositorio.IsGroupingCategoryRazao(GroupingCategory))
    End Sub

End Class

Imports System.Globalization
Imports System.Xml

''' <summary>
''' Reads a SAF-T (PT) accounting file (root AuditFile, any 1.0x version) into a DataSetSAFTPT.
''' </summary>
Public Class Repositorio

    Public ReadOnly Property DataSet As DataSetSAFTPT

    ''' <summary>
    ''' The file last read by Carregar.
    ''' </summary>
    Public ReadOnly Property Ficheiro As String = ""

    ''' <summary>
    ''' Why the last Carregar returned False.
    ''' </summary>
    Public ReadOnly Property Erros As New List(Of String)

    ''' <summary>
    ''' Drops the accounts that have no line, no opening or closing balance and no such account
    ''' under them.
    ''' </summary>
    Public Property RemoverContasSemMovimentoNoGeneralLedger As Boolean

    ''' <summary>
    ''' Drops the customers (and their addresses) that no transaction names.
    ''' </summary>
    Public Property RemoverCustomersSemMovimentoEmTransactions As Boolean

    ''' <summary>
    ''' Drops the suppliers (and their addresses) that no transaction names.
    ''' </summary>
    Public Property RemoverSuppliersSemMovimentoEmTransactions As Boolean

    Public Sub New()
        Me.New(New DataSetSAFTPT)
    End Sub

    ''' <summary>
    ''' Carregar fills the given DataSet, so whatever is bound to it shows the file.
    ''' </summary>
    Public Sub New(DataSet As DataSetSAFTPT)
        _DataSet = DataSet
    End Sub

    ''' <summary>
    ''' GM and AM: movement accounts of the general and the analytic ledger.
    ''' </summary>
    Public Shared Function IsGroupingCategoryMovimento(GroupingCategory As String) As Boolean
        Return GroupingCategory = "GM" Or GroupingCategory = "AM"
    End Function

    ''' <summary>
    ''' GA and AA: aggregating accounts.
    ''' </summary>
    Public Shared Function IsGroupingCategoryAcumulado(GroupingCategory As String) As Boolean
        Return GroupingCategory = "GA" Or GroupingCategory = "AA"
    End Function

    ''' <summary>
    ''' GR and AR: first degree (ledger) accounts.
    ''' </summary>
    Public Shared Function IsGroupingCategoryRazao(GroupingCategory As String) As Boolean
        Return GroupingCategory = "GR" Or GroupingCategory = "AR"
    End Function

    ''' <summary>
    ''' Reads the file into DataSet; with no name the user chooses it. On a file it can't read
    ''' DataSet is left empty and False is returned with the reasons in Erros.
    ''' </summary>
    Public Function Carregar(Optional Ficheiro As String = "") As Boolean
        Erros.Clear()
        If Ficheiro = "" Then
            Using Dialogo As New OpenFileDialog With {.Title = "Abrir SAF-T(PT)", .Filter = "SAF-T(PT) (*.xml)|*.xml|Todos os ficheiros (*.*)|*.*"}
                If Dialogo.ShowDialog <> DialogResult.OK Then
                    Erros.Add("Nenhum ficheiro escolhido")
                    Return False
                End If
                Ficheiro = Dialogo.FileName
            End Using
        End If
        _Ficheiro = Ficheiro
        DataSet.Clear()
        Try
            For Each Tabela As DataTable In DataSet.Tables
                Tabela.BeginLoadData()
            Next
            Using Leitor = XmlReader.Create(Ficheiro, New XmlReaderSettings With {.IgnoreWhitespace = True, .IgnoreComments = True})
                Leitor.MoveToContent()
                If Leitor.LocalName <> "AuditFile" Then
                    Throw New XmlException("O ficheiro não é um SAF-T(PT): começa por " & Leitor.LocalName & " e não por AuditFile")
                End If
                LerAuditFile(Leitor)
            End Using
            For Each TipoTransacao In (From TransactionRow In DataSet.Transaction Select TransactionRow.TransactionType).Distinct
                DataSet.TransactionType.AddTransactionTypeRow(TipoTransacao)
            Next
            For Each Tabela As DataTable In DataSet.Tables
                Tabela.EndLoadData()
            Next
            If RemoverContasSemMovimentoNoGeneralLedger Then RemoverContasSemMovimento()
            If RemoverCustomersSemMovimentoEmTransactions Then
                RemoverSemMovimento(DataSet.Customer, DataSet.CustomerBillingAddress, DataSet.CustomerShipToAddress, From TransactionRow In DataSet.Transaction Select TransactionRow.CustomerID)
            End If
            If RemoverSuppliersSemMovimentoEmTransactions Then
                RemoverSemMovimento(DataSet.Supplier, DataSet.SupplierBillingAddress, DataSet.SupplierShipToAddress, From TransactionRow In DataSet.Transaction Select TransactionRow.SupplierID)
            End If
            DataSet.AcceptChanges()
            Return True
        Catch ex As Exception
            Erros.Add(Ficheiro & ": " & ex.Message)
            DataSet.Clear()
            For Each Tabela As DataTable In DataSet.Tables
                Tabela.EndLoadData()
            Next
            Return False
        End Try
    End Function

    Private Sub LerAuditFile(Leitor As XmlReader)
        Do While Leitor.Read
            If Leitor.NodeType <> XmlNodeType.Element Then Continue Do
            Select Case Leitor.LocalName
                Case "Header"
                    ' Each text of the header is a row: the element's name and its text.
                    Using Cabecalho = Leitor.ReadSubtree
                        Dim Etiqueta As String = ""
                        Do While Cabecalho.Read
                            If Cabecalho.NodeType = XmlNodeType.Element Then
                                Etiqueta = Cabecalho.LocalName
                            ElseIf Cabecalho.NodeType = XmlNodeType.Text Or Cabecalho.NodeType = XmlNodeType.CDATA Then
                                DataSet.Info.AddInfoRow(Etiqueta, Cabecalho.Value)
                            End If
                        Loop
                    End Using
                Case "GeneralLedger", "Account"
                    ' GeneralLedger up to version 1.02, GeneralLedgerAccounts/Account after.
                    DataSet.GeneralLedger.Rows.Add(LerRegisto(Leitor, DataSet.GeneralLedger))
                Case "Customer"
                    DataSet.Customer.Rows.Add(LerRegisto(Leitor, DataSet.Customer, Moradas(DataSet.CustomerBillingAddress, DataSet.CustomerShipToAddress)))
                Case "Supplier"
                    DataSet.Supplier.Rows.Add(LerRegisto(Leitor, DataSet.Supplier, Moradas(DataSet.SupplierBillingAddress, DataSet.SupplierShipToAddress)))
                Case "Journal"
                    DataSet.Journal.Rows.Add(LerRegisto(Leitor, DataSet.Journal, AddressOf LerTransacao))
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Reads the element the reader is on into a new row of Tabela and leaves the reader on its
    ''' end. A child element named as a column fills it; any other child goes to Filho, which
    ''' reads it with ReadSubtree, or is skipped.
    ''' </summary>
    Private Function LerRegisto(Leitor As XmlReader, Tabela As DataTable, Optional Filho As Action(Of XmlReader, DataRow) = Nothing) As DataRow
        Dim Row = Tabela.NewRow
        Using Elemento = Leitor.ReadSubtree
            Elemento.Read()
            Do While Elemento.Read
                If Elemento.NodeType <> XmlNodeType.Element Then Continue Do
                If Tabela.Columns.Contains(Elemento.LocalName) Then
                    Dim Coluna = Tabela.Columns(Elemento.LocalName)
                    Row(Coluna) = Valor(Elemento.ReadString, Coluna)
                ElseIf Filho IsNot Nothing Then
                    Filho(Elemento, Row)
                Else
                    Elemento.ReadSubtree.Close()
                End If
            Loop
        End Using
        Return Row
    End Function

    Private Shared Function Valor(Texto As String, Coluna As DataColumn) As Object
        If Coluna.DataType Is GetType(String) Then Return Texto
        If Texto.Trim = "" Then Return Coluna.DefaultValue
        If Coluna.DataType Is GetType(DateTime) Then Return XmlConvert.ToDateTime(Texto.Trim, XmlDateTimeSerializationMode.Unspecified)
        Return Convert.ChangeType(Texto.Trim, Coluna.DataType, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' BillingAddress goes to Faturacao; ShipToAddress, and a supplier's ShipFromAddress, to Envio.
    ''' </summary>
    Private Function Moradas(Faturacao As DataTable, Envio As DataTable) As Action(Of XmlReader, DataRow)
        Return Sub(Elemento As XmlReader, Entidade As DataRow)
                   Dim Tabela = If(Elemento.LocalName = "BillingAddress", Faturacao, If(Elemento.LocalName = "ShipToAddress" Or Elemento.LocalName = "ShipFromAddress", Envio, Nothing))
                   If Tabela Is Nothing Then
                       Elemento.ReadSubtree.Close()
                       Return
                   End If
                   Dim Morada = LerRegisto(Elemento, Tabela)
                   Morada(0) = Entidade(0)
                   Tabela.Rows.Add(Morada)
               End Sub
    End Function

    Private Sub LerTransacao(Elemento As XmlReader, JournalRow As DataRow)
        If Elemento.LocalName <> "Transaction" Then
            Elemento.ReadSubtree.Close()
            Return
        End If
        Dim TransactionRow = CType(LerRegisto(Elemento, DataSet.Transaction, AddressOf LerLinhas), DataSetSAFTPT.TransactionRow)
        TransactionRow.JournalID = CStr(JournalRow("JournalID"))
        DataSet.Transaction.Rows.Add(TransactionRow)
    End Sub

    ''' <summary>
    ''' Lines/DebitLine and Lines/CreditLine from version 1.03, Line before.
    ''' </summary>
    Private Sub LerLinhas(Elemento As XmlReader, TransactionRow As DataRow)
        Select Case Elemento.LocalName
            Case "Lines"
                Using Linhas = Elemento.ReadSubtree
                    Linhas.Read()
                    Do While Linhas.Read
                        If Linhas.NodeType = XmlNodeType.Element Then LerLinhas(Linhas, TransactionRow)
                    Loop
                End Using
            Case "Line", "DebitLine", "CreditLine"
                Dim LineRow = LerRegisto(Elemento, DataSet.Line)
                LineRow("TransactionID") = TransactionRow("TransactionID")
                DataSet.Line.Rows.Add(LineRow)
            Case Else
                Elemento.ReadSubtree.Close()
        End Select
    End Sub

    Private Sub RemoverContasSemMovimento()
        Dim ContasComLinhas As New HashSet(Of String)(From LineRow In DataSet.Line Select LineRow.AccountID)
        Dim ComMovimento As New HashSet(Of String)
        For Each GeneralLedgerRow In DataSet.GeneralLedger
            With GeneralLedgerRow
                If ContasComLinhas.Contains(.AccountID) Or .OpeningDebitBalance <> 0 Or .OpeningCreditBalance <> 0 Or .ClosingDebitBalance <> 0 Or .ClosingCreditBalance <> 0 Then
                    ' The account and every account it sits under, by the prefix of its ID.
                    For Tamanho = 1 To .AccountID.Length
                        ComMovimento.Add(.AccountID.Substring(0, Tamanho))
                    Next
                End If
            End With
        Next
        For Each GeneralLedgerRow In DataSet.GeneralLedger.ToList
            If Not ComMovimento.Contains(GeneralLedgerRow.AccountID) Then GeneralLedgerRow.Delete()
        Next
    End Sub

    Private Shared Sub RemoverSemMovimento(Entidades As DataTable, Faturacao As DataTable, Envio As DataTable, IDsEmTransacoes As IEnumerable(Of String))
        Dim ComMovimento As New HashSet(Of String)(IDsEmTransacoes)
        For Each Tabela In {Faturacao, Envio, Entidades}
            For Each Row In Tabela.Select.Where(Function(r) Not ComMovimento.Contains(CStr(r(0))))
                Row.Delete()
            Next
        Next
    End Sub

End Class

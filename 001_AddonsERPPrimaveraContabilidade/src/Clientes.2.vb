' Maps SAF-T PT customers to client records in the ERP accounting import, driven by rules that
' pair a SAF-T CustomerID with an ERP client code. The rule methods (AdicionarRegra,
' AdicionarRegrasViaMascara, AdicionarRegrasAutomaticas) store rows in RegrasClientes and apply
' each one at once through AplicarRegra. AplicarRegra creates the ERP client if it is missing and
' fills the two lookup dictionaries that the matching and check methods read. AplicarRegras
' rebuilds the client table and the caches from every stored rule. The Verifica functions report
' duplicate tax numbers and countries unknown to the ERP, for review before import.
Imports System.Text.RegularExpressions
Imports Addons.ERP.Primavera.Contabilidade.Util
Imports Addons.ERP.Primavera.Partilhado
Imports SAFTPT
Imports SAFTPT.DataSetSAFTPT

Friend Class Clientes
    Inherits Entidades

    Public Sub New(ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub

    ''' <summary>
    ''' Applies one rule: if the code is not yet an ERP client, a new ClientesRow is built from the
    ''' SAF-T customer, and in every case the ID/code pair is registered in the caches. Silently
    ''' does nothing when the row is not a rule row or the CustomerID is absent from the SAF-T data;
    ''' any other exception is logged rather than thrown.
    ''' </summary>
    Public Overrides Sub AplicarRegra(DataRow As DataRow)
        Try
            If DataRow Is Nothing Or Not TypeOf (DataRow) Is DataSetERP.RegrasClientesRow Then Exit Sub
            Dim RegraClienteRow As DataSetERP.RegrasClientesRow = DataRow

            Dim CustomerRow As CustomerRow = DataSetSAFTPT.Customer.FindByCustomerID(RegraClienteRow.CustomerId)
            If CustomerRow Is Nothing Then Exit Sub

            Dim ClienteRow As DataSetERP.ClientesRow = DataSetERP.Clientes.FindByCliente(RegraClienteRow.Codigo)
            If ClienteRow Is Nothing Then
                ' The row is added to the table before its fields are filled, so the new client
                ' exists even if a later field assignment throws.
                ClienteRow = DataSetERP.Clientes.NewClientesRow
                ClienteRow.Cliente = RegraClienteRow.Codigo
                DataSetERP.Clientes.AddClientesRow(ClienteRow)
                ' Left truncates to the ERP field widths, e.g. a 60-character company name keeps
                ' its first 50 characters.
                ClienteRow.Nome = Left(CustomerRow.CompanyName, 50)
                ClienteRow.NumContribuinte = Left(CustomerRow.CustomerTaxID, 20)
                ' Only the exact text "1" marks the client as self-billing; "0" or any other value
                ' gives False.
                ClienteRow.AutoFacturacao = CustomerRow.SelfBillingIndicator = "1"
                ClienteRow.Telefone = Left(CustomerRow.Telephone, 20)
                ClienteRow.Fax = Left(CustomerRow.Fax, 20)
                ClienteRow.EnderecoWeb = Left(CustomerRow.Website, 50)

                ' Only the first billing address is used; when there is none, the block below
                ' falls back to the first ship-to address.
                If CustomerRow.GetCustomerBillingAddressRows.Length > 0 Then
                    Dim CustomerBillingAddressRow = CustomerRow.GetCustomerBillingAddressRows().First
                    Dim Morada As String = ""
                    Dim Morada2 As String = ""
                    Partilhado.Util.Morada(CustomerBillingAddressRow.AddressDetail, Morada, Morada2)
                    ClienteRow.Morada = Morada
                    ClienteRow.Morada2 = Morada2

                    ClienteRow.Localidade = Left(CustomerBillingAddressRow.City, 50)
                    CodigoPostalParser.Parse(CustomerBillingAddressRow.PostalCode, CustomerBillingAddressRow.Country, ClienteRow.CodigoPostal, ClienteRow.CodigoPostalLocalidade)
                    ' A country the ERP does not know leaves Pais unset and logs a warning instead
                    ' of failing the client.
                    If MotorGcp.PaisExiste(CustomerBillingAddressRow.Country) Then
                        ClienteRow.Pais = CustomerBillingAddressRow.Country
                    Else
                        Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "Cliente: " & RegraClienteRow.Codigo & " o País " & CustomerBillingAddressRow.Country & " em falta, a ficha ficará incompleta", 1)
                    End If
                End If

                ' Runs only when there is no billing address, so a billing address always wins
                ' over a ship-to address.
                If CustomerRow.GetCustomerBillingAddressRows.Length = 0 And CustomerRow.GetCustomerShipToAddressRows.Length > 0 Then
                    Dim CustomerShipToAddressRow = CustomerRow.GetCustomerShipToAddressRows.First
                    Dim Morada As String = ""
                    Dim Morada2 As String = ""
                    Partilhado.Util.Morada(CustomerShipToAddressRow.AddressDetail, Morada, Morada2)
                    ClienteRow.Morada = Morada
                    ClienteRow.Morada2 = Morada2
                    ClienteRow.Localidade = Left(CustomerShipToAddressRow.City, 50)
                    CodigoPostalParser.Parse(CustomerShipToAddressRow.PostalCode, CustomerShipToAddressRow.Country, ClienteRow.CodigoPostal, ClienteRow.CodigoPostalLocalidade)
                    If MotorGcp.PaisExiste(CustomerShipToAddressRow.Country) Then
                        ClienteRow.Pais = CustomerShipToAddressRow.Country
                    Else
                        Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "Cliente: " & RegraClienteRow.Codigo & " o País " & CustomerShipToAddressRow.Country & " em falta, a ficha ficará incompleta", 1)
                    End If
                End If
            End If

            ' Adiciona às caches
            CacheAccountId(CustomerRow.AccountID, RegraClienteRow.Codigo)
            DicionarioEntidadeID2Codigo.Add(RegraClienteRow.CustomerId, RegraClienteRow.Codigo)
            DicionarioCodigo2EntidadeID.Add(RegraClienteRow.Codigo, RegraClienteRow.CustomerId)

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds all clients and caches from the stored rules. RejectChanges drops client rows added
    ''' since the table's last AcceptChanges, so rows created by earlier applications are removed
    ''' and recreated rather than kept stale.
    ''' </summary>
    Public Overrides Sub AplicarRegras()
        Try
            LimparCache()
            DataSetERP.Clientes.RejectChanges()
            For Each RegraClienteRow As DataSetERP.RegrasClientesRow In DataSetERP.RegrasClientes.Rows
                AplicarRegra(RegraClienteRow)
            Next
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a rule from a SAF-T CustomerID (De) to an ERP code (Para) and applies it
    ''' immediately. Returns False when VerificaDePara rejects the pair, the customer does not
    ''' exist, or an exception occurs.
    ''' </summary>
    Public Overrides Function AdicionarRegra(De As String, Para As String) As Boolean
        Try
            ' The inner Catch shows the error to the user in a message box; the outer Catch only
            ' logs, and is reached if the message box itself throws.
            Try
                If VerificaDePara(De, Para) = False Then Return False

                Dim CustomerRow As CustomerRow = DataSetSAFTPT.Customer.FindByCustomerID(De)
                If CustomerRow Is Nothing Then Return False

                ' A new rule is added only if neither the CustomerID nor the code is already used
                ' by a rule. Otherwise nothing changes, yet the function still returns True; e.g.
                ' a second call with the same De returns True without adding a row.
                If DataSetERP.RegrasClientes.Where(Function(x As DataSetERP.RegrasClientesRow) x.CustomerId = De).Count = 0 And
                    DataSetERP.RegrasClientes.Where(Function(x As DataSetERP.RegrasClientesRow) x.Codigo = Para).Count = 0 Then
                    Dim RegraClienteRow As DataSetERP.RegrasClientesRow = DataSetERP.RegrasClientes.NewRegrasClientesRow
                    RegraClienteRow.CustomerId = De
                    RegraClienteRow.Codigo = Para
                    DataSetERP.RegrasClientes.Rows.Add(RegraClienteRow)
                    AplicarRegra(RegraClienteRow)
                End If

                Return True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
                Return False
            End Try
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Proposes the CustomerID as the source key; returns an empty string, not Nothing, for other
    ''' row types.
    ''' </summary>
    Public Overrides Function ProporDe(DataRow As DataRow) As String
        Try
            If DataRow IsNot Nothing And TypeOf DataRow Is CustomerRow Then Return DirectCast(DataRow, CustomerRow).CustomerID
            Return ""
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Proposes the ERP client code as the target; unlike ProporDe, it returns Nothing for other
    ''' row types.
    ''' </summary>
    Public Overrides Function ProporPara(DataRow As DataRow) As String
        Try
            If DataRow IsNot Nothing And TypeOf DataRow Is DataSetERP.ClientesRow Then Return DirectCast(DataRow, DataSetERP.ClientesRow).Cliente
            Return Nothing
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns one customer detail by name: "TaxID" or an address column. Address columns are read
    ''' by name from the first billing address, or from the first ship-to address if there is none.
    ''' Unknown details and other row types give "".
    ''' </summary>
    Public Overrides Function ObterDetalhe(DataRow As DataRow, detalhe As String) As String
        Try
            If DataRow IsNot Nothing And TypeOf DataRow Is CustomerRow Then
                Dim CustomerRow As CustomerRow = DataRow
                If detalhe = "TaxID" Then Return CustomerRow.CustomerTaxID
                If {"AddressDetail", "City", "PostalCode", "Country"}.Contains(detalhe) Then
                    If CustomerRow.GetCustomerBillingAddressRows.Count > 0 Then Return CustomerRow.GetCustomerBillingAddressRows.First.Item(detalhe)
                    If CustomerRow.GetCustomerShipToAddressRows.Count > 0 Then Return CustomerRow.GetCustomerShipToAddressRows.First.Item(detalhe)
                End If
            End If
            Return ""
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' True when at least one SAF-T customer has no code in the ID-to-code cache, i.e. no rule has
    ''' been applied for it.
    ''' </summary>
    Public Overrides Function ExistemCodigosNaoAtribuidos() As Boolean
        Try
            Return (From ClientesRow As CustomerRow In DataSetSAFTPT.Customer.Rows Where Not DicionarioEntidadeID2Codigo.ContainsKey(ClientesRow.CustomerID)).Count > 0
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the ERP client for a SAF-T customer by trying, in order: the existing rule, a client
    ''' whose code equals the CustomerID, the same tax ID and country, the same tax ID in any
    ''' country, and the same name. The first tier that matches wins. E.g. a customer with no rule,
    ''' no client coded with its ID and tax ID "123" held by two clients in other countries gets the
    ''' first of those two.
    ''' </summary>
    Public Overrides Function EncontrarEntidadeCorrespondente(DataRow As DataRow) As DataRow
        Try
            If DataRow IsNot Nothing And TypeOf DataRow Is CustomerRow Then
                Dim CustomerRow As CustomerRow = DataRow
                Dim CustomerID As String = CustomerRow.CustomerID
                Dim CustomerTaxID As String = CustomerRow.CustomerTaxID
                Dim CustomerCountry As String = ObterCountry(CustomerRow)
                Dim CustomerCompanyName As String = CustomerRow.CompanyName
                Dim CustomerCustomerTaxID As String = CustomerRow.CustomerTaxID

                ' An applied rule takes priority over every data match; this returns Nothing if
                ' the mapped code has no client row.
                If DicionarioEntidadeID2Codigo.ContainsKey(CustomerID) Then
                    Return DataSetERP.Clientes.FindByCliente(DicionarioEntidadeID2Codigo(CustomerID))
                End If

                If DataSetERP.Clientes.FindByCliente(CustomerID) IsNot Nothing Then
                    Return DataSetERP.Clientes.FindByCliente(CustomerID)
                End If

                If (From i In DataSetERP.Clientes Where i.Pais = CustomerCountry And i.NumContribuinte = CustomerCustomerTaxID).Count > 0 Then
                    Return (From c In DataSetERP.Clientes Where c.Pais = CustomerCountry And c.NumContribuinte = CustomerCustomerTaxID).First
                End If

                If (From i In DataSetERP.Clientes Where i.NumContribuinte = CustomerCustomerTaxID).Count > 0 Then
                    Return (From c In DataSetERP.Clientes Where c.NumContribuinte = CustomerCustomerTaxID).First
                End If

                If (From i In DataSetERP.Clientes Where i.Nome = CustomerCompanyName).Count > 0 Then
                    Return (From c In DataSetERP.Clientes Where c.Nome = CustomerCompanyName).First
                End If

                Return Nothing
            End If

            ' For any row that is not a CustomerRow, including Nothing, the first ERP client is
            ' returned if the table has rows.
            If DataSetERP.Clientes.Rows.Count > 0 Then Return DataSetERP.Clientes.First
            Return Nothing
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Creates rules whose codes come from a mask, skipping customers that already have a code. A
    ''' customer is reported as not added when the mask yields an empty code, the code is already
    ''' taken in the cache, or AdicionarRegra fails. Returns True even when some were not added; the
    ''' user is told once in a message box.
    ''' </summary>
    Public Overrides Function AdicionarRegrasViaMascara(Rows As DataRow(), Mascara As String) As Boolean
        Try
            Dim NaoAdicionados As New List(Of String)
            ' Every row in Rows is cast to CustomerRow, so passing another row type throws and
            ' lands in the Catch.
            For Each CustomerRow As CustomerRow In Rows
                If DicionarioEntidadeID2Codigo.ContainsKey(CustomerRow.CustomerID) Then Continue For
                Dim CodigoViaMascara As String = ProporCodigoViaMascara(CustomerRow, Mascara)
                If CodigoViaMascara.Length > 0 AndAlso Not DicionarioCodigo2EntidadeID.ContainsKey(CodigoViaMascara) Then
                    If Not AdicionarRegra(CustomerRow.CustomerID, CodigoViaMascara) Then
                        NaoAdicionados.Add(CustomerRow.CustomerID)
                    End If
                Else
                    NaoAdicionados.Add(CustomerRow.CustomerID)
                End If
            Next
            If NaoAdicionados.Count > 0 Then
                MsgBox("Não foi possível criar e renumerar algumas entidades, verifique o Relatório de Operações as entidades e na coluna Código da Entidade da tabela Customer quais não foi possível processar.", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
            End If
            Return True
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Runs the matching chain for every SAF-T customer and creates a rule wherever a client is
    ''' found. Customers already mapped resolve to their own code, which AdicionarRegra treats as an
    ''' existing rule and leaves unchanged.
    ''' </summary>
    Public Overrides Function AdicionarRegrasAutomaticas() As Boolean
        Try
            For Each CustomerRow As CustomerRow In DataSetSAFTPT.Customer.Rows
                Dim ClienteRow As DataSetERP.ClientesRow = EncontrarEntidadeCorrespondente(CustomerRow)
                If ClienteRow IsNot Nothing Then AdicionarRegra(CustomerRow.CustomerID, ClienteRow.Cliente)
            Next
            Return True
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the rule row only when the customer is in the ID-to-code cache, so a rule stored but
    ''' not yet applied is not returned.
    ''' </summary>
    Public Function EncontrarRegrasClienteRowCorrespondente(CustomerRow As CustomerRow) As DataSetERP.RegrasClientesRow
        Try
            If DicionarioEntidadeID2Codigo.ContainsKey(CustomerRow.CustomerID) Then Return DataSetERP.RegrasClientes.FindByCustomerId(CustomerRow.CustomerID)
            Return Nothing
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists each NIF held by more than one ERP client row, covering clients created by rules as
    ''' well as those already in the table; each NIF appears once.
    ''' </summary>
    Public Overrides Function VerificaEntidadesACriarComNIFSDuplicados() As String()
        Try
            Dim lista As New HashSet(Of String)
            Dim q = From ClientesRow As DataSetERP.ClientesRow In DataSetERP.Clientes.Rows
                    Group ClientesRow By NumContribuinte = ClientesRow.NumContribuinte Into Grupo = Group
                    Select NumContribuinte, Grupo
                    Where Grupo.Count > 1
                    Select NIF = NumContribuinte
                    Distinct

            For Each i As String In q.ToArray
                lista.Add(i)
            Next

            Return lista.ToArray
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists each CustomerTaxID shared by more than one SAF-T customer, excluding the literal
    ''' "Desconhecido" so that customers with an unknown tax ID are not reported as duplicates.
    ''' </summary>
    Public Overrides Function VerificaEntidadesNoSAFTComTaxIDDuplicados() As String()
        Try
            Dim lista As New HashSet(Of String)
            Dim q = From CustomerRow As CustomerRow In DataSetSAFTPT.Customer.Rows
                    Where CustomerRow.CustomerTaxID <> "Desconhecido"
                    Group CustomerRow By CustomerTaxID = CustomerRow.CustomerTaxID Into Grupo = Group
                    Select CustomerTaxID, Grupo
                    Where Grupo.Count > 1
                    Select TaxId = CustomerTaxID
                    Distinct

            For Each i As String In q.ToArray
                lista.Add(i)
            Next

            Return lista.ToArray
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists, once each, the non-empty customer countries that the ERP does not recognise, so they
    ''' can be created before clients are imported.
    ''' </summary>
    Public Overrides Function VerificaEntidadesNoSAFTComPaisEmFaltaNoERP() As String()
        Try
            Dim lista As New HashSet(Of String)

            Return (From CustomerRow As CustomerRow In DataSetSAFTPT.Customer.Rows
                    Where Not ObterCountry(CustomerRow) = "" And Not MotorGcp.PaisExiste(ObterCountry(CustomerRow))
                    Select ObterCountry(CustomerRow)
                    Distinct).ToArray
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists, once each, the Pais values of ERP client rows that the ERP does not recognise.
    ''' </summary>
    Public Overrides Function VerificaEntidadesACriarComPaisEmFaltaNoERP() As String()
        Try
            Dim lista As New HashSet(Of String)
            Return (From ClientesRow As DataSetERP.ClientesRow In DataSetERP.Clientes.Rows
                    Where Not MotorGcp.PaisExiste(ClientesRow.Pais)
                    Select ClientesRow.Pais
                    Distinct).ToArray
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

End Class

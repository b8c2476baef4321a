Imports Interop

Partial Friend Class MotorGcp900

    ''' <summary>
    ''' Creates the ERP customer of a row the rules added (RowState Added); the customers loaded
    ''' from the ERP are left as they are. In demo mode the name is the demo text.
    ''' </summary>
    Protected Function CriarEntidadeCliente(ByVal Row As DataSetERP.ClientesRow) As Boolean
        Try
            ' A row in any other state (Unchanged, Modified or Deleted) returns True without
            ' calling the ERP, so edits made to such rows are not written here.
            If Row.RowState <> DataRowState.Added Then Return True
            ' A code already in the ERP counts as success with a warning: the existing customer is
            ' kept unchanged and the run goes on.
            If ERP.Comercial.Clientes.Existe(Row.Cliente) Then
                Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "O Cliente " & Row.Cliente & " já existe no ERP", 1)
                Return True
            End If

            ' The row's values are copied as they are, with its address, locality, postal code and
            ' contacts going into the Fac_ fields.
            Dim Cliente As New GcpBE900.GcpBECliente
            Cliente.Cliente = Row.Cliente
            Cliente.Nome = If(Importador.VersaoDemo, Util.WICVERSAODEMOTEXTO, Row.Nome)
            Cliente.NumContrib = Row.NumContribuinte
            Cliente.Fac_Mor = Row.Morada
            Cliente.Fac_Mor2 = Row.Morada2
            Cliente.Fac_Local = Row.Localidade
            Cliente.Fac_Cp = Row.CodigoPostal
            Cliente.Fac_Cploc = Row.CodigoPostalLocalidade
            Cliente.Pais = Row.Pais
            Cliente.Fac_Tel = Row.Telefone
            Cliente.Fac_Fax = Row.Fax
            Cliente.EnderecoWeb = Row.EnderecoWeb
            Cliente.AutoFacturacao = Row.AutoFacturacao
            ' Reached only when Existe returned False, so this call adds a new customer rather
            ' than replacing one.
            ERP.Comercial.Clientes.Actualiza(Cliente)

            ' Logged only after Actualiza returns, so a failing write ends in the Catch with False
            ' and no created entry.
            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Cliente criado: " & Cliente.Cliente & " " & Cliente.Nome, 1)
            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the ERP supplier of a row the rules added, as CriarEntidadeCliente does.
    ''' </summary>
    Protected Function CriarEntidadeFornecedor(ByVal Row As DataSetERP.FornecedoresRow) As Boolean
        Try
            ' Same rule as for customers: only rows in the Added state are created, and other
            ' states return True untouched.
            If Row.RowState <> DataRowState.Added Then Return True
            If ERP.Comercial.Fornecedores.Existe(Row.Fornecedor) Then
                Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "O Fornecedor " & Row.Fornecedor & " já existe no ERP", 1)
                Return True
            End If

            Dim Fornecedor As New GcpBE900.GcpBEFornecedor
            Fornecedor.Fornecedor = Row.Fornecedor
            Fornecedor.Nome = If(Importador.VersaoDemo, Util.WICVERSAODEMOTEXTO, Row.Nome)
            Fornecedor.NumContrib = Row.NumContribuinte
            ' The supplier takes the same address values, but in fields without the Fac_ prefix
            ' the customer uses.
            Fornecedor.Morada = Row.Morada
            Fornecedor.Morada2 = Row.Morada2
            Fornecedor.Local = Row.Localidade
            Fornecedor.Cp = Row.CodigoPostal
            Fornecedor.CpLoc = Row.CodigoPostalLocalidade
            Fornecedor.Pais = Row.Pais
            Fornecedor.Tel = Row.Telefone
            Fornecedor.Fax = Row.Fax
            Fornecedor.EnderecoWeb = Row.EnderecoWeb
            Fornecedor.AutoFacturacao = Row.AutoFacturacao
            ERP.Comercial.Fornecedores.Actualiza(Fornecedor)

            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Fornecedor criado: " & Fornecedor.Fornecedor & " " & Fornecedor.Nome, 1)
            Return True
        Catch ex As Exception
            ' Any failure in the lookup, the copy or the write is logged under Entidades and
            ' reported to the caller as False.
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

End Class

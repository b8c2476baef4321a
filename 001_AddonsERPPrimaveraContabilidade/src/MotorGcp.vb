' Loads customers and suppliers from the ERP into the DataSetERP tables, then walks those tables
' to create entities, stopping at the first failure or when the importer asks to stop. Creation
' iterates whatever the load step left in the tables, so loading comes first. Country codes are
' checked against the ERP once per instance and cached in two dictionaries, so a missing country
' triggers a single warning. A helper splits long addresses at a space. Errors are logged through
' Importador.Registo and returned as "" or False rather than rethrown.
Partial Friend Class MotorGcp
    Inherits BaseClass
    Public Shared NumeroCaracteresCodigoEntidades As Integer = 12

    ''' <summary>
    ''' Caches keyed by the trimmed country code, with the value equal to the key. They live as long
    ''' as the instance, so repeated codes skip the ERP query.
    ''' </summary>
    Protected PaisesVerificados As New Dictionary(Of String, String)
    Protected PaisesNaoExistentes As New Dictionary(Of String, String)

    Public Sub New(ByVal ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub
    Public Function VerificaPais(ByVal Pais As String) As String
        Try
            ' Trimming before the lookup makes " PT" and "PT" share one cache entry. A Nothing
            ' argument throws here and ends in the Catch, returning "".
            Pais = Pais.Trim
            If PaisesVerificados.ContainsKey(Pais) Then
                Return Pais
            ElseIf PaisesNaoExistentes.ContainsKey(Pais) Then
                Return ""
            Else
                ' The ERP is queried only the first time a code is seen.
                If ERP.Comercial.Paises.Existe(Pais) Then

                    PaisesVerificados.Add(Pais, Pais)
                    Return Pais
                Else
                    ' Caching the miss means the warning below is logged once per country, because
                    ' later calls take the branch that returns "".
                    PaisesNaoExistentes.Add(Pais, Pais)
                    Importador.Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "País: " & Pais & " em falta, a ficha ficará incompleta")
                    Return ""
                End If
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Customers are handled before suppliers, each behind its own option. The first failed
    ''' creation or stop request returns False and leaves the remaining entities unprocessed. The
    ''' success audit is only logged after a whole loop completes.
    ''' </summary>
    Public Function CriarEntidades() As Boolean
        Try
            If Importador.OpcaoCriarClientes Then
                Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Entidades, "Criar Clientes ")
                For Each cliente In DataSetERP.Clientes
                    If CriarEntidadeCliente(cliente) = False Then Return False
                    If Importador.ParaProcesso Then Return False
                    ' Pumps queued window messages between entities so the UI stays responsive
                    ' during a long loop.
                    Application.DoEvents()
                Next
                Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Clientes Criados")
            End If
            If Importador.OpcaoCriarFornecedores Then
                Importador.Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Entidades, "Cria Fornecedores ")
                For Each fornecedor In DataSetERP.Fornecedores
                    If CriarEntidadeFornecedor(fornecedor) = False Then Return False
                    If Importador.ParaProcesso Then Return False
                    Application.DoEvents()
                Next
                Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Fornecedores Criados")
            End If
            Return True
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits Texto so that Morada1 holds at most 50 characters and Morada2 holds the rest. For
    ''' text of 50 characters or fewer, Morada2 is not assigned and keeps the caller's value. It is
    ''' also left untouched when the first 50 characters contain no space, and in that case Morada1
    ''' is a hard cut at 50. Both cases still return True.
    ''' </summary>
    Public Function Morada(ByVal Texto As String, ByRef Morada1 As String, ByRef Morada2 As String) As Boolean
        Try
            Texto = Texto.Trim
            If Texto.Length > 50 Then
                ' Length > 50 guarantees that index 50 exists. If index 50 is the space, Morada2
                ' starts with it.
                If Texto.Substring(49, 1) = " " OrElse Texto.Substring(50, 1) = " " Then
                    Morada1 = Texto.Substring(0, 50)
                    Morada2 = Texto.Substring(50)
                    Return True
                End If
                Morada1 = Texto.Substring(0, 50)
                ' Scans backwards for the last space within the first 50 characters. For example,
                ' with 60 characters and the last early space at index 42, Morada1 gets characters
                ' 0–41 and Morada2 gets the 18 characters from index 42, including the space.
                ' After the trim, index 0 cannot be a space, so Morada1 is never empty here.
                For i = 49 To 0 Step -1
                    If Morada1.Substring(i, 1) = " " Then
                        Morada1 = Texto.Substring(0, i)
                        Morada2 = Texto.Substring(i, Texto.Length - i)
                        Return True
                    End If
                Next
            Else
                Morada1 = Texto
            End If
            Return True
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex)
            Return False
        End Try
    End Function

    Public Sub CarregaClientes()
        Try
            ' Clearing and accepting first makes a reload replace the previous contents instead of
            ' appending to them.
            DataSetERP.Clientes.Clear()
            DataSetERP.Clientes.AcceptChanges()
            With ERP.Consulta("SELECT [Cliente],[Nome],[NumContrib],[Fac_Mor],[Fac_Mor2],[Fac_Local],[Fac_Cp],[Fac_Cploc],[Pais],  Fac_Tel, AutoFacturacao, EnderecoWeb, Fac_Fax FROM  [Clientes]")
                ' Do…Loop Until always runs its body once, so without this guard an empty result
                ' would read a nonexistent row.
                If Not .Vazia Then
                    .Inicio()
                    Do
                        ' Billing (Fac_) columns are mapped to the generic names that the supplier
                        ' table also uses.
                        Dim ClienteLinha As DataSetERP.ClientesRow = DataSetERP.Clientes.NewClientesRow
                        ClienteLinha.Cliente = .Valor("Cliente")
                        ClienteLinha.Nome = .Valor("Nome")
                        ClienteLinha.Morada = .Valor("Fac_Mor")
                        ClienteLinha.Morada2 = .Valor("Fac_Mor2")
                        ClienteLinha.Localidade = .Valor("Fac_Local")
                        ClienteLinha.CodigoPostal = .Valor("Fac_Cp")
                        ClienteLinha.CodigoPostalLocalidade = .Valor("Fac_Cploc")
                        ClienteLinha.NumContribuinte = .Valor("NumContrib")
                        ClienteLinha.Pais = .Valor("Pais")
                        ClienteLinha.Telefone = .Valor("Fac_Tel")
                        ClienteLinha.Fax = .Valor("Fac_Fax")
                        ClienteLinha.EnderecoWeb = .Valor("EnderecoWeb")
                        ClienteLinha.AutoFacturacao = .Valor("AutoFacturacao")
                        DataSetERP.Clientes.Rows.Add(ClienteLinha)
                        .Seguinte()
                    Loop Until .NoFim
                    ' Marks the loaded rows as Unchanged, so they start with no pending row
                    ' states.
                    DataSetERP.Clientes.AcceptChanges()
                End If
            End With
            Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Carrega Clientes")
        Catch ex As Exception
            ' Only logged. Rows added before the failure stay in the table unaccepted, and the
            ' caller is not told.
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Each loader catches its own errors, so a customer failure does not prevent the supplier
    ''' load.
    ''' </summary>
    Public Sub CarregaEntidades()
        CarregaClientes()
        CarregaFornecedores()
    End Sub
    Public Sub CarregaFornecedores()
        Try
            DataSetERP.Fornecedores.Clear()
            DataSetERP.Fornecedores.AcceptChanges()
            ' Same pattern as CarregaClientes, but it reads the supplier columns, which have no
            ' Fac_ prefix.
            With ERP.Consulta("SELECT [Fornecedor],[Nome],[Numcontrib], [Morada],[Morada2],[Local],[Cp],[CpLoc],[Pais], Tel, AutoFacturacao, EnderecoWeb, Fax FROM  [Fornecedores]")
                If Not .Vazia Then
                    .Inicio()
                    Do
                        Dim FornecedorLinha As DataSetERP.FornecedoresRow = DataSetERP.Fornecedores.NewFornecedoresRow
                        FornecedorLinha.Fornecedor = .Valor("Fornecedor")
                        FornecedorLinha.Nome = .Valor("Nome")
                        FornecedorLinha.Morada = .Valor("Morada")
                        FornecedorLinha.Morada2 = .Valor("Morada2")
                        FornecedorLinha.Localidade = .Valor("Local")
                        FornecedorLinha.CodigoPostal = .Valor("Cp")
                        FornecedorLinha.CodigoPostalLocalidade = .Valor("CpLoc")
                        FornecedorLinha.NumContribuinte = .Valor("NumContrib")
                        FornecedorLinha.Pais = .Valor("Pais")
                        FornecedorLinha.Telefone = .Valor("Tel")
                        FornecedorLinha.Fax = .Valor("Fax")
                        FornecedorLinha.EnderecoWeb = .Valor("EnderecoWeb")
                        FornecedorLinha.AutoFacturacao = .Valor("AutoFacturacao")
                        DataSetERP.Fornecedores.Rows.Add(FornecedorLinha)
                        .Seguinte()
                    Loop Until .NoFim
                    DataSetERP.Fornecedores.AcceptChanges()
                End If
            End With
            Importador.Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Carrega Fornecedores")
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex)
        End Try
    End Sub
End Class

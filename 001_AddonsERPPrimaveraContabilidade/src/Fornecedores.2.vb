Imports Addons.ERP.Primavera.Partilhado

''' <summary>
''' Maps SAF-T suppliers to ERP suppliers through rules held in RegrasFornecedores. It keeps two
''' dictionaries, SupplierID to ERP code and ERP code to SupplierID, which must stay in step with
''' the applied rules.
''' </summary>
Friend Class Fornecedores
    Inherits Entidades

    Sub New(ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub

    ''' <summary>
    ''' Aplica uma regra
    ''' </summary>
    ''' <param name="DataRow">Linha a aplicar</param>
    ''' <remarks></remarks>
    Public Overrides Sub AplicarRegra(DataRow As DataRow)
        Try
            ' Rows that are not supplier rules are ignored without logging.
            If DataRow Is Nothing Then Return
            If Not TypeOf DataRow Is DataSetERP.RegrasFornecedoresRow Then Return
            Dim Row As DataSetERP.RegrasFornecedoresRow = DataRow
            'Procurar o registo correspondente no SAFT-PT
            Dim RowFornecedor As SAFTPT.DataSetSAFTPT.SupplierRow = DataSetSAFTPT.Supplier.FindBySupplierID(Row.SupplierID)
            If RowFornecedor IsNot Nothing Then
                'Fornecedor encontrado
                Dim RowPrimavera As DataSetERP.FornecedoresRow = DataSetERP.Fornecedores.FindByFornecedor(Row.Codigo)
                ' Only a missing ERP code gets a new record filled from the SAF-T file. An ERP
                ' supplier that already exists is mapped as it is, and its data is never
                ' overwritten.
                If RowPrimavera Is Nothing Then
                    RowPrimavera = DataSetERP.Fornecedores.NewFornecedoresRow
                    RowPrimavera.Fornecedor = Row.Codigo
                    DataSetERP.Fornecedores.AddFornecedoresRow(RowPrimavera)
                    ' ERP text fields are cut to their column widths: 50 for names, addresses and
                    ' websites, and 20 for tax number, phone and fax.
                    RowPrimavera.Nome = Strings.Left(RowFornecedor.CompanyName, 50)
                    RowPrimavera.NumContribuinte = Strings.Left(RowFornecedor.SupplierTaxID, 20)
                    ' Self-billing is set only when the indicator is exactly "1". Any other value,
                    ' including "0", leaves it False.
                    RowPrimavera.AutoFacturacao = (RowFornecedor.SelfBillingIndicator = "1") 'Define se é auto-facturação (Já deve ter sido validado pelo motor (0 ou 1))
                    RowPrimavera.Telefone = Strings.Left(RowFornecedor.Telephone, 20)
                    RowPrimavera.Fax = Strings.Left(RowFornecedor.Fax, 20)
                    RowPrimavera.EnderecoWeb = Strings.Left(RowFornecedor.Website, 50)

                    'Processar morada de facturação (SupplierBillingAddress)
                    If RowFornecedor.GetSupplierBillingAddressRows.Length > 0 Then
                        Dim RowSupplierBillingAddress As SAFTPT.DataSetSAFTPT.SupplierBillingAddressRow = RowFornecedor.GetSupplierBillingAddressRows.First
                        Dim Morada, MoradaCont As String
                        Morada = "" : MoradaCont = ""
                        Partilhado.Util.Morada(RowSupplierBillingAddress.AddressDetail, Morada, MoradaCont)
                        RowPrimavera.Morada = Morada
                        RowPrimavera.Morada2 = MoradaCont
                        RowPrimavera.Localidade = Strings.Left(RowSupplierBillingAddress.City, 50)
                        CodigoPostalParser.Parse(RowSupplierBillingAddress.PostalCode, RowSupplierBillingAddress.Country, RowPrimavera.CodigoPostal, RowPrimavera.CodigoPostalLocalidade)
                        ' When the country is unknown to the ERP, Pais is left empty and only a
                        ' warning is logged: the record is created without a country, which
                        ' PaisExiste accepts.
                        If MotorGcp.PaisExiste(RowSupplierBillingAddress.Country) Then
                            RowPrimavera.Pais = RowSupplierBillingAddress.Country
                        Else
                            Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "Fornecedor: " & Row.Codigo & " o País " & RowSupplierBillingAddress.Country & " em falta, a ficha ficará incompleta", 1)
                        End If
                    End If
                    'Se não tem morada de facturação processar morada de envio (SupplierShipToAddress)
                    If RowFornecedor.GetSupplierBillingAddressRows.Length = 0 And RowFornecedor.GetSupplierShipToAddressRows.Length > 0 Then
                        Dim RowSupplierShipToAddress As SAFTPT.DataSetSAFTPT.SupplierShipToAddressRow = RowFornecedor.GetSupplierShipToAddressRows.First
                        Dim Morada, MoradaCont As String
                        Morada = "" : MoradaCont = ""
                        Partilhado.Util.Morada(RowSupplierShipToAddress.AddressDetail, Morada, MoradaCont)
                        RowPrimavera.Morada = Morada
                        RowPrimavera.Morada2 = MoradaCont
                        RowPrimavera.Localidade = Strings.Left(RowSupplierShipToAddress.City, 50)
                        CodigoPostalParser.Parse(RowSupplierShipToAddress.PostalCode, RowSupplierShipToAddress.Country, RowPrimavera.CodigoPostal, RowPrimavera.CodigoPostalLocalidade)
                        If MotorGcp.PaisExiste(RowSupplierShipToAddress.Country) Then
                            RowPrimavera.Pais = RowSupplierShipToAddress.Country
                        Else
                            Registo.AdicionaEntrada(EventLogEntryType.Warning, Util.CategoriasDeRegisto.Entidades, "Fornecedor: " & Row.Codigo & " o País " & RowSupplierShipToAddress.Country & " em falta, a ficha ficará incompleta", 1)
                        End If
                    End If
                End If
                ' This runs for every rule whose SupplierID exists in the SAF-T file, whether the
                ' ERP record was just created or already existed.
                CacheAccountId(RowFornecedor.AccountID, Row.Codigo)
                ' Dictionary.Add throws on a key that is already present. A second rule for the
                ' same SupplierID or Codigo ends in the handler below and is only logged, and the
                ' first mapping stays. That is why AplicarRegras calls LimparCache before
                ' reapplying every rule.
                DicionarioEntidadeID2Codigo.Add(Row.SupplierID, Row.Codigo)
                DicionarioCodigo2EntidadeID.Add(Row.Codigo, Row.SupplierID)
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so AplicarRegras continues with the next rule.
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Aplica regras
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub AplicarRegras()
        Try
            'Aplicar regras existentes
            LimparCache()
            ' RejectChanges drops every Fornecedores row added since the last AcceptChanges and
            ' reverts edited ones, so the suppliers created by earlier runs of AplicarRegra are
            ' removed and rebuilt from the rules below instead of being added twice.
            DataSetERP.Fornecedores.RejectChanges()
            For Each Row As DataSetERP.RegrasFornecedoresRow In DataSetERP.RegrasFornecedores.Rows
                AplicarRegra(Row)
            Next
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Adiciona uma regra
    ''' </summary>
    ''' <param name="De">Código no SAFT-PT</param>
    ''' <param name="Para">Código no Primavera</param>
    ''' <returns>Se adicionou com sucesso</returns>
    ''' <remarks></remarks>
    Public Overrides Function AdicionarRegra(De As String, Para As String) As Boolean
        Try
            ' The inner handler shows the error to the user and returns False. The outer one logs
            ' anything raised while doing that.
            Try
                'Verificar se já tem
                If Not VerificaDePara(De, Para) Then Return False
                'Procurar no SAFT-PT pelo De
                Dim SupplierRow As SAFTPT.DataSetSAFTPT.SupplierRow = DataSetSAFTPT.Supplier.FindBySupplierID(De)
                If SupplierRow Is Nothing Then Return False
                'Verificar se já foi usado esse fornecedor
                If DataSetERP.RegrasFornecedores.Where(Function(x) x.SupplierID = De).Count = 0 And DataSetERP.RegrasFornecedores.Where(Function(x) x.Codigo = Para).Count = 0 Then
                    Dim Row As DataSetERP.RegrasFornecedoresRow = DataSetERP.RegrasFornecedores.NewRegrasFornecedoresRow
                    Row.SupplierID = De
                    Row.Codigo = Para
                    DataSetERP.RegrasFornecedores.Rows.Add(Row)
                    AplicarRegra(Row)
                End If
                Return True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
                Return False
            End Try
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Propõe um código para
    ''' </summary>
    ''' <param name="DataRow">Fornecedor da Tabela Supplier do DataSet Origem</param>
    ''' <returns>Código que deve receber</returns>
    ''' <remarks></remarks>
    Public Overrides Function ProporDe(DataRow As DataRow) As String
        Try
            ' Both operands of And are evaluated. TypeOf on Nothing gives False without throwing,
            ' so a null row returns "".
            If DataRow IsNot Nothing And TypeOf DataRow Is SAFTPT.DataSetSAFTPT.SupplierRow Then
                Return CType(DataRow, SAFTPT.DataSetSAFTPT.SupplierRow).SupplierID
            End If
            Return ""
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Obtém um detalhe específico de um dataRow do DataSet Origem
    ''' </summary>
    ''' <param name="DataRow">DataRow Origem</param>
    ''' <param name="Detalhe">Detalhe pretendido</param>
    ''' <returns>Valor do detalhe pretendido</returns>
    ''' <remarks></remarks>
    Public Overrides Function ObterDetalhe(DataRow As DataRow, Detalhe As String) As String
        Try
            If DataRow IsNot Nothing And TypeOf DataRow Is SAFTPT.DataSetSAFTPT.SupplierRow Then
                Dim RowFornecedor As SAFTPT.DataSetSAFTPT.SupplierRow = CType(DataRow, SAFTPT.DataSetSAFTPT.SupplierRow)
                If Detalhe = "TaxID" Then
                    Return RowFornecedor.SupplierTaxID
                ElseIf {"AddressDetail", "City", "PostalCode", "Country"}.Contains(Detalhe) Then
                    ' Address details come from the first billing address, or else the first
                    ' shipping address. When the supplier has neither, "" is returned. A null
                    ' column fails the conversion to String and ends in the handler, which returns
                    ' Nothing.
                    If RowFornecedor.GetSupplierBillingAddressRows.Count > 0 Then
                        Return RowFornecedor.GetSupplierBillingAddressRows.First.Item(Detalhe)
                    ElseIf RowFornecedor.GetSupplierShipToAddressRows.Count > 0 Then
                        Return RowFornecedor.GetSupplierShipToAddressRows.First.Item(Detalhe)
                    End If
                End If
            End If
            Return ""
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Verifica se existem códigos não atribuídos
    ''' </summary>
    ''' <returns>Se existem códigos por atribuir</returns>
    ''' <remarks></remarks>
    Public Overrides Function ExistemCodigosNaoAtribuidos() As Boolean
        Try
            ' A supplier counts as assigned only after a rule has put it in
            ' DicionarioEntidadeID2Codigo. That happens in AplicarRegra, and only when its
            ' SupplierID exists in the SAF-T Supplier table.
            Return (From r As SAFTPT.DataSetSAFTPT.SupplierRow In DataSetSAFTPT.Supplier.Rows
                    Where Not DicionarioEntidadeID2Codigo.ContainsKey(r.SupplierID)).Count > 0
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adiciona regras para os fornecedores indicados, propondo o código a partir de uma máscara
    ''' </summary>
    ''' <param name="Rows">Fornecedores da Tabela Supplier do DataSet Origem</param>
    ''' <param name="Mascara">Máscara a usar na proposta de código</param>
    ''' <returns>Verdeiro se consegue processar tudo</returns>
    ''' <remarks></remarks>
    Public Overrides Function AdicionarRegrasViaMascara(Rows As DataRow(), Mascara As String) As Boolean
        Try
            Dim ListaDeErros As New List(Of String)
            'Passar por todos os registos
            For Each SupplierRow As SAFTPT.DataSetSAFTPT.SupplierRow In Rows
                'Se não está já associado a algum fornecedor do Primavera
                If Not DicionarioEntidadeID2Codigo.ContainsKey(SupplierRow.SupplierID) Then
                    Dim CodigoProposto As String = ProporCodigoViaMascara(SupplierRow, Mascara)
                    'Verificar se é possível renumerar/criar
                    If CodigoProposto.Length > 0 AndAlso Not DicionarioCodigo2EntidadeID.ContainsKey(CodigoProposto) Then
                        If Not AdicionarRegra(SupplierRow.SupplierID, CodigoProposto) Then
                            ListaDeErros.Add(SupplierRow.SupplierID)
                        End If
                    Else
                        ListaDeErros.Add(SupplierRow.SupplierID)
                    End If
                End If
            Next
            If ListaDeErros.Count > 0 Then
                MsgBox("Não foi possível criar e renumerar algumas entidades, verifique o Relatório de Operações as entidades e na coluna Código da Entidade da tabela Supplier quais não foi possível processar.", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
            End If
            ' Returns True once the loop completes, even when some suppliers failed. Failures only
            ' produce the message above.
            Return True
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adiciona regras automáticas para fornecedores que têm o mesmo número de contribuinte
    ''' Esta rotina deve ser executada o mais tarde possível uma vez que será preciso fazer cache
    ''' de registos que se desconhece eventualmente que ainda não se encontraram e uma execução anterior
    ''' desta rotina pode não encontrar boas correspondências
    ''' </summary>
    ''' <returns>Verdeiro se consegue processar tudo</returns>
    ''' <remarks></remarks>
    Public Overrides Function AdicionarRegrasAutomaticas() As Boolean
        Try
            'Passar por todos os registos
            For Each RowSaftFornecedor As SAFTPT.DataSetSAFTPT.SupplierRow In DataSetSAFTPT.Supplier.Rows
                'Procurar uma correspondência gerada pela procura de informação
                Dim RowPrim As DataSetERP.FornecedoresRow = EncontrarEntidadeCorrespondente(RowSaftFornecedor)
                'Se foi encontrada adicionar a regra
                If RowPrim IsNot Nothing Then
                    ' Suppliers that are already mapped find their own ERP record here.
                    ' AdicionarRegra then adds nothing, because their SupplierID is already in a
                    ' rule.
                    AdicionarRegra(RowSaftFornecedor.SupplierID, RowPrim.Fornecedor)
                End If
            Next
            Return True
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Devolve o DataRow da tabela RegrasFornecedoresRow do DataSet do Primavera
    ''' Correspondente ao RowSaftFornecedor
    ''' deve usar o Dicionário e não uma procura por campos 
    ''' A associação verifica-se apenas por código regra a regra com código
    ''' </summary>
    ''' <param name="SupplierRow">Row Fornecedor do DataSet do SAFTPT</param>
    ''' <returns>Regra aplicada para o fornecedor SAFT</returns>
    ''' <remarks></remarks>
    Public Function EncontrarRegrasFornecedoresRowCorrespondente(SupplierRow As SAFTPT.DataSetSAFTPT.SupplierRow) As DataSetERP.RegrasFornecedoresRow
        Try
            ' The rule is returned only when the dictionary already holds the supplier. A rule
            ' that was never applied successfully is therefore not returned.
            If DicionarioEntidadeID2Codigo.ContainsKey(SupplierRow.SupplierID) Then
                Return DataSetERP.RegrasFornecedores.FindBySupplierID(SupplierRow.SupplierID)
            End If
            Return Nothing
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Verifica a existência de NIFs Nulos ou Duplicados
    ''' </summary>
    ''' <returns>Lista com NIFs Repetidos</returns>
    ''' <remarks></remarks>
    Public Overrides Function VerificaEntidadesACriarComNIFSDuplicados() As String()
        Try
            Dim Lista As New HashSet(Of String)
            'Verificar se para efetuar a renumeração, no cliente está presente a ficha a gerar (pois não está e já não há hipóteses)
            'Verificar NIFs duplicados 
            For Each Contribuinte As String In (From FornecedoresRow As DataSetERP.FornecedoresRow In Me.DataSetERP.Fornecedores.Rows _
                                                  Group FornecedoresRow By FornecedoresRow.NumContribuinte Into Grupo = Group Where _
                                                  Grupo.Count > 1).Select(Function(NIF) NIF.NumContribuinte).Distinct.ToArray
                Lista.Add(Contribuinte)
            Next
            Return Lista.ToArray

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Devolve uma validação do SAFT no que diz respeito a TaxIDs Duplicados
    ''' </summary>
    ''' <returns>Devolve uma Lista de NIFS</returns>
    ''' <remarks></remarks>
    Public Overrides Function VerificaEntidadesNoSAFTComTaxIDDuplicados() As String()
        Try
            Dim Lista As New HashSet(Of String)
            ' Suppliers whose tax ID is the literal "Desconhecido" are left out, so they are never
            ' reported as duplicates of each other.
            For Each NIFFornecedor As String In (From SupplierRow As SAFTPT.DataSetSAFTPT.SupplierRow In DataSetSAFTPT.Supplier.Rows Where SupplierRow.SupplierTaxID <> "Desconhecido" _
                                                            Group SupplierRow By SupplierRow.SupplierTaxID Into Grupo = Group Where _
                                                            Grupo.Count > 1).Select(Function(TaxId) TaxId.SupplierTaxID).Distinct.ToArray
                Lista.Add(NIFFornecedor)
            Next
            Return Lista.ToArray
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Devolve os países dos fornecedores do SAFT que estão em falta no ERP
    ''' </summary>
    ''' <returns>Lista com países em falta</returns>
    ''' <remarks></remarks>
    Public Overrides Function VerificaEntidadesNoSAFTComPaisEmFaltaNoERP() As String()
        Try
            Dim Lista As New HashSet(Of String)
            ' Suppliers for which ObterCountry gives an empty string are skipped. Only non-empty
            ' countries unknown to the ERP are listed, each once.
            Return (From SupplierRow As SAFTPT.DataSetSAFTPT.SupplierRow In DataSetSAFTPT.Supplier.Rows _
                          Where Not ObterCountry(SupplierRow) = "" And Not MotorGcp.PaisExiste(ObterCountry(SupplierRow))).Select(Function(SupplierRow) ObterCountry(SupplierRow)).Distinct.ToArray

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Devolve os paises a criar que estão em falta no ERP
    ''' </summary>
    ''' <returns>Lista com paises em falta</returns>
    ''' <remarks></remarks>
    Public Overrides Function VerificaEntidadesACriarComPaisEmFaltaNoERP() As String()
        Try
            Dim Lista As New HashSet(Of String)

            'Como na pratica se fizermos desaparecer o erro os registos "criados" não são importados porque muitosdados ficam em falta
            'Contamos com a Fatura da PRIMAVERA para informar que não foram criados registos e infelizmente os dados penam.

            Return (From FornecedoresRow As DataSetERP.FornecedoresRow _
                    In Me.DataSetERP.Fornecedores.Rows Where Not MotorGcp.PaisExiste(FornecedoresRow.Pais) Select FornecedoresRow.Pais).Distinct.ToArray

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Propõe um código para
    ''' </summary>
    ''' <param name="DataRow">Código do Fornecedor da Tabela Fornecedores do DataSet Origem</param>
    ''' <returns>Código que deve receber</returns>
    ''' <remarks></remarks>
    Public Overrides Function ProporPara(DataRow As DataRow) As String
        Try
            'Está já associado a um "Para"
            If DataRow IsNot Nothing And TypeOf DataRow Is DataSetERP.FornecedoresRow Then
                Return CType(DataRow, DataSetERP.FornecedoresRow).Fornecedor
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Encontra o DataRow da tabela Fornecedores do DataSet do Primavera
    ''' Correspondente ao SupplierRow
    ''' A correspondência é feita pelo código, pelo país e número de contribuinte, pelo número de contribuinte ou pelo nome
    ''' </summary>
    ''' <param name="DataRow">Row Fornecedor do DataSet do SAFTPT</param>
    ''' <returns>Fornecedor do DataSet do ERP</returns>
    ''' <remarks></remarks>
    Public Overrides Function EncontrarEntidadeCorrespondente(DataRow As DataRow) As DataRow
        Try
            If DataRow IsNot Nothing And TypeOf DataRow Is SAFTPT.DataSetSAFTPT.SupplierRow Then
                Dim RowSaftFornecedor As SAFTPT.DataSetSAFTPT.SupplierRow = DataRow
                Dim SupplierID As String = RowSaftFornecedor.SupplierID
                Dim SupplierTaxID As String = RowSaftFornecedor.SupplierTaxID
                Dim Country As String = ObterCountry(RowSaftFornecedor)
                Dim CompanyName As String = RowSaftFornecedor.CompanyName

                'Se já estiver mapeado
                If DicionarioEntidadeID2Codigo.ContainsKey(SupplierID) Then
                    ' Matches are tried in a fixed order: existing mapping, ERP code equal to the
                    ' SupplierID, country plus tax number, tax number alone, then exact name. For
                    ' example, an unmapped supplier "F1" is matched to ERP supplier "F1" even when
                    ' another ERP record has its tax number. When several rows match one test, the
                    ' first row in table order wins.
                    Return DataSetERP.Fornecedores.FindByFornecedor(DicionarioEntidadeID2Codigo(SupplierID))
                ElseIf DataSetERP.Fornecedores.FindByFornecedor(SupplierID) IsNot Nothing Then
                    'Se já tiver esse código ok
                    Return DataSetERP.Fornecedores.FindByFornecedor(SupplierID)
                ElseIf DataSetERP.Fornecedores.Where(Function(x) x.Pais = Country And x.NumContribuinte = SupplierTaxID).Count > 0 Then
                    Return DataSetERP.Fornecedores.Where(Function(x) x.Pais = Country And x.NumContribuinte = SupplierTaxID).First
                ElseIf DataSetERP.Fornecedores.Where(Function(x) x.NumContribuinte = SupplierTaxID).Count > 0 Then
                    Return DataSetERP.Fornecedores.Where(Function(x) x.NumContribuinte = SupplierTaxID).First
                ElseIf DataSetERP.Fornecedores.Where(Function(x) x.Nome = CompanyName).Count > 0 Then
                    Return DataSetERP.Fornecedores.Where(Function(x) x.Nome = CompanyName).First
                End If
            ElseIf DataSetERP.Fornecedores.Rows.Count > 0 Then
                Return DataSetERP.Fornecedores.First
            End If

            Return Nothing
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return Nothing
        End Try
    End Function

End Class

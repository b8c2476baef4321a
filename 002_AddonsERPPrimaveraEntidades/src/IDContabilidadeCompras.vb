' Imports general-ledger accounting documents (header plus general lines) into a grid table, and
' loads them back from the ERP for review. The constructor registers six key columns that identify
' one document, and the header and line tables. Colar turns pasted clipboard rows into documents.
' ObterDoERP turns an existing document into grid rows. ValidoInterno and AtualizaInterno pass
' each cached document to the ERP document service exposed by Gestor. Colar creates header and
' line objects through ObterObjectoCabecalho and ObterObjectoLinha, and records each document in
' Cache under its key.
Imports Interop.StdBE900
Imports Interop.CblBE900
Imports Interop.ICblBS900
Class IDContabilidadeCompras
    Inherits ImportadorDocumentos

#Region "Atributos"
    ''' <summary>
    ''' Column names for the six key values. The constructor registers the same names as row keys,
    ''' as the document key and as visible columns. Rows whose six values all match form one
    ''' document in Colar.
    ''' </summary>
    Protected Property NomeColunaTipoLancamento As String = "C_TipoLancamento"
    Protected Property NomeColunaAno As String = "C_Ano"
    Protected Property NomeColunaDiario As String = "C_Diario"
    Protected Property NomeColunaNumDiario As String = "C_NumDiario"
    Protected Property NomeColunaDoc As String = "C_Doc"
    Protected Property NomeColunaNumDoc As String = "C_NumDoc"
#End Region

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        Me.RegistarNome("Contabilidade - Compras")
        Me.RegistarColunaChave(NomeColunaTipoLancamento)
        Me.RegistarColunaChave(NomeColunaAno)
        Me.RegistarColunaChave(NomeColunaDiario)
        Me.RegistarColunaChave(NomeColunaNumDiario)
        Me.RegistarColunaChave(NomeColunaDoc)
        Me.RegistarColunaChave(NomeColunaNumDoc)

        ' Virtual string columns with an empty default, alongside the key columns.
        Me.RegistarColunaVirtual("Terceiro", GetType(String), "")
        Me.RegistarColunaVirtual("NomeConta", GetType(String), "")
        Me.RegistarColunaVirtual("DocInterno", GetType(String), "")
        Me.RegistarColunaVirtual("DocExterno", GetType(String), "")
        Me.RegistarColunaVirtual("NumContribuinte", GetType(String), "")
        Me.RegistarColunaVirtual("NomeTerceiro", GetType(String), "")

        Me.RegistarColunaChaveDocumento({NomeColunaTipoLancamento, NomeColunaAno, NomeColunaDiario, NomeColunaNumDiario, NomeColunaDoc, NomeColunaNumDoc})
        RegistarColunasVisiveis({NomeColunaTipoLancamento, NomeColunaAno, NomeColunaDiario, NomeColunaNumDiario, NomeColunaDoc, NomeColunaNumDoc})
        Me.RegistarNomeTabelaSQLCabecalho("CabecMovCBL")
        Me.RegistarNomeTabelaSQLLinhas("Movimentos")
        ' Empty header and line business objects, plus the user-field definitions for headers and
        ' lines, all taken from the ERP contabilidade document service.
        CabecalhoDocumento = New CblBEDocumento
        LinhaDocumento = New CblBELinhaDocGeral
        DefCamposUtilCabecalho = ERP.Contabilidade.Documentos.DaDefCamposUtil
        DefCamposUtilLinhas = ERP.Contabilidade.Documentos.DaDefCamposUtilLinhas
    End Sub


    ''' <summary>
    ''' Every ERP call in this class goes through this document service.
    ''' </summary>
    Protected ReadOnly Property Gestor() As ICblBSDocumentos
        Get
            Return Erp.Contabilidade.Documentos
        End Get
    End Property

    ''' <summary>
    ''' Any warnings from the update come back in Avisos. An exception is turned into the Erros
    ''' text, so a failed update does not propagate to the caller.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(DocumentoCache As DocumentoCache, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(DocumentoCache.Documento, Avisos)
        Catch ex As System.Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' ValidaActualizacao writes its findings into Erros; an exception replaces them with its own
    ''' message.
    ''' </summary>
    Protected Overrides Sub ValidoInterno(DocumentoCache As DocumentoCache, ByRef Erros As String, Avisos As String)
        Try
            Gestor.ValidaActualizacao(DocumentoCache.Documento, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Value lists for the year, journal and entry-type keys, each read from the named source by
    ''' ObterListaTupple.
    ''' </summary>
    Public Function Exercicios() As List(Of Tuple(Of String))
        Return ObterListaTupple({"Ano"}, "ExerciciosCBL", "")
    End Function
    Public Function Diarios() As List(Of Tuple(Of String))
        Return ObterListaTupple({"Diario"}, "Diarios", "")
    End Function

    Public Function TiposLancamento() As List(Of Tuple(Of String))
        Return ObterListaTupple({"TipoLancamento"}, "TiposLancamento", "")
    End Function

    Public Function ObterDoERP(Ano As String, Diario As String, NumDiario As Integer, TipoLancamento As String) As Boolean
        Return ObterDoERPInterno(Ano, Diario, NumDiario, TipoLancamento)
    End Function
    ''' <summary>
    ''' Edita loads one document by year, journal, journal number and entry type. Its general lines
    ''' are indexed from 1 to NumItens. Each line becomes one grid row built from the header and
    ''' line objects together, with their prefixes in matching order. A document that is not found
    ''' adds no rows but still returns True; only an exception returns False after a message box.
    ''' </summary>
    Protected Function ObterDoERPInterno(Ano As String, Diario As String, NumDiario As Integer, TipoLancamento As String) As Boolean
        Try
            Dim Doc = Gestor.Edita(Ano, Diario, NumDiario, TipoLancamento)
            If Not IsNothing(Doc) Then
                For index = 1 To Doc.LinhasGeral.NumItens
                    Dim Linha = Doc.LinhasGeral.Edita(index)
                    AdicionarLinhaAPartirDeObjecto({Doc, Linha}, False, {PrefixoCabecalho, PrefixoLinha})
                Next
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh document whose line collections are emptied before hydration. On failure the
    ''' row is marked Erro with the message, and Nothing is returned, which Colar treats as a stop.
    ''' </summary>
    Protected Overrides Function ObterObjectoCabecalho(Linha As DataRow) As Object
        Try
            Dim NovoDoc As New CblBEDocumentoClass
            NovoDoc.LinhasGeral.RemoveTodos()
            NovoDoc.LinhasCentros.RemoveTodos()
            NovoDoc.LinhasFuncoes.RemoveTodos()
            NovoDoc.LinhasGeral.RemoveTodos()
            Return NovoDoc
        Catch ex As Exception
            Linha("Estado_") = Importador.EnumEstado.Erro
            Linha("Mensagem_") = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Every pasted row gets a new empty general line; the header argument is only cast.
    ''' </summary>
    Protected Overrides Function ObterObjectoLinha(Linha As DataRow, Cabecalho As Object) As Object
        Try
            Dim cabec = CType(Cabecalho, CblBEDocumento)
            Return New CblBELinhaDocGeralClass
        Catch ex As Exception
            Linha("Estado_") = Importador.EnumEstado.Erro
            Linha("Mensagem_") = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Splits the tab-separated clipboard text into one field dictionary per row, then groups the
    ''' rows by the six document key values. For example, two rows sharing all six values give one
    ''' cache entry whose document holds two lines, numbered 1 and 2. The table and Cache are
    ''' cleared only after the key check passes.
    ''' </summary>
    Public Overrides Function Colar(Optional IgnorarErros As Boolean = False) As Boolean
        Try
            Dim Mensagem As String = ""
            Dim LinhasTexto = Partilhado.Util.TextoSeparadoPorTabsParaDicionaryOfArrayOfString(My.Computer.Clipboard.GetText)
            If Not VerificaChavesEmLinhasTexto(LinhasTexto, Mensagem) Then
                MsgBox(Mensagem, vbCritical)
                Return False
            End If

            Dim DocumentosNaTabela = LinhasTexto.GroupBy(Function(LinhaTexto) Util.ChaveLinha(LinhaTexto, ColunasChaveDocumento.ToArray()), Function(Chave, g) New With {.Chave = Chave, .Group = g})
            LimpaTabela()
            Cache.Clear()

            For Each T In DocumentosNaTabela
                Dim Item As New DocumentoCache
                Dim Cabecalho As Object = Nothing
                Cache.Add(T.Chave, Item)
                Item.Chave = T.Chave
                Dim LinhaNumero = 1
                For Each LTexto As Dictionary(Of String, String) In T.Group
                    Dim LinhaTabela As DataRow = TabelaInterna.NewRow
                    ' The row joins the table before it is filled, so a row that fails stays
                    ' visible with its Erro state and message.
                    Tabela.Rows.Add(LinhaTabela)
                    Try
                        For Each Chave In ColunasChave
                            LinhaTabela(Chave) = LTexto(Chave)
                        Next

                        ' Only the first row of a group creates and hydrates the header, using
                        ' header-prefixed fields. Later rows reuse it, so header fields on later
                        ' rows are not read into the object.
                        If IsNothing(Cabecalho) Then
                            Cabecalho = ObterObjectoCabecalho(LinhaTabela)
                            If Not HidratarObjectoAPartirDeDicionario(Cabecalho, LTexto, Mensagem, PrefixoCabecalho) Then
                                LinhaTabela("Estado_") = Importador.EnumEstado.Erro
                                LinhaTabela("Mensagem_") = Mensagem
                                Return False
                            End If

                            If IsNothing(Cabecalho) Then
                                Return False
                            End If

                            Item.Documento = Cabecalho
                        End If

                        Dim Linha = CType(ObterObjectoLinha(LinhaTabela, Cabecalho), CblBELinhaDocGeral)

                        If IsNothing(Linha) Then
                            Return False
                        End If

                        ' Failed hydration returns False whatever IgnorarErros says; only
                        ' exceptions caught below can be skipped.
                        If Not HidratarObjectoAPartirDeDicionario(Linha, LTexto, Mensagem, PrefixoLinha) Then
                            LinhaTabela("Estado_") = Importador.EnumEstado.Erro
                            LinhaTabela("Mensagem_") = Mensagem
                            Return False
                        End If

                        CType(Cabecalho, CblBEDocumento).LinhasGeral.Insere(Linha)



                        ' The header and line values are written back into the row after the line
                        ' is inserted, so the grid shows what the objects hold.
                        If Not HidratarDataRowAPartirObjecto(LinhaTabela, Cabecalho, Mensagem, PrefixoCabecalho) Then
                            LinhaTabela("Estado_") = Importador.EnumEstado.Erro
                            LinhaTabela("Mensagem_") = Mensagem
                            Return False
                        End If

                        If Not HidratarDataRowAPartirObjecto(LinhaTabela, Linha, Mensagem, PrefixoLinha) Then
                            LinhaTabela("Estado_") = Importador.EnumEstado.Erro
                            LinhaTabela("Mensagem_") = Mensagem
                            Return False
                        End If


                        LinhaTabela("Estado_") = Importador.EnumEstado.Insere
                        ' LinhaNumero advances only on success, so the stored line numbers stay
                        ' consecutive even when failed rows are ignored.
                        Item.DataRows.Add(LinhaNumero, LinhaTabela)
                        Item.LinhasTexto.Add(LinhaNumero, LTexto)
                        LinhaNumero = LinhaNumero + 1

                    Catch ex As Exception
                        LinhaTabela("Estado_") = Importador.EnumEstado.Erro
                        LinhaTabela("Mensagem_") = ex.Message
                        If Not IgnorarErros Then
                            Return False
                        End If
                    End Try
                Next

                ' And evaluates both sides, so the document rules run for every document. A rule
                ' failure only aborts when IgnorarErros is False.
                If Not AplicaRegrasDocumento(Item) And Not IgnorarErros Then
                    Return False
                End If


            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

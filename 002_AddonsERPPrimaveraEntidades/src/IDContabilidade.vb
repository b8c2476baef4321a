' Imports journal entries from tab-separated clipboard text into documents of the ERP's
' Contabilidade module, and loads existing entries back into the shared grid. The constructor
' registers the six key columns, the SQL header and lines tables and the user-field definitions
' with the ImportadorDocumentos base. Colar groups the pasted lines by document key and builds one
' CblBEDocumento per group, with one CblBELinhaDocGeral per line. It writes each back into a grid
' row and keeps it in Cache. Validation and saving go through Gestor, and any exception message is
' copied into Erros.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop
Imports Interop.BasBE900
Imports Interop.CblBE900
Imports Interop.CrmBE900
Imports Interop.GcpBE900
Imports Interop.IEapBS900
Imports Interop.IGcpBS900
Imports Interop.IGprBS900
Imports Interop.RhpBE900
Imports Microsoft.SqlServer.Management.Smo
Friend Class IDContabilidade
    Inherits ImportadorDocumentos

    ''' <summary>
    ''' Backing fields for the grid column names. The constructor sets their defaults, then
    ''' registers the same names as key columns.
    ''' </summary>
    Private _NomeColunaTipoLancamento As String
    Private _NomeColunaAno As String
    Private _NomeColunaDiario As String
    Private _NomeColunaNumDiario As String
    Private _NomeColunaDoc As String
    Private _NomeColunaNumDoc As String
    Protected Property NomeColunaTipoLancamento() As String
        Get
            Return _NomeColunaTipoLancamento
        End Get
        Set(value As String)
            _NomeColunaTipoLancamento = value
        End Set
    End Property

    Protected Property NomeColunaAno() As String
        Get
            Return _NomeColunaAno
        End Get
        Set(value As String)
            _NomeColunaAno = value
        End Set
    End Property

    Protected Property NomeColunaDiario() As String
        Get
            Return _NomeColunaDiario
        End Get
        Set(value As String)
            _NomeColunaDiario = value
        End Set
    End Property

    Protected Property NomeColunaNumDiario() As String
        Get
            Return _NomeColunaNumDiario
        End Get
        Set(value As String)
            _NomeColunaNumDiario = value
        End Set
    End Property

    Protected Property NomeColunaDoc() As String
        Get
            Return _NomeColunaDoc
        End Get
        Set(value As String)
            _NomeColunaDoc = value
        End Set
    End Property

    Protected Property NomeColunaNumDoc() As String
        Get
            Return _NomeColunaNumDoc
        End Get
        Set(value As String)
            _NomeColunaNumDoc = value
        End Set
    End Property

    Sub New(ERP As ErpBS900.ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        ' The names must be assigned before the RegistarColunaChave calls below, because those
        ' calls read these properties.
        NomeColunaTipoLancamento = "C_TipoLancamento"
        NomeColunaAno = "C_Ano"
        NomeColunaDiario = "C_Diario"
        NomeColunaNumDiario = "C_NumDiario"
        NomeColunaDoc = "C_Doc"
        NomeColunaNumDoc = "C_NumDoc"

        RegistarNome("Contabilidade")
        RegistarColunaChave(NomeColunaTipoLancamento)
        RegistarColunaChave(NomeColunaAno)
        RegistarColunaChave(NomeColunaDiario)
        RegistarColunaChave(NomeColunaNumDiario)
        RegistarColunaChave(NomeColunaDoc)
        RegistarColunaChave(NomeColunaNumDoc)

        ' The document key uses all six columns. In Colar, pasted lines that share all six values
        ' become lines of one document.
        RegistarColunaChaveDocumento(NomeColunaTipoLancamento, NomeColunaAno, NomeColunaDiario, NomeColunaNumDiario, NomeColunaDoc, NomeColunaNumDoc)

        RegistarNomeTabelaSQLCabecalho("CabecMovCBL")
        RegistarNomeTabelaSQLLinhas("Movimentos")

        ' Empty header and line objects for this document type, handed to the base class together
        ' with the header and line user-field definitions.
        CabecalhoDocumento = New CblBEDocumento
        LinhaDocumento = New CblBELinhaDocGeral

        DefCamposUtilCabecalho = Erp.Contabilidade.Documentos.DaDefCamposUtil
        DefCamposUtilLinhas = Erp.Contabilidade.Documentos.DaDefCamposUtilLinhas

    End Sub

    Protected ReadOnly Property Gestor As ICblBS900.ICblBSDocumentos
        Get
            Return Erp.Contabilidade.Documentos
        End Get
    End Property

    ''' <summary>
    ''' Avisos is passed ByRef, so ERP warnings reach the caller. Any exception replaces Erros with
    ''' its message.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(DocumentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(DocumentoCache.Documento, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' ValidaActualizacao writes its findings straight into Erros, and an exception overwrites them
    ''' with its message.
    ''' </summary>
    Protected Overrides Sub ValidoInterno(DocumentoCache As ImportadorDocumentos.DocumentoCache, ByRef Erros As String, Avisos As String)
        Try
            Gestor.ValidaActualizacao(DocumentoCache.Documento, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Each list is built by ObterListaTupple from one named column of one table: Ano from
    ''' ExerciciosCBL here, then Diario from Diarios and TipoLancamento from TiposLancamento.
    ''' </summary>
    Public Function Exercicios() As List(Of Tuple(Of String))
        Return ObterListaTupple({"Ano"}, "ExerciciosCBL")
    End Function

    Public Function Diarios() As List(Of Tuple(Of String))
        Return ObterListaTupple({"Diario"}, "Diarios")
    End Function

    Public Function TiposLancamento() As List(Of Tuple(Of String))
        Return ObterListaTupple({"TipoLancamento"}, "TiposLancamento")
    End Function

    ''' <summary>
    ''' Public entry point. It only forwards to the protected ObterDoERPInterno.
    ''' </summary>
    Public Function ObterDoERP(Ano As String, Diario As String, NumDiario As Integer, TipoLancamento As String) As Boolean
        Return ObterDoERPInterno(Ano, Diario, NumDiario, TipoLancamento)
    End Function

    Protected Function ObterDoERPInterno(Ano As String, Diario As String, NumDiario As Integer, TipoLancamento As String) As Boolean
        Try

            Dim objDocumento As CblBEDocumento
            Dim objLinha As CblBELinhaDocGeral


            ' When Edita returns Nothing, no rows are added but True is still returned. False
            ' comes only from an exception, which is first shown in a message box.
            objDocumento = Gestor.Edita(Ano, Diario, NumDiario, TipoLancamento)

            If Not IsNothing(objDocumento) Then

                ' LinhasGeral is indexed from 1. Each line becomes one grid row filled from both
                ' the header and the line, with the matching prefix for each object.
                For i As Integer = 1 To objDocumento.LinhasGeral.NumItens
                    objLinha = objDocumento.LinhasGeral.Edita(i)
                    AdicionarLinhaAPartirDeObjecto(New Object() {objDocumento, objLinha}, False, {PrefixoCabecalho, PrefixoLinha})
                Next
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns a fresh document with its line collections emptied, so only lines inserted by Colar
    ''' end up in it. On failure it marks the row as an error and returns Nothing.
    ''' </summary>
    Protected Overrides Function ObterObjectoCabecalho(Linha As DataRow) As Object
        Try

            Dim retorno As New CblBEDocumento


            retorno.LinhasGeral.RemoveTodos()
            retorno.LinhasCentros.RemoveTodos()
            retorno.LinhasFuncoes.RemoveTodos()
            retorno.LinhasGeral.RemoveTodos()


            Return retorno
        Catch ex As Exception
            Linha("Estado_") = EnumEstado.Erro
            Linha("Mensagem_") = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty line. Colar fills its fields from the pasted text and then inserts it into
    ''' the header's LinhasGeral.
    ''' </summary>
    Protected Overrides Function ObterObjectoLinha(Linha As DataRow, Cabecalho As Object) As Object
        Try
            'Cabecalho
            Dim objDoc As CblBEDocumento = CType(Cabecalho, CblBEDocumento)
            Dim retorno As New CblBELinhaDocGeral


            Return retorno


        Catch ex As Exception
            Linha("Estado_") = EnumEstado.Erro
            Linha("Mensagem_") = ex.Message
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Replaces the grid and Cache with documents built from the clipboard. It returns False on the
    ''' first failure, except that exceptions per line and document-rule failures are tolerated when
    ''' IgnorarErros is True.
    ''' </summary>
    Public Overrides Function Colar(Optional IgnorarErros As Boolean = False) As Boolean

        Try

            Dim Aviso As String = ""

            ' Each pasted line becomes one item indexed by column name.
            Dim ListaTesteChaves = Partilhado.Util.TextoSeparadoPorTabsParaDicionaryOfArrayOfString(My.Computer.Clipboard.GetText)
            ' The keys are checked before anything is cleared, so a rejected paste leaves the
            ' current grid and Cache unchanged.
            If Not VerificaChavesEmLinhasTexto(ListaTesteChaves, Aviso) Then
                MsgBox(Aviso, MsgBoxStyle.Critical)
                Return False
            End If

            ' Example: four lines where three share the same six key values give two groups, one
            ' with three lines and one with one line.
            Dim GruposDocumentos = From LinhaTexto In ListaTesteChaves Group By Chave = Util.ChaveLinha(LinhaTexto, ColunasChaveDocumento.ToArray) Into Group
            LimpaTabela()
            Cache.Clear()

            For Each DocGrupos In GruposDocumentos

                ' The cache entry is added before it is filled, so a document that stops partway
                ' through still stays in Cache under its key.
                Dim RegistoParaCache As New DocumentoCache
                Dim Doc As Object = Nothing
                Cache.Add(DocGrupos.Chave, RegistoParaCache)
                RegistoParaCache.Chave = DocGrupos.Chave

                ' Positions start at 1 within each document and are the shared key of DataRows and
                ' LinhasTexto for that document.
                Dim posLinha As Integer = 1
                For Each LinhaTexto In DocGrupos.Group

                    'Preparar Linha para irmos inserindo as colunas
                    Dim Linha = TabelaInterna.NewRow
                    ' The row joins the table before it is filled, so an error status set later
                    ' stays visible in the grid.
                    Tabela.Rows.Add(Linha)

                    'Hidratar Cabecalho

                    Try

                        ' Key columns are copied first, so even a row that fails afterwards shows
                        ' which document it belongs to.
                        For Each Col In ColunasChave
                            Linha(Col) = LinhaTexto(Col)
                        Next

                        'hidratar o cabecalho
                        If IsNothing(Doc) Then

                            ' The header is built and filled only from the first line of a group.
                            ' Later lines reuse Doc, so any header values they carry are not read
                            ' here.
                            Doc = ObterObjectoCabecalho(Linha)
                            If Not HidratarObjectoAPartirDeDicionario(Doc, LinhaTexto, Aviso, PrefixoCabecalho) Then
                                Linha("Estado_") = EnumEstado.Erro
                                Linha("Mensagem_") = Aviso
                                Return False
                            End If

                            If IsNothing(Doc) Then
                                Return False
                            End If

                            RegistoParaCache.Documento = Doc

                        End If


                        Dim linhaobj As CblBELinhaDocGeral = ObterObjectoLinha(Linha, Doc)
                        If IsNothing(linhaobj) Then
                            Return False
                        End If

                        If Not HidratarObjectoAPartirDeDicionario(linhaobj, LinhaTexto, Aviso, PrefixoLinha) Then
                            Linha("Estado_") = EnumEstado.Erro
                            Linha("Mensagem_") = Aviso
                            Return False
                        End If
                        ' Only the general lines collection receives pasted lines.
                        CType(Doc, CblBEDocumento).LinhasGeral.Insere(linhaobj)

                        ' The header and line values are read back into the row, so the grid shows
                        ' the objects' values after filling.
                        If Not HidratarDataRowAPartirObjecto(Linha, Doc, Aviso, PrefixoCabecalho) Then
                            Linha("Estado_") = EnumEstado.Erro
                            Linha("Mensagem_") = Aviso
                            Return False
                        End If

                        If Not HidratarDataRowAPartirObjecto(Linha, linhaobj, Aviso, PrefixoLinha) Then
                            Linha("Estado_") = EnumEstado.Erro
                            Linha("Mensagem_") = Aviso
                            Return False
                        End If

                        ' A row reaches the Insere state only after every step above succeeded. It
                        ' is then recorded at its position in the document.
                        Linha("Estado_") = EnumEstado.Insere
                        RegistoParaCache.DataRows.Add(posLinha, Linha)
                        RegistoParaCache.LinhasTexto.Add(posLinha, LinhaTexto)
                        posLinha += 1


                    Catch ex As Exception
                        ' Only exceptions reach this point. With IgnorarErros the loop goes on to
                        ' the next line, while fill failures above return False in all cases.
                        Linha("Estado_") = EnumEstado.Erro
                        Linha("Mensagem_") = ex.Message

                        If IgnorarErros = False Then
                            Return False
                        End If

                    End Try


                Next

                ' Document rules run once per group, after all its lines are processed.
                If AplicaRegrasDocumento(RegistoParaCache) = False Then
                    If IgnorarErros = False Then
                        Return False
                    End If
                End If

            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

End Class

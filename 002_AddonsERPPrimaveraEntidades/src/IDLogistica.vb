' Holds the shared import logic for logistics documents. Rows are pasted as tab-separated text,
' checked for key columns, and given provisional negative document numbers, splitting any group
' longer than the per-document line limit. Each resulting group becomes a cached document with one
' ERP header object and one line object per row. Counters for each document type and series assign
' real numbers that start from the first header the ERP returns. Subclasses supply the document
' types, the header and line objects, and reloading of an existing document. They also supply
' validation through ValidoInterno.
Imports Addons.ERP.Primavera.Partilhado
Imports System.Configuration.Install

Partial Friend MustInherit Class IDLogistica
    Inherits ImportadorDocumentos
#Region "Propriedades"
    ''' <summary>
    ''' These column names are used as dictionary keys into the pasted rows and as DataRow column
    ''' names. A subclass whose layout differs can reassign them.
    ''' </summary>
    Protected Property NomeColunaFilial As String = "C_Filial"
    Protected Property NomeColunaTipoDoc As String = "C_Tipodoc"
    Protected Property NomeColunaSerie As String = "C_Serie"
    Protected Property NomeColunaNumDoc As String = "C_NumDoc"
    Protected Property NomeColunaTipoEntidade As String = "C_TipoEntidade"
    Protected Property NomeColunaEntidade As String = "C_Entidade"
    Protected Property NomeColunaArtigo As String = "L_Artigo"
#End Region
#Region "Construtor"
    Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
    End Sub
#End Region
#Region "Interface"
    Public MustOverride Function TiposDocumento() As List(Of Tuple(Of String))
    Public MustOverride Function TiposDocumentoSeries() As List(Of Tuple(Of String, String))
    ''' <summary>
    ''' Empties the table first, then delegates the load to the subclass. Either step failing
    ''' returns False. An exception is shown to the user and also returns False rather than
    ''' propagating.
    ''' </summary>
    Public Function ObterDoERP(ByVal TipoDocumento As String, ByVal Serie As String, ByVal NumDoc As Integer) As Boolean
        Try
            'no valido na classe principal
            If LimpaTabela() = False Then Return False

            If ObterDoERPInterno(TipoDocumento, Serie, NumDoc) = False Then
                Return False
            End If
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Protected MustOverride Function ObterDoERPInterno(ByVal TipoDocumento As String, ByVal Serie As String, ByVal NumDoc As Integer) As Boolean
#End Region
#Region "Metodos Privados"
    ''' <summary>
    ''' Rewrites C_NumDoc in every pasted row with a negative provisional number. The function first
    ''' clears the table, then checks that every row carries the key columns; the first row missing
    ''' them is reported in a message box and aborts. Rows are grouped by the document key columns.
    ''' When the number column is part of ColunasChaveDocumento, Colar's later regrouping turns each
    ''' split chunk into its own document.
    ''' </summary>
    Protected Function CorrigeNumeracaoEmLinhasTexto(ByVal LinhasTexto As List(Of Dictionary(Of String, String)), ByRef Erros As String)
        Try
            If LinhasTexto.Count >= 1 Then
                LimpaTabela()
            End If
            'Verifica que estao preenchidos os campos obrigatorios
            For i As Integer = 0 To LinhasTexto.Count - 1
                Dim LinhaTexto As Dictionary(Of String, String) = LinhasTexto.Item(i)
                If VerificaColunasChaveEmDicionario(LinhaTexto, Erros) = False Then
                    MsgBox(Erros, MsgBoxStyle.Critical)
                    Return False
                End If
            Next
            'Agrupa linhastexto por 
            'Número de documentos
            'Número de linhas por documento
            Dim GrupoOrdenado = From LinhaTexto In LinhasTexto
                                Group By Chave = Util.ChaveLinha(LinhaTexto, ColunasChaveDocumento.ToArray) Into Group
            Dim NumeroDocumento As Integer = 0
            Dim NumeroLinhas As Integer = 0
            ' Each group starts a fresh negative number. Example with
            ' NumeroMaximoLinhasPorDocumento = 2 and a group of 3 rows: row 1 gets -1 and the
            ' count becomes 2; row 2 gets -1, the count reaches 3 > 2, so the number moves to -2;
            ' row 3 gets -2. The next group then starts at -3.
            For Each Grupo In GrupoOrdenado
                NumeroDocumento -= 1
                NumeroLinhas = 1
                For Each LinhaTexto As Dictionary(Of String, String) In Grupo.Group
                    LinhaTexto(NomeColunaNumDoc) = NumeroDocumento
                    NumeroLinhas += 1
                    ' When a group's last row triggers the split, the next group decrements again.
                    ' The numbers stay unique but can skip a value.
                    If NumeroLinhas > Me.NumeroMaximoLinhasPorDocumento Then
                        NumeroDocumento -= 1
                        NumeroLinhas = 1
                    End If
                Next
            Next
            Return True
        Catch ex As Exception
            Erros = ex.Message
            Return False
        End Try

    End Function
#End Region
#Region "Protected"
    Public Overrides Function Colar(Optional IgnorarErros As Boolean = False) As Boolean
        Try
            Dim Erros As String = ""
            ' The clipboard text is parsed so that each line becomes one dictionary keyed by
            ' column name.
            Dim LinhasTexto As List(Of Dictionary(Of String, String)) = Partilhado.Util.TextoSeparadoPorTabsParaDicionaryOfArrayOfString(My.Computer.Clipboard.GetText())
            If Not VerificaChavesEmLinhasTexto(LinhasTexto, Erros) Then
                MsgBox(Erros, MsgBoxStyle.Critical)
                Return False
            End If
            'Corrige linhasTexto
            If Not CorrigeNumeracaoEmLinhasTexto(LinhasTexto, Erros) Then
                MsgBox(Erros, MsgBoxStyle.Critical)
                Return False
            End If
            ' Grouping runs again after renumbering, so it uses the rewritten document numbers.
            ' The table and cache are cleared only after both checks have passed.
            Dim GrupoOrdenado = From LinhaTexto In LinhasTexto
                                Group By Chave = Util.ChaveLinha(LinhaTexto, ColunasChaveDocumento.ToArray) Into Group
            'Limpar tabela
            LimpaTabela()
            'Limpar cache
            Cache.Clear()
            ' Keyed by document type plus series, so documents sharing a series receive
            ' consecutive numbers across all groups of the paste.
            Dim ContadoresDocumentos As New Generic.Dictionary(Of String, Integer)
            For Each Grupo In GrupoOrdenado
                Dim DocumentoCache As New ImportadorDocumentos.DocumentoCache
                Dim CabecalhoObject As Object = Nothing
                'Continua a cobrir documentos
                'Adiciona linhas à DocumentoCache
                Cache.Add(Grupo.Chave, DocumentoCache)
                ' Each group key appears once in the grouping, so Cache.Add never receives a
                ' duplicate key here.
                DocumentoCache.Chave = Grupo.Chave
                Dim contador As Integer = 1
                For Each LinhaTexto As Dictionary(Of String, String) In Grupo.Group
                    Dim DataRow As DataRow = TabelaInterna.NewRow
                    Dim NumeroSerieSingular As String = Util.ChaveLinha(LinhaTexto, New String() {NomeColunaTipoDoc, NomeColunaSerie})
                    ' The row is added to the table before it is filled. A row that fails later
                    ' therefore stays visible with its error state and message.
                    Me.Tabela.Rows.Add(DataRow)
                    'Hidratar datarow
                    Try
                        For Each Coluna In Me.ColunasChave
                            DataRow(Coluna) = LinhaTexto(Coluna)
                        Next
                        'Obter Cabeçalho
                        If IsNothing(CabecalhoObject) Then
                            CabecalhoObject = Me.ObterObjectoCabecalho(DataRow)
                            If IsNothing(CabecalhoObject) Then Return False
                            'Preencher ContadoresDocumentos
                            If ContadoresDocumentos.Keys.Contains(NumeroSerieSingular) = False Then
                                ContadoresDocumentos.Add(NumeroSerieSingular, -1)
                            End If
                            ' The first document of a series takes the NumDoc of the header object
                            ' the subclass returned. Each later document in that series adds one.
                            ' Example: a header returns NumDoc 10 for a type and series, so the
                            ' first document in it gets 10 and the second gets 11.
                            If ContadoresDocumentos.Item(NumeroSerieSingular) = -1 Then
                                ContadoresDocumentos.Item(NumeroSerieSingular) = CabecalhoObject.NumDoc
                            Else
                                ContadoresDocumentos.Item(NumeroSerieSingular) += 1
                            End If
                        End If
                        'Obter Linha
                        Dim LinhaObject As Object = Me.ObterObjectoLinha(DataRow, CabecalhoObject)
                        If IsNothing(LinhaObject) Then Return False
                        'Hidratar cabeçalho apartir de dicionario
                        If IsNothing(DocumentoCache.Documento) Then
                            'hidratar cabeçalho a partir de dicionário e guardar no datarow
                            If Me.HidratarObjectoAPartirDeDicionario(CabecalhoObject, LinhaTexto, Erros, PrefixoCabecalho) = False Then
                                ' A hydration failure returns at once, even when IgnorarErros is
                                ' set. Only exceptions caught below honour that flag.
                                DataRow("Estado_") = Importador.EnumEstado.Erro
                                DataRow("Mensagem_") = Erros
                                Return False
                            End If
                            'Guardar em documento cache
                            DocumentoCache.Documento = CabecalhoObject
                            ' Only the first row of a group fills the header from its dictionary.
                            ' Later rows copy the stored header's fields into their own DataRow.
                            ' The header then takes the counter number, replacing the one the ERP
                            ' supplied.
                            DocumentoCache.Documento.NumDoc = ContadoresDocumentos.Item(NumeroSerieSingular)

                        End If
                        If Me.HidratarDataRowAPartirObjecto(DataRow, CabecalhoObject, Erros, PrefixoCabecalho) = False Then
                            DataRow("Estado_") = Importador.EnumEstado.Erro
                            DataRow("Mensagem_") = Erros
                            Return False
                        End If

                        'Hidratar linha apartir de dicionario
                        If Me.HidratarObjectoAPartirDeDicionario(LinhaObject, LinhaTexto, Erros, PrefixoLinha) = False Then
                            DataRow("Estado_") = Importador.EnumEstado.Erro
                            DataRow("Mensagem_") = Erros
                            Return False
                        End If
                        If Me.HidratarDataRowAPartirObjecto(DataRow, LinhaObject, Erros, PrefixoLinha) = False Then
                            DataRow("Estado_") = Importador.EnumEstado.Erro
                            DataRow("Mensagem_") = Erros
                            Return False
                        End If
                        ' The row shows the real number from the series counter, replacing the
                        ' negative provisional one.
                        DataRow(NomeColunaNumDoc) = ContadoresDocumentos.Item(NumeroSerieSingular)
                        DataRow("Estado_") = Importador.EnumEstado.Insere
                        ' Rows and source dictionaries are keyed from 1 in insertion order. The
                        ' counter advances only on success, so a row whose error was ignored
                        ' leaves no gap in these keys.
                        DocumentoCache.DataRows.Add(contador, DataRow)
                        DocumentoCache.LinhasTexto.Add(contador, LinhaTexto)
                        contador += 1
                    Catch ex As Exception
                        DataRow("Estado_") = Importador.EnumEstado.Erro
                        DataRow("Mensagem_") = ex.Message
                        ' With IgnorarErros set, the failed row keeps its error state and the loop
                        ' moves to the next row of the same document.
                        If IgnorarErros = False Then Return False
                    End Try
                Next
                'Aplica todas as regras
                If AplicaRegrasDocumento(DocumentoCache) = False And IgnorarErros = False Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Does nothing at this level. Subclasses such as the stock-movement one override it with their
    ''' own field checks.
    ''' </summary>
    Protected Overrides Sub ValidoInterno(ByVal DocumentoCache As DocumentoCache, ByRef Erros As String, ByVal Avisos As String)
    End Sub
#End Region
End Class

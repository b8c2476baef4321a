' Base for importers that turn tabular rows into ERP documents with a header and lines, grouping
' the rows of each document in a cache keyed by a string. Column names carry the C_ or L_ prefix
' to tell header fields from line fields. Inicializar builds Colunas from sample header and line
' objects, their user fields and ERP metadata. Processa walks the cache and calls Valido then
' Atualiza per document; both stamp Estado_ and Mensagem_ on every cached DataRow, while derived
' classes supply the object builders, ValidoInterno and AtualizaInterno. TipoTransacao decides
' where transactions open, commit and roll back.
Imports System.ComponentModel
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.StdBE900

Friend MustInherit Class ImportadorDocumentos
    Inherits Importador

    'Cache de documento
    Public Const PrefixoCabecalho As String = "C_"
    ''' <summary>
    ''' Prepended to property names to keep header and line fields apart in one column set, e.g.
    ''' C_IDObra and L_IDObra in the constructor.
    ''' </summary>
    Public Const PrefixoLinha As String = "L_"

#Region "Classe de cache de documento"

    ''' <summary>
    ''' One document being imported. Valido and Atualiza stamp their result on every row in
    ''' DataRows, so each source row of the document must be added there to get a status.
    ''' </summary>
    Friend Class DocumentoCache
        'Identificador único do documento. Para os documentos com um único registo, diferencia o mesmo
        Public Chave As String
        ''' <summary>
        ''' Typed Object so any ERP document type can be held.
        ''' </summary>
        Public Documento As Object
        Public LinhasTexto As Dictionary(Of Integer, Dictionary(Of String, String)) 'Representa os dados em formato array de string
        ''' <summary>
        ''' Source rows whose Estado_ and Mensagem_ columns receive the validation and update
        ''' outcome.
        ''' </summary>
        Public DataRows As Dictionary(Of Integer, DataRow)
        Public Sub New()
            LinhasTexto = New Dictionary(Of Integer, Dictionary(Of String, String))
            DataRows = New Dictionary(Of Integer, DataRow)
        End Sub
    End Class


#End Region


#Region "Propriedades"

    ''' <summary>
    ''' Grouping key to document; Processa handles every entry of this dictionary.
    ''' </summary>
    Protected Cache As New Dictionary(Of String, DocumentoCache)

    ''' <summary>
    ''' Raw names in registration order; a name registered twice appears twice.
    ''' </summary>
    Private _ColunasChaveDocumento As New Queue(Of String)

    <Browsable(False)>
    Public ReadOnly Property ColunasChaveDocumento As Queue(Of String)
        Get
            ' Builds a new queue on every read, so a caller dequeuing from it never consumes the
            ' registered list. Each registered name is matched case-insensitively against the keys
            ' of Colunas and replaced by that column's Nome; a name with no match is passed
            ' through unchanged.
            Dim Lista As New Queue(Of String)
            For Each ColunaNome As String In _ColunasChaveDocumento

                'Processar aqui a coluna nome, para permitir indicar o nome 
                'certo quando é usado um campo no formato COP_OBRAS.ID (Campo com índice e parâmetro)
                Dim achou As Boolean = False
                For Each Coluna In Colunas
                    If String.Compare(ColunaNome, Coluna.Key, True) = 0 Then
                        Lista.Enqueue(Coluna.Value.Nome)
                        achou = True
                    End If
                Next
                If Not achou Then
                    Lista.Enqueue(ColunaNome)
                End If

            Next
            Return Lista
        End Get
    End Property

    ''' <summary>
    ''' Delegates each name to the single-name overload, keeping the given order.
    ''' </summary>
    Public Sub RegistarColunaChaveDocumento(ByVal ParamArray Colunas() As String)
        For Each Coluna As String In Colunas
            RegistarColunaChaveDocumento(Coluna)
        Next
    End Sub

    ''' <summary>
    ''' A key column unknown to Colunas is created as a String column with empty extra arguments; in
    ''' both branches the name is enqueued, so duplicate registration duplicates it in the queue.
    ''' </summary>
    Public Sub RegistarColunaChaveDocumento(ByVal Coluna As String)
        If Not Me.Colunas.Keys.Contains(Coluna) Then
            Dim col As New Coluna(Coluna, GetType(System.String), "", "")
            Colunas.Add(Coluna, col)
            _ColunasChaveDocumento.Enqueue(Coluna)
        Else
            _ColunasChaveDocumento.Enqueue(Coluna)
        End If
    End Sub

    ''' <summary>
    ''' When set before Inicializar, its user fields are added as C_ columns.
    ''' </summary>
    Protected Property DefCamposUtilCabecalho As StdBEDefCamposUtil

    Private _DefCamposUtilLinha As StdBEDefCamposUtil
    Protected Property DefCamposUtilLinhas As StdBEDefCamposUtil
        Get
            Return _DefCamposUtilLinha
        End Get
        Set(value As StdBEDefCamposUtil)
            _DefCamposUtilLinha = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults to 500 lines and is shown in the property grid.
    ''' </summary>
    <DisplayName("Número máximo de linhas por Documento")>
    <Description("Número máximo de linhas por Documento")>
    <Browsable(True)>
    Public Property NumeroMaximoLinhasPorDocumento As Integer = 500


    Public Enum TipoTransacaoEnum
        Documento = 1
        TodosDocumentos = 2
        Simulação = 3
        SemUsar = 4
    End Enum

    <DisplayName("Usa uma transação por documento, ou para todos os documentos")>
    <Description("Usa uma transação por documento, ou para todos os documentos")>
    <Browsable(True)>
    Public Property TipoTransacao As TipoTransacaoEnum = TipoTransacaoEnum.SemUsar

#End Region

#Region "Construtores"

    ''' <summary>
    ''' Registers the obra ID of header and lines as combos over COP_Obras and hides internal
    ''' identifier columns.
    ''' </summary>
    Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        'Registar as Obras como Combo
        RegistarColunaCombo("C_IDObra", New Combo("ID", "Codigo", "COP_Obras"))
        RegistarColunaCombo("L_IDObra", New Combo("ID", "Codigo", "COP_Obras"))

        'Colunas que não tem de estar visíveis
        RegistarColunaOculta("C_ID")
        RegistarColunaOculta("C_IdHistorico")
        RegistarColunaOculta("C_IdCabecMovCbl")
        RegistarColunaOculta("C_tIdDocOrigem")
        RegistarColunaOculta("L_ID")
        RegistarColunaOculta("L_IdLinha")
        RegistarColunaOculta("L_IdHistorico")
        RegistarColunaOculta("L_IdCabecDoc")
        RegistarColunaOculta("L_IdLinhaOrig")

    End Sub

#End Region

#Region "Métodos abstractos que têm de ser implementados nas classes derivadas"

    Protected Property CabecalhoDocumento As Object
    ''' <summary>
    ''' Reads the runtime type of CabecalhoDocumento, so it must be set before this is read.
    ''' </summary>
    Protected ReadOnly Property CabecalhoDocumentoType As Type
        Get
            Return _CabecalhoDocumento.GetType
        End Get
    End Property

    ''' <summary>
    ''' Derived classes build the ERP line object from a row, given the header it belongs to.
    ''' </summary>
    Protected MustOverride Function ObterObjectoLinha(Linha As System.Data.DataRow, Cabecalho As Object) As Object
    Protected MustOverride Function ObterObjectoCabecalho(Linha As System.Data.DataRow) As Object

    'Nome das tabelas SQL
    Protected Property LinhaDocumento As Object
    ''' <summary>
    ''' Table name passed to HidratarAjudaEInformacaoSobreCampos after the line columns are added.
    ''' </summary>
    Private _NomeTabelaSQLLinhas As String
    <Browsable(False)>
    Public ReadOnly Property NomeTabelaSQLLinhas As String
        Get
            Return _NomeTabelaSQLLinhas
        End Get
    End Property
    Public Sub RegistarNomeTabelaSQLLinhas(ByVal Nome As String)
        _NomeTabelaSQLLinhas = Nome
    End Sub

    ''' <summary>
    ''' Table name used to fetch ERP help for header columns.
    ''' </summary>
    Private _NomeTabelaSQLCabecalho As String
    <Browsable(False)>
    Public ReadOnly Property NomeTabelaSQLCabecalho As String
        Get
            Return _NomeTabelaSQLCabecalho
        End Get
    End Property
    Public Sub RegistarNomeTabelaSQLCabecalho(ByVal Nome As String)
        _NomeTabelaSQLCabecalho = Nome
    End Sub

#End Region

#Region "Métodos overridables"

    ''' <summary>
    ''' Runs once per instance. Header columns come first, then line columns, each group followed by
    ''' metadata hydration, then the base initialization, then visibility. Erros is shared, so a
    ''' line-stage message can repeat header errors; a hydration failure only shows a message and
    ''' does not stop initialization.
    ''' </summary>
    Public Overrides Function Inicializar() As Boolean
        Try
            If Inicializado = True Then Return True
            Dim Erros As String = ""
            'Preencher as colunas
            If Not IsNothing(_CabecalhoDocumento) Then
                EnumerarPropriedadesObjecto(_CabecalhoDocumento, PrefixoCabecalho)
                If Not IsNothing(_DefCamposUtilCabecalho) Then
                    EnumerarCamposCamposUtilizador(_DefCamposUtilCabecalho, PrefixoCabecalho)
                End If
                'Obter a ajuda e informação próprio ERP
                If HidratarAjudaEInformacaoSobreCampos(Colunas, NomeTabelaSQLCabecalho, Erros) = False Then
                    MsgBox("Ocorreu um erro ao obter informação sobre os campos de Cabeçalho." & vbCrLf & Erros)
                End If

            End If
            If Not IsNothing(_LinhaDocumento) Then
                EnumerarPropriedadesObjecto(_LinhaDocumento, PrefixoLinha)
                If Not IsNothing(_DefCamposUtilLinha) Then
                    EnumerarCamposCamposUtilizador(_DefCamposUtilLinha, PrefixoLinha)
                End If
                'Obter a ajuda e informação próprio ERP
                If HidratarAjudaEInformacaoSobreCampos(Colunas, NomeTabelaSQLLinhas, Erros) = False Then
                    MsgBox("Ocorreu um erro ao obter informação sobre os campos de Linha." & vbCrLf & Erros)
                End If

            End If

            MyBase.Inicializar()

            'Ocultar as colunas pretendidas
            If ColunasVisiveis.Count > 0 Then
                For Each ColunaAtual In Colunas.Values
                    ColunaAtual.EOculta = Not ColunasVisiveis.Contains(ColunaAtual.Nome)
                Next
            End If

            ' Set only on success; after an exception the method returns False and a later call
            ' retries from the start.
            Inicializado = True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function

#End Region

#Region "Aplicar regras de negócio"

    ''' <summary>
    ''' Hook for derived classes; returns True by default.
    ''' </summary>
    Protected Overridable Function AplicaRegrasDocumento(DocumentoCache As DocumentoCache) As Boolean
        Return True
    End Function
#End Region

#Region "Validar"

    ''' <summary>
    ''' Rows are first reset to Ok with an empty message so results of an earlier pass do not
    ''' linger. Only a non-empty Erros fails the document; warnings alone do not. E.g. Erros "X" and
    ''' Avisos "Y" give every row Erro with message "X; Y". An exception shows a message and returns
    ''' False without marking rows.
    ''' </summary>
    Protected Function Valido(DocumentoCache As DocumentoCache) As Boolean
        Try
            Dim Erros As String = ""
            Dim Avisos As String = ""

            For Each DataRow As DataRow In DocumentoCache.DataRows.Values
                DataRow("Estado_") = EnumEstado.Ok
                DataRow("Mensagem_") = Erros
            Next


            'Cabeçalho documento
            ValidoInterno(DocumentoCache, Erros, Avisos)

            If IsNothing(Erros) Then Return True
            If Erros.Length = 0 Then Return True

            For Each DataRow As DataRow In DocumentoCache.DataRows.Values
                DataRow("Estado_") = EnumEstado.Erro
                DataRow("Mensagem_") = Erros & IIf(Avisos.Length > 0, "; " & Avisos, "")
            Next

            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Derived classes append to Erros; any non-empty text makes the document invalid.
    ''' </summary>
    Protected MustOverride Sub ValidoInterno(DocumentoCache As DocumentoCache, ByRef Erros As String, Avisos As String)
#End Region

#Region "Atualizar"

    ''' <summary>
    ''' Validates again itself, so it can be called on its own. Rows are reset to Ok before writing
    ''' and marked Erro with errors and warnings on failure.
    ''' </summary>
    Protected Function Atualiza(DocumentoCache As DocumentoCache) As Boolean
        Try
            If Valido(DocumentoCache) Then

                Dim Erros As String = ""
                Dim Avisos As String = ""

                For Each DataRow As DataRow In DocumentoCache.DataRows.Values
                    DataRow("Estado_") = EnumEstado.Ok
                    DataRow("Mensagem_") = Erros
                Next

                ' Opened only after validation passes, so an invalid document never starts a
                ' transaction.
                If TipoTransacao = TipoTransacaoEnum.Documento Then
                    ERP.IniciaTransaccao()
                End If

                AtualizaInterno(DocumentoCache, Erros, Avisos)

                ' On success the rows keep the OK state set above, and in Documento mode the
                ' document's transaction is committed.
                If IsNothing(Erros) OrElse Erros.Length = 0 Then
                    If TipoTransacao = TipoTransacaoEnum.Documento Then ERP.TerminaTransaccao()
                    Return True
                End If

                ' In Documento mode a failed write is rolled back so no part of the document stays
                ' in the ERP.
                If TipoTransacao = TipoTransacaoEnum.Documento Then
                    ERP.DesfazTransaccao()
                End If

                For Each DataRow As DataRow In DocumentoCache.DataRows.Values
                    DataRow("Estado_") = EnumEstado.Erro
                    DataRow("Mensagem_") = Erros & IIf(Avisos.Length > 0, "; " & Avisos, "")
                Next

                Return False
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            If TipoTransacao = TipoTransacaoEnum.Documento Then ERP.DesfazTransaccao()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the document, reporting problems through Erros and Avisos.
    ''' </summary>
    Protected MustOverride Sub AtualizaInterno(DocumentoCache As DocumentoCache, ByRef Erros As String, ByRef Avisos As String)

#End Region

#Region "Processamento"

    Public Function Processa(ValidarApenas As Boolean, IgnoraLinhasComErro As Boolean) As Boolean
        Try
            'Inicializar
            Dim [Continue] As Boolean = True
            Dim Progresso As Integer = 1
            If TipoTransacao = TipoTransacaoEnum.TodosDocumentos Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                ERP.IniciaTransaccao()
            End If
            For Each Documento In Cache.Values
                'Validar e atualizar
                If Not Valido(Documento) Then
                    If Not IgnoraLinhasComErro Then
                        'Se existir um erro, desfazer a transação
                        If TipoTransacao = TipoTransacaoEnum.TodosDocumentos Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                            ERP.DesfazTransaccao()
                        End If
                        Return False
                    End If
                    Continue For
                End If
                If Not ValidarApenas Then
                    If Not Atualiza(Documento) Then
                        If TipoTransacao = TipoTransacaoEnum.TodosDocumentos Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                            ERP.DesfazTransaccao()
                        End If
                        Return False
                    End If
                    'Incrementar progresso
                    RaiseProgresso(Progresso, Tabela.Rows.Count, [Continue])
                    If [Continue] = False Then Exit For
                    Progresso += 1
                End If
            Next
            ' Also reached after a stop from the progress handler, so documents already written
            ' are committed; in Simulação they are rolled back instead.
            If TipoTransacao = TipoTransacaoEnum.TodosDocumentos Then
                ERP.TerminaTransaccao()
            End If
            If TipoTransacao = TipoTransacaoEnum.Simulação Then
                ERP.DesfazTransaccao()
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            If TipoTransacao = TipoTransacaoEnum.TodosDocumentos Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                ERP.DesfazTransaccao()
            End If
            Return False
        End Try
    End Function

#End Region

#Region "Verificações no momento de Ler Dados"

    ''' <summary>
    ''' Stops at the first text row lacking a document key column; an exception puts its message in
    ''' Erros and returns False.
    ''' </summary>
    Protected Function VerificaChavesEmLinhasTexto(LinhasTexto As List(Of Dictionary(Of String, String)), ByRef Erros As String)
        Try
            For Index As Integer = 0 To LinhasTexto.Count - 1
                Dim Linha As Dictionary(Of String, String) = LinhasTexto(Index)

                'Verificar se possuímos todas as chaves de documento:
                If VerificaColunasChaveEmDicionario(LinhasTexto(Index), Erros) = False Then
                    Return False
                End If

            Next
            Return True
        Catch ex As Exception
            Erros = ex.Message
            Return False
        End Try
    End Function

#End Region

End Class

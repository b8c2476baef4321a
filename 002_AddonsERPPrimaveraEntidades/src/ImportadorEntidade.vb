' Gives entity importers a shared row workflow over a DataTable of ERP entities, with the ERP
' object rules left to subclasses. Rows come from the clipboard through Colar and
' AdicionarLinhaAPartirDeDictionaryDeStrings, from the ERP through ObterDoERP, or from a fresh ERP
' read compared against the table in ObterDoERPDiff. The rows then pass through Valido and
' Atualiza, or Remover, driven by ProcessarAtualizacao or ProcessarRemocao. TipoTransacao decides
' whether the ERP transaction wraps each row, the whole batch, or a batch that is rolled back at
' the end. Each row's outcome is written into its "Estado_" and "Mensagem_" columns.
Imports System.ComponentModel
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.ErpBS900
Imports Interop.StdBE900
Imports Interop.StdPlatBS900
Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' Subclasses supply the entity object, its manager and the abstract hooks; this class owns
''' transactions, row states and progress reporting.
''' </summary>
Friend MustInherit Class ImportadorEntidade
    Inherits Importador

#Region "Enums"
    ''' <summary>
    ''' Entidade opens one transaction per row inside Remover and Atualiza. TodasEntidades opens one
    ''' for the whole batch and commits it. Simulação also opens a batch transaction but always
    ''' rolls it back, so writes are tried and then discarded. SemUsar triggers no transaction calls
    ''' in this class.
    ''' </summary>
    Public Enum TipoTransacaoEnum
        Entidade = 1
        TodasEntidades = 2
        Simulação = 3
        SemUsar = 4
    End Enum

#End Region

#Region "Campos/Propriedades"

    ''' <summary>
    ''' Sample entity instance; Inicializar reads its properties to build the columns, and
    ''' EntidadeType reads its runtime type.
    ''' </summary>
    Private _Entidade As Object
    Private _GestorEntidade As Object
    Protected _ajuda As String
    ''' <summary>
    ''' Optional user-field definitions; when set, Inicializar adds their fields as extra columns.
    ''' </summary>
    Private _DefCamposUtil As StdBEDefCamposUtil

    Private _TipoTransacao As TipoTransacaoEnum
    Private _ApenasNovos As Boolean
    Private _IgnoraEntidadesComErro As Boolean
    Private _NomeTabelaSQL As String

    Protected Property Entidade As Object
        Set(value As Object)
            _Entidade = value
        End Set
        Get
            Return _Entidade
        End Get
    End Property

    Protected Property GestorEntidade As Object
        Set(value As Object)
            _GestorEntidade = value
        End Set
        Get
            Return _GestorEntidade
        End Get
    End Property

    Public Property Ajuda As String
        Get
            Return _ajuda
        End Get
        Set(value As String)
        End Set
    End Property

    Protected Property DefCamposUtil As StdBEDefCamposUtil
        Get
            Return _DefCamposUtil
        End Get
        Set(value As StdBEDefCamposUtil)
            _DefCamposUtil = value
        End Set
    End Property

    ''' <summary>
    ''' Needs Entidade to be set, because GetType on Nothing throws.
    ''' </summary>
    Protected ReadOnly Property EntidadeType As Type
        Get
            Return _Entidade.GetType()
        End Get
    End Property

    <DisplayName("Usa uma transação por documento, ou para todos os documentos")>
    <Description("Usa uma transação por documento, ou para todos os documentos")>
    <Browsable(True)>
    Public Property TipoTransacao As TipoTransacaoEnum
        Get
            Return _TipoTransacao
        End Get
        Set(value As TipoTransacaoEnum)
            _TipoTransacao = value
        End Set
    End Property

    <DisplayName("Apenas Novas Entidades")>
    <Description("Apenas permite a importação de novas entidades")>
    <Browsable(True)>
    Public Property ApenasNovos As Boolean
        Get
            Return _ApenasNovos
        End Get
        Set(value As Boolean)
            _ApenasNovos = value
        End Set
    End Property

    <DisplayName("Ignora entidades com erro")>
    <Description("Ignora entidades com erro e continuar a processar as linhas")>
    <Browsable(True)>
    Public Property IgnoraEntidadesComErro As Boolean
        Get
            Return _IgnoraEntidadesComErro
        End Get
        Set(value As Boolean)
            _IgnoraEntidadesComErro = value
        End Set
    End Property

#End Region

#Region "Construtores / Destrutores"

    ''' <summary>
    ''' Defaults are one commit for the whole batch, updates allowed, and a stop at the first
    ''' failing row.
    ''' </summary>
    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)
        TipoTransacao = TipoTransacaoEnum.TodasEntidades
        ApenasNovos = False
        IgnoraEntidadesComErro = False
    End Sub

#End Region

#Region "Métodos abstractos"

    ''' <summary>
    ''' Hooks report failure through Erros, and only a non-empty Erros counts as failure. A Nothing
    ''' or empty Erros means success even when Avisos holds warnings.
    ''' </summary>
    Protected MustOverride Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

    Protected MustOverride Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean

    Protected MustOverride Function ObterObjecto(Linha As DataRow) As Object

    Protected MustOverride Function Existe(Linha As DataRow) As Boolean

    ''' <summary>
    ''' ParaDiff True is expected to fill the diff table (TabelaDiff) instead of the main table;
    ''' ObterDoERPDiff relies on that.
    ''' </summary>
    Protected MustOverride Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean

    Protected MustOverride Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Deletes one entity and returns True on success. On failure it marks the row as an error and
    ''' returns False, and the batch in ProcessarRemocao decides whether to continue.
    ''' </summary>
    Protected Function Remover(Linha As DataRow) As Boolean
        Try
            If TipoTransacao = TipoTransacaoEnum.Entidade Then
                DirectCast(Erp, _ErpBS).IniciaTransaccao()
            End If
            Dim Erros As String = ""
            Dim Avisos As String = ""
            ' The DataRow leaves the internal table only when the subclass reports the delete
            ' succeeded; a failed row stays so its error message can be shown.
            If RemoverInterno(Linha, Erros, Avisos) Then
                Me.TabelaInterna.Rows.Remove(Linha)
            End If
            ' A Nothing or empty Erros is treated as success, so the per-row transaction is
            ' committed even if Avisos holds warnings.
            If IsNothing(Erros) Then
                If TipoTransacao = TipoTransacaoEnum.Entidade Then
                    DirectCast(Erp, _ErpBS).TerminaTransaccao()
                End If
                Return True
            Else
                If Erros.Length = 0 Then
                    If TipoTransacao = TipoTransacaoEnum.Entidade Then
                        DirectCast(Erp, _ErpBS).TerminaTransaccao()
                    End If
                    Return True
                Else
                    If TipoTransacao = TipoTransacaoEnum.Entidade Then
                        DirectCast(Erp, _ErpBS).DesfazTransaccao()
                    End If
                    Linha("Estado_") = EnumEstado.Erro
                    ' Errors come first, then warnings after "; ", e.g. Erros "X" and Avisos "Y"
                    ' give "X; Y"; with no warnings the message is just "X".
                    Linha("Mensagem_") = Erros & (IIf(Avisos.Length > 0, "; " & Avisos, ""))
                    Return False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            If TipoTransacao = TipoTransacaoEnum.Entidade Then
                DirectCast(Erp, _ErpBS).DesfazTransaccao()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds one row from a column-name to text map and gives it a state of Erro, Insere, Atualiza
    ''' or Ok. Errors are written into the row's "Mensagem_" instead of being thrown.
    ''' </summary>
    Public Function AdicionarLinhaAPartirDeDictionaryDeStrings(Campos As Dictionary(Of String, String), Erros As String) As Boolean
        Dim NovaLinha As DataRow = Me.TabelaInterna.NewRow
        Try
            ' The row is added before any check so that a failing row still shows up in the table
            ' with its error.
            Me.Tabela.Rows.Add(NovaLinha)
            If Not VerificaColunasChaveEmDicionario(Campos, Erros) Then
                NovaLinha("Estado_") = EnumEstado.Erro
                NovaLinha("Mensagem_") = Erros
                Return False
            End If
            ' Key columns are copied first because ObterObjecto and Existe locate the entity from
            ' them.
            For Each coluna As String In Me.ColunasChave
                NovaLinha(coluna) = Campos(coluna)
            Next
            ' The object's current values fill the row first; the pasted fields then overwrite
            ' them, so columns missing from the clipboard keep the values the object provides.
            Dim objecto = ObterObjecto(NovaLinha)
            If Not HidratarDataRowAPartirObjecto(NovaLinha, objecto, Erros) Then
                NovaLinha("Estado_") = EnumEstado.Erro
                NovaLinha("Mensagem_") = Erros
                Return False
            End If
            If Not HidratarDataRowAPartirDeDicionario(NovaLinha, Campos, Erros) Then
                NovaLinha("Estado_") = EnumEstado.Erro
                NovaLinha("Mensagem_") = Erros
                Return False
            End If
            ' State comes from a comparison: a missing entity gives Insere, an existing one with
            ' at least one differing property gives Atualiza, and an identical one gives Ok.
            If Not NovaLinha("Estado_") = EnumEstado.Erro Then
                If Existe(NovaLinha) Then
                    If Me.ObterPropriedadesDiferentesEntreObjectoEDataRow(objecto, NovaLinha, Erros).Length > 0 Then
                        NovaLinha("Estado_") = EnumEstado.Atualiza
                    Else
                        NovaLinha("Estado_") = EnumEstado.Ok
                    End If
                Else
                    NovaLinha("Estado_") = EnumEstado.Insere
                End If
            End If
            ' With ApenasNovos set, rows that would update an existing entity are dropped; Insere
            ' and Ok rows remain.
            If Me.ApenasNovos And NovaLinha("Estado_") = EnumEstado.Atualiza Then
                Me.Tabela.Rows.Remove(NovaLinha)
            Else
                If Me.ApenasNovos Then
                End If
            End If
            Return True
        Catch ex As Exception
            NovaLinha("Estado_") = EnumEstado.Erro
            NovaLinha("Mensagem_") = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs once per instance; later calls return True straight away.
    ''' </summary>
    Public Overrides Function Inicializar() As Boolean
        Try
            If Inicializado Then Return True
            ' Needs Entidade, and for field help RegistarNomeTabelaSQL, to be set before this
            ' call, because the columns are built from the object's properties and then the user
            ' fields.
            If Not IsNothing(_Entidade) Then
                EnumerarPropriedadesObjecto(_Entidade)
                If Not IsNothing(_DefCamposUtil) Then
                    EnumerarCamposCamposUtilizador(_DefCamposUtil)
                End If
                Dim Erro As String = ""
                ' A failure to load field help is only reported to the user; initialisation still
                ' completes.
                If Not HidratarAjudaEInformacaoSobreCampos(Me.Colunas, NomeTabelaSQL, Erro) Then
                    MsgBox("Ocorreu um erro ao obter informação sobre os campos." & vbCrLf & Erro)
                End If
            End If
            MyBase.Inicializar()
            Inicializado = True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Clears any earlier state on the row, loads the row into a fresh object and lets the subclass
    ''' check it. The row ends as Ok, or as Erro with the message.
    ''' </summary>
    Protected Function Valido(Linha As DataRow) As Boolean
        Try
            Dim Erros As String = ""
            Dim Avisos As String = ""
            ' The reset stops an error from an earlier pass staying on a row that is now valid.
            Linha("Estado_") = EnumEstado.Ok
            Linha("Mensagem_") = Erros
            Dim objecto = ObterObjecto(Linha)
            ' If the row's values cannot be placed into the object, the subclass check is skipped.
            If Not HidratarObjectoAPartirDeDataRow(objecto, Linha, Erros) Then
                Linha("Estado_") = EnumEstado.Erro
                Linha("Mensagem_") = Erros
                Return False
            End If
            ValidoInterno(objecto, Linha, Erros, Avisos)
            ' As in Remover, only a non-empty Erros fails; warnings alone leave the row Ok.
            If IsNothing(Erros) Then
                Return True
            Else
                If Erros.Length = 0 Then
                    Return True
                Else
                    Linha("Estado_") = EnumEstado.Erro
                    Linha("Mensagem_") = Erros & (IIf(Avisos.Length > 0, "; " & Avisos, ""))
                    Return False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    <Browsable(False)>
    Public ReadOnly Property NomeTabelaSQL As String
        Get
            Return _NomeTabelaSQL
        End Get
    End Property

    ''' <summary>
    ''' Must be called before Inicializar so that field help can be looked up for this table.
    ''' </summary>
    Public Sub RegistarNomeTabelaSQL(Nome As String)
        _NomeTabelaSQL = Nome
    End Sub

    Public Overloads Function ObterListaTupple() As Object
        Return Me.ObterListaTupple(Me.ColunasChave.ToArray, NomeTabelaSQL)
    End Function

    ''' <summary>
    ''' Same query as ObterListaTupple, but an exception is shown to the user and Nothing is
    ''' returned instead of propagating.
    ''' </summary>
    Public Function Lista() As List(Of Tuple(Of String))
        Try
            Return Me.ObterListaTupple(Me.ColunasChave.ToArray, NomeTabelaSQL)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces the table contents with entities read from the ERP, up to Max of them.
    ''' </summary>
    Public Function ObterDoERP(Optional ByVal Max As Integer = 999999999) As Boolean
        Try
            ' The table is cleared before loading, so a failed load leaves it empty or partly
            ' filled rather than holding the old rows.
            If Not LimpaTabela() Then
                Return False
            End If
            If Not ObterDoERPInterno(False, Max) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the ERP into the diff table and compares each diff row with the main table by key.
    ''' Matching rows whose columns differ go into DiffLinhasAlteradas, as diff row index to main
    ''' row index. Diff rows with no match go into DiffLinhasNovas with 0 as the value.
    ''' </summary>
    Public Function ObterDoERPDiff() As Boolean
        Try
            If Not LimpaTabelaDiff() Then
                Return False
            End If
            If Not ObterDoERPInterno(True) Then
                Return False
            End If
            DiffLinhasAlteradas.Clear()
            DiffLinhasEliminadas.Clear()
            DiffLinhasNovas.Clear()
            For Each LinhaDiff As DataRow In TabelaDiff.Rows
                Dim Where As New List(Of String)
                For Each ColunaChave As String In ColunasChave
                    ' Builds a DataTable.Select filter with apostrophes doubled. For example, key
                    ' column Codigo with value A'B gives "Codigo= 'A''B'", and two keys are joined
                    ' with " AND ". A Nothing value becomes an empty string through the
                    ' concatenation with "".
                    Where.Add(ColunaChave & "= '" & Replace(LinhaDiff.Item(ColunaChave) & "", "'", "''") & "'")
                Next
                Dim LInhasOriginal() As DataRow = Tabela.Select(Join(Where.ToArray, " AND "))
                If LInhasOriginal.Length > 0 Then
                    ' If several main rows share the key, only the first one is compared.
                    Dim LinhaOriginal = LInhasOriginal.First()
                    Dim Igual As Boolean = True
                    ' Every column of the diff table is compared, so a difference in any single
                    ' column marks the pair as changed.
                    For Each coluna As DataColumn In TabelaInternaDiff.Columns
                        If Not Partilhado.Util.CampoEIgual(LinhaDiff, LinhaOriginal, coluna.ColumnName) Then
                            Igual = False
                        End If
                    Next
                    If Not Igual Then
                        DiffLinhasAlteradas.Add(TabelaDiff.Rows.IndexOf(LinhaDiff), Tabela.Rows.IndexOf(LinhaOriginal))
                    End If
                Else
                    DiffLinhasNovas.Add(TabelaDiff.Rows.IndexOf(LinhaDiff), 0)
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the row into the entity object and lets the subclass write it to the ERP. Under
    ''' TipoTransacao Entidade, this row's transaction is committed on success and rolled back on
    ''' error.
    ''' </summary>
    Public Function Atualiza(Linha As DataRow) As Boolean
        Try
            If TipoTransacao = TipoTransacaoEnum.Entidade Then
                DirectCast(Erp, _ErpBS).IniciaTransaccao()
            End If
            Dim Erros As String = ""
            Dim Avisos As String = ""
            Dim objecto = ObterObjecto(Linha)
            ' A row that cannot be placed into the object never reaches AtualizaInterno, and its
            ' transaction is rolled back.
            If Not HidratarObjectoAPartirDeDataRow(objecto, Linha, Erros) Then
                If TipoTransacao = TipoTransacaoEnum.Entidade Then
                    DirectCast(Erp, _ErpBS).DesfazTransaccao()
                End If
                Linha("Estado_") = EnumEstado.Erro
                Linha("Mensagem_") = Erros
                Return False
            End If
            AtualizaInterno(objecto, Linha, Erros, Avisos)
            If IsNothing(Erros) Then
                If TipoTransacao = TipoTransacaoEnum.Entidade Then
                    DirectCast(Erp, _ErpBS).TerminaTransaccao()
                End If
                Return True
            Else
                If Erros.Length = 0 Then
                    If TipoTransacao = TipoTransacaoEnum.Entidade Then
                        DirectCast(Erp, _ErpBS).TerminaTransaccao()
                    End If
                    Return True
                Else
                    If TipoTransacao = TipoTransacaoEnum.Entidade Then
                        DirectCast(Erp, _ErpBS).DesfazTransaccao()
                    End If
                    Linha("Estado_") = EnumEstado.Erro
                    Linha("Mensagem_") = Erros & (IIf(Avisos.Length > 0, "; " & Avisos, ""))
                    Return False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            If TipoTransacao = TipoTransacaoEnum.Entidade Then
                DirectCast(Erp, _ErpBS).DesfazTransaccao()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the given rows in order while reporting progress. Under TodasEntidades or Simulação,
    ''' one transaction spans the whole array; it is rolled back on any stop, committed at the end
    ''' under TodasEntidades, and always rolled back under Simulação.
    ''' </summary>
    Public Function ProcessarRemocao(Linhas() As DataRow) As Boolean
        Try
            Dim Continua As Boolean = True
            Dim i As Integer = 1
            If TipoTransacao = TipoTransacaoEnum.TodasEntidades Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                DirectCast(Erp, _ErpBS).IniciaTransaccao()
            End If
            For Each Linha As DataRow In Linhas
                ' With IgnoraEntidadesComErro set, a failed row keeps its error state and the loop
                ' moves on; without it, the first failure undoes the batch.
                If Not Remover(Linha) Then
                    If Not IgnoraEntidadesComErro Then
                        If TipoTransacao = TipoTransacaoEnum.TodasEntidades Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                            DirectCast(Erp, _ErpBS).DesfazTransaccao()
                        End If
                        Return False
                    End If
                End If
                ' The counter is 1-based, so 3 rows report (1,3), (2,3) and (3,3); a handler that
                ' sets Continua to False cancels and rolls back.
                RaiseProgresso(i, Linhas.Length, Continua)
                If Not Continua Then
                    If TipoTransacao = TipoTransacaoEnum.TodasEntidades Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                        DirectCast(Erp, _ErpBS).DesfazTransaccao()
                    End If
                    Return False
                End If
                i += 1
            Next
            If TipoTransacao = TipoTransacaoEnum.TodasEntidades Then
                DirectCast(Erp, _ErpBS).TerminaTransaccao()
            End If
            If TipoTransacao = TipoTransacaoEnum.Simulação Then
                DirectCast(Erp, _ErpBS).DesfazTransaccao()
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            If TipoTransacao = TipoTransacaoEnum.TodasEntidades Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                DirectCast(Erp, _ErpBS).DesfazTransaccao()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Validates every row first, then, unless ValidarApenas is set, writes every row through
    ''' Atualiza. Progress restarts at 1 for the write pass.
    ''' </summary>
    Public Function ProcessarAtualizacao(ValidarApenas As Boolean) As Boolean
        Try
            Dim Continua As Boolean = True
            Dim i As Integer = 1
            For Each Linha As DataRow In Tabela.Rows
                ' During validation, a stop returns False before any transaction is opened.
                If Not Valido(Linha) Then
                    If Not IgnoraEntidadesComErro Then Return False
                End If
                RaiseProgresso(i, Tabela.Rows.Count, Continua)
                If Not Continua Then Return False
                i += 1
            Next

            ' The batch transaction opens only after every row has been validated, and only to
            ' write, so a validation failure returns before any ERP write and needs no rollback.
            If Not ValidarApenas And (TipoTransacao = TipoTransacaoEnum.TodasEntidades Or TipoTransacao = TipoTransacaoEnum.Simulação) Then
                DirectCast(Erp, _ErpBS).IniciaTransaccao()
            End If
            i = 1
            If Not ValidarApenas Then
                For Each Linha As DataRow In Tabela.Rows
                    ' Under Entidade, Atualiza commits or undoes each row itself; here only the
                    ' batch transaction is handled.
                    If Not Atualiza(Linha) Then
                        If Not IgnoraEntidadesComErro Then
                            If TipoTransacao = TipoTransacaoEnum.TodasEntidades Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                                DirectCast(Erp, _ErpBS).DesfazTransaccao()
                            End If
                            Return False
                        End If
                    End If
                    RaiseProgresso(i, Tabela.Rows.Count, Continua)
                    ' Cancelling during the write pass leaves the loop but still reaches the
                    ' commit or rollback below, so under TodasEntidades the rows already written
                    ' are committed and True is returned.
                    If Not Continua Then Exit For
                    i += 1
                Next

                If TipoTransacao = TipoTransacaoEnum.TodasEntidades Then
                    DirectCast(Erp, _ErpBS).TerminaTransaccao()
                End If
                ' Simulação has written every row inside the transaction and discards it all here.
                If TipoTransacao = TipoTransacaoEnum.Simulação Then
                    DirectCast(Erp, _ErpBS).DesfazTransaccao()
                End If
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            If TipoTransacao = TipoTransacaoEnum.TodasEntidades Or TipoTransacao = TipoTransacaoEnum.Simulação Then
                DirectCast(Erp, _ErpBS).DesfazTransaccao()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces the table with tab-separated rows taken from the clipboard, each parsed into a
    ''' column-name to value map.
    ''' </summary>
    Public Overrides Function Colar(Optional IgnorarErros As Boolean = False) As Boolean
        Try
            Dim LinhasExcel = Partilhado.Util.TextoSeparadoPorTabsParaDicionaryOfArrayOfString(My.Computer.Clipboard.GetText)
            ' The table is cleared only when the clipboard yields at least one row, so an empty
            ' clipboard leaves the existing rows untouched.
            If LinhasExcel.Count >= 1 Then
                LimpaTabela()
            End If
            Dim Erros As String = ""
            For Indice = 0 To LinhasExcel.Count - 1
                Erros = ""
                ' With IgnorarErros set, failing rows stay in the table marked Erro and the paste
                ' goes on; otherwise the first failure stops the paste and returns False, leaving
                ' the rows already added.
                If Not AdicionarLinhaAPartirDeDictionaryDeStrings(LinhasExcel(Indice), Erros) Then
                    If Not IgnorarErros Then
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

#End Region

End Class

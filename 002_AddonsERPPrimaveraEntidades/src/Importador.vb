' Maps ERP business objects to rows of an in-memory DataTable and back, so that subclasses can
' show, compare and import records. Column definitions are registered in Colunas (key, hidden,
' GUID, combo, virtual), either one by one or by reflection over an object's writable properties
' and user fields. They must be registered before Inicializar runs. Inicializar builds
' TabelaInterna from them, adds the Estado_ and Mensagem_ status columns, loads combo lookups from
' the database and clones the schema into TabelaInternaDiff. Rows are then filled from objects or
' string dictionaries, compared against objects, and written back to objects, while
' ProgressoAlterou reports progress and a stop flag is checked at each report.
' HidratarAjudaEInformacaoSobreCampos reads column sizes through SMO; it must run before
' Inicializar for those sizes to become DataColumn.MaxLength.
Imports Microsoft.SqlServer.Management.Smo

Friend MustInherit Class Importador
    ''' <summary>
    ''' Declared before _Colunas because field initialisers run in declaration order, so the
    ''' comparer already exists when the dictionary is built; "Artigo" and "artigo" are then the
    ''' same key.
    ''' </summary>
    Protected OrdinalIgnoreCase As StringComparer = StringComparer.OrdinalIgnoreCase
    ''' <summary>
    ''' Optional help source; when it is set, HidratarAjudaEInformacaoSobreCampos copies
    ''' description, type and default text from it into each column definition.
    ''' </summary>
    Public PriFicheiroDocHtml As PriFicheiroDocHtml
#Region "Propriedades"
#Region "Colunas"
    ''' <summary>Lista de Colunas a hidratar e a enviar para Excel</summary>
    Private _Colunas As New Dictionary(Of String, Coluna)(OrdinalIgnoreCase)

    ''' <summary>Lista de Colunas a hidratar e a enviar para Excel</summary>
    <ComponentModel.Browsable(False)>
    Public Overridable Property Colunas As Dictionary(Of String, Coluna)
        Get
            Return _Colunas
        End Get
        Set(Value As Dictionary(Of String, Coluna))
            ' A replacement dictionary keeps whatever comparer it was built with, so
            ' case-insensitive lookups across this class hold only if the caller builds it with
            ' one.
            _Colunas = Value
        End Set
    End Property

#End Region
#Region "Tabelas"
    ''' <summary>
    ''' Holds the main rows; Inicializar rebuilds its columns from Colunas, and LimpaTabela empties
    ''' it without touching the schema.
    ''' </summary>
    Private _TabelaInterna As New DataTable
    Protected Overridable Property TabelaInterna As DataTable
        Get
            Return _TabelaInterna
        End Get
        Set(Value As DataTable)
            _TabelaInterna = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds rows for the comparison view; after Inicializar it has exactly the schema of
    ''' TabelaInterna, because it is produced by Clone.
    ''' </summary>
    Private _TabelaInternaDiff As New DataTable
    Protected Overridable Property TabelaInternaDiff As DataTable
        Get
            Return _TabelaInternaDiff
        End Get
        Set(Value As DataTable)
            _TabelaInternaDiff = Value
        End Set
    End Property
#End Region
#Region "Erp"
    Private __Erp As Interop.ErpBS900.ErpBS

    Protected Property _Erp As Interop.ErpBS900.ErpBS
        Get
            Return __Erp
        End Get
        Set(Value As Interop.ErpBS900.ErpBS)
            __Erp = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by StopProcess and read by RaiseProgresso; ProcessStopped clears it once the stop has
    ''' been acted on.
    ''' </summary>
    Protected Property StopRequested As Boolean = False
#End Region
    Public DiffLinhasNovas As New Dictionary(Of Integer, Integer)
    Public DiffLinhasAlteradas As New Dictionary(Of Integer, Integer)
    Public DiffLinhasEliminadas As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Raw key names in registration order; RegistarColunaChave enqueues even when the name was
    ''' already registered, so registering a key twice lists it twice.
    ''' </summary>
    Private _ColunasChave As New Queue(Of String)
    Protected ColunasVisiveis As New Queue(Of String)
    ''' <summary>
    ''' Sentinel for "no date": reading a Date property equal to it yields DBNull, comparing treats
    ''' it as empty text, and writing a null value back to a date property puts this date in place
    ''' of null.
    ''' </summary>
    Protected DataNula As New Date(1899, 12, 30)
#Region "Nomes"
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property ColunasChave As Queue(Of String)
        Get
            ' Builds a fresh queue each call, so callers may dequeue from it without changing the
            ' registered keys; each raw key is translated to the Nome of its matching definition,
            ' for example registered "artigo" with a definition whose Nome is "Artigo" yields
            ' "Artigo", and a key with no definition is passed through unchanged.
            Dim Resultado As New Queue(Of String)
            For Each col In _ColunasChave
                Dim Encontrou As Boolean = False
                For Each item In Colunas
                    ' The match ignores case and scans every entry, so the translation does not
                    ' depend on the dictionary's own comparer.
                    If (String.Compare(col, item.Key, True) = 0) Then
                        Resultado.Enqueue(item.Value.Nome)
                        Encontrou = True
                    End If
                Next
                If Encontrou = False Then
                    Resultado.Enqueue(col)
                End If
            Next
            Return Resultado
        End Get
    End Property
    Public Sub RegistarColunaChave(Colunas As String())
        For Each item In Colunas
            RegistarColunaChave(item)
        Next
    End Sub
    ''' <summary>
    ''' A name not yet defined gets a String column with an empty default; in both branches the
    ''' column is flagged EChave and queued, keeping flags and queue in step.
    ''' </summary>
    Public Sub RegistarColunaChave(Coluna As String)
        If Not Me.Colunas.Keys.Contains(Coluna) Then
            Dim ColunaDef As New Coluna(Coluna, GetType(String), "", "")
            ColunaDef.EChave = True
            Me.Colunas.Add(Coluna, ColunaDef)
            _ColunasChave.Enqueue(Coluna)
        Else
            Me.Colunas(Coluna).EChave = True
            _ColunasChave.Enqueue(Coluna)
        End If
    End Sub
    ''' <summary>
    ''' Names are queued as given, without checking them against Colunas.
    ''' </summary>
    Public Sub RegistarColunasVisiveis(Colunas As String())
        For Each item In Colunas
            ColunasVisiveis.Enqueue(item)
        Next
    End Sub
    ''' <summary>
    ''' GUID columns are still read from objects into rows, but HidratarObjectoAPartirDeDataRow and
    ''' HidratarObjectoAPartirDeDicionario never write them back to an object.
    ''' </summary>
    Public Sub RegistarColunaChaveGUID(Coluna As String)
        If Not Me.Colunas.Keys.Contains(Coluna) Then
            Dim ColunaDef As New Coluna(Coluna, GetType(String), "", "")
            ColunaDef.EGUID = True
            Me.Colunas.Add(Coluna, ColunaDef)
        Else
            Me.Colunas(Coluna).EGUID = True
        End If
    End Sub
    ''' <summary>
    ''' Hidden columns are not read from objects, not compared, not written to objects and not taken
    ''' from dictionaries.
    ''' </summary>
    Public Sub RegistarColunaOculta(Coluna As String)
        If Not Me.Colunas.Keys.Contains(Coluna) Then
            Dim ColunaDef As New Coluna(Coluna, GetType(String), "", "")
            ColunaDef.EOculta = True
            Me.Colunas.Add(Coluna, ColunaDef)
        Else
            Me.Colunas(Coluna).EOculta = True
        End If
    End Sub
    ''' <summary>
    ''' Only stores the Combo; Inicializar later fills its two lookup dictionaries from the
    ''' database.
    ''' </summary>
    Public Sub RegistarColunaCombo(Coluna As String, Combo As Combo)
        If Not Me.Colunas.Keys.Contains(Coluna) Then
            Dim ColunaDef As New Coluna(Coluna, GetType(String), "", "")
            Me.Colunas.Add(Coluna, ColunaDef)
            Me.Colunas(Coluna).Combo = Combo
        Else
            Me.Colunas(Coluna).Combo = Combo
        End If
    End Sub
    ''' <summary>
    ''' Virtual columns keep the given type and default; object-to-row hydration, comparison and
    ''' row-to-object hydration skip them, so their values are set only by the subclass.
    ''' </summary>
    Public Sub RegistarColunaVirtual(Coluna As String, Tipo As Type, ValorDefeito As Object) ' Para tratar apenas na finalização do processamento da tabela
        If Not Me.Colunas.Keys.Contains(Coluna) Then
            Dim ColunaDef As New Coluna(Coluna, Tipo, ValorDefeito, "")
            ColunaDef.EExtra = True
            Me.Colunas.Add(Coluna, ColunaDef)
        Else
            Me.Colunas(Coluna).EExtra = True
        End If
    End Sub
    ''' <summary>Nome para apresentar no PRIMAVERA</summary>
    Private _Nome As String = ""
    ''' <summary>Nome do ficheiro e do separador</summary>
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Nome() As String
        Get
            ' Combines parent and own name, for example parent "VENDAS" and name "Clientes" give
            ' "VENDAS|Clientes".
            Return _NomePai & "|" & _Nome
        End Get
    End Property
    ''' <summary>Nome para apresentar no Primavera</summary>
    Public Sub RegistarNome(Nome As String)
        _Nome = Nome
    End Sub

    ''' <summary>Nome do módulo do Primavera que gere esta tabela</summary>
    Private _NomePai As String = ""
    ''' <summary>Nome do módulo do Primavera (CONTAB, PLANOS, VENDAS, FIN)</summary>
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property NomePai() As String
        Get
            Return _NomePai
        End Get
    End Property
    ''' <summary>Nome do módulo do Primavera (CONTAB, PLANOS, VENDAS, FIN)</summary>
    Public Sub RegistarNomePai(ParamArray Nome() As String)
        ' Several parents are joined with "|", so ("CONTAB", "PLANOS") with name "X" makes Nome
        ' "CONTAB|PLANOS|X"; the single-string overload gives the same result for one name.
        _NomePai = Join(Nome, "|")
    End Sub
    ''' <summary>Nome do módulo do Primavera (CONTAB, PLANOS, VENDAS, FIN)</summary>
    Public Sub RegistarNomePai(Nome As String)
        _NomePai = Nome
    End Sub
#End Region
#End Region

#Region "Construtor"
    ''' <summary>
    ''' The SMO server passed here replaces the default instance created by the _smo field
    ''' initialiser.
    ''' </summary>
    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Server)
        Me._Erp = ERP
        Me._smo = SMO
    End Sub
#End Region
    Public Sub ProcessStopped()
        ' The flag must be cleared before RaiseProgresso is called, because RaiseProgresso calls
        ' back into this method whenever the flag is set; left set, the two would call each other
        ' without end.
        StopRequested = False
        Dim Progresso As Integer = 0
        Dim proximo As Boolean
        RaiseProgresso(Progresso, proximo)
    End Sub
    Public Sub StopProcess()
        ' Only sets the flag; a running loop notices it at its next RaiseProgresso call, through
        ' the Continua result.
        StopRequested = True
    End Sub
#Region "Chamar Progresso"
    ''' <summary>
    ''' Values stored in Estado_: Insere is 0, Atualiza 1, Ok 2, Erro 3; because Estado_ defaults to
    ''' 0, a row created without an explicit state reads as Insere.
    ''' </summary>
    Public Enum EnumEstado
        Insere
        Atualiza
        Ok
        Erro
    End Enum
    Public Event ProgressoAlterou(Progresso As Integer)
    Protected Sub RaiseProgresso(Progresso As Integer, ByRef Continua As Boolean)
        ' The event is raised before the stop check, so listeners always see the last progress
        ' value, and after a stop they also see 0 from ProcessStopped.
        RaiseEvent ProgressoAlterou(Progresso)
        If StopRequested Then
            ProcessStopped()
            Continua = False
        Else
            Continua = True
        End If
    End Sub
    Protected Sub RaiseProgresso(Parte As Integer, Total As Integer, ByRef Continua As Boolean)
        ' VB "/" divides as Double and CInt rounds half to even, so Parte 3 of Total 8 gives 37.5
        ' and reports 38; a Total of 0 yields NaN or Infinity, which CInt rejects with an
        ' OverflowException.
        RaiseProgresso(CInt(Parte / Total * 100), Continua)
    End Sub
#End Region

#Region "Propriedades"
    Protected _smo As New Server

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Tabela As DataTable
        Get
            Return TabelaInterna
        End Get
    End Property
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property TabelaDiff As DataTable
        Get
            Return TabelaInternaDiff
        End Get
    End Property
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Erp() As Interop.ErpBS900.ErpBS
        Get
            Return _Erp
        End Get
    End Property
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property SMO As Server
        Get
            Return _smo
        End Get
    End Property
    Protected ReadOnly Property NomeBaseDados As String
        Get
            ' The company database name comes from the open company code, for example code "DEMO"
            ' gives "PRIDEMO"; HidratarAjudaEInformacaoSobreCampos uses it to find tables through
            ' SMO.
            Return "PRI" & Erp.Contexto.CodEmp
        End Get
    End Property
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property NomeDiff() As String
        Get
            ' Uses only the own name, without the parent prefix that Nome adds.
            Return _Nome & " (Diff)"
        End Get
    End Property
#End Region

    Public Sub LimparFicheiroConfiguracaoGrelha()
        ' Errors are shown in a message box rather than thrown, so callers cannot tell whether the
        ' file was removed.
        Try
            Dim FicheiroConfiguracaoGrelha As String = Me.FicheiroConfiguracaoGrelha
            If My.Computer.FileSystem.FileExists(FicheiroConfiguracaoGrelha) Then
                My.Computer.FileSystem.DeleteFile(FicheiroConfiguracaoGrelha)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property FicheiroConfiguracaoGrelha() As String
        Get
            Try
                Dim Caminho As String
                ' GetDirectoryName drops the last folder of the per-user application data path,
                ' which that property makes version-specific, and the assembly name is appended
                ' instead; the folder is created on first use.
                Caminho = My.Computer.FileSystem.CombinePath(IO.Path.GetDirectoryName(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData), My.Application.Info.AssemblyName)
                If Not My.Computer.FileSystem.DirectoryExists(Caminho) Then
                    My.Computer.FileSystem.CreateDirectory(Caminho)
                End If
                ' One layout file per concrete importer, named after the subclass's full type name
                ' plus ".xml".
                Caminho = My.Computer.FileSystem.CombinePath(Caminho, Me.GetType().FullName & ".xml")
                Return Caminho
            Catch ex As Exception
                MsgBox(ex.Message)
                Return ""
            End Try
        End Get
    End Property

#Region "Inicializar"
    ''' <summary>Indica se o importador é inicializado</summary>
    Protected Inicializado As Boolean = False
    ''' <summary>
    ''' Rebuilds both tables from the current definitions; it returns False after showing the error
    ''' if any step throws, for example a combo query that fails or a combo with a duplicate key or
    ''' code.
    ''' </summary>
    Public Overridable Function Inicializar() As Boolean

        Try
            'criar tabela, para cada coluna no genérico cria uma coluna na datatable
            Me.TabelaInterna.Clear()
            ' Commits the cleared rows so the table carries no pending changes before its columns
            ' are replaced.
            Me.TabelaInterna.AcceptChanges()
            Me.TabelaInterna.Columns.Clear()
            For Each Item As KeyValuePair(Of String, Coluna) In Me.Colunas

                Dim Coluna As DataColumn
                ' Columns were cleared above, so this only finds a column added earlier in this
                ' same loop under a name equal to this key.
                If TabelaInterna.Columns.Contains(Item.Key) Then
                    TabelaInterna.Columns.Remove(Item.Key)
                End If
                ' The DataColumn is named after Coluna.Nome, while the hydration methods look
                ' definitions up by column name, so Nome must match the dictionary key for a
                ' column to be filled.
                Coluna = New DataColumn(Item.Value.Nome, Item.Value.TipoDados)
                Coluna.DefaultValue = Item.Value.ValorPorDefeito
                ' TamanhoMaximo is above zero only when HidratarAjudaEInformacaoSobreCampos found
                ' a sized string column, giving for example the caption "Descricao {NVarChar(50)}"
                ' and MaxLength 50.
                If Item.Value.TamanhoMaximo > 0 Then
                    Coluna.Caption = Item.Value.Nome & " {" & Item.Value.DBTipoDados & "}"
                    Coluna.MaxLength = Item.Value.TamanhoMaximo
                End If
                Me.TabelaInterna.Columns.Add(Coluna)
                ' Loads the combo's distinct (Chave, Codigo) pairs; DicionarioChaves maps Chave to
                ' Codigo for display, DicionarioCodigos maps Codigo back to Chave for writing. A
                ' Chave paired with two codes, or a code shared by two keys, makes Add throw and
                ' Inicializar return False.
                If Item.Value.ECombo Then
                    Dim Itens As List(Of Tuple(Of String, String)) = ObterListaTupple(Item.Value.Combo)
                    Item.Value.Combo.DicionarioChaves.Clear()
                    Item.Value.Combo.DicionarioCodigos.Clear()
                    For Each Relacionamento As Tuple(Of String, String) In Itens
                        Item.Value.Combo.DicionarioChaves.Add(Relacionamento.Item1, Relacionamento.Item2)
                        Item.Value.Combo.DicionarioCodigos.Add(Relacionamento.Item2, Relacionamento.Item1)
                    Next
                End If
            Next

            Dim Col As DataColumn
            ' Status columns are added after all defined columns, so they are always the last two.
            Col = Me.TabelaInterna.Columns.Add("Estado_", GetType(Integer))
            Col.DefaultValue = 0
            Col = Me.TabelaInterna.Columns.Add("Mensagem_", GetType(String))
            Col.DefaultValue = ""

            ' Clone copies columns, defaults and MaxLength but no rows, which keeps both tables
            ' interchangeable for the hydration methods.
            Me.TabelaInternaDiff = Me.TabelaInterna.Clone

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            Return False
        End Try
        Return True

    End Function
#End Region

    ''' <summary>Adiciona uma linha a partir de um Objecto</summary>
    Public Function AdicionarLinhaAPartirDeObjecto(ByVal Objecto As Object, ByVal ParaDiff As Boolean) As DataRow

        Try
            ' A single object is wrapped as a one-element array with no prefix.
            Return AdicionarLinhaAPartirDeObjecto(New Object() {Objecto}, ParaDiff, Nothing)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try

    End Function

    ''' <summary>Adiciona uma linha a partir de um Objecto</summary>
    Public Function AdicionarLinhaAPartirDeObjecto(ByVal Objecto() As Object, ByVal ParaDiff As Boolean, Optional Prefixos() As String = Nothing) As DataRow
        Try
            Dim Linha As DataRow
            ' The row is added to its table before hydration, so a row that fails to hydrate still
            ' stays in the table, marked Erro with the message.
            If ParaDiff Then
                Linha = TabelaDiff.NewRow
                TabelaDiff.Rows.Add(Linha)
            Else
                Linha = Tabela.NewRow
                Tabela.Rows.Add(Linha)
            End If
            Try
                Dim erro As String = ""
                Linha("Mensagem_") = ""
                Linha("Estado_") = EnumEstado.Ok
                ' Each object is hydrated with the prefix at the same index, so Prefixos must have
                ' at least as many entries as Objecto; a shorter array throws and the inner
                ' handler marks the row Erro. When several objects fail, only the last error
                ' message is kept.
                For i As Integer = 0 To Objecto.Length - 1
                    Dim Prefixo As String = ""
                    If Not IsNothing(Prefixos) Then Prefixo = Prefixos(i)
                    If Not HidratarDataRowAPartirObjecto(Linha, Objecto(i), erro, Prefixo) Then
                        Linha("Mensagem_") = erro
                        Linha("Estado_") = EnumEstado.Erro

                    End If
                Next
                Return Linha
            Catch ex As Exception
                Linha("Mensagem_") = ex.Message
                Linha("Estado_") = EnumEstado.Erro
                Return Linha
            End Try

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>Hidrata uma DataRow em função de um objecto de tal modo que:
    ''' Se no objecto o campo não existir então não é considerado, 
    ''' Se o objecto for CDU usa a propriedade Objecto.CamposUtil.Item(NomeCampo).Valor
    ''' Se o objecto for combo usa o Dicionario Chaves com a chave com o valor da propriedade</summary>
    Protected Function HidratarDataRowAPartirObjecto(ByVal DataRow As DataRow, ByVal Objecto As Object, ByRef Erros As String, Optional Prefixo As String = "") As Boolean
        Try
            For Each Coluna As DataColumn In DataRow.Table.Columns
                'procura coluna correspondente
                If Colunas.Keys.Contains(Coluna.ColumnName) Then
                    Dim ColunaDef As Coluna = Colunas(Coluna.ColumnName)
                    ' Only definitions whose Prefixo equals the one given are filled, which lets
                    ' one row hold several objects, for example columns prefixed "Morada_" filled
                    ' from a second object.
                    If ColunaDef.Prefixo = Prefixo Then
                        ' GetProperty matches the property name case-sensitively, while
                        ' InvokeMember below ignores case. A column other than CDU is filled only
                        ' when the object exposes the property with the exact casing.
                        If ColunaDef.ECDU Then ' Na Coluna esta a indicação que é CDU
                            ' User-field columns are read through the object's CamposUtil
                            ' collection by late binding, using NomePropriedade as the field name.
                            DataRow(ColunaDef.Nome) = Objecto.CamposUtil.Item(ColunaDef.NomePropriedade).Valor
                        ElseIf Not IsNothing(Objecto.GetType.GetProperty(ColunaDef.NomePropriedade)) Then
                            If Not ColunaDef.EExtra AndAlso Not ColunaDef.EOculta Then
                                ' A combo cell shows the code mapped from the property value, for
                                ' example property value K with DicionarioChaves(K) = C puts C in
                                ' the cell; a null property gives an empty cell.
                                If ColunaDef.ECombo Then
                                    Dim ValorPropriedade As Object = Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.GetProperty Or Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public, Nothing, Objecto, Nothing)
                                    If IsNothing(ValorPropriedade) Then
                                        DataRow(ColunaDef.Nome) = ""
                                    ElseIf ColunaDef.Combo.DicionarioChaves.ContainsKey(ValorPropriedade) Then
                                        DataRow(ColunaDef.Nome) = ColunaDef.Combo.DicionarioChaves(ValorPropriedade)
                                    ElseIf ColunaDef.Combo.DicionarioChaves.ContainsKey(ValorPropriedade) Then
                                        Continue For
                                    End If
                                Else
                                    Dim Valor As Object = Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.GetProperty Or Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public, Nothing, Objecto, Nothing)
                                    ' Only Date columns get the sentinel check, so DataNula
                                    ' becomes DBNull instead of being shown as a real date.
                                    If DataRow.Table.Columns(ColunaDef.Nome).DataType = GetType(Date) Then
                                        If Valor = DataNula Then
                                            DataRow(ColunaDef.Nome) = DBNull.Value
                                        Else
                                            DataRow(ColunaDef.Nome) = Valor
                                        End If
                                    Else
                                        DataRow(ColunaDef.Nome) = Valor
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' The first exception ends the loop, so columns after the failing one keep their
            ' defaults while the caller receives False and the message.
            Return True
        Catch ex As Exception
            Erros = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the columns whose row value differs from the object; user-field and combo entries
    ''' are reported by Nome, the other entries by NomePropriedade. On any exception it shows the
    ''' error and returns an empty array.
    ''' </summary>
    Protected Function ObterPropriedadesDiferentesEntreObjectoEDataRow(ByVal Objecto As Object, ByVal DataRow As DataRow, ByVal Erros As String, Optional Prefixo As String = "") As String()
        Try
            Dim Diferentes As New List(Of String)
            For Each Coluna As DataColumn In DataRow.Table.Columns
                'procura coluna correspondente
                If Colunas.Keys.Contains(Coluna.ColumnName) AndAlso Not Colunas(Coluna.ColumnName).EExtra Then
                    With Colunas(Coluna.ColumnName)
                        If .ECDU Then ' Na Coluna esta a indicação que é CDU
                            ' Both sides turn DBNull into Nothing before the late-bound
                            ' comparison, so a DBNull cell and a DBNull user field count as equal.
                            If IIf(IsDBNull(DataRow(.Nome)), Nothing, DataRow(.Nome)) <> IIf(IsDBNull(Objecto.CamposUtil.Item(.NomePropriedade).Valor), Nothing, Objecto.CamposUtil.Item(.NomePropriedade).Valor) Then
                                Diferentes.Add(.Nome)
                            End If
                        ElseIf Not .EOculta Then
                            If .ECombo Then
                                Dim ValorPropriedade As Object = Objecto.GetType.InvokeMember(.NomePropriedade, Reflection.BindingFlags.GetProperty Or Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public, Nothing, Objecto, Nothing)
                                Dim OutroValorPropriedade As Object = IIf(IsDBNull(DataRow(.Nome)), Nothing, DataRow(.Nome))
                                ' The column is unchanged only when the cell's code is known, the
                                ' property's key is known and the code maps back to that key; for
                                ' example cell C with DicionarioCodigos(C) = K and property K is
                                ' equal. A null cell makes ContainsKey throw, which ends the
                                ' comparison in the outer handler.
                                If Not .Combo.DicionarioCodigos.ContainsKey(OutroValorPropriedade) OrElse Not .Combo.DicionarioChaves.ContainsKey(ValorPropriedade) OrElse .Combo.DicionarioCodigos.Item(OutroValorPropriedade) <> ValorPropriedade Then
                                    Diferentes.Add(.Nome)
                                End If
                            Else
                                Dim ValorPropriedadeA As Object = Objecto.GetType.InvokeMember(Colunas(Coluna.ColumnName).NomePropriedade, Reflection.BindingFlags.GetProperty Or Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public, Nothing, Objecto, Nothing)
                                Dim ValorPropriedadeB As Object = IIf(IsDBNull(DataRow(.Nome)), Nothing, DataRow(.Nome))
                                ' Both sides are reduced to text with null as "", and the date
                                ' sentinel also as "", so a DataNula property against a DBNull
                                ' cell is equal; because text is compared, 1 and "1" match while
                                ' culture-dependent formatting of dates and decimals still
                                ' matters.
                                ValorPropriedadeB = IIf(IsNothing(ValorPropriedadeB), "", ValorPropriedadeB)
                                ValorPropriedadeA = IIf(IsNothing(ValorPropriedadeA), "", ValorPropriedadeA)
                                ValorPropriedadeA = IIf(ValorPropriedadeA.ToString = DataNula.ToString, "", ValorPropriedadeA)
                                If ValorPropriedadeA.ToString <> ValorPropriedadeB.ToString Then
                                    Diferentes.Add(.NomePropriedade)
                                End If
                            End If
                        End If
                    End With
                End If
            Next
            Return Diferentes.ToArray
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return {}
        End Try
    End Function

    ''' <summary>Hidrata um objecto a partir de uma DataRow em função de um objecto de tal modo que:
    ''' Se DbNull ou Nothing passa Nothing
    ''' Se o objecto for CDU usa a propriedade Objecto.CamposUtil.Item(NomeCampo).Valor
    ''' Se o objecto for combo usa o Dicionario Codigos com a chave com o valor da DataRow</summary>
    Protected Function HidratarObjectoAPartirDeDataRow(ByRef Objecto As Object, ByRef DataRow As DataRow, ByRef Erros As String, Optional Prefixo As String = "") As Boolean
        Try
            For Each Coluna As DataColumn In DataRow.Table.Columns
                'procura coluna correspondente
                If Colunas.ContainsKey(Coluna.ColumnName) Then
                    Dim ColunaDef As Coluna = Colunas(Coluna.ColumnName)
                    ' DBNull is turned into Nothing once here, so every branch below tests one
                    ' kind of empty value.
                    Dim Valor As Object = IIf(IsDBNull(DataRow(ColunaDef.Nome)), Nothing, DataRow(ColunaDef.Nome))
                    If Not ColunaDef.EOculta Then
                        If ColunaDef.ECDU Then
                            ' User fields are assigned directly, including Nothing, with no
                            ' type-specific empty value.
                            Objecto.CamposUtil.Item(ColunaDef.NomePropriedade).Valor = Valor
                        ElseIf Not ColunaDef.EGUID AndAlso Not ColunaDef.EExtra Then
                            ' A null combo cell clears the property to ""; a known code is written
                            ' as its key; an unknown code leaves the property as it was.
                            If ColunaDef.ECombo Then
                                If IsNothing(Valor) Then
                                    Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.SetProperty, Nothing, Objecto, New Object() {""})
                                ElseIf ColunaDef.Combo.DicionarioCodigos.ContainsKey(Valor) Then
                                    Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.SetProperty, Nothing, Objecto, New [Object]() {ColunaDef.Combo.DicionarioCodigos(DataRow(ColunaDef.Nome).ToString)})
                                End If
                            Else
                                ' For an empty cell the current property value decides the empty
                                ' value to write: a numeric property gets 0 of its own runtime
                                ' type, a date gets DataNula, a null property stays null and
                                ' anything else gets "". For example an Integer property holding 5
                                ' with a DBNull cell becomes 0.
                                If IsNothing(Valor) Then
                                    Dim Prop As Object = Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.GetProperty Or Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public, Nothing, Objecto, Nothing)
                                    If IsNumeric(Prop) Then
                                        Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.SetProperty, Nothing, Objecto, New [Object]() {CTypeDynamic(0, Prop.GetType)})
                                    ElseIf IsDate(Prop) Then
                                        Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.SetProperty, Nothing, Objecto, New [Object]() {DataNula})
                                    ElseIf IsNothing(Prop) Then
                                        Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.SetProperty, Nothing, Objecto, New [Object]() {Valor})
                                    Else
                                        Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.SetProperty, Nothing, Objecto, New [Object]() {""})
                                    End If
                                Else
                                    Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.SetProperty, Nothing, Objecto, New [Object]() {Valor})
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Like the row hydration, the first failure stops the loop, so properties set before
            ' it keep their new values.
            Return True
        Catch ex As Exception
            Erros = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies string values into row cells by column name; the status columns are never overwritten
    ''' from the dictionary.
    ''' </summary>
    Protected Function HidratarDataRowAPartirDeDicionario(ByRef DataRow As DataRow, ByRef Dicionario As Dictionary(Of String, String), ByRef Erros As String, Optional Prefixo As String = "") As Boolean
        Try
            For Each Chave As String In Dicionario.Keys
                'procura coluna correspondente
                If DataRow.Table.Columns.Contains(Chave) AndAlso Not {"Estado_", "Mensagem_"}.Contains(Chave) AndAlso Not Colunas(Chave).EOculta Then
                    ' The type is read from TabelaInterna even for diff rows, which holds because
                    ' both tables share the same schema after Inicializar.
                    If TabelaInterna.Columns.Item(Chave).DataType.Name = "DateTime" Then
                        ' An empty string in a date column becomes DBNull; other text is assigned
                        ' as is and the DataRow converts it to the column's type, a failed
                        ' conversion ending the loop with False.
                        If Dicionario.Item(Chave) = "" Then
                            DataRow(Chave) = DBNull.Value
                        Else
                            DataRow(Chave) = Dicionario.Item(Chave)
                        End If
                    Else
                        DataRow(Chave) = Dicionario.Item(Chave)
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Erros = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only keys that have a definition are visited, and only definitions with the given prefix are
    ''' applied; each value is a string that is mapped or converted before it is assigned.
    ''' </summary>
    Protected Function HidratarObjectoAPartirDeDicionario(ByRef Objecto As Object, ByRef Dicionario As Dictionary(Of String, String), ByRef Erros As String, Prefixo As String) As Boolean
        Try
            For Each Chave As String In Dicionario.Keys.Where(AddressOf Colunas.ContainsKey)
                'procura coluna correspondente
                Dim ColunaDef As Coluna = Colunas(Chave)
                If ColunaDef.Prefixo = Prefixo Then
                    If ColunaDef.ECDU AndAlso Not ColunaDef.EOculta Then
                        ' User fields receive the raw string, leaving conversion to the user-field
                        ' collection.
                        Objecto.CamposUtil.Item(ColunaDef.NomePropriedade).Valor = Dicionario.Item(Chave)
                    ElseIf Not IsNothing(Objecto.GetType.GetProperty(ColunaDef.NomePropriedade)) AndAlso Not ColunaDef.EOculta Then
                        If Not ColunaDef.EGUID Then
                            If ColunaDef.ECombo Then
                                ' A combo code is translated to its key before it is assigned; a
                                ' code absent from DicionarioCodigos is skipped, leaving the
                                ' property unchanged.
                                If ColunaDef.Combo.DicionarioCodigos.ContainsKey(Dicionario.Item(Chave)) Then
                                    Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.SetProperty, Nothing, Objecto, New [Object]() {ColunaDef.Combo.DicionarioCodigos(Dicionario(Chave).ToString)})
                                End If
                            Else
                                ' The text is converted by VB conversion rules to the property's
                                ' declared type, for example "12" to Integer 12; text that cannot
                                ' convert throws and the method returns False.
                                Objecto.GetType.InvokeMember(ColunaDef.NomePropriedade, Reflection.BindingFlags.SetProperty, Nothing, Objecto, New [Object]() {CTypeDynamic(Dicionario(Chave), Objecto.GetType.GetProperty(ColunaDef.NomePropriedade).PropertyType)})
                            End If
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Erros = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes all rows and commits the removal while keeping the columns, so Inicializar is not
    ''' needed again.
    ''' </summary>
    Public Overridable Function LimpaTabela() As Boolean
        Try
            Me.TabelaInterna.Clear()
            Me.TabelaInterna.AcceptChanges()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    Public Overridable Function LimpaTabelaDiff() As Boolean
        Try
            Me.TabelaInternaDiff.Clear()
            Me.TabelaInternaDiff.AcceptChanges()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the name, the property's type and a default derived from the type code when none is
    ''' given: 0 for numeric types, False for Boolean and "" for String. Other types, such as
    ''' DateTime, show a message and keep Nothing. A name with no matching property throws, and
    ''' Nothing is returned.
    ''' </summary>
    Protected Function ObterDefinicaoColuna(Tipo As Type, Nome As String, Optional ValorPorDefeito As Object = Nothing) As Tuple(Of String, System.Type, Object)
        Try
            Dim Propriedade = Tipo.GetProperty(Nome)
            If IsNothing(ValorPorDefeito) Then
                Select Case Type.GetTypeCode(Propriedade.PropertyType)
                    Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.SByte, TypeCode.Byte, TypeCode.UInt32, TypeCode.UInt64, TypeCode.UInt16, TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                        ValorPorDefeito = 0
                    Case TypeCode.Boolean
                        ValorPorDefeito = False
                    Case TypeCode.String
                        ValorPorDefeito = ""
                    Case Else
                        MsgBox("Falta tipo")
                End Select
            End If
            Return New Tuple(Of String, System.Type, Object)(Nome, Propriedade.PropertyType, ValorPorDefeito)
        Catch ex As Exception
            MsgBox(Nome & ": " & ex.ToString)
            Return Nothing
        End Try
    End Function

#Region "Manipular linhas"
    Public Function AdicionaLinhaDeDataTable(Tabela As DataTable) As Boolean
        Try
            ' The new row takes the column defaults, so it starts with Estado_ 0 (Insere) and an
            ' empty Mensagem_.
            Tabela.Rows.Add(Tabela.NewRow)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function RemoveLinhaDeDataTable(Linha As DataRow) As Boolean
        Try
            ' Remove detaches the row at once instead of marking it Deleted, so it does not appear
            ' in later change tracking.
            Linha.Table.Rows.Remove(Linha)
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
#End Region
#Region "Adicionar informaçõa de ajuda"

    Public Function HidratarAjudaEInformacaoSobreCampos(Campos As Dictionary(Of String, Coluna), NomeTabela As String, ByRef Erros As String) As Boolean
        Try
            ' Fills empty Tabela and NomeNaTabela from the table name and the property name, then
            ' reads the physical column through SMO and the help text for every definition.
            For Each item As Coluna In Campos.Values
                Dim NomeField As String = ""
                Dim NomeTabelaExtenso As String = NomeTabela
                If item.Tabela.Length = 0 Then
                    item.Tabela = NomeTabela
                End If
                If item.NomeNaTabela.Length = 0 Then
                    item.NomeNaTabela = item.NomePropriedade
                End If
                NomeTabelaExtenso = item.Tabela
                NomeField = item.NomeNaTabela
                If NomeField.Length > 0 Then

                    'define características físicas
                    Dim Tabeladef As TableViewTableTypeBase = ((Me.SMO.Databases(NomeBaseDados).Tables(NomeTabelaExtenso)))
                    Dim Colunas As ColumnCollection = Tabeladef.Columns
                    If Colunas.Contains(NomeField) Then
                        ' Only String definitions get a size; text and ntext columns get 0, so
                        ' Inicializar sets no MaxLength for them, while others get their maximum
                        ' length, for example NVarChar of 50 giving "NVarChar(50)".
                        If item.TipoDados.Equals(GetType(String)) Then
                            Dim Coluna = Colunas.Item(NomeField)
                            If String.Compare(Coluna.Name, NomeField, True) = 0 Then
                                If Coluna.DataType.IsStringType Then
                                    If Coluna.DataType.SqlDataType = SqlDataType.NText Or Coluna.DataType.SqlDataType = SqlDataType.Text Then
                                        item.TamanhoMaximo = 0
                                        item.DBTipoDados = Coluna.DataType.SqlDataType.ToString
                                    Else
                                        item.TamanhoMaximo = Coluna.DataType.MaximumLength
                                        item.DBTipoDados = Coluna.DataType.SqlDataType.ToString & "(" & item.TamanhoMaximo & ")"
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If Not IsNothing(PriFicheiroDocHtml) Then
                        Dim Ajuda As AjudaCampo = PriFicheiroDocHtml.ObterAjuda(NomeTabelaExtenso, NomeField)
                        item.AjudaDescricao = Ajuda.Descricao
                        item.AjudaTipoDados = Ajuda.TipoDados
                        item.AjudaValorPorDefeito = Ajuda.ValorPorDefeito
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Erros = ex.Message
            Return False
        End Try
    End Function
#End Region
    Public Sub EnumerarPropriedadesObjecto(Objecto As Object, Optional Prefixo As String = "")
        ' Adds or updates a String-keyed definition for each simple writable property, keyed by
        ' prefix plus property name, for example prefix "Morada_" and property "Rua" give
        ' "Morada_Rua".
        Try
            Dim t As Type = Objecto.GetType
            ' Properties in this list are not mapped; user fields under CamposUtil come through
            ' EnumerarCamposCamposUtilizador instead.
            Dim PropriedadesIgnorar As New List(Of String)({"EstadoBE", "EmModoEdicao", "CamposUtil", "DataUltimaActualizacao", "EstadoBECadastro"})
            Dim PropriedadesAceites As New List(Of String)({"Boolean", "Byte", "Char", "DateTime", "Decimal", "Double", "Int32", "Int64", "SByte", "Int16", "Single", "String", "UInt32", "UInt64", "UInt16"})
            For Each Propriedade As Reflection.PropertyInfo In t.GetProperties
                With Propriedade
                    ' The single-parameter setter test excludes indexed properties, and types are
                    ' matched by Name only, so Nullable properties, whose type name is
                    ' "Nullable`1", are left out.
                    If .CanWrite AndAlso .GetSetMethod.GetParameters.Count = 1 AndAlso Not PropriedadesIgnorar.Contains(.Name) And PropriedadesAceites.Contains(.PropertyType.Name) Then
                        If Not Me.Colunas.Keys.Contains(Prefixo & .Name) Then
                            Me.Colunas.Add(Prefixo & .Name, New Coluna(Prefixo & .Name, .PropertyType, Nothing, 0, ""))
                        End If
                        ' Existing definitions are updated in place, so flags such as EChave or
                        ' EOculta registered earlier survive, while name, type and default are
                        ' overwritten.
                        Me.Colunas(Prefixo & .Name).Prefixo = Prefixo
                        Me.Colunas(Prefixo & .Name).Nome = Prefixo & .Name
                        Me.Colunas(Prefixo & .Name).TipoDados = .PropertyType
                        Me.Colunas(Prefixo & .Name).ValorPorDefeito = Nothing
                        Me.Colunas(Prefixo & .Name).NomeObjecto = Objecto.GetType.Name
                    End If
                End With
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a Coluna for each user field (CDU_) of Def, as EnumerarPropriedadesObjecto does for the
    ''' object's properties. The hydration methods read and write these through CamposUtil.
    ''' </summary>
    Public Sub EnumerarCamposCamposUtilizador(Def As Interop.StdBE900.StdBEDefCamposUtil, Optional Prefixo As String = "")
        Try
            ' The user-field definitions are read by 1-based index up to NumItens.
            For i As Integer = 1 To Def.NumItens
                With Def.Item(i)
                    If Not Me.Colunas.Keys.Contains(Prefixo & .Nome) Then
                        Me.Colunas.Add(Prefixo & .Nome, New Coluna(Prefixo & .Nome, .Tipo, Nothing, 0, ""))
                    End If
                    Me.Colunas(Prefixo & .Nome).Prefixo = Prefixo
                    Me.Colunas(Prefixo & .Nome).Nome = Prefixo & .Nome
                    Me.Colunas(Prefixo & .Nome).TipoDados = .Tipo
                    Me.Colunas(Prefixo & .Nome).ValorPorDefeito = Nothing
                    ' NomeObjecto here records the definition collection's type name, not the
                    ' business object's.
                    Me.Colunas(Prefixo & .Nome).NomeObjecto = Def.GetType.Name
                End With
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

#Region "Tupples"

    Public Function ObterSTDBEListParaListaTupple(Campos As String(), Lista As Interop.StdBE900.StdBELista) As Object
        ' Runs the list's own query text again with the given field names, rather than reading the
        ' rows already held by the list.
        Return ObterListaTupple(Campos, "", Lista.Query)
    End Function

    Public Function ObterListaTupple(ComboColumn As Combo) As Object
        ' Asks for (Chave, Codigo) pairs from the combo's table, so the result is a list of
        ' two-element tuples as Inicializar expects.
        Return ObterListaTupple({ComboColumn.Chave, ComboColumn.Codigo}, ComboColumn.Tabela, "")
    End Function
    ''' <summary>Obtem uma Lista de Tupple em função do campo passado e 
    ''' da tabela a que este pertence. 
    ''' </summary>
    Public Function ObterListaTupple(ByVal Campos As String(), ByVal Tabela As String, Optional SQL As String = "") As Object
        ' One list per arity is kept because each Tuple type is different; only the list matching
        ' the number of fields is returned, typed as Object.
        Dim List1 As New List(Of Tuple(Of String))
        Dim List2 As New List(Of Tuple(Of String, String))
        Dim List3 As New List(Of Tuple(Of String, String, String))
        Dim List4 As New List(Of Tuple(Of String, String, String, String))
        Dim List5 As New List(Of Tuple(Of String, String, String, String, String))
        Dim List6 As New List(Of Tuple(Of String, String, String, String, String, String))
        Try

            Dim Lista As Interop.StdBE900.StdBELista
            If SQL.Length > 0 Then
                Lista = Erp.Consulta(SQL)
            Else
                ' Field and table names are wrapped in brackets with any "]" doubled, for example
                ' fields {"Cliente", "Nome"} and table "Clientes" give SELECT DISTINCT
                ' [Cliente],[Nome] FROM [Clientes].
                Lista = Erp.Consulta("SELECT DISTINCT [" & Join(Campos.Select(Function(Campo) Replace(Campo, "]", "]]")).ToArray, "],[") & "] FROM [" & Replace(Tabela, "]", "]]") & "]")
            End If
            ' Checking Vazia first lets the post-tested loop read the current row before testing
            ' NoFim, without running on an empty list.
            If Not Lista.Vazia Then
                Lista.Inicio()
                Do
                    Select Case Campos.Length
                        Case 1
                            List1.Add(New Tuple(Of String)(Lista.Valor(Campos(0))))
                        Case 2
                            List2.Add(New Tuple(Of String, String)(Lista.Valor(Campos(0)), Lista.Valor(Campos(1))))
                        Case 3
                            List3.Add(New Tuple(Of String, String, String)(Lista.Valor(Campos(0)), Lista.Valor(Campos(1)), Lista.Valor(Campos(2))))
                        Case 4
                            List4.Add(New Tuple(Of String, String, String, String)(Lista.Valor(Campos(0)), Lista.Valor(Campos(1)), Lista.Valor(Campos(2)), Lista.Valor(Campos(3))))
                        Case 5
                            List5.Add(New Tuple(Of String, String, String, String, String)(Lista.Valor(Campos(0)), Lista.Valor(Campos(1)), Lista.Valor(Campos(2)), Lista.Valor(Campos(3)), Lista.Valor(Campos(4))))
                        Case 6
                            List6.Add(New Tuple(Of String, String, String, String, String, String)(Lista.Valor(Campos(0)), Lista.Valor(Campos(1)), Lista.Valor(Campos(2)), Lista.Valor(Campos(3)), Lista.Valor(Campos(4)), Lista.Valor(Campos(5))))
                        Case Else
                            ' More than six fields throws; the handler below shows the error and
                            ' the function returns Nothing.
                            Throw New NotImplementedException
                    End Select

                    Lista.Seguinte()
                Loop Until Lista.NoFim
            End If
            ' An empty query result still returns an empty list of the right arity, so callers can
            ' iterate it without a null check.
            Select Case Campos.Length
                Case 1
                    Return List1
                Case 2
                    Return List2
                Case 3
                    Return List3
                Case 4
                    Return List4
                Case 5
                    Return List5
                Case 6
                    Return List6
                Case Else
                    Throw New NotImplementedException
            End Select

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try

    End Function
#End Region
    Protected Function VerificaColunasChaveEmDicionario(Campos As IDictionary(Of String, String), ByRef Erros As String) As Boolean
        Try
            ' Checks the translated key names from ColunasChave, and the dictionary's own comparer
            ' decides whether case matters; the first missing key stops the check with a message
            ' naming every required key.
            For Each ColChave In Me.ColunasChave
                If Not Campos.Keys.Contains(ColChave) Then
                    Erros = "As colunas chaves " & ColChave & " em falta, as colunas " & Join(Me.ColunasChave.ToArray, " ") & " são obrigatórias!"
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Erros = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>Importa os dados obtido por uma clipboard de excel</summary>
    '''<param name="IgnorarErros">Indica que deve ignorar os Erros, mas não deve set chamado ao efectivar as alterações</param>
    Public MustOverride Function Colar(Optional IgnorarErros As Boolean = False) As Boolean

End Class

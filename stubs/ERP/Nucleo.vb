' Stand-in for the ERP (its core): the company store and the generic managers every module of the
' ERP stand-in is built on. A plain store written from the add-ons' calls, not the ERP's code.
'
' HOW TO ADD A MANAGER
'  1. The business object: a plain class in its BE namespace (e.g. GcpBE900) that inherits
'     Nucleo.ObjectoBE and has one public read/write property per table column (String, numbers,
'     Boolean, Date, Guid, enums). Property names are the column names; the key properties carry the
'     names of the key columns. Add `Public Class XClass : Inherits X` where the callers use XClass.
'  2. The manager, in its BS namespace (e.g. IGcpBS900):
'         Public Class IGcpBSZonas
'             Inherits Nucleo.Gestor(Of GcpBE900.GcpBEZona)
'             Public Sub New(Erp As ErpBS900.ErpBS)
'                 MyBase.New(Erp, "Zonas", "Zona")        ' table, then the key columns in Edita's order
'             End Sub
'         End Class
'     It then has Existe/Edita/Remove(keys...), Actualiza(obj[, ByRef Avisos]),
'     ValidaActualizacao(obj, ByRef Erros[, ByRef Avisos]), ValidaRemocao(keys..., ByRef Erros),
'     DaDefCamposUtil() and Lista(columns...). Fewer keys than the key columns match on the first
'     ones. Override or add a member where a caller needs another shape or name.
'     A document with lines: Inherits Nucleo.GestorDocumento(Of Header, Line), with
'     MyBase.New(Erp, "HeaderTable", "LinesTable", "LinesProperty", key columns...); the lines table
'     holds the header's key columns and NumLinha.
'     A table without a business object (lists, Existe): Inherits Nucleo.GestorTabela.
'     In the constructor, ColunaID = "ID" has a new object's empty ID filled with a new GUID, and
'     Sinonimos("Codigo") = "Funcionario" writes the key again under the name a list reads.
'  3. Its accessor on the module class (e.g. IGcpBS900.IGcpBS):
'         Public ReadOnly Property Zonas As New IGcpBSZonas(Erp)
'  Tables and columns missing from a company are created on the first write; a missing table reads
'  as an empty one. Text columns get "" for Nothing, as the ERP's database has no null text.
'
' WHERE COMPANIES LIVE: one company = one DataSet saved with its schema as <Codigo>.xml in
' Empresa.Pasta: set by code, else the ERP_EMPRESAS environment variable, else the Empresas folder
' beside this assembly (the sample company DEMO ships there). A change is saved at once, or at
' TerminaTransaccao inside a transaction; DesfazTransaccao undoes it.
'
' CONSULTA: SELECT [DISTINCT] col, [col], t.col or * FROM [table] [INNER JOIN table ON a.col = b.col]
' [WHERE condition]. The condition
' is evaluated by DataTable.Select (=, <>, <, >, AND, OR, NOT, LIKE, IN, 'text', numbers). Table and
' column names are case-blind and text compares case-blind, as in the ERP's database. A column the
' table lacks reads as DBNull.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace Nucleo

    ''' <summary>One company's tables, kept in a DataSet and saved to its file.</summary>
    Public Class Empresa

        Private Shared pPasta As String
        Private pEmTransaccao As Boolean

        Private Shared ReadOnly ExpressaoSelect As New Regex(
            "^\s*SELECT\s+(?<distinct>DISTINCT\s+)?(?<colunas>.+?)\s+FROM\s+(?<tabela>(?:\[[^\]]+\]|[^\s\[\];,]+)+)(?:\s+INNER\s+JOIN\s+(?<juncao>\S+)\s+ON\s+(?<esquerda>\S+)\s*=\s*(?<direita>\S+))?\s*(?:WHERE\s+(?<condicao>.+?))?\s*;?\s*$",
            RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        ''' <summary>Folder of the company files.</summary>
        Public Shared Property Pasta As String
            Get
                If Not String.IsNullOrEmpty(pPasta) Then Return pPasta
                Dim Variavel As String = Environment.GetEnvironmentVariable("ERP_EMPRESAS")
                If Not String.IsNullOrEmpty(Variavel) Then Return Variavel
                Return Path.Combine(Path.GetDirectoryName(New Uri(GetType(Empresa).Assembly.CodeBase).LocalPath), "Empresas")
            End Get
            Set(value As String)
                pPasta = value
            End Set
        End Property

        Public ReadOnly Property Codigo As String
        Public ReadOnly Property Ficheiro As String
        Public ReadOnly Property Dados As DataSet

        Public Sub New(Codigo As String)
            Me.Codigo = Codigo
            Ficheiro = FicheiroDe(Codigo)
            If Not File.Exists(Ficheiro) Then
                Throw New FileNotFoundException("A empresa " & Codigo & " não existe em " & Pasta, Ficheiro)
            End If
            Dados = New DataSet(Codigo)
            Dados.ReadXml(Ficheiro, XmlReadMode.ReadSchema)
            Dados.AcceptChanges()
        End Sub

        ''' <summary>The file of a company in Pasta.</summary>
        Public Shared Function FicheiroDe(Codigo As String) As String
            Return Path.Combine(Pasta, Codigo & ".xml")
        End Function

        Public ReadOnly Property EmTransaccao As Boolean
            Get
                Return pEmTransaccao
            End Get
        End Property

        ''' <summary>The table of that name (case-blind); Nothing, or a new one with Criar.</summary>
        Public Function Tabela(Nome As String, Optional Criar As Boolean = False) As DataTable
            For Each Existente As DataTable In Dados.Tables
                If String.Equals(Existente.TableName, Nome, StringComparison.OrdinalIgnoreCase) Then Return Existente
            Next
            If Not Criar Then Return Nothing
            Return Dados.Tables.Add(Nome)
        End Function

        ''' <summary>The column of that name (case-blind); created of Tipo when missing and Tipo is given.</summary>
        Public Shared Function Coluna(Tabela As DataTable, Nome As String, Optional Tipo As Type = Nothing) As DataColumn
            Dim Existente As DataColumn = Tabela.Columns(Nome)
            If Existente Is Nothing AndAlso Tipo IsNot Nothing Then
                Existente = Tabela.Columns.Add(Nome, Tipo)
                If Tipo Is GetType(Date) Then Existente.DateTimeMode = DataSetDateTime.Unspecified
            End If
            Return Existente
        End Function

        ''' <summary>Called after each change: saves it unless a transaction is open.</summary>
        Public Sub Gravar()
            If pEmTransaccao Then Exit Sub
            Dados.AcceptChanges()
            Dados.WriteXml(Ficheiro, XmlWriteMode.WriteSchema)
        End Sub

        Public Sub IniciaTransaccao()
            If pEmTransaccao Then Throw New InvalidOperationException("Já existe uma transação aberta.")
            pEmTransaccao = True
        End Sub

        Public Sub TerminaTransaccao()
            If Not pEmTransaccao Then Throw New InvalidOperationException("Não existe nenhuma transação aberta.")
            pEmTransaccao = False
            Gravar()
        End Sub

        Public Sub DesfazTransaccao()
            If Not pEmTransaccao Then Throw New InvalidOperationException("Não existe nenhuma transação aberta.")
            pEmTransaccao = False
            Dados.RejectChanges()
        End Sub

        ''' <summary>Answers a plain SELECT (see the note at the top of this file).</summary>
        Public Function Consulta(Sql As String) As DataTable
            Dim Partes As Match = ExpressaoSelect.Match(Sql)
            If Not Partes.Success Then Throw New NotSupportedException("Consulta não suportada: " & Sql)

            Dim Origem As DataTable = Tabela(NomeSimples(Partes.Groups("tabela").Value))
            If Partes.Groups("juncao").Success Then Origem = Juntar(Origem, Tabela(NomeSimples(Partes.Groups("juncao").Value)), NomeSimples(Partes.Groups("esquerda").Value), NomeSimples(Partes.Groups("direita").Value))
            Dim Nomes As New List(Of String)
            For Each Parte As String In Regex.Split(Partes.Groups("colunas").Value, ",(?![^\[]*\])")
                Dim Nome As String = NomeSimples(Parte)
                If Nome = "*" Then
                    If Origem IsNot Nothing Then
                        For Each C As DataColumn In Origem.Columns
                            Nomes.Add(C.ColumnName)
                        Next
                    End If
                Else
                    Nomes.Add(Nome)
                End If
            Next

            Dim Resultado As New DataTable(If(Origem Is Nothing, NomeSimples(Partes.Groups("tabela").Value), Origem.TableName))
            Dim Colunas As New List(Of DataColumn)
            For Each Nome As String In Nomes
                Dim C As DataColumn = If(Origem Is Nothing, Nothing, Origem.Columns(Nome))
                Colunas.Add(C)
                Resultado.Columns.Add(Nome, If(C Is Nothing, GetType(Object), C.DataType))
            Next

            If Origem IsNot Nothing Then
                Dim Condicao As String = Partes.Groups("condicao").Value
                For Each Linha As DataRow In If(Condicao = "", Origem.Select(), Origem.Select(Condicao))
                    Dim Valores(Colunas.Count - 1) As Object
                    For i As Integer = 0 To Colunas.Count - 1
                        Valores(i) = If(Colunas(i) Is Nothing, DBNull.Value, Linha(Colunas(i)))
                    Next
                    Resultado.Rows.Add(Valores)
                Next
            End If

            If Partes.Groups("distinct").Success Then Resultado = New DataView(Resultado).ToTable(True, Nomes.ToArray)
            Return Resultado
        End Function

        ''' <summary>
        ''' The rows of an INNER JOIN on one equality: each pair of rows whose columns match, with the first
        ''' table's columns and then the second's that the first lacks.
        ''' </summary>
        Private Shared Function Juntar(Primeira As DataTable, Segunda As DataTable, Esquerda As String, Direita As String) As DataTable
            If Primeira Is Nothing OrElse Segunda Is Nothing Then Return Nothing
            Dim Resultado As DataTable = Primeira.Clone()
            Dim Novas = (From C As DataColumn In Segunda.Columns Where Not Resultado.Columns.Contains(C.ColumnName) Select C).ToList()
            For Each C As DataColumn In Novas
                Resultado.Columns.Add(C.ColumnName, C.DataType)
            Next
            For Each A As DataRow In Primeira.Rows
                For Each B As DataRow In Segunda.Rows
                    If Not Igual(A(Esquerda), B(Direita)) Then Continue For
                    Resultado.Rows.Add(A.ItemArray.Concat(From C In Novas Select B(C)).ToArray())
                Next
            Next
            Return Resultado
        End Function

        ''' <summary>"[dbo].[Tabela]", "T.Coluna" or "[Coluna]" give "Tabela" / "Coluna".</summary>
        Private Shared Function NomeSimples(Texto As String) As String
            Dim Ultimo As Match = Regex.Match(Texto.Trim(), "(\[[^\]]+\]|[^.\s]+)$")
            Return If(Ultimo.Success, Ultimo.Value, Texto.Trim()).Trim("["c, "]"c)
        End Function

        ''' <summary>Equality as the ERP's database sees it: text case-blind, numbers by value.</summary>
        Public Shared Function Igual(A As Object, B As Object) As Boolean
            If A Is Nothing OrElse IsDBNull(A) Then Return B Is Nothing OrElse IsDBNull(B)
            If B Is Nothing OrElse IsDBNull(B) Then Return False
            If TypeOf A Is String OrElse TypeOf B Is String OrElse TypeOf A Is Guid OrElse TypeOf B Is Guid Then
                Return String.Equals(A.ToString().TrimEnd(), B.ToString().TrimEnd(), StringComparison.OrdinalIgnoreCase)
            End If
            If IsNumeric(A) AndAlso IsNumeric(B) Then Return CDec(A) = CDec(B)
            Return A.Equals(B)
        End Function

        ''' <summary>A value converted to a column's or property's type (DBNull and Nothing kept).</summary>
        Public Shared Function Converter(Valor As Object, Tipo As Type) As Object
            If Valor Is Nothing OrElse IsDBNull(Valor) Then Return Valor
            Tipo = If(Nullable.GetUnderlyingType(Tipo), Tipo)
            If Tipo Is GetType(Object) OrElse Tipo.IsInstanceOfType(Valor) Then Return Valor
            If Tipo.IsEnum Then Return [Enum].ToObject(Tipo, Convert.ToInt64(Valor))
            If Tipo Is GetType(Guid) Then Return New Guid(Valor.ToString())
            If Valor.GetType().IsEnum Then Valor = Convert.ToInt64(Valor)
            Return Convert.ChangeType(Valor, Tipo, CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>Base of the business objects: user fields and the edit flag, which are not columns.</summary>
    Public Class ObjectoBE
        Public Property EmModoEdicao As Boolean
        Public ReadOnly Property CamposUtil As New StdBE900.StdBECamposUtil

        ''' <summary>Text properties start as "", as the ERP's objects have no null text.</summary>
        Public Sub New()
            For Each P As PropertyInfo In Me.GetType().GetProperties()
                If P.PropertyType Is GetType(String) AndAlso P.CanWrite AndAlso P.GetIndexParameters().Length = 0 Then P.SetValue(Me, "")
            Next
        End Sub
    End Class

    ''' <summary>A business object's list of lines, indexed from 1.</summary>
    Public Class Coleccao(Of T)
        Implements IEnumerable(Of T)

        Private ReadOnly pItens As New List(Of T)

        Default Public ReadOnly Property Item(Indice As Integer) As T
            Get
                Return pItens(Indice - 1)
            End Get
        End Property

        Public ReadOnly Property NumItens As Integer
            Get
                Return pItens.Count
            End Get
        End Property

        Public Function Edita(Indice As Integer) As T
            Return pItens(Indice - 1)
        End Function

        Public Sub Insere(Item As T)
            pItens.Add(Item)
        End Sub

        Public Sub Remove(Indice As Integer)
            pItens.RemoveAt(Indice - 1)
        End Sub

        Public Sub RemoveTodos()
            pItens.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return pItens.GetEnumerator()
        End Function

        Private Function GetEnumeratorNaoGenerico() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pItens.GetEnumerator()
        End Function
    End Class

    ''' <summary>Base of the module objects (Contabilidade, Comercial, ...).</summary>
    Public Class Modulo
        Protected ReadOnly Erp As ErpBS900.ErpBS

        Public Sub New(Erp As ErpBS900.ErpBS)
            Me.Erp = Erp
        End Sub
    End Class

    ''' <summary>A manager over one company table and its key columns.</summary>
    Public Class GestorTabela

        Protected ReadOnly Erp As ErpBS900.ErpBS

        Public ReadOnly Property NomeTabela As String
        Public ReadOnly Property ColunasChave As String()

        Public Sub New(Erp As ErpBS900.ErpBS, NomeTabela As String, ParamArray ColunasChave() As String)
            Me.Erp = Erp
            Me.NomeTabela = NomeTabela
            Me.ColunasChave = ColunasChave
        End Sub

        Protected ReadOnly Property Empresa As Empresa
            Get
                Return Erp.Empresa
            End Get
        End Property

        Protected Function Tabela(Optional Criar As Boolean = False) As DataTable
            Return Empresa.Tabela(NomeTabela, Criar)
        End Function

        ''' <summary>The rows of a table whose first key columns hold the given values.</summary>
        Protected Function Procura(Tabela As DataTable, Colunas As String(), Chaves As Object()) As List(Of DataRow)
            Dim Resultado As New List(Of DataRow)
            If Tabela Is Nothing Then Return Resultado
            If Chaves.Length > Colunas.Length Then
                Throw New ArgumentException(NomeTabela & ": foram dadas " & Chaves.Length & " chaves para " & Colunas.Length & " colunas chave.")
            End If
            For Each Linha As DataRow In Tabela.Select()
                Dim Encontrada As Boolean = True
                For i As Integer = 0 To Chaves.Length - 1
                    Dim C As DataColumn = Tabela.Columns(Colunas(i))
                    If C Is Nothing OrElse Not Empresa.Igual(Linha(C), Chaves(i)) Then
                        Encontrada = False
                        Exit For
                    End If
                Next
                If Encontrada Then Resultado.Add(Linha)
            Next
            Return Resultado
        End Function

        ''' <summary>The row of a table with these values in its first key columns, added when missing.</summary>
        Protected Function Registo(Tabela As DataTable, Colunas As String(), Chaves As Object()) As DataRow
            Dim Encontradas As List(Of DataRow) = Procura(Tabela, Colunas, Chaves)
            If Encontradas.Count > 0 Then Return Encontradas(0)
            Dim Linha As DataRow = Tabela.NewRow()
            For i As Integer = 0 To Chaves.Length - 1
                Escrever(Linha, Colunas(i), Chaves(i))
            Next
            Tabela.Rows.Add(Linha)
            Return Linha
        End Function

        Protected Function Linhas(Chaves As Object()) As List(Of DataRow)
            Return Procura(Tabela(), ColunasChave, Chaves)
        End Function

        Protected Function NaoExiste(Chaves As Object()) As String
            Return NomeTabela & ": o registo " & String.Join(", ", Chaves.Select(Function(C) Convert.ToString(C))) & " não existe."
        End Function

        Public Overridable Function Existe(ParamArray Chaves() As Object) As Boolean
            Return Linhas(Chaves).Count > 0
        End Function

        Public Overridable Sub Remove(ParamArray Chaves() As Object)
            Dim Encontradas As List(Of DataRow) = Linhas(Chaves)
            If Encontradas.Count = 0 Then Throw New InvalidOperationException(NaoExiste(Chaves))
            For Each Linha As DataRow In Encontradas
                Linha.Delete()
            Next
            Empresa.Gravar()
        End Sub

        ''' <summary>True when the record exists; otherwise the reason is added to Erros.</summary>
        Protected Overridable Function ValidaRemocaoChaves(Chaves As Object(), ByRef Erros As String) As Boolean
            If Existe(Chaves) Then Return True
            Erros &= NaoExiste(Chaves) & vbCrLf
            Return False
        End Function

        Public Function ValidaRemocao(C1 As Object, ByRef Erros As String) As Boolean
            Return ValidaRemocaoChaves({C1}, Erros)
        End Function

        Public Function ValidaRemocao(C1 As Object, C2 As Object, ByRef Erros As String) As Boolean
            Return ValidaRemocaoChaves({C1, C2}, Erros)
        End Function

        Public Function ValidaRemocao(C1 As Object, C2 As Object, C3 As Object, ByRef Erros As String) As Boolean
            Return ValidaRemocaoChaves({C1, C2, C3}, Erros)
        End Function

        Public Function ValidaRemocao(C1 As Object, C2 As Object, C3 As Object, C4 As Object, ByRef Erros As String) As Boolean
            Return ValidaRemocaoChaves({C1, C2, C3, C4}, Erros)
        End Function

        Public Function ValidaRemocao(C1 As Object, C2 As Object, C3 As Object, C4 As Object, C5 As Object, ByRef Erros As String) As Boolean
            Return ValidaRemocaoChaves({C1, C2, C3, C4, C5}, Erros)
        End Function

        Public Function ValidaRemocao(C1 As Object, C2 As Object, C3 As Object, C4 As Object, C5 As Object, C6 As Object, ByRef Erros As String) As Boolean
            Return ValidaRemocaoChaves({C1, C2, C3, C4, C5, C6}, Erros)
        End Function

        ''' <summary>The table's user fields (CDU_ columns).</summary>
        Public Overridable Function DaDefCamposUtil() As StdBE900.StdBEDefCamposUtil
            Return New StdBE900.StdBEDefCamposUtil(Tabela())
        End Function

        ''' <summary>A list of some columns of every row, through Consulta.</summary>
        Public Function Lista(ParamArray Colunas() As String) As StdBE900.StdBELista
            Return Erp.Consulta("SELECT [" & String.Join("], [", Colunas) & "] FROM [" & NomeTabela & "]")
        End Function

#Region "Objects and rows"
        ''' <summary>The properties that are columns: public, read/write, of a simple type.</summary>
        Public Shared Function Propriedades(Tipo As Type) As IEnumerable(Of PropertyInfo)
            Return Tipo.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(
                Function(P) P.CanRead AndAlso P.CanWrite AndAlso P.GetIndexParameters().Length = 0 AndAlso
                    P.DeclaringType IsNot GetType(ObjectoBE) AndAlso TipoSimples(P.PropertyType))
        End Function

        Private Shared Function TipoSimples(Tipo As Type) As Boolean
            Tipo = If(Nullable.GetUnderlyingType(Tipo), Tipo)
            Return Tipo.IsPrimitive OrElse Tipo.IsEnum OrElse Tipo Is GetType(String) OrElse Tipo Is GetType(Decimal) OrElse
                Tipo Is GetType(Date) OrElse Tipo Is GetType(Guid)
        End Function

        ''' <summary>Fills an object's properties and user fields from a row.</summary>
        Public Shared Sub LerObjecto(Linha As DataRow, Objecto As Object)
            For Each P As PropertyInfo In Propriedades(Objecto.GetType())
                Dim C As DataColumn = Linha.Table.Columns(P.Name)
                If C IsNot Nothing AndAlso Not IsDBNull(Linha(C)) Then P.SetValue(Objecto, Empresa.Converter(Linha(C), P.PropertyType))
            Next
            If TypeOf Objecto Is ObjectoBE Then
                With DirectCast(Objecto, ObjectoBE)
                    For Each C As DataColumn In Linha.Table.Columns
                        If C.ColumnName.StartsWith("CDU_", StringComparison.OrdinalIgnoreCase) Then
                            .CamposUtil(C.ColumnName).Valor = If(IsDBNull(Linha(C)), Nothing, Linha(C))
                        End If
                    Next
                    .EmModoEdicao = True
                End With
            End If
        End Sub

        ''' <summary>Copies an object's properties and user fields into a row, adding missing columns.</summary>
        Public Shared Sub EscreverObjecto(Objecto As Object, Linha As DataRow)
            For Each P As PropertyInfo In Propriedades(Objecto.GetType())
                Dim Tipo As Type = If(Nullable.GetUnderlyingType(P.PropertyType), P.PropertyType)
                Escrever(Linha, P.Name, P.GetValue(Objecto), If(Tipo.IsEnum, GetType(Integer), Tipo))
            Next
            If TypeOf Objecto Is ObjectoBE Then
                For Each Campo As StdBE900.StdBECampo In DirectCast(Objecto, ObjectoBE).CamposUtil
                    Escrever(Linha, Campo.Nome, Campo.Valor)
                Next
            End If
        End Sub

        ''' <summary>Sets one field of a row, adding its column (of Tipo, else of the value's type, text
        ''' for Nothing) when missing; Nothing is "" for a text property (Tipo String), else null, as
        ''' a user field (CDU_) left empty.</summary>
        Public Shared Sub Escrever(Linha As DataRow, Nome As String, Valor As Object, Optional Tipo As Type = Nothing)
            If Valor Is Nothing AndAlso Tipo Is GetType(String) Then Valor = ""
            If Tipo Is Nothing Then Tipo = If(Valor Is Nothing, GetType(String), Valor.GetType())
            Dim C As DataColumn = Empresa.Coluna(Linha.Table, Nome, Tipo)
            Linha(C) = If(Empresa.Converter(Valor, C.DataType), DBNull.Value)
        End Sub

        ''' <summary>The values of an object's key properties, in key order.</summary>
        Protected Overridable Function ValoresChave(Objecto As Object) As Object()
            Return ColunasChave.Select(Function(Nome) Valor(Objecto, Nome)).ToArray()
        End Function

        Protected Shared Function Valor(Objecto As Object, Nome As String) As Object
            Dim P As PropertyInfo = Objecto.GetType().GetProperty(Nome, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If P Is Nothing Then Throw New MissingMemberException(Objecto.GetType().Name, Nome)
            Return P.GetValue(Objecto)
        End Function

        Protected Shared Function Vazio(Valor As Object) As Boolean
            Return Valor Is Nothing OrElse IsDBNull(Valor) OrElse (TypeOf Valor Is String AndAlso CStr(Valor).Trim() = "")
        End Function
#End Region
    End Class

    ''' <summary>A manager of one business object type over one table.</summary>
    Public Class Gestor(Of T As {Class, New})
        Inherits GestorTabela

        Public Sub New(Erp As ErpBS900.ErpBS, NomeTabela As String, ParamArray ColunasChave() As String)
            MyBase.New(Erp, NomeTabela, ColunasChave)
        End Sub

        Public Overridable Function Edita(ParamArray Chaves() As Object) As T
            Dim Encontradas As List(Of DataRow) = Linhas(Chaves)
            If Encontradas.Count = 0 Then Throw New InvalidOperationException(NaoExiste(Chaves))
            Dim Objecto As New T
            LerObjecto(Encontradas(0), Objecto)
            Return Objecto
        End Function

        ''' <summary>Inserts the object's row, or updates the row with its keys.</summary>
        Public Overridable Sub Actualiza(Objecto As T, Optional ByRef Avisos As String = "")
            Dim Erros As String = ""
            If Not ValidaActualizacao(Objecto, Erros, Avisos) Then Throw New InvalidOperationException(Erros)
            Gravar(Objecto)
            Empresa.Gravar()
        End Sub

        ''' <summary>A column the ERP fills with a new GUID when an object has none (e.g. ID).</summary>
        Protected Property ColunaID As String

        ''' <summary>Columns that repeat a key column under the name other readers of the table use
        ''' (name, key column).</summary>
        Protected ReadOnly Property Sinonimos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Writes the object into its row without saving; returns the row.</summary>
        Protected Overridable Function Gravar(Objecto As T) As DataRow
            If ColunaID IsNot Nothing AndAlso Vazio(Valor(Objecto, ColunaID)) Then
                Objecto.GetType().GetProperty(ColunaID).SetValue(Objecto, Guid.NewGuid().ToString("B").ToUpperInvariant())
            End If
            Dim Destino As DataTable = Tabela(True)
            For Each Nome As String In ColunasChave
                Dim Chave As Object = Valor(Objecto, Nome)
                Empresa.Coluna(Destino, Nome, If(Chave Is Nothing, GetType(String), Chave.GetType()))
            Next
            Dim Encontradas As List(Of DataRow) = Linhas(ValoresChave(Objecto))
            Dim Linha As DataRow = If(Encontradas.Count > 0, Encontradas(0), Destino.NewRow())
            EscreverObjecto(Objecto, Linha)
            For Each Sinonimo As KeyValuePair(Of String, String) In Sinonimos
                Escrever(Linha, Sinonimo.Key, Linha(Sinonimo.Value), Destino.Columns(Sinonimo.Value).DataType)
            Next
            If Encontradas.Count = 0 Then Destino.Rows.Add(Linha)
            Return Linha
        End Function

        ''' <summary>True when every key is filled; otherwise the missing keys are added to Erros.</summary>
        Public Overridable Function ValidaActualizacao(Objecto As T, ByRef Erros As String, Optional ByRef Avisos As String = "") As Boolean
            Dim Valido As Boolean = True
            For Each Nome As String In ColunasChave
                If Vazio(Valor(Objecto, Nome)) Then
                    Erros &= NomeTabela & ": o campo " & Nome & " é obrigatório." & vbCrLf
                    Valido = False
                End If
            Next
            Return Valido
        End Function
    End Class

    ''' <summary>A manager of documents: a header row and its lines in a second table.</summary>
    Public Class GestorDocumento(Of TCabecalho As {Class, New}, TLinha As {Class, New})
        Inherits Gestor(Of TCabecalho)

        Public ReadOnly Property NomeTabelaLinhas As String
        Public ReadOnly Property PropriedadeLinhas As String

        Public Sub New(Erp As ErpBS900.ErpBS, NomeTabela As String, NomeTabelaLinhas As String, PropriedadeLinhas As String, ParamArray ColunasChave() As String)
            MyBase.New(Erp, NomeTabela, ColunasChave)
            Me.NomeTabelaLinhas = NomeTabelaLinhas
            Me.PropriedadeLinhas = PropriedadeLinhas
        End Sub

        ''' <summary>The lines table's user fields (CDU_ columns).</summary>
        Public Function DaDefCamposUtilLinhas() As StdBE900.StdBEDefCamposUtil
            Return New StdBE900.StdBEDefCamposUtil(Empresa.Tabela(NomeTabelaLinhas))
        End Function

        Protected Function LinhasDe(Objecto As TCabecalho) As Coleccao(Of TLinha)
            Return Valor(Objecto, PropriedadeLinhas)
        End Function

        ''' <summary>The rows of the lines table of a document, in line order.</summary>
        Protected Function LinhasDocumento(Chaves As Object()) As List(Of DataRow)
            Dim Resultado As List(Of DataRow) = Procura(Empresa.Tabela(NomeTabelaLinhas), ColunasChave, Chaves)
            Return Resultado.OrderBy(Function(L) If(L.Table.Columns.Contains("NumLinha") AndAlso Not IsDBNull(L("NumLinha")), CInt(L("NumLinha")), 0)).ToList()
        End Function

        ''' <summary>The document with its lines; Nothing when there is no such document.</summary>
        Public Overrides Function Edita(ParamArray Chaves() As Object) As TCabecalho
            If Not Existe(Chaves) Then Return Nothing
            Dim Documento As TCabecalho = MyBase.Edita(Chaves)
            For Each Linha As DataRow In LinhasDocumento(ValoresChave(Documento))
                Dim Objecto As New TLinha
                LerObjecto(Linha, Objecto)
                LinhasDe(Documento).Insere(Objecto)
            Next
            Return Documento
        End Function

        ''' <summary>Numbers a new document before it is validated; nothing by default.</summary>
        Protected Overridable Sub Numera(Documento As TCabecalho)
        End Sub

        Public Overrides Sub Actualiza(Documento As TCabecalho, Optional ByRef Avisos As String = "")
            Numera(Documento)
            MyBase.Actualiza(Documento, Avisos)
        End Sub

        ''' <summary>Writes the header's row and replaces the document's lines, without saving.</summary>
        Protected Overrides Function Gravar(Documento As TCabecalho) As DataRow
            Gravar = MyBase.Gravar(Documento)
            Dim Chaves As Object() = ValoresChave(Documento)
            For Each Antiga As DataRow In LinhasDocumento(Chaves)
                Antiga.Delete()
            Next
            Dim Destino As DataTable = Empresa.Tabela(NomeTabelaLinhas, True)
            Dim Numero As Integer = 0
            For Each Objecto As TLinha In LinhasDe(Documento)
                Numero += 1
                Dim Linha As DataRow = Destino.NewRow()
                EscreverObjecto(Objecto, Linha)
                For i As Integer = 0 To ColunasChave.Length - 1
                    Escrever(Linha, ColunasChave(i), Chaves(i))
                Next
                Escrever(Linha, "NumLinha", Numero, GetType(Integer))
                Destino.Rows.Add(Linha)
            Next
        End Function

        Public Overrides Sub Remove(ParamArray Chaves() As Object)
            If Not Existe(Chaves) Then Throw New InvalidOperationException(NaoExiste(Chaves))
            For Each Antiga As DataRow In LinhasDocumento(Chaves)
                Antiga.Delete()
            Next
            MyBase.Remove(Chaves)
        End Sub
    End Class

End Namespace

' Stand-in for the ERP's standard business entities (Interop.StdBE900): the query result list and
' the field collections (keys, user fields, user table records).
Namespace StdBE900

    ''' <summary>The rows of a query, read with a cursor.</summary>
    Public Class StdBELista

        Private ReadOnly pDados As DataTable
        Private pPosicao As Integer

        Public ReadOnly Property Query As String

        Public Sub New(Dados As DataTable, Query As String)
            pDados = Dados
            Me.Query = Query
        End Sub

        Public Function Vazia() As Boolean
            Return pDados.Rows.Count = 0
        End Function

        Public Sub Inicio()
            pPosicao = 0
        End Sub

        Public Sub Seguinte()
            pPosicao += 1
        End Sub

        Public Function NoFim() As Boolean
            Return pPosicao >= pDados.Rows.Count
        End Function

        Public ReadOnly Property NumColunas As Integer
            Get
                Return pDados.Columns.Count
            End Get
        End Property

        Public ReadOnly Property NumLinhas As Integer
            Get
                Return pDados.Rows.Count
            End Get
        End Property

        Public Function Nome(Indice As Integer) As String
            Return pDados.Columns(Indice).ColumnName
        End Function

        ''' <summary>A field of the current row, by position (from 0) or by name (case-blind).</summary>
        Public Function Valor(Coluna As Object) As Object
            If NoFim() Then Throw New InvalidOperationException("A lista não tem registo corrente.")
            If TypeOf Coluna Is String Then
                If Not pDados.Columns.Contains(CStr(Coluna)) Then Throw New ArgumentException("A coluna " & CStr(Coluna) & " não existe na consulta.")
                Return pDados.Rows(pPosicao)(CStr(Coluna))
            End If
            Return pDados.Rows(pPosicao)(CInt(Coluna))
        End Function
    End Class

    Public Class StdBECampo
        Public Property Nome As String
        Public Property Valor As Object
    End Class

    ''' <summary>Named fields in order; a missing name is added on first use.</summary>
    Public Class StdBECampos
        Implements IEnumerable(Of StdBECampo)

        Private ReadOnly pCampos As New List(Of StdBECampo)

        Public Sub Add(Nome As String, Valor As Object)
            Item(Nome).Valor = Valor
        End Sub

        Default Public ReadOnly Property Item(Nome As String) As StdBECampo
            Get
                Dim Campo As StdBECampo = pCampos.FirstOrDefault(Function(C) String.Equals(C.Nome, Nome, StringComparison.OrdinalIgnoreCase))
                If Campo Is Nothing Then
                    Campo = New StdBECampo With {.Nome = Nome}
                    pCampos.Add(Campo)
                End If
                Return Campo
            End Get
        End Property

        Public ReadOnly Property NumItens As Integer
            Get
                Return pCampos.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of StdBECampo) Implements IEnumerable(Of StdBECampo).GetEnumerator
            Return pCampos.GetEnumerator()
        End Function

        Private Function GetEnumeratorNaoGenerico() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pCampos.GetEnumerator()
        End Function
    End Class

    Public Class StdBECamposChave
        Inherits StdBECampos

        Public Sub AddCampoChave(Nome As String, Valor As Object)
            Add(Nome, Valor)
        End Sub
    End Class

    ''' <summary>A business object's user fields (CDU_...).</summary>
    Public Class StdBECamposUtil
        Inherits StdBECampos
    End Class

    ''' <summary>A record of a user table.</summary>
    Public Class StdBERegistoUtil
        Public ReadOnly Property Campos As New StdBECampos
    End Class

    Public Class StdBETransaccao
    End Class

    ''' <summary>The user fields (CDU_ columns) of a table, indexed from 1.</summary>
    Public Class StdBEDefCamposUtil

        Private ReadOnly pCampos As New List(Of StdBEDefCampoUtil)

        Public Sub New(Tabela As DataTable)
            If Tabela Is Nothing Then Exit Sub
            For Each C As DataColumn In Tabela.Columns
                If C.ColumnName.StartsWith("CDU_", StringComparison.OrdinalIgnoreCase) Then
                    pCampos.Add(New StdBEDefCampoUtil With {.Nome = C.ColumnName, .Tipo = C.DataType})
                End If
            Next
        End Sub

        Default Public ReadOnly Property Item(Indice As Integer) As StdBEDefCampoUtil
            Get
                Return pCampos(Indice - 1)
            End Get
        End Property

        Public ReadOnly Property NumItens As Integer
            Get
                Return pCampos.Count
            End Get
        End Property
    End Class

    Public Class StdBEDefCampoUtil
        Public Property Nome As String
        Public Property Tipo As Type
    End Class

End Namespace

''' <summary>
''' Holds a key, a code and a table name given at construction, together with two string
''' dictionaries for mapping codes and keys.
''' </summary>
Friend Class Combo
    Private _Chave As String
    Public ReadOnly Property Chave() As String
        Get
            Return _Chave
        End Get
    End Property

    Private _Codigo As String
    Public ReadOnly Property Codigo() As String
        Get
            Return _Codigo
        End Get
    End Property

    Private _Tabela As String
    Public ReadOnly Property Tabela() As String
        Get
            Return _Tabela
        End Get
    End Property

    ''' <summary>
    ''' The dictionaries are created with the instance, and the read-only properties return these
    ''' same objects. Callers fill them in place; only the reference is fixed.
    ''' </summary>
    Private _DicionarioCodigos As New Dictionary(Of String, String)
    Public ReadOnly Property DicionarioCodigos() As Dictionary(Of String, String)
        Get
            Return _DicionarioCodigos
        End Get
    End Property

    Private _DicionarioChaves As New Dictionary(Of String, String)
    Public ReadOnly Property DicionarioChaves() As Dictionary(Of String, String)
        Get
            Return _DicionarioChaves
        End Get
    End Property

    Public Sub New(Chave As String, Codigo As String, Tabela As String)
        _Chave = Chave
        _Codigo = Codigo
        _Tabela = Tabela
    End Sub

End Class

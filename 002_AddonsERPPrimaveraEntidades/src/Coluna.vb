''' <summary>
''' Representação de uma coluna numa tabela de dados, com nome e tipo
''' </summary>
Friend Class Coluna

#Region "Propriedades"

    Public Property EChave As Boolean = False
    Public Property EExtra As Boolean = False

    ''' <summary>
    ''' True exactly when a Combo has been assigned, so setting Combo to Nothing turns this flag off
    ''' again.
    ''' </summary>
    Public ReadOnly Property ECombo As Boolean
        Get
            Return Not IsNothing(Combo)
        End Get
    End Property
    Public Property EOculta As Boolean = False
    Public Property EGUID As Boolean = False
    ''' <summary>
    ''' Tests NomePropriedade rather than Nome, so the prefix is removed first: with Prefixo "x" and
    ''' Nome "xCDU_Campo" it sees "CDU_Campo" and returns True.
    ''' </summary>
    Public ReadOnly Property ECDU As Boolean
        Get
            Return NomePropriedade.StartsWith("CDU_")
        End Get
    End Property

#Region "Propriedades - Texto de Ajuda"

    Public Property AjudaDescricao As String = ""
    Public Property AjudaTipoDados As String = ""
    Public Property AjudaValorPorDefeito As String = ""

#End Region

    Public Property Combo As Combo
    Public Property Nome As String = ""
    Public Property NomeObjecto As String = ""

    ''' <summary>
    ''' Sets the name, type, default, maximum length and prefix, and leaves DBTipoDados as an empty
    ''' string.
    ''' </summary>
    Public Sub New(Nome As String, TipoDados As Type, ValorPorDefeito As Object, TamanhoMaximo As Integer, Optional Prefixo As String = "")
        Me.Nome = Nome
        Me.TipoDados = TipoDados
        Me.ValorPorDefeito = ValorPorDefeito
        Me.TamanhoMaximo = TamanhoMaximo
        Me.Prefixo = Prefixo
    End Sub

    ''' <summary>
    ''' Also records the database type name as text; every other value is set as in the other
    ''' constructors.
    ''' </summary>
    Public Sub New(Nome As String, TipoDados As Type, ValorPorDefeito As Object, TamanhoMaximo As Integer, DBTipoDados As String, Optional Prefixo As String = "")
        Me.Nome = Nome
        Me.TipoDados = TipoDados
        Me.ValorPorDefeito = ValorPorDefeito
        Me.TamanhoMaximo = TamanhoMaximo
        Me.DBTipoDados = DBTipoDados
        Me.Prefixo = Prefixo
    End Sub

    ''' <summary>
    ''' Fixes TamanhoMaximo at 0 for columns built without a length.
    ''' </summary>
    Public Sub New(Nome As String, TipoDados As Type, ValorPorDefeito As Object, Optional Prefixo As String = "")
        Me.Nome = Nome
        Me.TipoDados = TipoDados
        Me.ValorPorDefeito = ValorPorDefeito
        Me.TamanhoMaximo = 0
        Me.Prefixo = Prefixo
    End Sub

    Public Property NomeNaTabela As String = ""
    Public Property Tabela As String = ""
    Public Property TipoDados As Type
    Public Property ValorPorDefeito As Object
    Public Property TamanhoMaximo As Integer = 0
    Public Property DBTipoDados As String = ""

    ''' <summary>
    ''' Removes the prefix only when one is set and Nome starts with it: Prefixo "Art_" and Nome
    ''' "Art_Codigo" give "Codigo", while Nome "Codigo" is returned as it stands.
    ''' </summary>
    Public ReadOnly Property NomePropriedade As String
        Get
            If (Prefixo.Length > 0 And Nome.StartsWith(Prefixo)) Then
                Return Nome.Substring(Prefixo.Length)
            Else
                Return Nome
            End If
        End Get
    End Property

    Public Property Prefixo As String = ""

#End Region

End Class

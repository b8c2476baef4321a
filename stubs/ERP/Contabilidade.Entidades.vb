' Stand-in for the ERP's accounting module (Interop.CblBE900 business objects and Interop.ICblBS900
' managers), the tables the entity and document importer (002) adds to those of Contabilidade.vb,
' over the stand-in's company tables (Nucleo.vb).
Namespace CblBE900

    Partial Public Class CblBEDocumento
        ''' <summary>Cost-centre and function lines; the callers only empty them.</summary>
        Public ReadOnly Property LinhasCentros As New Nucleo.Coleccao(Of Object)
        Public ReadOnly Property LinhasFuncoes As New Nucleo.Coleccao(Of Object)
    End Class

    Public Class CblBEDocumentoClass
        Inherits CblBEDocumento
    End Class

    Public Class CblBELinhaDocGeralClass
        Inherits CblBELinhaDocGeral
    End Class

    ''' <summary>A cost centre of a year (table PlanoCentros).</summary>
    Public Class CblBECentroCusto
        Inherits Nucleo.ObjectoBE
        Public Property Ano As Short
        Public Property Centro As String
        Public Property Descricao As String
    End Class

    ''' <summary>An account of an alternative chart (table PocsAlternativos).</summary>
    Public Class CblBEContaPlanoAlternativo
        Inherits Nucleo.ObjectoBE
        Public Property Plano As String
        Public Property Ano As Short
        Public Property Conta As String
        Public Property Descricao As String
    End Class

    Public Class CblBEContaPlanoAlternativoClass
        Inherits CblBEContaPlanoAlternativo
    End Class

    ''' <summary>A journal (table Diarios) with its sixteen counters of a year and entry type (table
    ''' NumeradoresDiarios, columns Numerador00 to Numerador15).</summary>
    Public Class CblBEDiario
        Inherits Nucleo.ObjectoBE
        Private ReadOnly pNumeradores(15) As Integer
        Public Property Ano As Short
        Public Property Diario As String
        Public Property TipoLancamento As String
        Public Property Descricao As String

        Public Property Numerador(Indice As Integer) As Integer
            Get
                Return pNumeradores(Indice)
            End Get
            Set(value As Integer)
                pNumeradores(Indice) = value
            End Set
        End Property
    End Class

    Public Class CblBEDiarioClass
        Inherits CblBEDiario
    End Class

    ''' <summary>A function of a year's functional chart (table PlanoFuncional).</summary>
    Public Class CblBEFuncao
        Inherits Nucleo.ObjectoBE
        Public Property Ano As Short
        Public Property Funcao As String
        Public Property Descricao As String
    End Class

    ''' <summary>A group of accounts (table GruposContas).</summary>
    Public Class CblBEGrupoContas
        Inherits Nucleo.ObjectoBE
        Public Property Grupo As String
        Public Property Descricao As String
    End Class

    ''' <summary>A VAT code of a year (table PlanoIva).</summary>
    Public Class CblBEIVA
        Inherits Nucleo.ObjectoBE
        Public Property Ano As Short
        Public Property IVA As String
        Public Property Descricao As String
    End Class

    ''' <summary>An alternative chart of accounts (table PlanosAlternativos).</summary>
    Public Class CblBEPlanoAlternativo
        Inherits Nucleo.ObjectoBE
        Public Property Codigo As String
        Public Property Descricao As String
    End Class

    ''' <summary>A stamp duty code of a year (table PlanoSelo).</summary>
    Public Class CblBESelo
        Inherits Nucleo.ObjectoBE
        Public Property Ano As Short
        Public Property Selo As String
        Public Property Descricao As String
    End Class

    ''' <summary>A document type (table DocumentosCBL) as numbered in a year and entry type (table
    ''' NumeradoresDocumentosCBL).</summary>
    Public Class CblBETipoDocumento
        Inherits Nucleo.ObjectoBE
        Public Property Ano As Short
        Public Property Documento As String
        Public Property TipoLancamento As String
        Public Property Descricao As String
    End Class

End Namespace

Namespace ICblBS900

    Partial Public Class ICblBS
        Public ReadOnly Property CentrosCusto As New ICblBSCentrosCusto(Erp)
        Public ReadOnly Property ContaPlanoAlternativo As New ICblBSContaPlanoAlternativo(Erp)
        Public ReadOnly Property GruposContas As New ICblBSGruposContas(Erp)
        Public ReadOnly Property PlanoAlternativo As New ICblBSPlanoAlternativo(Erp)
        Public ReadOnly Property PlanoFuncional As New ICblBSPlanoFuncional(Erp)
        Public ReadOnly Property PlanoIVA As New ICblBSPlanoIVA(Erp)
        Public ReadOnly Property PlanoSelo As New ICblBSPlanoSelo(Erp)
    End Class

    Public Class ICblBSCentrosCusto
        Inherits Nucleo.Gestor(Of CblBE900.CblBECentroCusto)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "PlanoCentros", "Ano", "Centro")
        End Sub
    End Class

    Public Class ICblBSContaPlanoAlternativo
        Inherits Nucleo.Gestor(Of CblBE900.CblBEContaPlanoAlternativo)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "PocsAlternativos", "Plano", "Ano", "Conta")
        End Sub

        Public Function ValidaRemocaoAno(Plano As Object, Ano As Object, Conta As Object, ByRef Erros As String) As Boolean
            Return ValidaRemocao(Plano, Ano, Conta, Erros)
        End Function
    End Class

    Public Class ICblBSGruposContas
        Inherits Nucleo.Gestor(Of CblBE900.CblBEGrupoContas)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "GruposContas", "Grupo")
        End Sub
    End Class

    Public Class ICblBSPlanoAlternativo
        Inherits Nucleo.Gestor(Of CblBE900.CblBEPlanoAlternativo)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "PlanosAlternativos", "Codigo")
        End Sub
    End Class

    Public Class ICblBSPlanoFuncional
        Inherits Nucleo.Gestor(Of CblBE900.CblBEFuncao)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "PlanoFuncional", "Ano", "Funcao")
        End Sub
    End Class

    Public Class ICblBSPlanoIVA
        Inherits Nucleo.Gestor(Of CblBE900.CblBEIVA)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "PlanoIva", "Ano", "IVA")
        End Sub
    End Class

    Public Class ICblBSPlanoSelo
        Inherits Nucleo.Gestor(Of CblBE900.CblBESelo)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "PlanoSelo", "Ano", "Selo")
        End Sub
    End Class

    ''' <summary>Journals as whole objects: the journal in Diarios, its counters of a year and entry
    ''' type in NumeradoresDiarios.</summary>
    Partial Public Class ICblBSDiarios

        Private Shared ReadOnly ChavesNumeradores As String() = {"Ano", "Diario", "TipoLancamento"}

        ''' <summary>The journal with its counters of Ano and TipoLancamento (0 while it has none).</summary>
        Public Overloads Function Edita(Ano As Object, Diario As Object, TipoLancamento As Object) As CblBE900.CblBEDiario
            Dim Resultado As CblBE900.CblBEDiario = MyBase.Edita(Diario)
            Resultado.Ano = CShort(Ano)
            Resultado.TipoLancamento = CStr(TipoLancamento)
            For Each Contadores As DataRow In Procura(Empresa.Tabela("NumeradoresDiarios"), ChavesNumeradores, {Ano, Diario, TipoLancamento})
                For i As Integer = 0 To 15
                    Dim C As DataColumn = Contadores.Table.Columns("Numerador" & i.ToString("00"))
                    If C IsNot Nothing AndAlso Not IsDBNull(Contadores(C)) Then Resultado.Numerador(i) = CInt(Contadores(C))
                Next
            Next
            Return Resultado
        End Function

        Public Overrides Function ValidaActualizacao(Diario As CblBE900.CblBEDiario, ByRef Erros As String, Optional ByRef Avisos As String = "") As Boolean
            If Vazio(Diario.Diario) OrElse Diario.Ano = 0 OrElse Vazio(Diario.TipoLancamento) Then
                Erros &= NomeTabela & ": o diário, o ano e o tipo de lançamento são obrigatórios." & vbCrLf
                Return False
            End If
            Return True
        End Function

        ''' <summary>Writes the journal's description and its counters, without saving.</summary>
        Protected Overrides Function Gravar(Diario As CblBE900.CblBEDiario) As DataRow
            Dim Linha As DataRow = Registo(Tabela(True), {"Diario"}, {Diario.Diario})
            Escrever(Linha, "Descricao", Diario.Descricao, GetType(String))
            Dim Contadores As DataRow = Registo(Empresa.Tabela("NumeradoresDiarios", True), ChavesNumeradores, {Diario.Ano, Diario.Diario, Diario.TipoLancamento})
            For i As Integer = 0 To 15
                Escrever(Contadores, "Numerador" & i.ToString("00"), Diario.Numerador(i), GetType(Integer))
            Next
            Return Linha
        End Function

        ''' <summary>Removes the journal and its counters.</summary>
        Public Overrides Sub Remove(ParamArray Chaves() As Object)
            For Each Contadores As DataRow In Procura(Empresa.Tabela("NumeradoresDiarios"), {"Diario"}, Chaves)
                Contadores.Delete()
            Next
            MyBase.Remove(Chaves)
        End Sub
    End Class

    ''' <summary>Document types as whole objects: the type in DocumentosCBL, its numbering of a year
    ''' and entry type in NumeradoresDocumentosCBL.</summary>
    Partial Public Class ICblBSTiposDocumento

        Private Shared ReadOnly ChavesNumeradores As String() = {"Documento", "Ano", "TipoLancamento"}

        Public Overloads Function Edita(Ano As Object, Documento As Object, TipoLancamento As Object) As CblBE900.CblBETipoDocumento
            Dim Resultado As CblBE900.CblBETipoDocumento = MyBase.Edita(Documento)
            Resultado.Ano = CShort(Ano)
            Resultado.TipoLancamento = CStr(TipoLancamento)
            Return Resultado
        End Function

        Public Overrides Function ValidaActualizacao(Tipo As CblBE900.CblBETipoDocumento, ByRef Erros As String, Optional ByRef Avisos As String = "") As Boolean
            If Vazio(Tipo.Documento) OrElse Tipo.Ano = 0 OrElse Vazio(Tipo.TipoLancamento) Then
                Erros &= NomeTabela & ": o documento, o ano e o tipo de lançamento são obrigatórios." & vbCrLf
                Return False
            End If
            Return True
        End Function

        ''' <summary>Writes the type's description and its numbering, without saving.</summary>
        Protected Overrides Function Gravar(Tipo As CblBE900.CblBETipoDocumento) As DataRow
            Dim Linha As DataRow = Registo(Tabela(True), {"Documento"}, {Tipo.Documento})
            Escrever(Linha, "Descricao", Tipo.Descricao, GetType(String))
            Registo(Empresa.Tabela("NumeradoresDocumentosCBL", True), ChavesNumeradores, {Tipo.Documento, Tipo.Ano, Tipo.TipoLancamento})
            Return Linha
        End Function

        ''' <summary>Removes the document type and its numbering.</summary>
        Public Overrides Sub Remove(ParamArray Chaves() As Object)
            For Each Numeracao As DataRow In Procura(Empresa.Tabela("NumeradoresDocumentosCBL"), {"Documento"}, Chaves)
                Numeracao.Delete()
            Next
            MyBase.Remove(Chaves)
        End Sub
    End Class

End Namespace

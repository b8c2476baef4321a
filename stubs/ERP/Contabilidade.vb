' Stand-in for the ERP's accounting module (Interop.CblBE900 business objects and Interop.ICblBS900
' managers) over the stand-in's company tables (Nucleo.vb).
Namespace CblBE900

    ''' <summary>An account of the chart of accounts (table PlanoContas).</summary>
    Public Class CblBEConta
        Inherits Nucleo.ObjectoBE
        Public Property Ano As Short
        Public Property Conta As String
        Public Property Descricao As String
        ''' <summary>M movement, R razão, I integradora.</summary>
        Public Property TipoConta As String
    End Class

    ''' <summary>An entry document (table CabecMovCBL) with its lines (table Movimentos).</summary>
    Public Class CblBEDocumento
        Inherits Nucleo.ObjectoBE
        Public Property Ano As Short
        Public Property Mes As Short
        Public Property Dia As Short
        Public Property Data As Date
        Public Property Diario As String
        ''' <summary>Numbered by Actualiza when 0.</summary>
        Public Property NumDiario As Integer
        Public Property TipoLancamento As String
        Public Property Doc As String
        Public Property NumDoc As String
        Public Property Descricao As String
        Public ReadOnly Property LinhasGeral As New Nucleo.Coleccao(Of CblBELinhaDocGeral)
    End Class

    Public Class CblBELinhaDocGeral
        Inherits Nucleo.ObjectoBE
        Public Property Conta As String
        ''' <summary>"D" debit or "C" credit.</summary>
        Public Property Natureza As String
        Public Property Valor As Double
        Public Property Descricao As String
        ''' <summary>"C" customer or "F" supplier, with Entidade, on a line of the entity's account.</summary>
        Public Property TipoEntidade As String
        Public Property Entidade As String
    End Class

End Namespace

Namespace ICblBS900

    ''' <summary>The accounting module of the ERP object.</summary>
    Public Class ICblBS
        Inherits Nucleo.Modulo

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub

        Public ReadOnly Property TiposLancamento As New ICblBSTiposLancamento(Erp)
        Public ReadOnly Property Diarios As New ICblBSDiarios(Erp)
        Public ReadOnly Property TiposDocumento As New ICblBSTiposDocumento(Erp)
        Public ReadOnly Property PlanoContas As New ICblBSPlanoContas(Erp)
        Public ReadOnly Property ExerciciosCBL As New ICblBSExerciciosCBL(Erp)
        Public ReadOnly Property Documentos As New ICblBSDocumentos(Erp)
        Public ReadOnly Property Params As New ICblBSParams(Erp)
    End Class

    Public Class ICblBSTiposLancamento
        Inherits Nucleo.GestorTabela

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "TiposLancamento", "TipoLancamento")
        End Sub

        ''' <summary>Every entry type. The callers pass -1; what else the argument selects is not known
        ''' from them, so it is not used.</summary>
        Public Function ListaTiposLancamento(Optional Opcao As Integer = -1) As StdBE900.StdBELista
            Return Lista("TipoLancamento", "Descricao")
        End Function
    End Class

    Public Class ICblBSDiarios
        Inherits Nucleo.Gestor(Of CblBE900.CblBEDiario)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Diarios", "Diario")
        End Sub

        Public Function LstDiarios() As StdBE900.StdBELista
            Return Lista("Diario", "Descricao")
        End Function
    End Class

    Public Class ICblBSTiposDocumento
        Inherits Nucleo.Gestor(Of CblBE900.CblBETipoDocumento)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "DocumentosCBL", "Documento")
        End Sub

        Public Function LstTiposDocumento() As StdBE900.StdBELista
            Return Lista("Documento", "Descricao")
        End Function
    End Class

    Public Class ICblBSPlanoContas
        Inherits Nucleo.Gestor(Of CblBE900.CblBEConta)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "PlanoContas", "Ano", "Conta")
        End Sub

        ''' <summary>The accounts of every year.</summary>
        Public Function LstContas() As StdBE900.StdBELista
            Return Lista("Ano", "Conta", "Descricao", "TipoConta")
        End Function
    End Class

    Public Class ICblBSExerciciosCBL
        Inherits Nucleo.GestorTabela

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "ExerciciosCBL", "Ano")
        End Sub

        Public Function LstExercicios() As StdBE900.StdBELista
            Return Lista("Ano")
        End Function

        ''' <summary>The latest fiscal year, 0 when there is none.</summary>
        Public Function DaUltimoAno() As Integer
            Dim Anos As DataTable = Tabela()
            If Anos Is Nothing Then Return 0
            Return Anos.Select().Select(Function(L) CInt(L("Ano"))).DefaultIfEmpty(0).Max()
        End Function
    End Class

    ''' <summary>Accounting parameters (table ParametrosCBL, one row).</summary>
    Public Class ICblBSParams
        Inherits Nucleo.GestorTabela

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "ParametrosCBL")
        End Sub

        Public ReadOnly Property TipoLancamentoBase As String
            Get
                Dim Parametros As DataTable = Tabela()
                If Parametros Is Nothing OrElse Parametros.Rows.Count = 0 Then Return ""
                Return Convert.ToString(Parametros.Rows(0)("TipoLancamentoBase"))
            End Get
        End Property
    End Class

    Public Class ICblBSDocumentos
        Inherits Nucleo.GestorDocumento(Of CblBE900.CblBEDocumento, CblBE900.CblBELinhaDocGeral)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "CabecMovCBL", "Movimentos", "LinhasGeral", "Ano", "Diario", "NumDiario", "TipoLancamento")
        End Sub

        ''' <summary>A document with NumDiario 0 gets the next number of its year, journal and entry type.</summary>
        Protected Overrides Sub Numera(Documento As CblBE900.CblBEDocumento)
            If Documento.NumDiario > 0 Then Exit Sub
            Documento.NumDiario = Procura(Tabela(), ColunasChave, {Documento.Ano, Documento.Diario}).
                Where(Function(L) Nucleo.Empresa.Igual(L("TipoLancamento"), Documento.TipoLancamento)).
                Select(Function(L) CInt(L("NumDiario"))).DefaultIfEmpty(0).Max() + 1
        End Sub
    End Class

End Namespace

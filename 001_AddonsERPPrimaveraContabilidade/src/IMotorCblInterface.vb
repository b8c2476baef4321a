' Contract for the accounting-side engine: loading journals, a fiscal year's chart of accounts and
' document types, checking that each exists, adapting the chart and importing movements, with the
' last two reporting success as a Boolean.
Imports SAFTPT
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid

Interface IMotorCblInterface

    Sub CarregaDiarios()

    Sub CarregaPlanoContas(Exercicio As Integer)

    Sub CarregaTiposDocumento()

    Function ExercicioExiste(Exercicio As Integer) As Boolean

    Function DiarioExiste(Diario As String) As Boolean

    Function TipoDocumentoExiste(TipoDocumento As String) As Boolean

    Function AdaptarPlano() As Boolean

    Function ImportarMovimentos() As Boolean

    ReadOnly Property TipoLancamentoBase As String

    Sub ObterChavesMovimentos()

    ReadOnly Property DaUltimoAno As Integer
    Function ObterExercicios() As Integer()

    Function ObterTiposLancamento() As String()

End Interface

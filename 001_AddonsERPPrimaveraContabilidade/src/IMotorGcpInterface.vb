' Contract for the commercial-side engine: loading customers, suppliers, entities and countries,
' checking a country and creating entities. Morada fills two ByRef address strings from one text
' and returns a Boolean.
Imports SAFTPT
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid

Interface IMotorGcpInterface

    Sub CarregaClientes()

    Sub CarregaEntidades()

    Sub CarregaPaises()

    Sub CarregaFornecedores()

    Function PaisExiste(Pais As String) As Boolean

    ReadOnly Property NIF As String

    Function Morada(Texto As String, ByRef Morada1 As String, ByRef Morada2 As String) As Boolean
    Function CriarEntidades() As Boolean


    ReadOnly Property NumeroCaracteresCodigoEntidades As Integer


End Interface

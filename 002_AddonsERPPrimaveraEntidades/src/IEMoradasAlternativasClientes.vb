' Handles customers' alternate addresses as rows, reading and writing them through the ERP's
' MoradasAlternativas service. Every service call starts with TipoEntidade, so all reads, checks,
' saves and removals here apply to customer addresses. The list supplies pairs of customer and
' address code, while rows are keyed by Entidade and MoradaAlternativa. ObterObjecto chooses
' between editing and creating before AtualizaInterno and ValidoInterno hand the record to the
' service.
Imports Interop
Imports Microsoft.SqlServer.Management

''' <summary>
''' Classe Para manipular Moradas Alternativas dos Clientes
''' </summary>
Friend Class IEMoradasAlternativasClientes
    Inherits ImportadorEntidade

    ' ************************************************************************************************
    ' DECLARAÇÕES
    ' ************************************************************************************************

    Protected TipoEntidade As String = "C"

    ' ************************************************************************************************
    ' CONSTRUTORES
    ' ************************************************************************************************

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarNome("Moradas Alternativas")
        Me.RegistarNomePai({"Gerais", "Terceiros", "Clientes"})
        Me.RegistarNomeTabelaSQL("MoradasAlternativasClientes")
        ' The row key is Entidade, while the list reads a Cliente column. Both values go into the
        ' same Edita position, so a listed customer and a row's Entidade address the same record.
        Me.RegistarColunaChave("Entidade")
        Me.RegistarColunaChave("MoradaAlternativa")
        Me.Entidade = New GcpBE900.GcpBEMoradaAlternativaClass()
        Me.GestorEntidade = ERP.Comercial.MoradasAlternativas
        ' The user-field definitions are fetched for the customer entity type only.
        Me.DefCamposUtil = ERP.Comercial.MoradasAlternativas.DaDefCamposUtil(TipoEntidade)
    End Sub

    ' ************************************************************************************************
    ' PROPRIEDADES
    ' ************************************************************************************************

    ''' <summary>
    ''' Gestor de Moradas Alternativas
    ''' </summary>
    Protected ReadOnly Property Gestor() As IGcpBS900.IGcpBSMoradasAlternativas
        Get
            Return CType(Me.GestorEntidade, IGcpBS900.IGcpBSMoradasAlternativas)
        End Get
    End Property

    ' ************************************************************************************************
    ' ATUALIZA INTERNO
    ' ************************************************************************************************

    ''' <summary>
    ''' Implementação da Gravação de uma Morada Alternativa no ERP
    ''' </summary>
    ''' <param name="Linha">Não implementado nesta classe</param>
    ''' <param name="Avisos">Não implementado nesta classe</param>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' An exception from the save becomes the error message instead of propagating.
            Gestor.Actualiza(CType(Objecto, GcpBE900.GcpBEMoradaAlternativa))
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ' ************************************************************************************************
    ' LISTA
    ' ************************************************************************************************

    Public Function Lista() As List(Of Tuple(Of String, String))
        ' Reads the Cliente and MoradaAlternativa columns of the table registered in the
        ' constructor; each tuple is one address, customer first.
        Return Me.ObterListaTupple({"Cliente", "MoradaAlternativa"}, NomeTabelaSQL, "")
    End Function

    ' ************************************************************************************************
    ' DO ERP INTERNO
    ' ************************************************************************************************

    ''' <summary>
    ''' Implementação da leitura de uma Morada Alternativa do Erp
    ''' </summary>
    ''' <returns>True ou False</returns>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim i As Integer
            Dim Continuar As Boolean
            Dim Lista = Me.Lista()
            For Each c In Lista
                i += 1
                ' Continuar comes back from the progress report and is checked before each address is
                ' read.
                Me.RaiseProgresso(i, Lista.Count, Continuar)
                If Not Continuar Then Return False
                ' Item1 is the customer and Item2 the address code, and the loaded address is
                ' added as one row.
                Me.AdicionarLinhaAPartirDeObjecto(Gestor.Edita(TipoEntidade, c.Item1, c.Item2), ParaDiff)
                ' Ends after Max addresses; for example, Max = 5 returns True after five rows even
                ' if more remain.
                If i >= Max Then Exit For
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ' ************************************************************************************************
    ' EXISTE
    ' ************************************************************************************************

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            ' CStr on a DBNull cell throws, and the catch shows a message and answers False.
            ' ObterObjecto then goes on to build a new address.
            Return Gestor.Existe(TipoEntidade, CStr(Linha("Entidade")), CStr(Linha("MoradaAlternativa")))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Validation messages come back in Erros, and an exception replaces them with its own
            ' text.
            Gestor.ValidaActualizacao(CType(Objecto, GcpBE900.GcpBEMoradaAlternativa), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ' ************************************************************************************************
    ' OBTER OBJECTO
    ' ************************************************************************************************

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Me.Existe(Linha) Then
                Return Gestor.Edita(TipoEntidade, Linha("Entidade"), Linha("MoradaAlternativa"))
            Else
                ' An address that is not found becomes a new blank entity, created when it is
                ' saved.
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ' ************************************************************************************************
    ' REMOVE
    ' ************************************************************************************************

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Removes by type, customer and address code. A failure shows a message box, returns
            ' False and leaves Erros unchanged.
            Gestor.Remove(TipoEntidade, Linha("Entidade"), Linha("MoradaAlternativa"))
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

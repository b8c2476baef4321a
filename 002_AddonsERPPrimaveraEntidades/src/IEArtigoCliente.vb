' Maps article and customer pairs to rows and back, using the ERP's ArtigosClientes service to
' read, validate, save and remove them. Artigo and Cliente together form the key, so every service
' call passes both values. ObterObjecto decides between editing an existing pair and creating a
' new one before the base class fills and saves it.
Imports Interop
Imports Microsoft.SqlServer.Management

''' <summary>
''' Classe genérica para Actualizar Artigos no ERP
''' </summary>
Friend Class IEArtigoCliente
    Inherits ImportadorEntidade

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarNome("Artigos")
        Me.RegistarNomePai({"Gerais", "Terceiros", "Clientes"})
        Me.RegistarNomeTabelaSQL("ArtigoCliente")
        Me.RegistarColunaChave("Artigo")
        Me.RegistarColunaChave("Cliente")
        Me.Entidade = New GcpBE900.GcpBeArtigoClienteClass()
        Me.GestorEntidade = ERP.Comercial.ArtigosClientes
        Me.DefCamposUtil = ERP.Comercial.ArtigosClientes.DaDefCamposUtil()
    End Sub

    Protected ReadOnly Property Gestor() As IGcpBS900.IGcpBSArtigosClientes
        Get
            Return CType(Me.GestorEntidade, IGcpBS900.IGcpBSArtigosClientes)
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Me.Gestor.Actualiza(CType(Objecto, GcpBE900.GcpBeArtigoCliente))
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Function Lista() As List(Of Tuple(Of String, String))
        ' With no arguments, the columns and table come from the base class. Below, Item1 is used
        ' as the article and Item2 as the customer.
        Return Me.ObterListaTupple()
    End Function

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim i As Integer
            Dim Continuar As Boolean
            Dim Lista = Me.Lista()
            For Each c In Lista
                i += 1
                Me.RaiseProgresso(i, Lista.Count, Continuar)
                If Not Continuar Then Return False
                ' Each pair's record is loaded and added as one row.
                Me.AdicionarLinhaAPartirDeObjecto(Me.Gestor.Edita(c.Item1, c.Item2), ParaDiff)
                ' Exits once i reaches Max. With Max = 10 and 50 pairs, ten rows are read and the
                ' method returns True.
                If i >= Max Then Exit For
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            ' CStr on a DBNull cell throws; the catch shows a message and reports the pair as not
            ' existing.
            Return Me.Gestor.Existe(CStr(Linha("Artigo")), CStr(Linha("Cliente")))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Me.Gestor.ValidaActualizacao(CType(Objecto, GcpBE900.GcpBeArtigoCliente), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Me.Existe(Linha) Then
                Return Me.Gestor.Edita(Linha("Artigo"), Linha("Cliente"))
            Else
                ' A pair that is not found yields a blank entity of the registered type, so saving
                ' it creates the pair.
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Removal happens only after validation succeeds. A refusal leaves its reasons in
            ' Erros and returns False.
            If Me.Gestor.ValidaRemocao(Linha("Artigo"), Linha("Cliente"), Erros) Then
                Me.Gestor.Remove(Linha("Artigo"), Linha("Cliente"))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

' Moves suppliers between the ERP and a data table, keyed by the single column "Fornecedor". The
' constructor registers the names, the three-level parent path, the SQL table and the key. It then
' binds the supplier entity, the Fornecedores service and its user-field definitions.
' ObterDoERPInterno loads each listed key with Edita and adds it as a row. Existe, ObterObjecto
' and RemoverInterno use the first key column for their lookups, and errors in the lookup methods
' are shown in a message box.
Imports Addons.ERP.Primavera.Partilhado

Friend Class IEFornecedores
    Inherits ImportadorEntidade

    ''' <summary>
    ''' IEFornecedores
    ''' </summary>
    ''' <param name="ERP"></param>
    ''' <param name="SMO"></param>
    ''' <remarks></remarks>
    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarNome("Fornecedores")
        RegistarNomePai("Gerais", "Terceiros", "Fornecedores")
        RegistarNomeTabelaSQL("Fornecedores")
        ' This is the only key, so ColunasChave(0) and ColunasChave.First() below read the same
        ' column.
        RegistarColunaChave("Fornecedor")


        Entidade = New Interop.GcpBE900.GcpBEFornecedorClass()
        GestorEntidade = ERP.Comercial.Fornecedores
        DefCamposUtil = CType(ERP.Comercial.Fornecedores, Interop.IGcpBS900.IGcpBSFornecedores).DaDefCamposUtil()
    End Sub


    ''' <summary>
    ''' GestorEntidade must hold an IGcpBSFornecedores, or this cast throws.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSFornecedores
        Get
            Return CType(GestorEntidade, Interop.IGcpBS900.IGcpBSFornecedores)
        End Get
    End Property

    ''' <summary>
    ''' Actualiza takes no warnings argument here, so Avisos is never filled. Exceptions set Erros
    ''' to their message.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Stops with False when Continuar is False after a progress report. Max limits how many rows
    ''' are added: with Max 1, only the first supplier is loaded.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Lista As List(Of Tuple(Of String)) = Me.Lista()
            Dim Cont = 0
            Dim Continuar As Boolean

            For Each Tuple In Lista
                Cont += 1
                RaiseProgresso(Cont, Lista.Count, Continuar)
                If Not Continuar Then Return False
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Tuple.Item1), ParaDiff)
                If Cont >= Max Then Exit For
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any exception is shown to the user and treated as "not found".
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave(0)))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The service writes its validation messages into Erros.
    ''' </summary>
    Protected Overrides Sub ValidoInterno(Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' An existing supplier is opened for editing, and a missing one becomes a new EntidadeType
    ''' instance. On error it returns Nothing.
    ''' </summary>
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave(0)))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Removal runs only when ValidaRemocao returns True; its messages go into Erros.
    ''' </summary>
    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            If Gestor.ValidaRemocao(Linha(ColunasChave.First()), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First()))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function


End Class

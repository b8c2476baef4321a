' Moves current-account document types between the ERP and a data table, keyed by the single
' column "Documento". The constructor registers that key, the display names and the SQL table,
' then binds the entity instance, the TabCCorrentes service and its user-field definitions.
' ObterDoERPInterno walks the key list, loads each record with Edita and adds it as a row. Existe,
' ObterObjecto and RemoverInterno all look up records by the first key column. Validation and
' update failures go into Erros, while the other methods show the exception in a message box and
' return False or Nothing.
Imports Addons.ERP.Primavera.Partilhado

Friend Class IEDocumentosContaCorrente
    Inherits ImportadorEntidade

    ''' <summary>
    ''' IEDocumentosContaCorrente
    ''' </summary>
    ''' <param name="ERP"></param>
    ''' <param name="SMO"></param>
    ''' <remarks></remarks>
    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        ' Existe, ObterObjecto and RemoverInterno read ColunasChave.First(), so this registration
        ' must stay.
        RegistarColunaChave("Documento")

        RegistarNome("Conta Corrente")
        RegistarNomePai("Documentos & Séries", "Documentos")
        RegistarNomeTabelaSQL("DocumentosCCT")

        Entidade = New Interop.GcpBE900.GcpBETabCCorrentesClass()
        GestorEntidade = ERP.Comercial.TabCCorrentes
        ' Reads the user-field definitions once, when the object is built.
        DefCamposUtil = CType(ERP.Comercial.TabCCorrentes, Interop.IGcpBS900.IGcpBSTabCCorrentes).DaDefCamposUtil()
    End Sub


    ''' <summary>
    ''' Casts the stored service on each access, so GestorEntidade must hold an IGcpBSTabCCorrentes.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSTabCCorrentes
        Get
            Return CType(GestorEntidade, Interop.IGcpBS900.IGcpBSTabCCorrentes)
        End Get
    End Property


    ''' <summary>
    ''' Passes Avisos by reference so the service can return warnings. An exception replaces Erros
    ''' with its message.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Progress is reported before each record using the full list count. When Continuar is False
    ''' the method returns False and keeps the rows added so far. Max caps the load: with 10 keys
    ''' and Max 3, the loop stops after the third row.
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
    ''' A failed lookup is shown to the user and counted as "does not exist".
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave.First()))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Loads an existing record for editing, or creates an empty instance of EntidadeType for a new
    ''' one.
    ''' </summary>
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First()))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' ValidaRemocao fills Erros and must succeed before Remove is called; Avisos is left
    ''' unchanged.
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

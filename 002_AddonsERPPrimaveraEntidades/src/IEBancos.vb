' Maps the ERP's bank records to and from rows of a "Bancos" table, keyed by the "Banco" column.
' The constructor registers the names, the key column and the SQL table with the base importer,
' then sets the entity prototype, the ERP bank manager and its user-field definitions. The
' overrides supply the per-entity steps: read every bank from the ERP into rows, check existence,
' validate, save, load or create an object for a row, and remove. Failures come back either as
' text in the ByRef Erros string or as a message box with a False or Nothing result.
Imports System.Data
Imports Interop.ErpBS900

Friend Class IEBancos

    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarColunaChave("Banco")
        RegistarNomePai("Tesouraria", "Caixa/Bancos")
        RegistarNome("Bancos")
        RegistarNomeTabelaSQL("Bancos")
        Entidade = New Interop.GcpBE900.GcpBEBanco
        GestorEntidade = ERP.Comercial.Bancos
        DefCamposUtil = ERP.Comercial.Bancos.DaDefCamposUtil
    End Sub

    ''' <summary>
    ''' Exposes the shared GestorEntidade as the bank manager interface, so the overrides below call
    ''' it with typed methods.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSBancos
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Warnings from the ERP go into Avisos, and an exception overwrites Erros with its
            ' message rather than appending to it.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim todos = Me.Lista
            Dim i = 0
            Dim continuar As Boolean

            ' Each Lista entry's Item1 is the key passed to Edita. With Max = 3 and ten banks,
            ' three rows are added and the function returns True.
            For Each n In todos
                i += 1
                RaiseProgresso(i, todos.Count, continuar)
                ' The progress handler sets continuar; leaving it False cancels the read and
                ' returns False.
                If continuar = False Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(n.Item1), ParaDiff)
                If i >= Max Then
                    Return True
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            ' Only the first key column is used, and an exception counts as "does not exist".
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            Else
                ' A row with no matching bank gets a fresh instance of the entity type, so saving
                ' it creates a new record.
                Return Activator.CreateInstance(EntidadeType)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only once the ERP accepts the removal, and its reasons for refusing are
            ' left in Erros.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
                Return True
            End If

            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

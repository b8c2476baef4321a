' Moves the ERP's bank accounts between the ERP and rows of a "ContasBancarias" table, keyed by
' the "Conta" column. The constructor registers the display names and the key with the base
' importer, then sets the account entity prototype, the ERP account manager and its user-field
' definitions. The overrides read every account into rows, check existence, validate, update, load
' or create the object for a row, and delete after validation. Errors are returned in Erros or
' shown in a message box.
Imports System.Data
Imports Interop.ErpBS900

Friend Class IEContasBancarias

    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        RegistarNome("Contas Bancárias")
        RegistarNomePai("Tesouraria", "Caixa/Bancos")
        RegistarNomeTabelaSQL("ContasBancarias")
        RegistarColunaChave("Conta")

        Entidade = New Interop.GcpBE900.GcpBEContaBancaria
        GestorEntidade = ERP.Comercial.ContasBancarias
        DefCamposUtil = ERP.Comercial.ContasBancarias.DaDefCamposUtil
    End Sub

    ''' <summary>
    ''' Casts the shared manager to the bank-account interface, which the overrides below all use.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSContasBancarias
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Warnings go into Avisos. On an exception, Erros holds only that exception's message.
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

            ' The loop stops early in two ways: cancellation through the progress callback returns
            ' False, and reaching Max rows returns True. The default Max is large enough that, in
            ' practice, this means "all rows".
            For Each n In todos
                i += 1
                RaiseProgresso(i, todos.Count, continuar)
                If continuar = False Then
                    Return False
                End If

                ' The account is loaded with Edita, using the key from the listing, before its row
                ' is added.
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
            ' Existence is checked on the first key column alone. An exception shows its text and
            ' is treated as "not found".
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' The ERP writes its validation messages directly into Erros.
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            ' An existing account is loaded for editing. Otherwise a blank entity is created to be
            ' filled from the row.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' The removal check must pass before Remove is called. A failed check leaves its text
            ' in Erros and returns False.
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

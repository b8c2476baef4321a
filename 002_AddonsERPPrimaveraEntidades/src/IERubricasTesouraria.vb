' Imports treasury headings keyed by a single Rubrica column, using the ERP RubricasTesouraria
' service set as GestorEntidade in the constructor. Rows are loaded from the ERP list, then each
' is read into an existing or new object, validated, updated, or removed through that service.
Imports Interop.StdBE900
Imports Interop.GcpBE900
Imports Interop.IGcpBS900
Class IERubricasTesouraria
    Inherits ImportadorEntidade
    Protected ReadOnly Property Gestor() As IGcpBSRubricasTesouraria
        Get
            Return GestorEntidade
        End Get
    End Property

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarColunaChave("Rubrica")
        Me.RegistarNome("Rubricas de Tesouraria")
        Me.RegistarNomePai("Tesouraria")
        Me.RegistarNomeTabelaSQL("RubricasTesouraria")
        Entidade = New GcpBERubricaTesouraria
        GestorEntidade = ERP.Comercial.RubricasTesouraria
        DefCamposUtil = ERP.Comercial.RubricasTesouraria.DaDefCamposUtil()
    End Sub
    ''' <summary>
    ''' Only errors are reported; Avisos is left unchanged.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto)
        Catch ex As System.Exception
            Erros = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Progress is reported before each item as count out of the list size, and the callback can
    ''' stop the load by leaving Continuar False. Max caps the rows added: with Max 10, the tenth
    ''' item is added and the method returns True.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Lista = Me.Lista()
            Dim count = 0
            For Each RubricaTesouraria In Lista
                count += 1
                Dim Continuar As Boolean
                RaiseProgresso(count, Lista.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                ' Item1 of each list tuple is the heading key passed to Edita.
                Dim Objecto = Gestor.Edita(RubricaTesouraria.Item1)
                AdicionarLinhaAPartirDeObjecto(Objecto, ParaDiff)

                If count >= Max Then
                    Return True
                End If

            Next
            Return True
        Catch ex As System.Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks up the first key column. An exception shows a message and returns False, which makes
    ''' ObterObjecto create a new object.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As System.Exception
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
    ''' <summary>
    ''' An existing heading is loaded for editing; otherwise a new instance of EntidadeType is
    ''' created.
    ''' </summary>
    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As System.Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Remove is called only when ValidaRemocao returns True; otherwise its reasons remain in Erros
    ''' and False is returned.
    ''' </summary>
    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
                Return True
            Else
                Return False
            End If


        Catch ex As System.Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

' Maps job-position (Cargos) records between the ERP human-resources module and DataRows, keyed on
' the Cargo column. The constructor registers the key, names, SQL table, an empty entity prototype
' and the ERP manager, and every override goes through Gestor. Reading walks Lista and loads each
' record with Edita into a row. Writing turns a row into an object with ObterObjecto, then
' validates and updates it, and removal validates before deleting. Update and validation errors
' come back in Erros, while the other overrides show a message box and return False or Nothing.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.ErpBS900
Imports Interop.RhpBE900
Imports Microsoft.SqlServer.Management.Smo

Friend Class IECargos
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As ErpBS, ByVal SMO As Server)
        MyBase.New(ERP, SMO)
        Me.RegistarColunaChave("Cargo")
        Me.RegistarNome("Cargos")
        Me.RegistarNomePai({"Recursos Humanos", "Estrutura Organizacional"})
        Me.RegistarNomeTabelaSQL("Cargos")
        Me.Entidade = New RhpBECargoClass()
        Me.GestorEntidade = ERP.RecursosHumanos.Cargos
        Me.DefCamposUtil = ERP.RecursosHumanos.Cargos.DaDefCamposUtil()
    End Sub

    ''' <summary>
    ''' Exposes GestorEntidade as the Cargos manager interface, converting it on each access.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IRhpBS900.IRhpBSCargos
        Get
            Return Me.GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Avisos is passed on so the ERP can return warnings, and an exception replaces Erros
            ' with its message instead of propagating.
            Me.Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Itens = Me.Lista()
            Dim i As Integer = 0
            For Each Item In Itens
                i += 1
                Dim Continuar As Boolean
                ' Continuar starts as False, so the loop goes on only if RaiseProgresso sets it to
                ' True; otherwise the read stops and reports False.
                RaiseProgresso(i, Itens.Count, Continuar)
                If Not Continuar Then Return False
                AdicionarLinhaAPartirDeObjecto(Me.Gestor.Edita(Item.Item1), ParaDiff)
                ' The cap is checked after a row is added, so Max = 1 yields one row and Max = 0
                ' still yields one.
                If i >= Max Then
                    Return True
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Me.Gestor.Existe(Linha(ColunasChave.First()))
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Me.Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Me.Gestor.Edita(Linha(ColunasChave.First()))
            End If
            Return Activator.CreateInstance(Me.EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            If Me.Gestor.ValidaRemocao(Linha(ColunasChave.First()), Erros) Then
                Me.Gestor.Remove(Linha(ColunasChave.First()))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function
End Class

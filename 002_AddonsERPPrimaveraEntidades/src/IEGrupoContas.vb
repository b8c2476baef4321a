' Maps account groups between DataRow-based import rows and the ERP accounting module's
' GruposContas manager through the ImportadorEntidade hooks. The constructor registers "Grupo" as
' the only key column, sets the display name, parent path and SQL table, and sets the entity
' prototype, manager and user-field definitions. Every override reads the key from the first
' registered key column. Manager exceptions are turned into Erros text on save and validation, and
' into a message box with a False or Nothing result on lookups and removal.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.CblBE900
Imports Interop.ICblBS900
Imports Interop.ErpBS900
Imports Interop.StdBE900
Imports Microsoft.SqlServer.Management.Smo
Imports System.Data.SqlClient

Partial Friend Class IEGrupoContas
    Inherits ImportadorEntidade
    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)
        RegistarColunaChave("Grupo")
        RegistarNome("Grupos Contas")
        RegistarNomePai({"Contabilidade", "Planos"})
        RegistarNomeTabelaSQL("GruposContas")
        Entidade = New CblBEGrupoContas()
        GestorEntidade = ERP.Contabilidade.GruposContas
        DefCamposUtil = CType(ERP.Contabilidade.GruposContas, Interop.ICblBS900.ICblBSGruposContas).DaDefCamposUtil
    End Sub
    Protected ReadOnly Property Gestor As ICblBSGruposContas
        Get
            Return CType(GestorEntidade, ICblBSGruposContas)
        End Get
    End Property
    ''' <summary>
    ''' An exception from Actualiza becomes the Erros text. Avisos is never written here.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(CType(Objecto, CblBEGrupoContas))
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Walks Me.Lista and loads each group with Edita on its first tuple item. The counter is
    ''' raised before the progress event, so with Max = 3 the third row is added and then True is
    ''' returned. Stops with False once Continuar comes back False.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim i As Integer
            Dim DadosOrigem = Me.Lista
            Dim Continuar As Boolean
            For Each Obj In DadosOrigem
                i += 1
                RaiseProgresso(i, DadosOrigem.Count, Continuar)
                If Not Continuar Then Return False
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Obj.Item1), ParaDiff)
                If i = Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            ' The lookup fails soft: any exception is shown and reported as "not found".
            Return CBool(Gestor.Existe(Linha(ColunasChave.First())))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(CType(Objecto, CblBEGrupoContas), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' An existing group is loaded with its stored values. Otherwise a blank EntidadeType
            ' instance is created, so the row is treated as a new record.
            If Existe(Linha) Then Return Gestor.Edita(Linha(ColunasChave.First()))
            Return Activator.CreateInstance(EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only when ValidaRemocao accepts the key. A refusal leaves its reason in
            ' Erros and returns False.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First()), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First()))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

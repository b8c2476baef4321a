' Moves Intrastat goods records between the Primavera ERP and the importer's rows, keyed on the
' single column Mercadoria. The constructor registers the key, names and SQL table with the base
' ImportadorEntidade and hands it the ERP manager. Every overridden read, existence check,
' validation, update and removal then goes through that manager, cast to
' _IGcpBSIntrastatMercadoria. ObterObjecto relies on Existe to choose between loading the stored
' record and creating a blank one. Update and validation failures land in the Erros text, while
' the other overrides show a message box and return False or Nothing.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.ErpBS900
Imports Interop.GcpBE900
Imports Interop.IGcpBS900
Imports Interop.StdBE900
Imports Microsoft.SqlServer.Management.Smo

Friend Class IEIntrastatMercadoria
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        Me.RegistarColunaChave("Mercadoria")
        Me.RegistarNome("Mercadoria")
        ' Parent names are given as a path of two levels, here Gerais and then Intrastat.
        Me.RegistarNomePai({"Gerais", "Intrastat"})
        Me.RegistarNomeTabelaSQL("IntrastatMercadoria")
        Me.Entidade = New GcpBEIntMercadoriaClass()
        Me.GestorEntidade = ERP.Comercial.IntrastatMercadoria
        Me.DefCamposUtil = CType(ERP.Comercial.IntrastatMercadoria, _IGcpBSIntrastatMercadoria).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As IGcpBSIntrastatMercadoria
        Get
            Return Me.GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Unlike Unidades and Zonas, this manager's Actualiza also takes Avisos, so warnings
            ' raised while saving reach the caller.
            CType(Me.Gestor, _IGcpBSIntrastatMercadoria).Actualiza(CType(Objecto, GcpBEIntMercadoria), Avisos)
        Catch e As Exception
            Erros = e.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try

            Dim Lst = Me.Lista

            Dim Contador = 0
            Dim Continuar = False
            For Each Chave In Lst
                Contador += 1
                ' Continuar is read after the progress call; when it is False the read stops at
                ' once and reports False.
                Me.RaiseProgresso(Contador, Lst.Count, Continuar)
                If Not Continuar Then Return False
                AdicionarLinhaAPartirDeObjecto(CType(Me.Gestor, _IGcpBSIntrastatMercadoria).Edita(Chave.Item1), ParaDiff)
                ' The check is equality, so with Max 3 the loop returns True right after the third
                ' key has been added.
                If Contador = Max Then Return True
            Next

            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return CType(Me.Gestor, _IGcpBSIntrastatMercadoria).Existe(Linha(Me.ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            CType(Me.Gestor, _IGcpBSIntrastatMercadoria).ValidaActualizacao(CType(Objecto, GcpBEIntMercadoria), Erros)
        Catch e As Exception
            Erros = e.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Me.Existe(Linha) Then
                Return CType(Me.Gestor, _IGcpBSIntrastatMercadoria).Edita(Linha(Me.ColunasChave.First))
            Else
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only when ValidaRemocao accepts the key; a refusal leaves its reasons in
            ' Erros and returns False.
            If CType(Me.Gestor, _IGcpBSIntrastatMercadoria).ValidaRemocao(Linha(Me.ColunasChave.First), Erros) Then
                CType(Me.Gestor, _IGcpBSIntrastatMercadoria).Remove(Linha(Me.ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

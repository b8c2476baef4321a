' Moves Unidades records between the Primavera ERP and the importer's rows, keyed on the single
' column Unidade and listed under Inventário, Outras Tabelas. The constructor registers key, names
' and SQL table with ImportadorEntidade and gives it the ERP manager. Every override then works
' through that manager cast to _IGcpBSUnidades. ObterDoERPInterno walks Lista and adds one row per
' loaded record. ObterObjecto uses Existe to pick between editing a stored record and a new blank
' one before validation and update.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.ErpBS900
Imports Interop.GcpBE900
Imports Interop.IGcpBS900
Imports Interop.StdBE900
Imports Microsoft.SqlServer.Management.Smo

Friend Class IEUnidades
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        Me.RegistarColunaChave("Unidade")
        Me.RegistarNome("Unidades")
        Me.RegistarNomePai({"Inventário", "Outras Tabelas"})
        Me.RegistarNomeTabelaSQL("Unidades")
        Me.Entidade = New GcpBEUnidadeClass()
        Me.GestorEntidade = ERP.Comercial.Unidades
        Me.DefCamposUtil = CType(ERP.Comercial.Unidades, _IGcpBSUnidades).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As IGcpBSUnidades
        Get
            Return Me.GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Actualiza takes only the entity here, so no warnings are passed back and Avisos
            ' stays as the caller gave it.
            CType(Me.Gestor, _IGcpBSUnidades).Actualiza(CType(Objecto, GcpBEUnidade))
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
                ' A False Continuar after the progress call ends the read with False before the
                ' current key is loaded.
                Me.RaiseProgresso(Contador, Lst.Count, Continuar)
                If Not Continuar Then Return False
                ' Each Lista entry supplies its key through Item1, and the record loaded by Edita
                ' becomes one row.
                AdicionarLinhaAPartirDeObjecto(CType(Me.Gestor, _IGcpBSUnidades).Edita(Chave.Item1), ParaDiff)
                ' Because the test is >=, a Max of 0 or less still stops after the first key, as
                ' Contador is already 1 then.
                If Contador >= Max Then Return True
            Next

            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return CType(Me.Gestor, _IGcpBSUnidades).Existe(Linha(Me.ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            CType(Me.Gestor, _IGcpBSUnidades).ValidaActualizacao(CType(Objecto, GcpBEUnidade), Erros)
        Catch e As Exception
            Erros = e.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            ' If Existe itself fails it shows a message and returns False, so a blank instance of
            ' EntidadeType is returned instead of the stored record.
            If Me.Existe(Linha) Then
                Return CType(Me.Gestor, _IGcpBSUnidades).Edita(Linha(Me.ColunasChave.First))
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
            If CType(Me.Gestor, _IGcpBSUnidades).ValidaRemocao(Linha(Me.ColunasChave.First), Erros) Then
                CType(Me.Gestor, _IGcpBSUnidades).Remove(Linha(Me.ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

' Moves Zonas records between the Primavera ERP and the importer's rows, keyed on the single
' column Zona and listed under Vendas, Outras Tabelas. The constructor registers key, names and
' SQL table with ImportadorEntidade and sets the ERP manager that all overrides use through a cast
' to _IGcpBSZonas. Reading walks Lista with progress reports and an optional cap. Writing first
' gets an object through ObterObjecto, existing or new by Existe, and then validates, updates or
' removes it through the manager.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.ErpBS900
Imports Interop.GcpBE900
Imports Interop.IGcpBS900
Imports Interop.StdBE900
Imports Microsoft.SqlServer.Management.Smo

Friend Class IEZonas
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        Me.RegistarColunaChave("Zona")
        Me.RegistarNome("Zonas")
        Me.RegistarNomePai({"Vendas", "Outras Tabelas"})
        Me.RegistarNomeTabelaSQL("Zonas")
        Me.Entidade = New GcpBEZonaClass()
        Me.GestorEntidade = ERP.Comercial.Zonas
        Me.DefCamposUtil = CType(ERP.Comercial.Zonas, _IGcpBSZonas).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As IGcpBSZonas
        Get
            Return Me.GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' This Actualiza takes no warnings argument, so Avisos is left unchanged; only an
            ' exception writes to Erros.
            CType(Me.Gestor, _IGcpBSZonas).Actualiza(CType(Objecto, GcpBEZona))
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
                Me.RaiseProgresso(Contador, Lst.Count, Continuar)
                If Not Continuar Then Return False
                AdicionarLinhaAPartirDeObjecto(CType(Me.Gestor, _IGcpBSZonas).Edita(Chave.Item1), ParaDiff)
                ' With Max 2 the loop returns True right after the second key, even if Lista holds
                ' more.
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
            Return CType(Me.Gestor, _IGcpBSZonas).Existe(Linha(Me.ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' ValidaActualizacao's return value is not read; only the text it writes to Erros
            ' reports problems, and an exception replaces that text with its message.
            CType(Me.Gestor, _IGcpBSZonas).ValidaActualizacao(CType(Objecto, GcpBEZona), Erros)
        Catch e As Exception
            Erros = e.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            ' A known key loads the stored record for editing; an unknown one yields a new
            ' instance of EntidadeType.
            If Me.Existe(Linha) Then
                Return CType(Me.Gestor, _IGcpBSZonas).Edita(Linha(Me.ColunasChave.First))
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
            ' The key is validated first, and Remove is called only on acceptance; otherwise Erros
            ' holds the reasons and False is returned.
            If CType(Me.Gestor, _IGcpBSZonas).ValidaRemocao(Linha(Me.ColunasChave.First), Erros) Then
                CType(Me.Gestor, _IGcpBSZonas).Remove(Linha(Me.ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

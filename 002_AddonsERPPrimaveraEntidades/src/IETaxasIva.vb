' Maps VAT rates between the ERP commercial module and DataRows, keyed on the Iva column. The
' constructor registers the key, names, SQL table, an empty entity prototype and the ERP manager
' behind Gestor. Reading loads each listed key with Edita and adds a row. Writing finds or creates
' the object, validates it and updates it, and removal deletes only after validation passes.
' Update and validation failures become the Erros text, and the other overrides show a message
' box.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.ErpBS900
Imports Interop.GcpBE900
Imports Microsoft.SqlServer.Management.Smo

Friend Class IETaxasIva
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As ErpBS, ByVal SMO As Server)
        MyBase.New(ERP, SMO)
        RegistarColunaChave("Iva")
        RegistarNome("Taxas de Iva")
        RegistarNomePai({"Gerais", "Outras Tabelas"})
        RegistarNomeTabelaSQL("Iva")

        Entidade = New GcpBEIva
        GestorEntidade = ERP.Comercial.Iva
        DefCamposUtil = ERP.Comercial.Iva.DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSIva
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Avisos is handed to the ERP for warnings, and any exception becomes the Erros text
            ' rather than propagating.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional ByVal Max As Integer = 999999) As Boolean
        Try
            Dim Itens = Lista()
            Dim i = 0
            For Each Item In Itens
                ' i counts from 1, so RaiseProgresso receives values from 1 up to Itens.Count.
                i += 1
                Dim Continuar As Boolean
                RaiseProgresso(i, Itens.Count, Continuar)
                ' Stops the read when the progress handler leaves Continuar False, which is its
                ' value until set.
                If Not Continuar Then Return False
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Item.Item1), ParaDiff)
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

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' If the lookup throws, Existe returns False, so a new instance is created rather than
            ' the record being edited.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            End If

            Return Activator.CreateInstance(EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only after ValidaRemocao accepts the key, and its reasons otherwise stay
            ' in Erros.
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

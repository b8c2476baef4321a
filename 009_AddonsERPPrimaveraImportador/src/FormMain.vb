Imports Addons.ERP.Primavera.Contabilidade
Imports Addons.ERP.Primavera.Entidades

''' <summary>
''' Starts an importer add-on as a program of its own: asks for the company, user and password,
''' opens that company in the ERP and calls the add-on's entry with the ERP object, as the ERP does,
''' then shows the form the entry returns.
''' </summary>
Public Class FormMain

    ''' <summary>The page the Suporte link opens.</summary>
    Public Property PaginaSuporte As String

    ''' <summary>True starts the accounting importer, False the entities importer.</summary>
    Public Property Contabilidade As Boolean

    ''' <summary>
    ''' Opens the company typed in. An empty name, or the ERP's error, is shown in a message box
    ''' and Nothing is returned.
    ''' </summary>
    Friend Function AbrirEmpresa() As ErpBS900.ErpBS
        If TextBoxEmpresa.Text.Trim = "" Then
            MsgBox("Indique a empresa.", MsgBoxStyle.Exclamation, Text)
            Return Nothing
        End If
        Try
            Dim Erp As New ErpBS900.ErpBS
            Erp.AbreEmpresaTrabalho(1, TextBoxEmpresa.Text.Trim, TextBoxUtilizador.Text, TextBoxPassword.Text)
            Return Erp
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Text)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The add-on returns Nothing when it is not started (licence refused, demo cancelled, error):
    ''' this form then stays open.
    ''' </summary>
    Private Sub ButtonAbrir_Click(sender As Object, e As EventArgs) Handles ButtonAbrir.Click
        Dim Erp = AbrirEmpresa()
        If Erp Is Nothing Then Exit Sub

        Dim Importador As Form
        If Contabilidade Then
            Importador = New AddonERPPrimaveraImportadorCBL().InicializaAddon(Erp)
        Else
            Importador = New AddonERPPrimaveraImportadorEntidades().InicializaAddonEntidades(Erp)
        End If
        If Importador Is Nothing Then Exit Sub

        Importador.ShowDialog(Me)
        Close()
    End Sub

    Private Sub LinkLabelSuporte_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelSuporte.LinkClicked
        Process.Start(PaginaSuporte)
    End Sub

End Class

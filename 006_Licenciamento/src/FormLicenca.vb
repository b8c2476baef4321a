' A Windows Forms dialog that shows the licence data held by a Licenciamento object and lets the
' user submit a key. The Licenciamento property must be set before the form loads, because Load
' calls PreencherCampos, which reads it. Activating stores the typed key, runs Ativar and Estado,
' then refills every field. PreencherCampos calls Estado again before reading, and it shows any
' error in a message box instead of passing it on.
Imports System.Windows.Forms

Friend Class FormLicenca
    Inherits System.Windows.Forms.Form

    Private _Licenciamento As Licenciamento

    Private Sub LinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel.LinkClicked
        ' The label's own text is handed to the shell, which opens it with the default handler.
        System.Diagnostics.Process.Start(LinkLabel.Text)
    End Sub

    Private Sub PictureBox_Click(sender As Object, e As EventArgs) Handles PictureBox.Click
        System.Diagnostics.Process.Start("http://www.fornecedor.example")
        ' The dialog closes as soon as the site is opened.
        Me.Close()
    End Sub

    Private Sub LinkLabelEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelEmail.LinkClicked
        ' Adding the mailto: prefix makes the shell open the default mail client addressed to the
        ' label text.
        System.Diagnostics.Process.Start("mailto:" + LinkLabelEmail.Text)
    End Sub

    Public Property Licenciamento As Licenciamento
        Get
            Return Me._Licenciamento
        End Get
        Set(value As Licenciamento)
            Me._Licenciamento = value
        End Set
    End Property

    Private Sub FormLicenca_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call PreencherCampos()
    End Sub

    Private Sub ButtonAtivar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAtivar.Click
        ' The key is stored before activation, and the fields are refilled afterwards so they show
        ' the resulting state.
        Me.Licenciamento.GuardarChave(TextEditChave.Text)
        Me.Licenciamento.Ativar()
        Me.Licenciamento.Estado()
        Call PreencherCampos()
    End Sub

    Private Sub ButtonCancelar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonFechar.Click
        Me.Close()
    End Sub

    Public Sub PreencherCampos()
        Try
            Me.Licenciamento.Estado()
            TextEditProduto.Text = Me.Licenciamento.NomeProduto
            TextEditNome.Text = Me.Licenciamento.Licenca.nome
            TextEditVersao.Text = Me.Licenciamento.Versao
            TextEditCliente.Text = Me.Licenciamento.Licenca.chave_secundaria
            TextEditNif.Text = Me.Licenciamento.Licenca.nif
            TextEditAdquiridoEm.Text = Me.Licenciamento.Licenca.data_compra
            TextEditLicencaValidaAte.Text = Me.Licenciamento.Licenca.data_validade
            TextEditEmail.Text = Me.Licenciamento.Licenca.email
            ' The key box is overwritten with the stored key, replacing whatever the user typed.
            TextEditChave.Text = Me.Licenciamento.Chave
            TextEditInstalacoesAutorizadas.Text = Me.Licenciamento.Licenca.instalacoes_max
            TextEditInstalacoesEfectuadas.Text = Me.Licenciamento.Licenca.instalacoes
            TextEditPostos.Text = Me.Licenciamento.Licenca.postos
            TextEditEstado.Text = Me.Licenciamento.MensagemEstado

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub TextEditEstado_Click(sender As Object, e As EventArgs) Handles TextEditEstado.Click
        ' The raw licence error is only revealed when Ctrl is held while clicking the status
        ' field.
        If My.Computer.Keyboard.CtrlKeyDown Then
            MsgBox(Me.Licenciamento.Licenca.licenca_erro)
        End If
    End Sub
End Class

''' <summary>
''' Presents an update notice with a version and an address, and opens that address through the
''' shell from either the link or the download button. URL and Versao store into fields and update
''' their controls at once; Load copies the fields again, so values set before the form is shown
''' still appear.
''' </summary>
Public Class FormAtualizacao
    Protected _URL As String
    Protected _Versao As String
    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonDemonstracao_Click(sender As Object, e As EventArgs) Handles ButtonDescarrgar.Click
        ' Starting a bare address lets the shell choose its registered handler, such as the
        ' default browser.
        System.Diagnostics.Process.Start(Me.URL)
        Me.Close()
    End Sub

    Private Sub FormAtualizacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.LinkLabelURL.Text = Me._URL
        Me.Labelversao.Text = Me._Versao
    End Sub

    Private Sub LinkLabelURL_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelURL.LinkClicked
        System.Diagnostics.Process.Start(Me.URL)
        Me.Close()
    End Sub
    Public Property URL As String
        Get
            Return _URL
        End Get
        Set(value As String)
            _URL = value
            Me.LinkLabelURL.Text = value
        End Set
    End Property
    Public Property Versao As String
        Get
            Return _Versao
        End Get
        Set(value As String)
            _Versao = value
            Me.Labelversao.Text = value
        End Set
    End Property
End Class

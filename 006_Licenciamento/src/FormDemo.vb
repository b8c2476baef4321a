''' <summary>
''' Asks the user to choose between licensing and continuing in demonstration mode, returning the
''' choice through DialogResult: Yes for licence, No for demonstration, Cancel for cancel.
''' </summary>
Public Class FormDemo
    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonLicenca_Click(sender As Object, e As EventArgs) Handles ButtonLicenca.Click
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub ButtonDemonstracao_Click(sender As Object, e As EventArgs) Handles ButtonDemonstracao.Click
        Me.DialogResult = DialogResult.No
        Me.Close()
    End Sub
End Class

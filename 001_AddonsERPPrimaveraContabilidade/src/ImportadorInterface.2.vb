Partial Friend Class ImportadorInterface
    Inherits System.Windows.Forms.UserControl
    Implements System.ComponentModel.INotifyPropertyChanged

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base Dispose runs in Finally so the control's own resources are still released if
            ' disposing the component list throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Each control instance creates its own import engine.
    ''' </summary>
    Protected Property _Motor As New Importador


    ' 2012.06.06 - Mostrar apenas contas que movimentaram
    Protected _OpcaoMostrarApenasContasComMovimento As Boolean = True

End Class

''' <summary>
''' The wait form given to FormImportador's SplashScreenManager. No code shows it.
''' </summary>
Friend Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm
End Class

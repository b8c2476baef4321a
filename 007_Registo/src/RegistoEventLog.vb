''' <summary>
''' Sends each added entry to the Windows event log before raising Alterado. It creates an event
''' source and log named after the product when missing, and opens the EventLog once and reuses it.
''' Each entry's text is written with its type and with Codigo as the event ID, and failures show a
''' message box.
''' </summary>
Public Class RegistoEventLog
    Inherits Registo
    Protected log As EventLog

    Public Sub New(Id As Integer)
        MyBase.New(Id)
    End Sub


    Protected Overrides Sub RaiseEntradaAdicionadaEvent(ByRef Entrada As EntradaRegisto)
        Try
            If Not System.Diagnostics.EventLog.SourceExists(My.Application.Info.ProductName) Then
                System.Diagnostics.EventLog.CreateEventSource(My.Application.Info.ProductName, My.Application.Info.ProductName)
            End If
            If IsNothing(log) Then
                log = New EventLog(My.Application.Info.ProductName)
                log.Source = My.Application.Info.ProductName
            End If
            log.WriteEntry(Entrada.ParaTexto, Entrada.Tipo, Entrada.Codigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        MyBase.RaiseEntradaAdicionadaEvent(Entrada)
    End Sub
End Class

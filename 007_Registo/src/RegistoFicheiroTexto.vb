' Appends each added entry, followed by a blank line, to the text file named by Ficheiro, opening
' and closing the file for each entry. Changing Ficheiro replays every held entry into the new
' file.
Imports System.IO

Public Class RegistoFicheiroTexto
    Inherits Registo

    Protected _ficheiro As String
    Protected LogFileStreamWriter As StreamWriter

    Public Property Ficheiro As String
        Get
            Return _ficheiro
        End Get
        Set(value As String)
            If _ficheiro <> value Then
                _ficheiro = value
                For Each entrada In Entradas.Values
                    RaiseEntradaAdicionadaEvent(entrada)
                Next
            End If
        End Set
    End Property

    Protected Overrides Sub RaiseEntradaAdicionadaEvent(ByRef Entrada As EntradaRegisto)
        Try
            ' Return leaves the whole method, so an empty path also skips Alterado. A path never
            ' set is Nothing: its Length throws into the Catch, and Alterado still fires.
            If _ficheiro.Length = 0 Then
                Return
            End If
            LogFileStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(_ficheiro, True)
            LogFileStreamWriter.AutoFlush = True
            LogFileStreamWriter.WriteLine(Entrada.ParaTexto())
            LogFileStreamWriter.WriteLine()
            LogFileStreamWriter.Close()
        Catch ex As Exception
        End Try
        MyBase.RaiseEntradaAdicionadaEvent(Entrada)
    End Sub

    Public Sub New(Id As Integer)
        MyBase.New(Id)
    End Sub

End Class

' Stand-in for the scale device read by BalancaBarbal (003): on its end of a serial line it answers
' each LIQUIDO command with the net weight, e.g. "+01250.00 kg"; any other command gets "?".
' Balanca.exe <end of the serial line> <weight>
' A pseudo-terminal pair from socat serves as the serial line:
'   socat -d -d pty,raw,echo=0,link=/tmp/balanca-erp pty,raw,echo=0,link=/tmp/balanca-dispositivo
'   mono Balanca.exe /tmp/balanca-dispositivo 1250
' and the scale's Port parameter (ConfigBalanca<n>Port) holds the other end, /tmp/balanca-erp.
Imports System.Globalization
Imports System.IO
Imports System.Text

Module Programa

    Function Main(Argumentos As String()) As Integer
        If Argumentos.Length < 2 Then
            Console.Error.WriteLine("Balanca.exe <linha série> <peso>")
            Return 2
        End If
        Dim Peso As Double = Double.Parse(Argumentos(1), CultureInfo.InvariantCulture)

        Using Entrada As New FileStream(Argumentos(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1),
              Saida As New FileStream(Argumentos(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1),
              Leitor As New StreamReader(Entrada, Encoding.ASCII)
            Console.WriteLine("Balança pronta em " & Argumentos(0))
            Do
                Dim Comando As String = Leitor.ReadLine()
                If Comando Is Nothing Then Exit Do
                Comando = Comando.Trim()
                If Comando = "" Then Continue Do
                Dim Resposta As String = If(Comando = "LIQUIDO", Peso.ToString("+00000.00;-00000.00", CultureInfo.InvariantCulture) & " kg", "?")
                Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Resposta & vbCrLf)
                Saida.Write(Bytes, 0, Bytes.Length)
                Saida.Flush()
            Loop
        End Using
        Return 0
    End Function

End Module

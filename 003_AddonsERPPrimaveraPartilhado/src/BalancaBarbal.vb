' Reads a weight from a scale on a serial port, with settings kept in the parameters table. The
' constructor first asks Util whether this workstation has a scale; if not, it stops and leaves
' Configuracaovalida false. Otherwise it reads the scale ID stored under this computer's name,
' then loads that scale's port settings, which are created with their defaults when missing.
' ObterPeso sends the LIQUIDO command through ObterInformacao, which opens the port, writes,
' waits, reads and closes. It then turns the first decimal number in the reply into a Double, or
' -1.
Imports System.IO.Ports
Imports System.Threading
Imports System.Text.RegularExpressions

Public Class BalancaBarbal

    ''' <summary>
    ''' Command text sent to the scale by ObterPeso; ObterInformacao appends a line ending before
    ''' writing it.
    ''' </summary>
    Public ConstLiquido As String = "LIQUIDO"

    Private pERP As Interop.ErpBS900.ErpBS
    Private pPlataforma As Interop.StdPlatBS900.StdBSInterfPub
    Private pParametros As Parametros
    Private Property IDBalanca As String
    Private Property PrefixoConfig As String

    '' True -> Configuração válida
    '' False -> Não tem balanca configurada no posto.
    Private pConfiguracaovalida As Boolean = False
    ''' <summary>
    ''' Callers should check this before ObterPeso. When it is false, the constructor returned early
    ''' and the serial settings keep their field defaults.
    ''' </summary>
    Public ReadOnly Property Configuracaovalida As Boolean
        Get
            Return pConfiguracaovalida
        End Get

    End Property

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, Plataforma As Interop.StdPlatBS900.StdBSInterfPub)
        pERP = ERP
        pPlataforma = Plataforma

        If Not Util.TemBalancaConfigurada(ERP, Plataforma) Then
            pConfiguracaovalida = False
            Exit Sub
        End If

        pParametros = New Parametros(ERP)
        ' The key includes the computer name, so each workstation maps to its own scale ID, and
        ' every setting below is read under "ConfigBalanca" plus that ID.
        IDBalanca = pParametros.ObterParametro("ConfigBalancaPosto" & pPlataforma.UtilAPIs.DaNomeComputador)
        PrefixoConfig = "ConfigBalanca" & IDBalanca

        ' ObterParametro saves the given default when a key is missing, so the first run on a
        ' workstation fills the table with these values.
        Port = pParametros.ObterParametro(PrefixoConfig & "Port", "COM2")
        BaudRate = pParametros.ObterParametro(PrefixoConfig & "BaudRate", "4800")
        DataBits = pParametros.ObterParametro(PrefixoConfig & "DataBits", "8")
        Parity = pParametros.ObterParametro(PrefixoConfig & "Parity", 0)
        StopBits = pParametros.ObterParametro(PrefixoConfig & "StopBits", "1")
        ReadTimeout = pParametros.ObterParametro(PrefixoConfig & "ReadTimeout", "50000")
        Multiplicador = pParametros.ObterParametro(PrefixoConfig & "Multiplicador", 1)
        ' Debug mode is on only when the stored value is 1; it turns on the message boxes that
        ' trace each step.
        ModoDepuracao = (pParametros.ObterParametro(PrefixoConfig & "Debug", "0") = 1)


        pConfiguracaovalida = True
    End Sub


#Region "Propriedades - SerialPort"

    ''' <summary>
    ''' Applied to the parsed reading in ObterPeso; 1 leaves it unchanged, so a reading of 12.5 with
    ''' 1000 gives 12500.
    ''' </summary>
    Private Property Multiplicador As Double = 1

    ''** COM1, COM2,...
    Private Property Port As String = "Com2"

    ''** 300, 600, 1200, 1800, 2400, 4800, 9600, 19200, 28800, 38400, 57600, 76800, 115200 
    Private Property BaudRate As Integer = "4800"

    ''** 4, 5, 6, 7, 8
    Private Property DataBits As Integer = 8

    ''** IO.Ports.Parity.Even, IO.Ports.Parity.Mark, IO.Ports.Parity.None, IO.Ports.Parity.Odd, IO.Ports.Parity.Space, 
    Private Property Parity As IO.Ports.Parity = IO.Ports.Parity.None

    ''** IO.Ports.StopBits.None, IO.Ports.StopBits.One, IO.Ports.StopBits.OnePointFive, IO.Ports.StopBits.Two
    Private Property StopBits As Integer = 1

    ''** Esgotou o tempo de Leitura (ms)
    Private Property ReadTimeout As Integer = 50000


    Public Property ModoDepuracao As Boolean = False

#End Region

#Region "Primavera"

    ''' <summary>
    ''' OBTER PESO
    ''' Função para Obter peso
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ObterPeso() As Double
        ' 0 para Peso Liquido
        ' 1 para Peso Bruto
        Dim Result As String
        If ModoDepuracao Then
            MsgBox("ObterInformacao " & ConstLiquido)
        End If
        ' If the port fails or times out, an empty string comes back, the regex below finds no
        ' match, and the result is -1.
        Result = ObterInformacao(ConstLiquido)

        If ModoDepuracao Then
            MsgBox("Resultado " & Result)
        End If

        '' Confirmar se tem formato válido "00000.00"
        If Regex.IsMatch(Result, "^.*?([0-9]+\.)") Then
            '' Permite escolher o separador das casas decimais
            Result = Regex.Match(Result, "^.*?([0-9]+\.[0-9]*)").Groups(1).Value.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)

            If ModoDepuracao Then
                MsgBox("Resultado regex " & Result)
            End If
        Else
            If ModoDepuracao Then
                MsgBox("Resultado regex nomatch ")
            End If
            ObterPeso = -1
            Exit Function
        End If

        ' Multiplicar
        Result = CDbl(Result) * Multiplicador
        If ModoDepuracao Then
            MsgBox("Resultado ObterPeso " & Result)
        End If
        ObterPeso = CDbl(Result)
    End Function

#End Region

    Function ObterInformacao(ByVal Comando As String) As String
        ' Adicionar um final de linha para enviar para a balança
        Comando = Comando & vbNewLine

        ' Depuração
        If ModoDepuracao Then
            MsgBox("Comando:" & Comando)
        End If

        Dim Lines As String = Nothing
        Dim PortaCom As SerialPort = Nothing
        Try

            ' Abrir Porta
            If ModoDepuracao Then
                MsgBox("OpenSerialPort:" & Port)
            End If
            ' Depuração
            If ModoDepuracao Then
                MsgBox("BaudRate:" & BaudRate)
            End If
            ' Depuração
            If ModoDepuracao Then
                MsgBox("DataBits:" & DataBits)
            End If

            ' Depuração
            If ModoDepuracao Then
                MsgBox("Parity:" & Parity)
            End If

            ' Depuração
            If ModoDepuracao Then
                MsgBox("StopBits:" & StopBits)
            End If

            ' Depuração
            If ModoDepuracao Then
                MsgBox("ReadTimeout:" & ReadTimeout)
            End If
            ' Opens the port right away. A busy or missing port throws, and that is handled by the
            ' general Catch below.
            PortaCom = My.Computer.Ports.OpenSerialPort(Port, BaudRate, Parity, DataBits, StopBits)

            ' Configurar o tempo de timeout
            PortaCom.ReadTimeout = ReadTimeout

            ' Depuração
            If ModoDepuracao Then
                MsgBox("WriteLine:" & Comando)
            End If
            ' Enviar comando de peso
            PortaCom.Write(Comando)

            ' Esperar meio segundo 
            If ModoDepuracao Then
                MsgBox("Sleep(500)")
            End If
            ' ReadExisting returns only what has already arrived, so this pause gives the scale
            ' time to reply. A slower reply would be cut short.
            Thread.Sleep(500)

            ' Depuração
            If ModoDepuracao Then
                MsgBox("ReadLine:")
            End If
            ' Obter resposta
            Lines = PortaCom.ReadExisting()

            ' Depuração
            If ModoDepuracao Then
                MsgBox("resultado:" & Lines)
            End If

            If Lines Is Nothing Then
                If ModoDepuracao Then
                    MsgBox("Return : Nothing")
                End If
            Else
                ' Depuração
                If ModoDepuracao Then
                    MsgBox("Return:" & Lines)
                End If
                ObterInformacao = Lines
                Exit Function
            End If
        Catch eTimeOut As TimeoutException
            ' This message is shown even when debug mode is off.
            MsgBox("Erro: esgotou o tempo de leitura.")

            ' Depuração
            If ModoDepuracao Then
                MsgBox("Return : ''")
            End If
            Lines = ""

        Catch ex As Exception
            MsgBox(ex.Message)
            If ModoDepuracao Then
                MsgBox(ex.ToString)
            End If
            Lines = ""
        Finally
            ' Fechar porta
            If ModoDepuracao Then
                MsgBox("PortaCom.Close")
            End If
            ' Runs on every path, so the port is released for the next call. PortaCom stays
            ' Nothing if opening failed.
            If PortaCom IsNot Nothing Then
                PortaCom.Close()
            End If
        End Try
        ObterInformacao = Lines
    End Function

End Class

' Shared helpers for ERP add-ons: they turn ERP query results into DataTables and string lists,
' read the weighing-scale setup for the current computer from ERP parameters, and classify error
' texts. They also split long addresses, check e-mail addresses and nine-digit tax numbers, build
' configuration file paths, parse tab-separated text and compare DataRow fields. QueryParaLista
' builds on QueryParaDataTable, and reading a weight chains TemBalancaConfigurada,
' ObterModeloBalancaConfigurada and a scale class. Most failures are reported to the user with
' MsgBox and a sentinel result (-1, "", False or an empty or partial list) rather than by
' throwing.
Imports Interop.StdBE900
Imports Interop.StdPlatBS900
Public Module Util

    ''' <summary>
    ''' Returns the first column of every row that QueryParaDataTable produces, converting each
    ''' value implicitly to String.
    ''' </summary>
    Public Function QueryParaLista(Erp As Interop.ErpBS900.ErpBS, Query As String) As List(Of String)
        Dim Retorno As New List(Of String)
        Dim Dta As DataTable = QueryParaDataTable(Erp, Query)
        For Pointer As Integer = 0 To Dta.Rows.Count - 1
            ' An empty query result gives a table with no columns and no rows, so the list comes
            ' back empty.
            If Dta.Columns.Count > 0 Then Retorno.Add(Dta.Rows(Pointer).Item(0))
        Next
        QueryParaLista = Retorno
    End Function

    ''' <summary>
    ''' Copies every row of the ERP query result into a new DataTable whose columns take their names
    ''' from the result. An empty result returns a table with no columns.
    ''' </summary>
    Public Function QueryParaDataTable(Erp As Interop.ErpBS900.ErpBS, Query As String) As DataTable
        Dim Retorno As New DataTable
        Dim Lista As StdBELista = Erp.Consulta(Query)
        Dim HasColumns As Boolean = False

        If Not Lista.Vazia() Then
            Lista.Inicio()
            ' The condition is tested after the body, so the first row is copied before NoFim is
            ' checked; this relies on the Vazia check above.
            Do
                If HasColumns = False Then

                    For Col As Integer = 0 To Lista.NumColunas - 1
                        ' Column types come from the values in the first row only, and later rows
                        ' must fit those types.
                        Retorno.Columns.Add(Lista.Nome(Col), Lista.Valor(Col).GetType())
                    Next
                    HasColumns = True
                End If
                Dim Nova As DataRow = Retorno.NewRow
                For Col As Integer = 0 To Lista.NumColunas - 1
                    Nova.Item(Lista.Nome(Col)) = Lista.Valor(Col)
                Next
                Retorno.Rows.Add(Nova)
                ' Seguinte must run before the NoFim test, otherwise the loop would never reach
                ' the end.
                Lista.Seguinte()
            Loop While Not Lista.NoFim()
        End If
        QueryParaDataTable = Retorno
    End Function

    ''' <summary>
    ''' Same copy as QueryParaDataTable, but for a list the caller already holds. Inicio rewinds
    ''' that list and the loop leaves it at its end. When Colunas is given, only those columns are
    ''' read, by name and in that order.
    ''' </summary>
    Public Function StdBEListaParaDataTable(Erp As Interop.ErpBS900.ErpBS, StdBELista As Interop.StdBE900.StdBELista, Optional Colunas As String() = Nothing) As DataTable
        Dim Retorno As New DataTable

        Dim HasColumns As Boolean = False

        If Not StdBELista.Vazia() Then
            StdBELista.Inicio()
            Do
                If Not IsNothing(Colunas) Then
                    If Not HasColumns Then
                        For Col As Integer = 0 To Colunas.Length - 1
                            Retorno.Columns.Add(Colunas(Col), StdBELista.Valor(Colunas(Col)).GetType())
                        Next
                        HasColumns = True
                    End If
                Else

                    If Not HasColumns Then
                        For Col As Integer = 0 To StdBELista.NumColunas - 1
                            Retorno.Columns.Add(StdBELista.Nome(Col), StdBELista.Valor(Col).GetType())
                        Next
                        HasColumns = True
                    End If
                End If
                Dim Nova As DataRow = Retorno.NewRow

                If Not IsNothing(Colunas) Then
                    For Col As Integer = 0 To Colunas.Length - 1
                        Nova.Item(Colunas(Col)) = StdBELista.Valor(Colunas(Col))
                    Next
                Else
                    For Col As Integer = 0 To StdBELista.NumColunas - 1
                        Nova.Item(StdBELista.Nome(Col)) = StdBELista.Valor(Col)
                    Next
                End If

                Retorno.Rows.Add(Nova)
                StdBELista.Seguinte()
            Loop While Not StdBELista.NoFim()
        End If
        StdBEListaParaDataTable = Retorno
    End Function

    ''' <summary>
    ''' The key joins the computer name to a fixed prefix: computer "POSTO1" reads
    ''' "ConfigBalancaPostoPOSTO1". Any value other than "00" counts as a configured scale.
    ''' </summary>
    Public Function TemBalancaConfigurada(Erp As Interop.ErpBS900.ErpBS, Plataforma As StdBSInterfPub) As Boolean
        Dim Param As New Parametros(Erp)
        TemBalancaConfigurada = Not Param.ObterParametro("ConfigBalancaPosto" &
                    Plataforma.UtilAPIs.DaNomeComputador(), "00") = "00"
    End Function

    Public Function ObterModeloBalancaConfigurada(Erp As Interop.ErpBS900.ErpBS, Plataforma As StdBSInterfPub) As String
        If TemBalancaConfigurada(Erp, Plataforma) Then
            Dim Param As New Parametros(Erp)
            ' The stored value names the setup to use. For example, "02" makes the model key
            ' "ConfigBalanca02Modelo".
            Dim Posto As String = Param.ObterParametro("ConfigBalancaPosto" &
                    Plataforma.UtilAPIs.DaNomeComputador(), "00")
            ObterModeloBalancaConfigurada = Param.ObterParametro("ConfigBalanca" & Posto & "Modelo", "")
        Else
            ObterModeloBalancaConfigurada = ""
        End If
    End Function

    ''' <summary>
    ''' Both failure paths show a message and return -1, so callers must check for -1. Each call
    ''' creates a new scale object of the configured model.
    ''' </summary>
    Public Function ObterPesoBalancaConfigurada(Erp As Interop.ErpBS900.ErpBS, Plataforma As StdBSInterfPub) As Double
        If TemBalancaConfigurada(Erp, Plataforma) Then
            Dim Modelo As String = ObterModeloBalancaConfigurada(Erp, Plataforma)
            ' The model text must match a case label exactly. Any other value, including an empty
            ' one, goes to Case Else.
            Select Case Modelo
                Case "BalTeste"
                    Dim Balanca As New BalancaTeste(Erp, Plataforma)
                    ObterPesoBalancaConfigurada = Balanca.ObterPeso()
                Case "Barbal"
                    Dim Balanca As New BalancaBarbal(Erp, Plataforma)
                    ObterPesoBalancaConfigurada = Balanca.ObterPeso()
                Case Else
                    MsgBox("Modelo não existe")
                    ObterPesoBalancaConfigurada = -1
            End Select
        Else
            MsgBox("Não tem balança configurada")
            ObterPesoBalancaConfigurada = -1
        End If
    End Function

    ''' <summary>
    ''' Uses case-sensitive substring checks. It returns True for a SQL deadlock text, the
    ''' Portuguese query-timeout message or a concurrent-access message.
    ''' </summary>
    Public Function VerificaDeadLock(Texto As String) As Boolean
        If Texto.Contains("deadlocked") Then Return True
        If Texto.Contains("O tempo limite da consulta expirou") Then Return True
        If Texto.Contains("acesso concorrencial") Then Return True
        Return False
    End Function


    ''' <summary>
    ''' Splits an address so the first part is at most 50 characters, breaking at the last space
    ''' within them. Morada2 keeps that leading space. Without a space, Morada1 is the first 50
    ''' characters and Morada2 the rest. A shorter text leaves Morada2 as the caller passed it.
    ''' </summary>
    Public Function Morada(Texto As String, ByRef Morada1 As String, ByRef Morada2 As String) As Boolean
        Try


            ' Lengths below are counted after trimming, so a trimmed text never starts with a
            ' space. A Nothing Texto throws here and is caught, giving False.
            Texto = Texto.Trim()
            If Texto.Length > 50 Then
                ' A space at index 49 or 50 allows a hard cut at exactly 50. When the space is at
                ' index 49, Morada1 ends with it.
                If Texto.Substring(49, 1) = " " OrElse Texto.Substring(50, 1) = " " Then

                    Morada1 = Texto.Substring(0, 50)
                    Morada2 = Texto.Substring(50)


                    Return True
                End If

                Morada1 = Texto.Substring(0, 50)

                ' Index 49 was already checked, so the scan in effect starts at 48. Example: a
                ' 60-character text whose last space in the first 50 is at index 40 gives a
                ' 40-character Morada1 and a 20-character Morada2 starting with that space. Index
                ' 0 is never a space here, so Morada1 is never empty.
                For Posicao As Integer = 49 To 0 Step -1
                    If Morada1.Substring(Posicao, 1) = " " Then

                        Morada1 = Texto.Substring(0, Posicao)
                        Morada2 = Texto.Substring(Posicao, Texto.Length - Posicao)

                        Return True
                    End If
                Next
                ' No space was found in the first 50 characters, so the text is cut mid-word.
                Morada2 = Texto.Substring(50)
            Else
                Morada1 = Texto
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Relies on MailAddressCollection.Add throwing when the text can't be parsed. Add also accepts
    ''' a comma-separated list, so several valid addresses in one string also return True.
    ''' </summary>
    Public Function ValidaEmail(ByVal Email As String) As Boolean
        Try
            Dim Enderecos As New System.Net.Mail.MailAddressCollection
            Enderecos.Add(Email)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks a nine-digit number by its leading digits and a modulo-11 check digit. The characters
    ''' are read with CInt, so callers must pass digits only, because any other character throws an
    ''' exception that is not caught here.
    ''' </summary>
    Public Function ValidaNIF(ByVal NIF As String) As Boolean

        Dim checkDigit As Double
        Dim finalCheckDigit As Integer

        finalCheckDigit = 0

        If NIF Is Nothing Then
            ValidaNIF = False
            Exit Function
        End If

        If NIF.Length <> 9 Then
            ValidaNIF = False
            Exit Function
        End If

        ' Rejected explicitly, because its digits would pass the checksum: nine times (9+8+...+2)
        ' = 396, 396 Mod 11 = 0, so the check digit is 0.
        If NIF.Trim() = "999999990" Then
            ValidaNIF = False
            Exit Function
        End If

        ' Accepts first digits 1, 2, 3, 5, 6 or 8, or the two-digit prefixes 70, 71, 72, 77, 79,
        ' 90, 91, 98 and 99. Every other start is rejected.
        If NIF.Substring(0, 1) <> "1" And NIF.Substring(0, 1) <> "2" And
            NIF.Substring(0, 1) <> "3" And NIF.Substring(0, 1) <> "5" And
            NIF.Substring(0, 1) <> "6" And NIF.Substring(0, 2) <> "70" And
            NIF.Substring(0, 2) <> "71" And NIF.Substring(0, 2) <> "72" And
            NIF.Substring(0, 2) <> "77" And NIF.Substring(0, 2) <> "79" And
            NIF.Substring(0, 1) <> "8" And NIF.Substring(0, 2) <> "90" And
            NIF.Substring(0, 2) <> "91" And NIF.Substring(0, 2) <> "98" And
            NIF.Substring(0, 2) <> "99" Then
            ValidaNIF = False
            Exit Function
        Else
            ' The first eight digits are weighted 9 down to 2. For "123456789":
            ' 9+16+21+24+25+24+21+16 = 156, 156 Mod 11 = 2, the check digit is 11-2 = 9, and it
            ' matches the last digit, so the result is True.
            checkDigit = CInt(NIF.Substring(0, 1)) * 9 + CInt(NIF.Substring(1, 1)) * 8 _
                    + CInt(NIF.Substring(2, 1)) * 7 + CInt(NIF.Substring(3, 1)) * 6 _
                    + CInt(NIF.Substring(4, 1)) * 5 + CInt(NIF.Substring(5, 1)) * 4 _
                    + CInt(NIF.Substring(6, 1)) * 3 + CInt(NIF.Substring(7, 1)) * 2

            checkDigit = checkDigit Mod 11

            checkDigit = CInt(checkDigit)

            ' A remainder of 0 or 1 would give 11 or 10, which are not single digits, so the check
            ' digit becomes 0.
            If checkDigit = 1 Or checkDigit = 0 Then
                finalCheckDigit = 0
            Else
                finalCheckDigit = CInt(11 - checkDigit)
            End If

            If CInt(NIF.Substring(8, 1)) = finalCheckDigit Then
                ValidaNIF = True
            Else
                ValidaNIF = False
            End If

        End If
    End Function

    ''' <summary>
    ''' Returns the path of Nome.xml in a folder named after this assembly under the user's
    ''' application-data folder. The folder is created when missing, but the file itself is not. On
    ''' failure it shows the error and returns "".
    ''' </summary>
    Public Function FicheiroConfiguracao(Nome As String) As String
        Try

            Dim DireitorioFicheiroConfiguracao As String = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData, My.Application.Info.AssemblyName)
            If Not My.Computer.FileSystem.DirectoryExists(DireitorioFicheiroConfiguracao) Then My.Computer.FileSystem.CreateDirectory(DireitorioFicheiroConfiguracao)
            DireitorioFicheiroConfiguracao = My.Computer.FileSystem.CombinePath(DireitorioFicheiroConfiguracao, Nome & ".xml")
            FicheiroConfiguracao = DireitorioFicheiroConfiguracao
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Parses tab-separated text whose first line holds the column names. Each later line becomes a
    ''' dictionary of column name to value. The result starts as an empty list, so every early exit
    ''' returns the rows gathered so far.
    ''' </summary>
    Public Function TextoSeparadoPorTabsParaDicionaryOfArrayOfString(Texto As String) As List(Of Dictionary(Of String, String))
        TextoSeparadoPorTabsParaDicionaryOfArrayOfString = New List(Of Dictionary(Of String, String))
        Try

            Dim Colunas As String() = {}
            Dim Dados As String()
            ' Later lines are stripped of vbCr and vbLf before use, so line-break characters left
            ' by this split don't reach the values.
            Dim LinhasDados As String() = Texto.Split(vbCrLf)
            ' Text with fewer than two lines has no data rows, so the result is empty.
            If LinhasDados.Length < 2 Then Exit Function
            If LinhasDados(0).Replace(vbCr, "").Replace(vbLf, "").Replace(vbCrLf, "").Replace(vbTab, "").Trim().Length > 0 Then
                Colunas = Split(LinhasDados(0), vbTab)
                If Colunas.Length = 0 Then Exit Function
            End If
            For LinhaActual As Integer = 1 To LinhasDados.Length - 1

                ' Reading stops at the first blank line, and everything after it is ignored.
                If LinhasDados(LinhaActual).Replace(vbCr, "").Replace(vbLf, "").Replace(vbCrLf, "").Replace(vbTab, "").Trim().Length = 0 Then Exit For


                Dados = Split(LinhasDados(LinhaActual).Replace(vbCr, "").Replace(vbLf, ""), vbTab)


                ' A row with a different field count ends the parse without any message. With a
                ' blank header line, Colunas stays empty, so the first data row already stops the
                ' parse.
                If Dados.Length <> Colunas.Length Then Exit For

                Dim Linha As New Dictionary(Of String, String)
                For Coluna As Integer = 0 To Dados.Length - 1
                    ' Header problems are found only while a data row is being built, so a text
                    ' holding only the header line never reports them.
                    If Linha.Keys.Contains(Colunas(Coluna)) Then
                        MsgBox("A linha de cabeçalhos é inválida, a coluna " & Colunas(Coluna) & " foi usada mais do que uma vez!", MsgBoxStyle.Critical)
                        Exit Function
                    End If
                    If Colunas(Coluna).Trim().Length = 0 Then
                        MsgBox("A linha de cabeçalhos é inválida!", MsgBoxStyle.Critical)
                        Exit Function
                    End If
                    Linha.Add(Colunas(Coluna), Dados(Coluna))
                Next
                TextoSeparadoPorTabsParaDicionaryOfArrayOfString.Add(Linha)
            Next
        Catch ex As Exception
            ' Errors such as a Nothing Texto are shown to the user, and the rows parsed so far are
            ' still returned.
            MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same split as the parser above, so the names match the parser's dictionary keys. A
    ''' Nothing Texto gives an empty list.
    ''' </summary>
    Public Function ObterCabecalhos(Texto As String) As List(Of String)
        If Texto Is Nothing Then
            Return New List(Of String)
        End If

        Dim LinhasDados As String() = Texto.Split(vbCrLf)
        If LinhasDados.Length = 0 Then
            Return New List(Of String)
        End If
        Return Split(LinhasDados(0), vbTab).ToList
    End Function

    ''' <summary>
    ''' Two DBNull values count as equal, and one DBNull against a value counts as different. A
    ''' Campo that isn't a column of either row makes the DataRow indexer throw.
    ''' </summary>
    Public Function CampoEIgual(LinhaA As DataRow, LinhaB As DataRow, Campo As String) As Boolean

        If IsDBNull(LinhaA(Campo)) And Not IsDBNull(LinhaB(Campo)) Then
            Return False
        End If
        If IsDBNull(LinhaB(Campo)) And Not IsDBNull(LinhaA(Campo)) Then
            Return False
        End If
        If IsDBNull(LinhaA(Campo)) And IsDBNull(LinhaB(Campo)) Then
            Return True
        End If
        ' Both values are compared with the late-bound <> operator, so their runtime types decide
        ' the comparison. An Integer 5 and a Decimal 5 compare equal.
        If LinhaA(Campo) <> LinhaB(Campo) Then

            Return False
        Else
            Return True
        End If


    End Function

End Module

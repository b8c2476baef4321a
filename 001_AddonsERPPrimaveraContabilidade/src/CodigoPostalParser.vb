''' <summary>
''' Splits a free-text postal line into a code of at most 15 characters and a locality. Parse
''' collapses whitespace and calls ParseRegex with an anchored pattern to capture a leading code. It
''' then trims separators and moves overflow between the two fields. Results return through ByRef
''' arguments, and errors appear in a message box.
''' </summary>
Class CodigoPostalParser

    Sub New()

    End Sub

    ''' <summary>
    ''' The Codigo group wraps the pattern, and the locality is whatever follows the code's length.
    ''' That only holds because the pattern is anchored with ^. If the match consumes all of the
    ''' text, Localidade keeps its prior value.
    ''' </summary>
    Public Function ParseRegex(ByVal Texto As String, ByVal Pattern As String, ByRef Codigo As String, ByRef Localidade As String) As Boolean

        Try
            Dim P As String = "(?<codigo>" & Pattern & ")"

            If System.Text.RegularExpressions.Regex.IsMatch(Texto, P) Then
                Dim M As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Texto, P)
                If M.Groups("codigo").Captures.Count = 1 Then
                    Codigo = M.Groups("codigo").Value

                    If Codigo.Length < Texto.Length Then
                        Localidade = Trim(Texto.Substring(Codigo.Length))
                    End If

                    Return True

                End If

            End If

            Return False

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

    Public Sub Parse(ByVal Texto As String, Pais As String, ByRef Codigo As String, ByRef Localidade As String)

        Try

            If IsNothing(Texto) Then Exit Sub

            Texto = Trim(Texto)
            Texto = System.Text.RegularExpressions.Regex.Replace(Texto, "\s\s*", " ")
            ' The trailing space gives the last token the separator that the pattern's [ -]
            ' branches expect.
            Texto = Texto & " "

            ' The result is ignored, so on no match the ByRef arguments keep the caller's values.
            ParseRegex(Texto, "^([0-9a-zA-Z]+[- ,]*)((([a-zA-Z]+[0-9]+[a-zA-Z0-9]*[ -]*|(([0-9]+[a-zA-Z]+[a-zA-Z0-9]*[ -]|[0-9 -]))*|[0-9 - ]))*)*", Codigo, Localidade)

            ' For example, "1000 - 001 " loses its trailing space, then "\s-" and "-\s" turn it
            ' into "1000-001".
            Codigo = System.Text.RegularExpressions.Regex.Replace(Codigo, "^[\s-,\.]*", "")
            Codigo = System.Text.RegularExpressions.Regex.Replace(Codigo, "[\s-,\.]*$", "")
            Codigo = System.Text.RegularExpressions.Regex.Replace(Codigo, "\s-", "-")
            Codigo = System.Text.RegularExpressions.Regex.Replace(Codigo, "-\s", "-")
            Localidade = Left(Localidade, 50).TrimStart

            ' With no code, the first 15 characters become the code and the rest the locality. A
            ' 20-character text splits 15 and 5.
            If Codigo.Length = 0 Then
                Dim maxLength As Integer = 15
                If Texto.Length < 15 Then
                    maxLength = Texto.Length
                End If
                Codigo = Texto.Substring(0, maxLength)
                If Texto.Length > 15 Then
                    maxLength = Texto.Length - 15
                    Localidade = Texto.Substring(15, maxLength)
                End If
            ElseIf Codigo.Length > 15 Then
                Dim maxLength As Integer = Codigo.Length - 15
                Localidade = Codigo.Substring(15, maxLength) & Localidade
                Codigo = Left(Codigo, 15)
            End If

            Localidade = System.Text.RegularExpressions.Regex.Replace(Localidade, "^[\s-,\.]*", "")
            Localidade = System.Text.RegularExpressions.Regex.Replace(Localidade, "[\s-,\.]*$", "")

            ' The comparison ignores case, so "DESCONHECIDO" also blanks the code.
            If Codigo.ToUpper = "Desconhecido".ToUpper Then
                Codigo = ""
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class

' Shared constants and helpers for the importer. The helpers turn a SAF-T transaction row and its
' lines into readable text, copy a DevExpress grid view to the clipboard and read nullable cells.
' Each helper catches its own exceptions and shows them in a message box titled WICNOME instead of
' throwing; the functions then return a fallback value.
Imports SAFTPT
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid


Module Util
    ''' <summary>
    ''' Single-letter account type codes; each creation code below is C plus the matching letter,
    ''' and AI is A plus the integrating letter.
    ''' </summary>
    Friend Const ConstPlanocontasTipoContaMovimento = "M"
    Friend Const ConstPlanocontasTipoContaIntegradora = "I"
    Friend Const ConstPlanocontasTipoContaRazao = "R"
    Friend Const ConstPlanocontasCriaContaTipoMovimento = "CM"
    Friend Const ConstPlanocontasCriaContaTipoRazao = "CR"
    Friend Const ConstPlanocontasCriaContaTipoIntegradora = "CI"
    Friend Const ConstPlanocontasAlteraContaParaTipoIntegradora = "AI"
    Friend Const ConstDesconhecido = "Desconhecido"
    Friend Const ConstTokenPais = "[CP]"
    Friend Const ConstTokenNIF = "[NIF]"
    Friend Const ConstTokenID = "[ID]"
    Friend Const ConstTokenCardinal = "#"
    ''' <summary>
    ''' Four ConstTokenCardinal characters inside brackets.
    ''' </summary>
    Friend Const ConstTokenNumeroSequencial = "[####]"
    Friend Const ConstSAFTPT = "SAF-T(PT)"

    Public Const WICVERSAODEMOTEXTO = "RALRIVEL Versão de Demonstração"
    Public Const WICNOME = "Importador de SAFT-PT de Contabilidade"
    Public Const URLATUALIZACOES = "http://updates.example/importador/ralrivel.update.xml"

    Public Const WICVERSAODEMOMAXREGISTOS = 250

    ''' <summary>
    ''' On any exception the error is shown and an empty string is returned, so
    ''' DetalheTransactionParatexto then starts with a blank line.
    ''' </summary>
    Friend Function CabecalhoTransactionParatexto(TransactionRow As DataSetSAFTPT.TransactionRow) As String
        Try

            CabecalhoTransactionParatexto = "Transação: " & TransactionRow.TransactionID & "  JournalID:" & TransactionRow.JournalID
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, WICNOME)
            CabecalhoTransactionParatexto = ""
        End Try
    End Function

    Friend Function DetalheTransactionParatexto(TransactionRow As DataSetSAFTPT.TransactionRow) As String

        Try

            ' Example: a transaction with two lines yields four text lines joined by vbNewLine:
            ' the header, the column heading, then one row per LineRow in GetLineRows order.
            Dim TodosTexto As New List(Of String)
            TodosTexto.Add(CabecalhoTransactionParatexto(TransactionRow))

            TodosTexto.Add("AccountID: " & vbTab & "Descrição" & vbTab & "Débito" & vbTab & "Crédito")

            Dim Linhas As DataSetSAFTPT.LineRow() = TransactionRow.GetLineRows

            For Each linha In Linhas

                ' N2 gives two decimals and the current culture's group separator, so 1234.5 shows
                ' as 1,234.50 under en-US; both debit and credit are printed on every line.
                TodosTexto.Add(linha.AccountID & vbTab & linha.Description & vbTab & Format(linha.DebitAmount, "N2") & vbTab & Format(linha.CreditAmount, "N2"))
            Next

            DetalheTransactionParatexto = Join(TodosTexto.ToArray, vbNewLine)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, WICNOME)
            DetalheTransactionParatexto = ""
        End Try
    End Function


    Friend Sub CopiarGrelha(GridViewPrincipal As GridView)
        Try
            Dim Linha As New List(Of String)
            Dim Linhas As New List(Of String)
            ' Walks row handles in display order; IsDataRow skips group rows. Each data row
            ' becomes its visible columns' display text joined by tabs, with no header row.
            For i = 0 To GridViewPrincipal.RowCount - 1

                If GridViewPrincipal.IsDataRow(i) Then
                    Linha = New List(Of String)
                    For Each coluna In GridViewPrincipal.VisibleColumns
                        Linha.Add(GridViewPrincipal.GetRowCellDisplayText(i, coluna))
                    Next
                    Linhas.Add(Join(Linha.ToArray, vbTab))
                End If
            Next

            Dim Grelha = Join(Linhas.ToArray, vbNewLine)
            Try
                ' copy=True keeps the text after the application exits; the call retries up to 10
                ' times, 200 ms apart, before an ExternalException reaches the inner handler.
                Clipboard.SetDataObject(Grelha, True, 10, 200)


            Catch comException As System.Runtime.InteropServices.ExternalException
                MsgBox("Não foi possível copiar para o Clipboard, verifique outras aplicações não estão a bloquear o Clipboard " & vbNewLine & comException.ToString, MsgBoxStyle.Exclamation, WICNOME)

            End Try

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, WICNOME)

        End Try
    End Sub

    Friend Function DBNULLParaString(ByVal Valor As Object) As String
        Try
            ' A failed CStr returns Nothing rather than an empty string, so callers can get
            ' either.
            If IsDBNull(Valor) Then Return ""
            Return CStr(Valor)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, WICNOME)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shared fields with no As clause are typed Object; they are read without creating an
    ''' instance.
    ''' </summary>
    Structure CategoriasDeRegisto
        Public Shared PlanoContas = "Plano de contas"
        Public Shared Diario = "Diários"
        Public Shared Conversoes = "Conversões"
        Public Shared TiposDocumentos = "Tipos de Documentos"
        Public Shared Entidades = "Entidades"
        Public Shared Movimentos = "Movimentos"
        Public Shared Recapitulativos = "Recapitulativos"
        Public Shared DocumentoAbertura = "Documento Abertura"
        Public Shared Exercicio = "Exercício"
        Public Shared TipoLancamento = "Tipos de Lançamento"
        Public Shared Importador = "Importador"
        Public Shared Regras = "Regras"
        Public Shared Paises = "Países"
        Public Shared SAFT = "SAF-T(PT)"
    End Structure


    ''' <summary>
    ''' Default numbering gives Aguarda 0, Erro 1, OK 2 and Aviso 3.
    ''' </summary>
    Public Enum LinhaEstadoEnum
        Aguarda
        Erro
        OK
        Aviso
    End Enum

    ''' <summary>
    ''' Priority passed as the code of a log entry.
    ''' </summary>
    Public Enum PrioridadeDeRegisto
        Alta = 1
    End Enum

End Module

''' <summary>
''' Links journals from a SAF-T PT file to ERP journals (Diário) through the rule rows in
''' DataSetERP.RegrasDiario. AdicionarRegra checks and adds rules, then calls AplicarRegras, which
''' rebuilds two caches from the rules: the JournalID-to-Diario dictionary and the set of assigned
''' JournalIDs. Atribuido, ObterDiario, DiariosSeleccionados, ProporJournalID and
''' ExistemJournalsNaoAtribuidos read only those caches, so they show the rules as of the last
''' AplicarRegras call. Errors are caught inside each method and mostly logged to Importador.Registo
''' with a fallback return value, not thrown.
''' </summary>
Friend Class Diarios
    Inherits BaseClass


    ''' <summary>
    ''' Pairs an ERP journal code with its description; ObterDiario returns one with two empty
    ''' strings for a JournalID that has no mapping.
    ''' </summary>
    Public Class Diario
        Public Sub New(Codigo As String, Descricao As String)
            Me.Codigo = Codigo
            Me.Descricao = Descricao
        End Sub

        Public Property Codigo As String
        Public Property Descricao As String
    End Class

    ''' <summary>
    ''' AdicionarRegra shows this when renumbering is off and the target Diario already has a rule.
    ''' </summary>
    Friend Mensagem01 As String = "Para poder utilizar um Diário de destino para mais que um Diário de Origem (JournalID) active a opção renumerar movimentos (caso contrário poderia existir sobreposição de Movimentos)"
    Protected DicionarioJournalID2Diario As Dictionary(Of String, Diario) = New Dictionary(Of String, Diario) 'Faz de cache entre Journal ID e Diário Seleccionado (deve ser reconstruido sempre que se alteram os Diários seleccionados)
    Protected DicionarioAtribuidos As HashSet(Of String) = New HashSet(Of String) 'Assinala quais os Journal que estão a ser exportados para um diário seleccionado

    Public Sub New(ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub

    ''' <summary>
    ''' AplicarRegras calls this once per matched journal; the set keeps one entry per JournalID.
    ''' </summary>
    Private Sub MarcaAtribuido(JournalRow As SAFTPT.DataSetSAFTPT.JournalRow)
        Try
            If (Not DicionarioAtribuidos.Contains(JournalRow.JournalID)) Then
                DicionarioAtribuidos.Add(JournalRow.JournalID)
            End If

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Only the assigned set changes here; DicionarioJournalID2Diario keeps its entry.
    ''' </summary>
    Private Sub DesMarcaAtribuido(JournalRow As SAFTPT.DataSetSAFTPT.JournalRow)
        Try
            If (DicionarioAtribuidos.Contains(JournalRow.JournalID)) Then
                DicionarioAtribuidos.Remove(JournalRow.JournalID)
            End If

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the cache, so a rule row added without a later AplicarRegras call is not seen.
    ''' </summary>
    Public Function Atribuido(JournalRow As SAFTPT.DataSetSAFTPT.JournalRow) As Boolean
        Try
            Return DicionarioAtribuidos.Contains(JournalRow.JournalID)

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
            Return False
        End Try
    End Function

    Public Function ObterDiario(JournalID As String) As Diario
        Try
            If DicionarioJournalID2Diario.ContainsKey(JournalID) Then
                Return DicionarioJournalID2Diario(JournalID)
            End If
            ' An unmapped JournalID gives an empty Diario, while Nothing comes back only after a
            ' logged error, so callers may meet both.
            Return New Diario("", "")

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
            Return Nothing
        End Try
    End Function

    Public Function DiariosSeleccionados() As String()
        Try
            ' There is one code per mapped JournalID, so JournalIDs A and B both mapped to D1 give
            ' {"D1", "D1"}.
            Return DicionarioJournalID2Diario.Values.Select(Function(d) d.Codigo).ToArray

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
            Return Nothing
        End Try
    End Function

    Public Sub AplicarRegras()
        Try
            ' Both caches are cleared first so they are rebuilt wholly from the current rules; an
            ' exception part way through the loop leaves them partly filled.
            DicionarioJournalID2Diario.Clear()
            DicionarioAtribuidos.Clear()

            ' Inner join: a journal is matched only if it is in the SAF-T Journal table and has a
            ' rule whose Diario exists in DataSetERP.Diario; rules naming a missing Diario are
            ' dropped without notice.
            Dim ResultadoMatch = From LinhaSAFPT As SAFTPT.DataSetSAFTPT.JournalRow In DataSetSAFTPT.Journal.Rows Join LinhaRegras As DataSetERP.RegrasDiarioRow In DataSetERP.RegrasDiario.Rows On LinhaSAFPT.JournalID Equals LinhaRegras.JournalID Where (Not IsNothing(DataSetERP.Diario.FindByDiario(LinhaRegras.Diario))) Select New With {LinhaSAFPT, LinhaRegras}
            For Each MatchPair In ResultadoMatch
                If (Not IsNothing(MatchPair.LinhaRegras)) Then
                    MarcaAtribuido(MatchPair.LinhaSAFPT)
                    ' Dictionary.Add throws on a JournalID seen twice, which is logged and ends
                    ' the loop, so later matches are not cached.
                    DicionarioJournalID2Diario.Add(MatchPair.LinhaSAFPT.JournalID, New Diario(MatchPair.LinhaRegras.Diario, DataSetERP.Diario.FindByDiario(MatchPair.LinhaRegras.Diario).Descricao))
                End If
            Next

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
        End Try
    End Sub

    ''' <summary>
    ''' De holds one or more JournalIDs separated by ";", as built by ProporJournalID, and Para is
    ''' the ERP Diario code. Returns True once every ID has been handled.
    ''' </summary>
    Public Function AdicionarRegra(De As String, Para As String) As Boolean
        Try
            Try
                For Each JournalID In Split(De, ";")
                    ' An ID that already has a rule is skipped, so its existing target is kept
                    ' even if Para differs.
                    If (DataSetERP.RegrasDiario.Where(Function(x) x.JournalID = JournalID).Count = 0) Then
                        ' Without renumbering, a Diario takes only one JournalID. For example, De
                        ' = "A;B" to an unused D1 adds A, then for B finds D1 taken, shows
                        ' Mensagem01 and returns False, and A's rule stays in place.
                        If (Importador.OpcaoRenumerarMovimentos Or DataSetERP.RegrasDiario.Where(Function(x) x.Diario = Para).Count = 0) Then
                            If (IsNothing(DataSetSAFTPT.Journal.FindByJournalID(JournalID))) Then
                                ' On False, rows already added for earlier IDs in De stay in
                                ' RegrasDiario, so AplicarRegras runs first to keep the caches
                                ' in step with them.
                                AplicarRegras()
                                Return False
                            End If
                            ' Checked again for each ID, so an invalid Para is only found once the
                            ' loop reaches a new ID.
                            If (IsNothing(DataSetERP.Diario.FindByDiario(Para))) Then
                                AplicarRegras()
                                Return False
                            End If

                            DataSetERP.RegrasDiario.Rows.Add(JournalID, Para)
                        Else
                            If (Not Importador.OpcaoRenumerarMovimentos And DataSetERP.RegrasDiario.Where(Function(x) x.Diario = Para).Count <> 0) Then
                                MsgBox(Diarios.Mensagem01, MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
                                AplicarRegras()
                                Return False
                            End If
                        End If
                    End If
                Next
                AplicarRegras()
                Return True

            Catch ex As Exception
                ' Errors here go to the user rather than the log, and AplicarRegras is not called,
                ' so the caches can fall behind rows already added.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
                Return False
            End Try

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Joins the IDs of rows that are not yet assigned. For example, rows A (assigned), B and C
    ''' give "B;C", and all assigned gives "". Every element must be a JournalRow, or the cast error
    ''' is logged and Nothing is returned.
    ''' </summary>
    Public Function ProporJournalID(JournalRows() As DataRow) As String
        Try
            Dim ListaOriginais As New List(Of String)
            For Each JournalRow As SAFTPT.DataSetSAFTPT.JournalRow In JournalRows
                If (Not Atribuido(JournalRow)) Then
                    ListaOriginais.Add(JournalRow.JournalID)
                End If
            Next
            Return Join(ListaOriginais.ToArray, ";")

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
            Return Nothing
        End Try
    End Function

    Public Function ProporDiario(DiarioRow As DataSetERP.DiarioRow) As String
        Try
            ' A missing row proposes an empty code rather than Nothing.
            If (IsNothing(DiarioRow)) Then Return ""
            Return DiarioRow.Diario

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
            Return Nothing
        End Try
    End Function

    Public Function ExistemJournalsNaoAtribuidos() As Boolean
        Try
            ' True when at least one SAF-T journal has no cached mapping; an empty Journal table
            ' gives False.
            Return (From r As SAFTPT.DataSetSAFTPT.JournalRow In DataSetSAFTPT.Journal.Rows).Where(Function(r As SAFTPT.DataSetSAFTPT.JournalRow) Not Atribuido(r)).Count > 0

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when a target journal has more than one rule. It also returns False when an
    ''' error is logged.
    ''' </summary>
    Public Function ExistemMultiplosJournalsParaUmDiario() As Boolean
        Try
            ' Unlike AplicarRegras, this groups the raw rule rows, so rules whose journal or
            ' Diario is absent also count. For example, rules A→D1 and B→D1 form a D1 group of two
            ' and give True.
            Dim ResultadoGroup = (From r As DataSetERP.RegrasDiarioRow In DataSetERP.RegrasDiario.Rows
                                  Group By Diario = r.Diario Into Journals = Group)
            Dim Result = (From r In ResultadoGroup
                          Select New With {r.Diario, r.Journals}).Where(Function(c) c.Journals.Count > 1).Count() > 0

            Return Result
        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Diario, ex, 1)
            Return False
        End Try
    End Function

End Class

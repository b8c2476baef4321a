' Keeps an in-memory log of EntradaRegisto entries keyed by a rising integer Id, with a running
' count for each EventLogEntryType. The public AdicionaEntrada overloads all lead to the one
' taking Detalhe, which assigns pProximoId and passes the entry to the protected AdicionaEntrada.
' That method stores the entry, bumps its counter, stamps UltimaAtualizacao and calls the
' overridable RaiseEntradaAdicionadaEvent, where derived classes write the entry out before
' Alterado fires. Limpar drops entries and then rebuilds pProximoId and the counters from what is
' left.
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Windows.Forms

Public Class Registo

    Public Delegate Sub AlteradoEventHandler(e As EntradaRegisto)
    Public Delegate Sub LimpoEventHandler()


    Protected _UltimaAtualizacao As DateTime = Now
    Public ReadOnly Property UltimaAtualizacao As DateTime
        Get
            Return _UltimaAtualizacao
        End Get
    End Property
    Public Event Alterado As AlteradoEventHandler
    Public Event Limpo As LimpoEventHandler

    ''' <summary>
    ''' This returns the entry with the highest key, the last one added.
    ''' </summary>
    Public ReadOnly Property UltimaEntrada As EntradaRegisto
        Get
            If pLog.Count > 0 Then
                Return pLog(pLog.Keys.Max)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Protected pId As String
    Public ReadOnly Property Id As String
        Get
            Return pId
        End Get
    End Property

    ''' <summary>
    ''' With IncluirGraves the whole dictionary is replaced; otherwise only Error and FailureAudit
    ''' entries survive. Example: keys 0 to 4, where 1 and 3 are Error and the rest are Information.
    ''' Limpar() keeps 1 and 3, sets pProximoId to 4 and counts Error 2 and Information 0. It then
    ''' logs the clearing notice as entry 4, which leaves Information at 1.
    ''' </summary>
    Public Sub Limpar(Optional IncluirGraves As Boolean = False)
        Try
            If IncluirGraves Then
                pLog = New ConcurrentDictionary(Of Integer, EntradaRegisto)
            Else
                ' Walks from the last index down, so removing an entry does not shift the indices
                ' still to be visited.
                For i As Integer = pLog.Count - 1 To 0 Step -1
                    If Not pLog(pLog.Keys(i)).Tipo = EventLogEntryType.Error And Not pLog(pLog.Keys(i)).Tipo = EventLogEntryType.FailureAudit Then
                        Dim Removida As EntradaRegisto = Nothing
                        pLog.TryRemove(pLog.Keys(i), Removida)
                    End If
                Next
            End If
            ' The next Id is one past the highest surviving key, or 0 when nothing is left.
            pProximoId = If(pLog.IsEmpty, 0, pLog.Keys.Max + 1)
            ' Counters are recounted from the remaining entries rather than adjusted, so they
            ' match the log before the notice below is added.
            pContadores((EventLogEntryType.Error)) = (From c In pLog.Values
                                                      Where c.Tipo = EventLogEntryType.Error
                                                      Select c).Count
            pContadores((EventLogEntryType.FailureAudit)) = (From c In pLog.Values
                                                             Where c.Tipo = EventLogEntryType.FailureAudit
                                                             Select c).Count
            pContadores((EventLogEntryType.Information)) = (From c In pLog.Values
                                                            Where c.Tipo = EventLogEntryType.Information
                                                            Select c).Count
            pContadores((EventLogEntryType.SuccessAudit)) = (From c In pLog.Values
                                                             Where c.Tipo = EventLogEntryType.SuccessAudit
                                                             Select c).Count
            pContadores((EventLogEntryType.Warning)) = (From c In pLog.Values
                                                        Where c.Tipo = EventLogEntryType.Warning
                                                        Select c).Count
            ' The notice goes through the normal add path, so it takes the new pProximoId, bumps
            ' Information and reaches derived-class output.
            AdicionaEntrada(EventLogEntryType.Information, "Registo", "O Registo foi limpo")

            RaiseLimpoEvent()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Protected Overridable Sub RaiseLimpoEvent()
        RaiseEvent Limpo()
    End Sub

    ''' <summary>
    ''' Called once for each stored entry; overrides write the entry somewhere and then call this
    ''' base method to raise Alterado.
    ''' </summary>
    Protected Overridable Sub RaiseEntradaAdicionadaEvent(ByRef Entrada As EntradaRegisto)
        RaiseEvent Alterado(Entrada)
    End Sub

    Protected pLog As ConcurrentDictionary(Of Integer, EntradaRegisto) = New ConcurrentDictionary(Of Integer, EntradaRegisto)

    ''' <summary>
    ''' The Id the next entry gets, one past the highest key held, so it stays free after Limpar
    ''' leaves gaps. Limpar sets it again from the keys left.
    ''' </summary>
    Protected pProximoId As Integer

    ''' <summary>
    ''' Returns the live dictionary, not a copy; after Limpar(True), earlier references still point
    ''' at the replaced dictionary.
    ''' </summary>
    Public ReadOnly Property Entradas As ConcurrentDictionary(Of Integer, EntradaRegisto)
        Get
            Return pLog
        End Get
    End Property

    ReadOnly Property ParaTexto As String
        Get
            Dim Resultado As StringWriter = New StringWriter
            ' Enumerates in dictionary order, which is not guaranteed to be key order, unlike
            ' GuardarTexto.
            For Each entrada In pLog.Values
                Resultado.WriteLine(entrada.ParaTexto)
            Next
            Return Resultado.ToString
        End Get
    End Property


    Public Sub GuardarTexto(Title As String)
        Dim SaveDlg As SaveFileDialog = New SaveFileDialog()
        SaveDlg.Filter = "Ficheiro de texto (.txt)|*.txt"
        SaveDlg.OverwritePrompt = True
        SaveDlg.ValidateNames = True
        SaveDlg.Title = Title
        SaveDlg.CheckPathExists = True
        SaveDlg.AddExtension = True
        SaveDlg.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so nothing is written.
        If SaveDlg.FileName.Length > 0 Then
            ' False overwrites any existing file; entries are written in ascending key order, each
            ' followed by one line break.
            Dim SW As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SaveDlg.FileName, False)
            SW.AutoFlush = True
            For Each i As Integer In pLog.Keys.OrderBy(Function(k) k)
                SW.Write(pLog(i).ParaTexto())
                SW.WriteLine()
            Next
            SW.Close()
        End If
    End Sub

    Protected Sub AdicionaEntrada(EntradaRegisto As EntradaRegisto)
        pLog.TryAdd(EntradaRegisto.Id, EntradaRegisto)
        pContadores(EntradaRegisto.Tipo) += 1
        _UltimaAtualizacao = Now
        RaiseEntradaAdicionadaEvent(EntradaRegisto)
    End Sub

    Public Sub AdicionaEntrada(Tipo As EventLogEntryType, Categoria As String, Descricao As String, Detalhe As String, Optional Codigo As Integer = 1)
        Try
            ' Takes the current pProximoId and advances it; any failure here or further down is
            ' silently dropped.
            Dim e As New EntradaRegisto(pProximoId, Tipo, Categoria, Descricao, Detalhe, Codigo)
            pProximoId += 1
            AdicionaEntrada(e)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AdicionaEntrada(Tipo As EventLogEntryType, Categoria As String, Descricao As String, Excepcao As Exception, Optional Codigo As Integer = 1)
        ' The detail is the message, a blank line, then the full exception text including the
        ' stack trace.
        AdicionaEntrada(Tipo, Categoria, Descricao, Excepcao.Message & vbNewLine & vbNewLine & Excepcao.ToString, Codigo)
    End Sub

    Public Sub AdicionaEntrada(Categoria As String, Excepcao As Exception, Optional Codigo As Integer = 1)
        Dim Traco = New System.Diagnostics.StackTrace(Excepcao)
        ' Always logged as Error, with the exception message as description.
        AdicionaEntrada(EventLogEntryType.Error, Categoria, Excepcao.Message, Excepcao.ToString, Codigo)
    End Sub
    Public Sub AdicionaEntrada(Tipo As EventLogEntryType, Categoria As String, Excepcao As Exception, Optional Codigo As Integer = 1)
        Dim Traco = New System.Diagnostics.StackTrace(Excepcao)
        ' The category written is the method name from the exception's first stack frame, not the
        ' Categoria argument.
        AdicionaEntrada(Tipo, Traco.GetFrames().First.GetMethod.Name, Excepcao.Message, Excepcao.ToString, Codigo)
    End Sub

    Public Sub AdicionaEntrada(Tipo As EventLogEntryType, Categoria As String, Descricao As String, Optional Codigo As Integer = 1)
        AdicionaEntrada(Tipo, Categoria, Descricao, "", Codigo)
    End Sub

    ''' <summary>
    ''' The constructor seeds all five entry types at zero, so the += in AdicionaEntrada always
    ''' finds its key.
    ''' </summary>
    Protected pContadores As SortedList(Of EventLogEntryType, Integer) = New SortedList(Of EventLogEntryType, Integer)
    Public ReadOnly Property Contadores As SortedList(Of EventLogEntryType, Integer)
        Get
            Return pContadores
        End Get
    End Property

    Sub New(Id As String)
        pId = Id
        pContadores.Add(EventLogEntryType.Error, 0)
        pContadores.Add(EventLogEntryType.FailureAudit, 0)
        pContadores.Add(EventLogEntryType.Information, 0)
        pContadores.Add(EventLogEntryType.SuccessAudit, 0)
        pContadores.Add(EventLogEntryType.Warning, 0)
    End Sub

End Class

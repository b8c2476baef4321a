''' <summary>
''' Keeps the six import rule tables of the shared DataSetERP (chart of accounts, account
''' description changes, journals, document types, customers and suppliers), using the enum to pick
''' a table. Callers can clear the tables, paste rows into them from the clipboard, load them from
''' an XML file and save them back. Abrir and GuardarComo remember the chosen path in
''' FicheiroRegras, so a later Guardar writes to the same file without asking again. Every method
''' catches its own exceptions and logs them to Importador.Registo at high priority instead of
''' rethrowing, so a failed step leaves the tables as far as it got.
''' </summary>
Friend Class Regras
    Inherits BaseClass

    ''' <summary>
    ''' Each member selects one rule table in the Select Case blocks of Limpar and ColarRegras; a
    ''' value not listed there matches no case and does nothing.
    ''' </summary>
    Public Enum TipoRegrasEnum
        PlanoContas = 1
        DescricaoConta = 2
        Diarios = 3
        TiposDocumento = 4
        Cliente = 5
        Fornecedor = 6
    End Enum

    ''' <summary>
    ''' Path of the last file opened or saved; Guardar checks it to decide whether it must ask for a
    ''' file name.
    ''' </summary>
    Private _FicheiroRegras As String
    Public Property FicheiroRegras() As String
        Get
            Return _FicheiroRegras
        End Get
        Set(ByVal value As String)
            _FicheiroRegras = value
        End Set
    End Property

    Public Sub New(ByVal ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub

    ''' <summary>
    ''' Removes a set of selected rows one by one through the single-row overload; an empty array
    ''' removes nothing.
    ''' </summary>
    Public Sub Limpar(ByVal TipoRegrasEnum As TipoRegrasEnum, ByVal DataRows() As DataRow)
        Try
            For Each DataRow As DataRow In DataRows
                Limpar(TipoRegrasEnum, DataRow)
            Next

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Regras, ex, Util.PrioridadeDeRegisto.Alta)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the row only when the chosen table holds it, so a row from another table or one
    ''' already removed is ignored.
    ''' </summary>
    Public Sub Limpar(ByVal TipoRegrasEnum As TipoRegrasEnum, ByVal DataRow As DataRow)
        Try

            Select Case TipoRegrasEnum
                Case Regras.TipoRegrasEnum.Diarios
                    If DataSetERP.RegrasDiario.Contains(DataRow) Then DataSetERP.RegrasDiario.Rows.Remove(DataRow)
                Case Regras.TipoRegrasEnum.PlanoContas
                    If DataSetERP.RegrasPlanoContas.Contains(DataRow) Then DataSetERP.RegrasPlanoContas.Rows.Remove(DataRow)
                Case Regras.TipoRegrasEnum.TiposDocumento
                    If DataSetERP.RegrasTipoDocumento.Contains(DataRow) Then DataSetERP.RegrasTipoDocumento.Rows.Remove(DataRow)
                Case Regras.TipoRegrasEnum.DescricaoConta
                    If DataSetERP.RegrasAlteraDescricaoPlanoContas.Contains(DataRow) Then DataSetERP.RegrasAlteraDescricaoPlanoContas.Rows.Remove(DataRow)
                Case Regras.TipoRegrasEnum.Cliente
                    If DataSetERP.RegrasClientes.Contains(DataRow) Then DataSetERP.RegrasClientes.Rows.Remove(DataRow)
                Case Regras.TipoRegrasEnum.Fornecedor
                    If DataSetERP.RegrasFornecedores.Contains(DataRow) Then DataSetERP.RegrasFornecedores.Rows.Remove(DataRow)
            End Select

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Regras, ex, Util.PrioridadeDeRegisto.Alta)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the whole table chosen by the enum while keeping its columns, so rows can be loaded
    ''' or pasted again.
    ''' </summary>
    Public Sub Limpar(ByVal TipoRegrasEnum As TipoRegrasEnum)
        Try
            Select Case TipoRegrasEnum
                Case Regras.TipoRegrasEnum.Diarios
                    DataSetERP.RegrasDiario.Rows.Clear()
                Case Regras.TipoRegrasEnum.PlanoContas
                    DataSetERP.RegrasPlanoContas.Rows.Clear()
                Case Regras.TipoRegrasEnum.TiposDocumento
                    DataSetERP.RegrasTipoDocumento.Rows.Clear()
                Case Regras.TipoRegrasEnum.DescricaoConta
                    DataSetERP.RegrasAlteraDescricaoPlanoContas.Rows.Clear()
                Case Regras.TipoRegrasEnum.Cliente
                    DataSetERP.RegrasClientes.Clear()
                Case Regras.TipoRegrasEnum.Fornecedor
                    DataSetERP.RegrasFornecedores.Clear()
            End Select

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Regras, ex, Util.PrioridadeDeRegisto.Alta)
        End Try
    End Sub

    ''' <summary>
    ''' Empties all six rule tables, which Abrir relies on so that a loaded file replaces the
    ''' current rules instead of adding to them.
    ''' </summary>
    Public Sub Limpar()
        Try
            Limpar(TipoRegrasEnum.DescricaoConta)
            Limpar(TipoRegrasEnum.Diarios)
            Limpar(TipoRegrasEnum.PlanoContas)
            Limpar(TipoRegrasEnum.TiposDocumento)
            Limpar(TipoRegrasEnum.Cliente)
            Limpar(TipoRegrasEnum.Fornecedor)

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Regras, ex, Util.PrioridadeDeRegisto.Alta)
        End Try
    End Sub

    Public Sub Abrir()
        Try
            Dim DialogoAbrirConfiguracao As New System.Windows.Forms.OpenFileDialog
            DialogoAbrirConfiguracao.Filter = "Ficheiro XML|*.xml"
            DialogoAbrirConfiguracao.CheckPathExists = True
            If DialogoAbrirConfiguracao.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Runs only after the user confirms a file, so cancelling the dialog keeps the
                ' current rules; if ReadXml then fails, the tables stay empty.
                Limpar()
                ' The file is read into a separate dataset and only its six rule tables are merged
                ' in, so other tables in the file do not reach the shared dataset.
                Dim DataSet As New DataSetERP
                DataSet.ReadXml(DialogoAbrirConfiguracao.FileName)
                DataSetERP.RegrasPlanoContas.Merge(DataSet.RegrasPlanoContas)
                DataSetERP.RegrasTipoDocumento.Merge(DataSet.RegrasTipoDocumento)
                DataSetERP.RegrasDiario.Merge(DataSet.RegrasDiario)
                DataSetERP.RegrasAlteraDescricaoPlanoContas.Merge(DataSet.RegrasAlteraDescricaoPlanoContas)
                DataSetERP.RegrasClientes.Merge(DataSet.RegrasClientes)
                DataSetERP.RegrasFornecedores.Merge(DataSet.RegrasFornecedores)
                ' Set last, so the path is remembered only after every table has loaded without an
                ' exception.
                FicheiroRegras = DialogoAbrirConfiguracao.FileName
            End If

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Regras, ex, Util.PrioridadeDeRegisto.Alta)
        End Try
    End Sub

    Public Sub ColarRegras(ByVal TipoRegrasEnum As TipoRegrasEnum)
        Try

            Dim DataTable As DataTable = Nothing

            Select Case TipoRegrasEnum
                Case Regras.TipoRegrasEnum.DescricaoConta
                    DataTable = DataSetERP.RegrasAlteraDescricaoPlanoContas
                Case Regras.TipoRegrasEnum.Diarios
                    DataTable = DataSetERP.RegrasDiario
                Case Regras.TipoRegrasEnum.PlanoContas
                    DataTable = DataSetERP.RegrasPlanoContas
                Case Regras.TipoRegrasEnum.TiposDocumento
                    DataTable = DataSetERP.RegrasTipoDocumento
                Case Regras.TipoRegrasEnum.Cliente
                    DataTable = DataSetERP.RegrasClientes
                Case Regras.TipoRegrasEnum.Fornecedor
                    DataTable = DataSetERP.RegrasFornecedores
            End Select

            ' Stays Nothing only for a value outside the six cases, and then nothing is pasted.
            If Not IsNothing(DataTable) Then
                ' Each clipboard line becomes one candidate row, as when cells are copied from a
                ' two-column spreadsheet.
                Dim s() As String = Split(Clipboard.GetText, vbNewLine)
                For Each linha In s
                    ' Only lines with exactly two tab-separated fields are added, and their values
                    ' fill the table's first two columns in order; for example "A<tab>B" adds a
                    ' row, while "A<tab>B<tab>C" or a blank line is skipped.
                    If linha.Split(vbTab).Length = 2 Then DataTable.Rows.Add(linha.Split(vbTab))
                Next
            End If

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Regras, ex, Util.PrioridadeDeRegisto.Alta)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new dataset holding copies of only the six rule tables, so the saved XML carries
    ''' the rules alone; returns Nothing when copying fails.
    ''' </summary>
    Public Function Configuracao() As DataSetERP
        Try
            ' This local shares its name with the inherited dataset, so the source tables are
            ' reached through Me.
            Dim DataSetERP As New DataSetERP
            DataSetERP.RegrasPlanoContas.Merge(Me.DataSetERP.RegrasPlanoContas)
            DataSetERP.RegrasTipoDocumento.Merge(Me.DataSetERP.RegrasTipoDocumento)
            DataSetERP.RegrasDiario.Merge(Me.DataSetERP.RegrasDiario)
            DataSetERP.RegrasAlteraDescricaoPlanoContas.Merge(Me.DataSetERP.RegrasAlteraDescricaoPlanoContas)
            DataSetERP.RegrasClientes.Merge(Me.DataSetERP.RegrasClientes)
            DataSetERP.RegrasFornecedores.Merge(Me.DataSetERP.RegrasFornecedores)
            Return DataSetERP

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Regras, ex, Util.PrioridadeDeRegisto.Alta)
            Return Nothing
        End Try
    End Function

    Public Sub Guardar()
        Try
            ' When no existing file is remembered, for example before anything was opened or
            ' saved, saving falls through to the Save As dialog.
            If My.Computer.FileSystem.FileExists(Me.FicheiroRegras) Then
                Configuracao.WriteXml(FicheiroRegras)
            Else
                GuardarComo()
            End If

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Regras, ex, Util.PrioridadeDeRegisto.Alta)
        End Try
    End Sub

    Public Sub GuardarComo()
        Try
            Dim DialogoGuardarConfiguracao As New System.Windows.Forms.SaveFileDialog
            DialogoGuardarConfiguracao.Filter = "Ficheiro XML|*.xml"
            DialogoGuardarConfiguracao.CheckPathExists = True
            ' Asks before replacing a file that already exists.
            DialogoGuardarConfiguracao.OverwritePrompt = True
            If DialogoGuardarConfiguracao.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Remembered before writing, so later Guardar calls write to this file directly.
                FicheiroRegras = DialogoGuardarConfiguracao.FileName
                Configuracao.WriteXml(FicheiroRegras)
            End If

        Catch ex As Exception
            Importador.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Regras, ex, Util.PrioridadeDeRegisto.Alta)
        End Try
    End Sub

End Class

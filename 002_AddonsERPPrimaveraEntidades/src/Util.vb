' Helpers for DevExpress grids that show import rows, plus an assembly resolver. ChaveLinha builds
' a "|"-joined key from a row's column values, from either a DataRow or a dictionary. CopiarGrelha
' puts the selected rows on the clipboard as tab-separated text, with a temporary file as the
' fallback. VincularGrelha and PintarEstado both rely on the state column named by _estado.
' CopiarGrelha leaves out that column, the message column and the checkbox selector column.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid

Module Util
    ''' <summary>
    ''' These are exact field names, not prefixes, matched against grid column FieldName values.
    ''' </summary>
    Friend Const _estado = "Estado_"
    Friend Const _mensagem = "Mensagem_"
    Friend Const _DXCheckboxSelectorColumn = "DX$CheckboxSelectorColumn"

    ''' <summary>
    ''' Values are taken in the order of Colunas, so columns A,B holding 1 and "X" give "1|X". A
    ''' missing column or a value that cannot become a string is reported in a message box and
    ''' yields Nothing.
    ''' </summary>
    Friend Function ChaveLinha(ByVal Linha As DataRow, ByVal Colunas() As String) As String
        Try
            Dim aChaves As New List(Of String)
            For Each coluna In Colunas
                aChaves.Add(Linha(coluna))
            Next
            Return Join(aChaves.ToArray, "|")

        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Keys match case-insensitively. A column with no matching key adds nothing, so the key gets
    ''' shorter rather than failing. For the same values it gives the same text as the DataRow
    ''' overload, so keys from both sources can be compared.
    ''' </summary>
    Friend Function ChaveLinha(ByVal Linha As Dictionary(Of String, String), ByVal Colunas() As String) As String
        Try
            Dim aChaves As New List(Of String)
            For Each coluna In Colunas
                For Each kvp In Linha.Keys
                    If String.Compare(kvp, coluna, True) = 0 Then
                        aChaves.Add(Linha(kvp))
                    End If
                Next
            Next
            Return Join(aChaves.ToArray, "|")

        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function
    Friend Sub CopiarGrelha(ByVal GridViewPrincipal As GridView)
        Try
            'Cabeçalhos
            Dim linhas As New List(Of String)
            Dim cols As New List(Of String)
            ' The header line uses field names rather than captions, in the grid's visible order.
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In GridViewPrincipal.VisibleColumns
                With col
                    If New String() {_DXCheckboxSelectorColumn, _mensagem, _estado}.Contains(.FieldName) Then Continue For
                    cols.Add(.FieldName)
                End With
            Next
            Dim colsValue As New List(Of String)
            Dim linha = Join(cols.ToArray, ControlChars.Tab)
            linhas.Add(linha)
            ' Group rows have handles but no DataRow, so only data rows become lines.
            For Each LinhaHandle In GridViewPrincipal.GetSelectedRows
                If GridViewPrincipal.IsDataRow(LinhaHandle) = False Then Continue For
                Dim linhaSel As DataRow = GridViewPrincipal.GetDataRow(LinhaHandle)
                colsValue = New List(Of String)
                For Each coluna In cols
                    ' Fields that are not in the DataTable, such as unbound grid columns, take the
                    ' value shown in the grid.
                    If Not linhaSel.Table.Columns.Contains(coluna) Then colsValue.Add(Convert.ToString(GridViewPrincipal.GetRowCellValue(LinhaHandle, coluna))) : Continue For
                    ' A DBNull becomes an empty cell so the tab positions stay aligned with the
                    ' header.
                    If IsDBNull(linhaSel(coluna)) Then
                        colsValue.Add("")
                    Else
                        colsValue.Add(linhaSel(coluna))
                    End If
                Next
                linhas.Add(Join(colsValue.ToArray, ControlChars.Tab))
            Next
            ' Tabs between cells and newlines between rows let a spreadsheet paste this as columns
            ' and rows.
            Dim sSelecao = Join(linhas.ToArray, vbNewLine)
            Try
                ' The True argument keeps the data on the clipboard after the application exits.
                ' The copy is retried up to 10 times, 200 ms apart, before the ExternalException
                ' is raised.
                Clipboard.SetDataObject(sSelecao, True, 10, 200)
            Catch er As Runtime.InteropServices.ExternalException
                MsgBox("Não foi possível copiar para o Clipboard, verifique outras aplicações não estão a bloquear o Clipboard " & vbNewLine & er.ToString)
                If MsgBox("Deseja exportar para um ficheiro?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' GetTempFileName creates an empty .tmp file, and the text goes to a sibling
                    ' path ending in .xls. Process.Start then opens it with whatever program is
                    ' associated with that extension.
                    Dim sFile = My.Computer.FileSystem.GetTempFileName().Replace(".tmp", ".xls")
                    System.IO.File.WriteAllText(sFile, sSelecao)
                    System.Diagnostics.Process.Start(sFile)
                End If
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows an importer's rows (Vista) in a grid: a column a field, with the table's captions;
    ''' columns marked EOculta hidden, a combo column edited by its codes, the state by its name
    ''' and, with the message, read-only.
    ''' </summary>
    Friend Sub VincularGrelha(ByVal Grelha As GridView, ByVal Vista As DataView, ByVal Colunas As Dictionary(Of String, Coluna))
        ' With no columns, the grid makes one for each field of the new rows.
        Grelha.GridControl.DataSource = Nothing
        ' Clearing the columns while the source is detached makes the grid create fresh columns
        ' from Vista's fields.
        Grelha.Columns.Clear()
        Grelha.GridControl.DataSource = Vista
        For Each Coluna As DevExpress.XtraGrid.Columns.GridColumn In Grelha.Columns
            Coluna.Caption = Vista.Table.Columns(Coluna.FieldName).Caption
            If Colunas.ContainsKey(Coluna.FieldName) Then
                Coluna.Visible = Not Colunas(Coluna.FieldName).EOculta
                If Colunas(Coluna.FieldName).ECombo Then
                    Dim Codigos As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
                    Codigos.Items.AddRange(Colunas(Coluna.FieldName).Combo.DicionarioCodigos.Keys.ToArray)
                    Coluna.ColumnEdit = Codigos
                End If
            Else
                ' Fields with no Coluna definition stay visible but read-only.
                Coluna.OptionsColumn.AllowEdit = False
            End If
        Next
        ' Each enum value is listed by name and stored as its integer, with no image (-1), so the
        ' integer in the state field displays as a name.
        Dim Estados As New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
        For Each Estado As Importador.EnumEstado In [Enum].GetValues(GetType(Importador.EnumEstado))
            Estados.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(Estado.ToString, CInt(Estado), -1))
        Next
        Grelha.Columns.ColumnByFieldName(_estado).ColumnEdit = Estados
    End Sub
    ''' <summary>
    ''' Colours a cell by the state of its row: green to insert, yellow to update, red in error.
    ''' </summary>
    Friend Sub PintarEstado(ByVal Grelha As GridView, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs)
        Dim Linha As DataRow = Grelha.GetDataRow(e.RowHandle)
        ' Group rows return Nothing, and a null state leaves the default appearance.
        If IsNothing(Linha) OrElse IsDBNull(Linha(_estado)) Then Exit Sub
        ' States other than these three keep the default colour.
        Select Case CType(Linha(_estado), Importador.EnumEstado)
            Case Importador.EnumEstado.Insere
                e.Appearance.BackColor = Drawing.Color.PaleGreen
            Case Importador.EnumEstado.Atualiza
                e.Appearance.BackColor = Drawing.Color.LightYellow
            Case Importador.EnumEstado.Erro
                e.Appearance.BackColor = Drawing.Color.LightPink
        End Select
    End Sub
    <Runtime.InteropServices.ComVisible(False)>
    Public Function CurrentDomain_AssemblyResolve(sender As Object, args As ResolveEventArgs) As Reflection.Assembly
        Dim sAssInfo = ""
        Dim executingAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim references As AssemblyName() = executingAssembly.GetReferencedAssemblies()
        ' Only the simple name is used: "Interop.X, Version=…" becomes "Interop.X".
        Dim iVirgula = args.Name.IndexOf(",")
        Dim Name = If(iVirgula >= 0, args.Name.Substring(0, iVirgula), args.Name)
        ' Interop assemblies are searched in a vendor folder under Common Files (x86), and
        ' everything else under Program Files (x86).
        If Name.StartsWith("Interop.") Then
            sAssInfo = Path.Combine(Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFilesX86), "PRIMAVERA\SG900"), Name & ".dll")
            If File.Exists(sAssInfo) Then Return Assembly.LoadFrom(sAssInfo)
        Else
            sAssInfo = Path.Combine(Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86), "PRIMAVERA\SG100\Apl"), Name & ".dll")
            If File.Exists(sAssInfo) Then Return Assembly.LoadFrom(sAssInfo)
        End If
        ' Returning Nothing lets the runtime report the load failure as usual.
        Return Nothing
    End Function
End Module

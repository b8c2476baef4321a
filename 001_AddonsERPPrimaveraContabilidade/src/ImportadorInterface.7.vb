' Feeds the SAF-T accounting importer with ERP master data. The user-control handlers fill two
' unbound grid columns for customers and suppliers. MotorGcp900 queries the ERP to fill the
' DataSetERP Clientes and Fornecedores tables and the Paises dictionary, splits addresses into two
' lines, and walks both tables to create entities. Each loader ends with AcceptChanges, so rows
' read from the ERP are Unchanged and only rows added later keep the Added state that the grid's
' "new" columns show. PaisExiste only gives useful answers after CarregaPaises has filled Paises.
Imports System.ComponentModel
Imports Addons.ERP.Primavera.Partilhado
Imports SAFTPT

Partial Class ImportadorInterface
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Values start at 1, so a VistaEnum left at its default of zero matches none of the named
    ''' views.
    ''' </summary>
    Public Enum VistaEnum
        Planocontas = 1
        Diarios = 2
        TiposDeDocumentos = 3
        Opcoes = 4
        Sumario = 5
        Relatorio = 6
        Clientes = 7
        Fornecedores = 8
    End Enum

    Public Delegate Sub VistaMudouEventHandler(ByVal Vista As VistaEnum)
    Public Delegate Sub MensagemAlterouEventHandler(ByVal Mensagem As String)

    ''' <summary>
    ''' Supplies values for the unbound customer columns, and only when the grid asks for data
    ''' (IsGetData). A column is matched by comparing its FieldName to the designer Name of the
    ''' column control, so those two must stay equal. The ID column asks the engine to map the
    ''' customer code. The "new" column is True only for rows still in the Added state, meaning rows
    ''' that were not loaded from the ERP.
    ''' </summary>
    Private Sub GridViewClientes_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles GridViewClientes.CustomUnboundColumnData
        Try
            If e.IsGetData Then
                ' e.Row is read late-bound and its row member is cast to the typed customer row,
                ' so this grid must stay bound to the Clientes table or the cast throws.
                Dim Row As DataSetERP.ClientesRow = CType(e.Row.row, DataSetERP.ClientesRow)

                If e.Column.FieldName = GridColumnClienteCustomerID.Name Then
                    e.Value = Motor.Clientes.ObterEntidadeID(Row.Cliente)
                ElseIf e.Column.FieldName = GridColumnClienteNovo.Name Then
                    e.Value = (Row.RowState = DataRowState.Added)
                End If
            End If
        Catch ex As Exception
            ' Errors are logged under the importer category and also shown to the user, and the
            ' handler returns without setting a value.
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the customer handler for the Fornecedores table: the supplier ID comes from the
    ''' engine's supplier mapping and "new" means the row is in the Added state.
    ''' </summary>
    Private Sub GridViewFornecedores_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles GridViewFornecedores.CustomUnboundColumnData
        Try
            If e.IsGetData Then
                Dim Row As DataSetERP.FornecedoresRow = CType(e.Row.row, DataSetERP.FornecedoresRow)

                If e.Column.FieldName = GridColumnFornecedorSupplierId.Name Then
                    e.Value = Motor.Fornecedores.ObterEntidadeID(Row.Fornecedor)
                ElseIf e.Column.FieldName = GridColumnFornecedorNovo.Name Then
                    e.Value = (Row.RowState = DataRowState.Added)
                End If
            End If
        Catch ex As Exception
            Motor.Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Importador, ex, 1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

#Region "Componentes de desinho"
#End Region
End Class
Partial Friend Class MotorGcp900
    Inherits BaseClass
    Implements IMotorGcpInterface

    ''' <summary>
    ''' ERP business-services object that every query and the NIF property go through.
    ''' </summary>
    Private ERP As Interop.ErpBS900.ErpBS

    ''' <summary>
    ''' Country codes read by CarregaPaises, with each code stored as both key and value. Lookups
    ''' use the default comparer, so they are case-sensitive.
    ''' </summary>
    Protected Paises As New Dictionary(Of String, String)

    Sub New(ByVal ImportadorCBL As Importador, ByVal ERP As Interop.ErpBS900.ErpBS)
        MyBase.New(ImportadorCBL)
        Me.ERP = ERP
    End Sub

    ''' <summary>
    ''' Always returns 12, whatever ERP data is loaded.
    ''' </summary>
    Public ReadOnly Property NumeroCaracteresCodigoEntidades As Integer Implements IMotorGcpInterface.NumeroCaracteresCodigoEntidades
        Get
            Return 12
        End Get
    End Property

    Public Function PaisExiste(ByVal Pais As String) As Boolean Implements IMotorGcpInterface.PaisExiste
        Try
            ' An empty country counts as valid. Any other code must already be in Paises, so "PT"
            ' is True only if CarregaPaises loaded it.
            PaisExiste = Pais = "" Or Paises.ContainsKey(Pais)
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            PaisExiste = False
        End Try
    End Function

    ''' <summary>
    ''' Creates customers first and then suppliers, each only when its importer option is on. Every
    ''' row of each table is passed, whatever its RowState. The first row that fails ends the whole
    ''' run with False, so suppliers are never tried after a customer fails. Any exception is logged
    ''' and also gives False.
    ''' </summary>
    Public Function CriarEntidades() As Boolean Implements IMotorGcpInterface.CriarEntidades
        Try
            If Importador.OpcaoCriarClientes Then
                Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Entidades, "Criar Clientes ", 1)

                For Each Row As DataSetERP.ClientesRow In DataSetERP.Clientes

                    If Not CriarEntidadeCliente(Row) Then
                        Return False
                    End If

                    ' Checked after each row so the user can stop between entities. A stop returns
                    ' False, exactly like a failure.
                    If Importador.ParaProcesso Then
                        Return False
                    End If

                    ' Lets the UI repaint and handle the stop request while this loop runs on the
                    ' UI thread.
                    Application.DoEvents()
                Next

                Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Clientes Criados", 1)
            End If

            If Importador.OpcaoCriarFornecedores Then
                Registo.AdicionaEntrada(EventLogEntryType.Information, Util.CategoriasDeRegisto.Entidades, "Cria Fornecedores ", 1)

                For Each Row As DataSetERP.FornecedoresRow In DataSetERP.Fornecedores

                    If Not CriarEntidadeFornecedor(Row) Then
                        Return False
                    End If

                    If Importador.ParaProcesso Then
                        Return False
                    End If

                    Application.DoEvents()
                Next

                Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Fornecedores Criados", 1)
            End If

            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    'Parte uma morada em grandes de 50 caracteres, para efeitos de copia
    Public Function Morada(ByVal Texto As String,
                           ByRef Morada1 As String,
                           ByRef Morada2 As String) As Boolean Implements IMotorGcpInterface.Morada

        Try
            Texto = Texto.Trim

            ' Texts of up to 50 characters after trimming go whole into Morada1, and Morada2 keeps
            ' whatever value the caller passed in.
            If Texto.Length > 50 Then
                ' Length is over 50, so index 50 exists. A space at index 49 or 50 means a cut at
                ' 50 does not split a word. For example, with a space at index 50 and 60
                ' characters, Morada1 gets characters 0 to 49 and Morada2 gets 10 characters that
                ' start with the space.
                If Texto.Substring(49, 1) = " " OrElse Texto.Substring(50, 1) = " " Then
                    Morada1 = Texto.Substring(0, 50)
                    Morada2 = Texto.Substring(50)

                    Return True
                Else
                    Morada1 = Texto.Substring(0, 50)

                    ' Scans the first 50 characters backwards for a space. Index 49 is already
                    ' known not to be a space, so the first match comes at i of 1 or more. For
                    ' example, with 70 characters and the last space at index 44 (i=5), Morada1 is
                    ' the first 44 characters and Morada2 is the remaining 26, starting with that
                    ' space.
                    For i As Integer = 0 To 49
                        If Morada1.Substring(49 - i, 1) = " " Then
                            Morada1 = Texto.Substring(0, 49 - i)
                            Morada2 = Texto.Substring(49 - i, Texto.Length - 49 + i)

                            Return True
                        End If
                    Next

                    ' No space in the first 50 characters, so the text is cut hard at 50. Morada2
                    ' is not limited in length and is not trimmed.
                    Morada2 = Texto.Substring(50)
                End If
            Else
                Morada1 = Texto
            End If

            Return True
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
            Return False
        End Try
    End Function

    Public Sub CarregaClientes() Implements IMotorGcpInterface.CarregaClientes
        Try
            ' Clear followed by AcceptChanges empties the table and discards pending row states
            ' before reloading.
            DataSetERP.Clientes.Clear()
            DataSetERP.Clientes.AcceptChanges()

            With ERP.Consulta("SELECT [Cliente]," &
                                "[Nome]," &
                                "[NumContrib]," &
                                "[Fac_Mor]," &
                                "[Fac_Mor2]," &
                                "[Fac_Local]," &
                                "[Fac_Cp]," &
                                "[Fac_Cploc]," &
                                "[Pais], " &
                                " Fac_Tel, " &
                                "AutoFacturacao, " &
                                "EnderecoWeb, " &
                                "Fac_Fax " &
                            "FROM  [Clientes]")
                ' The emptiness check comes first because the Do...Loop While body runs before
                ' NoFim is tested.
                If Not .Vazia Then
                    .Inicio()
                    Do
                        Dim Row As DataSetERP.ClientesRow = DataSetERP.Clientes.NewClientesRow


                        ' Code, name, first address line and AutoFacturacao are assigned as
                        ' returned. The other columns go through Util.DBNULLParaString.
                        Row.Cliente = .Valor("Cliente")
                        Row.Nome = .Valor("Nome")
                        Row.Morada = .Valor("Fac_Mor")
                        Row.Morada2 = Util.DBNULLParaString(.Valor("Fac_Mor2"))
                        Row.Localidade = Util.DBNULLParaString(.Valor("Fac_Local"))
                        Row.CodigoPostal = Util.DBNULLParaString(.Valor("Fac_Cp"))
                        Row.CodigoPostalLocalidade = Util.DBNULLParaString(.Valor("Fac_Cploc"))
                        Row.NumContribuinte = Util.DBNULLParaString(.Valor("NumContrib"))
                        Row.Pais = Util.DBNULLParaString(.Valor("Pais"))
                        Row.Telefone = Util.DBNULLParaString(.Valor("Fac_Tel"))
                        Row.Fax = Util.DBNULLParaString(.Valor("Fac_Fax"))
                        Row.EnderecoWeb = Util.DBNULLParaString(.Valor("EnderecoWeb"))
                        Row.AutoFacturacao = .Valor("AutoFacturacao")

                        DataSetERP.Clientes.Rows.Add(Row)
                        .Seguinte()
                    Loop While Not .NoFim

                    ' Marks every loaded row Unchanged. If an exception occurs before this point,
                    ' the rows added so far stay in the table in the Added state, and the error is
                    ' only logged.
                    DataSetERP.Clientes.AcceptChanges()
                End If
            End With

            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Carrega Clientes", 1)
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
        End Try
    End Sub

    Public Sub CarregaEntidades() Implements IMotorGcpInterface.CarregaEntidades
        ' Each loader catches its own errors, so a failure loading customers does not stop
        ' suppliers from loading.
        CarregaClientes()
        CarregaFornecedores()
    End Sub

    ''' <summary>
    ''' Same flow as CarregaClientes, reading the supplier table's own column names (Morada, Local,
    ''' Cp, CpLoc, Tel, Fax).
    ''' </summary>
    Public Sub CarregaFornecedores() Implements IMotorGcpInterface.CarregaFornecedores
        Try
            DataSetERP.Fornecedores.Clear()
            DataSetERP.Fornecedores.AcceptChanges()

            With ERP.Consulta("SELECT [Fornecedor]," &
                                "[Nome]," &
                                "[Numcontrib], " &
                                "[Morada]," &
                                "[Morada2]," &
                                "[Local]," &
                                "[Cp]," &
                                "[CpLoc]," &
                                "[Pais], " &
                                "Tel, " &
                                "AutoFacturacao, " &
                                "EnderecoWeb, " &
                                "Fax " &
                            "FROM  [Fornecedores]")

                If Not .Vazia Then
                    .Inicio()
                    Do
                        Dim Row As DataSetERP.FornecedoresRow = DataSetERP.Fornecedores.NewFornecedoresRow

                        Row.Fornecedor = .Valor("Fornecedor")
                        Row.Nome = .Valor("Nome")
                        Row.Morada = .Valor("Morada")
                        Row.Morada2 = Util.DBNULLParaString(.Valor("Morada2"))
                        Row.Localidade = Util.DBNULLParaString(.Valor("Local"))
                        Row.CodigoPostal = Util.DBNULLParaString(.Valor("Cp"))
                        Row.CodigoPostalLocalidade = Util.DBNULLParaString(.Valor("CpLoc"))
                        Row.NumContribuinte = Util.DBNULLParaString(.Valor("NumContrib"))
                        Row.Pais = Util.DBNULLParaString(.Valor("Pais"))
                        Row.Telefone = Util.DBNULLParaString(.Valor("Tel"))
                        Row.Fax = Util.DBNULLParaString(.Valor("Fax"))
                        Row.EnderecoWeb = Util.DBNULLParaString(.Valor("EnderecoWeb"))
                        Row.AutoFacturacao = .Valor("AutoFacturacao")

                        DataSetERP.Fornecedores.Rows.Add(Row)
                        .Seguinte()
                    Loop While Not .NoFim

                    DataSetERP.Fornecedores.AcceptChanges()
                End If
            End With

            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Carrega Fornecedores", 1)
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Entidades, ex, 1)
        End Try
    End Sub

    Public ReadOnly Property NIF As String Implements IMotorGcpInterface.NIF
        Get
            ' Read from the ERP context on every access, not cached.
            Return ERP.Contexto.IFNIF
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds Paises from the ERP country table. Dictionary.Add throws on a code that is already
    ''' present, including two values that convert to the same string. The exception is logged under
    ''' the Paises category and loading stops, which leaves only the codes read before it.
    ''' </summary>
    Public Sub CarregaPaises() Implements IMotorGcpInterface.CarregaPaises
        Try

            Paises.Clear()

            With ERP.Consulta("SELECT [Pais] " &
                            "FROM  [Paises]")

                If Not .Vazia Then
                    .Inicio()
                    Do
                        Paises.Add(Util.DBNULLParaString(.Valor("Pais")), Util.DBNULLParaString(.Valor("Pais")))
                        .Seguinte()
                    Loop While Not .NoFim
                End If
            End With

            Registo.AdicionaEntrada(EventLogEntryType.SuccessAudit, Util.CategoriasDeRegisto.Entidades, "Carrega Paises", 1)
        Catch ex As Exception
            Registo.AdicionaEntrada(Util.CategoriasDeRegisto.Paises, ex, 1)
        End Try
    End Sub


End Class

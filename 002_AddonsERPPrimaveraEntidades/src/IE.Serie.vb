' Imports and exports ERP document series through one shared manager. Each row is identified by a
' document type and series pair, and every manager call also carries a module code. The abstract
' base does the loading, lookup, validation, saving and removal. Each subclass only sets the
' module code, the display names, the SQL table and the bindings. The pairs to load are read
' straight from that subclass's SQL table, then each one is opened through the manager and turned
' into a row.
Imports System.Data
Imports Addons.ERP.Primavera.Partilhado
Imports Interop
Imports Interop.GcpBE900
Imports Interop.IGcpBS900

''' <summary>
''' Registering both key columns makes Documento plus Serie the identity of a row. The parent name
''' set here is replaced in every subclass shown.
''' </summary>
Friend MustInherit Class IESeries
    Inherits ImportadorEntidade

    ''' <summary>
    ''' Module code passed as the first argument to every Series manager call. Subclasses overwrite
    ''' it before they call DaDefCamposUtil(Modulo), so the user field definitions are fetched for
    ''' their own module rather than this default.
    ''' </summary>
    Protected Modulo As String = "M"

    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarColunaChave("Documento")
        RegistarColunaChave("Serie")
        RegistarNomePai("Séries")
    End Sub

    Protected ReadOnly Property Gestor As IGcpBSSeries
        Get
            Return CType(GestorEntidade, IGcpBSSeries)
        End Get
    End Property

    ''' <summary>
    ''' This Actualiza overload takes no warnings argument, so Avisos is left as the caller passed
    ''' it.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Modulo, CType(Objecto, GcpBESerie))
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Reads Tipodoc and Serie pairs from the table named by NomeTabelaSQL, so the subclass must
    ''' have registered that name before anything loads. Item1 holds the document type and Item2 the
    ''' series, which is the order Edita expects.
    ''' </summary>
    Public Function Lista() As List(Of Tuple(Of String, String))
        Return ObterListaTupple({"Tipodoc", "Serie"}, NomeTabelaSQL, "")
    End Function

    ''' <summary>
    ''' Same loop as the other importers, but the limit test is equality. Max = 3 stops after the
    ''' third record. A Max of 0 or less is never reached, so every record is loaded.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim I As Integer
            Dim Registos = Lista()
            For Each registo In Registos
                I = I + 1
                Dim Continuar As Boolean
                RaiseProgresso(I, Registos.Count, Continuar)
                If Continuar = False Then Return False
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Modulo, registo.Item1, registo.Item2), ParaDiff)
                If I = Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the "Documento" and "Serie" columns by name instead of through ColunasChave, so both
    ''' must be present in the row.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Modulo, Linha("Documento"), Linha("Serie"))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(CType(Objecto, GcpBESerie), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Modulo, Linha("Documento"), Linha("Serie"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Both calls take the same module, document and series values. Remove therefore deletes
    ''' exactly the pair that ValidaRemocao accepted, and a rejection leaves its reason in Erros.
    ''' </summary>
    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            If Gestor.ValidaRemocao(Modulo, Linha("Documento"), Linha("Serie"), Erros) = True Then
                Gestor.Remove(Modulo, Linha("Documento"), Linha("Serie"))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class

''' <summary>
''' Each series subclass differs only in Modulo, names and table. Modulo is set first because the
''' later DaDefCamposUtil call reads it.
''' </summary>
Friend Class IESeriesInternos
    Inherits IESeries
    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Modulo = "N"
        RegistarNome("Internos")
        RegistarNomePai("Documentos & Séries", "Séries")
        RegistarNomeTabelaSQL("SeriesInternos")
        Entidade = New GcpBESerieClass()
        GestorEntidade = ERP.Comercial.Series
        DefCamposUtil = ERP.Comercial.Series.DaDefCamposUtil(Modulo)
    End Sub
End Class

Friend Class IESeriesVendas
    Inherits IESeries
    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Modulo = "V"
        RegistarNome("Vendas")
        RegistarNomePai("Documentos & Séries", "Séries")
        RegistarNomeTabelaSQL("SeriesVendas")
        Entidade = New GcpBESerieClass()
        GestorEntidade = ERP.Comercial.Series
        DefCamposUtil = ERP.Comercial.Series.DaDefCamposUtil(Modulo)
    End Sub
End Class

Friend Class IESeriesTesouraria
    Inherits IESeries
    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Modulo = "B"
        RegistarNome("Tesouraria")
        RegistarNomePai("Documentos & Séries", "Séries")
        RegistarNomeTabelaSQL("SeriesTesouraria")
        Entidade = New GcpBESerieClass()
        GestorEntidade = ERP.Comercial.Series
        DefCamposUtil = ERP.Comercial.Series.DaDefCamposUtil(Modulo)
    End Sub
End Class

Friend Class IESeriesStocks
    Inherits IESeries
    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Modulo = "S"
        RegistarNome("Stocks")
        RegistarNomePai("Documentos & Séries", "Séries")
        RegistarNomeTabelaSQL("SeriesStocks")
        Entidade = New GcpBESerieClass()
        GestorEntidade = ERP.Comercial.Series
        DefCamposUtil = ERP.Comercial.Series.DaDefCamposUtil(Modulo)
    End Sub
End Class

Friend Class IESeriesCompras
    Inherits IESeries
    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Modulo = "C"
        RegistarNome("Compras")
        RegistarNomePai("Documentos & Séries", "Séries")
        RegistarNomeTabelaSQL("SeriesCompras")
        Entidade = New GcpBESerieClass()
        GestorEntidade = ERP.Comercial.Series
        DefCamposUtil = ERP.Comercial.Series.DaDefCamposUtil(Modulo)
    End Sub
End Class

''' <summary>
''' Sets "M", the same value as the base default, and still assigns it explicitly before reading the
''' field definitions.
''' </summary>
Friend Class IESeriesContasCorrentes
    Inherits IESeries

    Public Sub New(ERP As ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Modulo = "M"
        RegistarNome("Contas Correntes")
        RegistarNomePai("Documentos & Séries", "Séries")
        RegistarNomeTabelaSQL("SeriesCCT")
        Entidade = New GcpBESerieClass()
        GestorEntidade = ERP.Comercial.Series
        DefCamposUtil = ERP.Comercial.Series.DaDefCamposUtil(Modulo)
    End Sub
End Class

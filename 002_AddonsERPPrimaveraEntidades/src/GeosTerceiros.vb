' Three importers, one each for countries, languages and third-party types, share the same shape.
' Each constructor registers the key column, name, parent names and SQL table with the
' ImportadorEntidade base, then binds the entity object, the matching Comercial manager and its
' user-field definitions. The Gestor property casts the stored manager to the typed interface, and
' every override goes through it. ObterDoERPInterno walks Lista() and adds one row per record read
' back with Edita. Existe and ObterObjecto look rows up by their first key column, while
' ValidoInterno, AtualizaInterno and RemoverInterno validate and write back, reporting through the
' ByRef Erros and Avisos strings.
Imports System.Collections.Generic
Imports System.Linq
Imports Interop.IGcpBS900
Imports Interop.GcpBE900
Imports Addons.ERP.Primavera.Partilhado

''' <summary>
''' Importer for the Paises table, keyed on the Pais column.
''' </summary>
Friend Class IEPaises
    Inherits ImportadorEntidade

    ''' <summary>
    ''' Typed view of GestorEntidade; DirectCast throws InvalidCastException if a manager of another
    ''' type was stored.
    ''' </summary>
    Protected ReadOnly Property Gestor() As IGcpBSPaises
        Get
            Return DirectCast(GestorEntidade, IGcpBSPaises)
        End Get
    End Property

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        ' This name must match a column of the imported DataRow, since Existe, ObterObjecto and
        ' RemoverInterno read Linha at the first registered key column.
        Me.RegistarColunaChave("Pais")
        Me.RegistarNome("Países")
        Me.RegistarNomePai(New String() {"Gerais", "Terceiros", "Outras Tabelas"})
        Me.RegistarNomeTabelaSQL("Paises")
        Me.Entidade = New Interop.GcpBE900.GcpBEPaisClass
        Me.GestorEntidade = ERP.Comercial.Paises
        ' User-field definitions come from the same manager bound on the line above.
        Me.DefCamposUtil = ERP.Comercial.Paises.DaDefCamposUtil()
    End Sub

    ''' <summary>
    ''' The object is passed untyped and the manager may write warnings into Avisos; any exception
    ''' replaces Erros with its message instead of propagating.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' For each entry of Lista(), its Item1 is passed to Edita and the returned object becomes a
    ''' row via AdicionarLinhaAPartirDeObjecto. Returns False on cancellation or after an exception
    ''' shown in a message box, True otherwise.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean

        Dim i As Integer

        Try
            Dim lc = Lista()

            For Each k In lc
                i += 1
                Dim continuar As Boolean
                ' RaiseProgresso reports position i of lc.Count and sets continuar; False stops
                ' the load, keeping the rows already added.
                RaiseProgresso(i, lc.Count, continuar)
                If Not continuar Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(k.Item1), ParaDiff)

                ' Checked after the row is added, so with Max = 3 rows 1 to 3 are added and the
                ' fourth entry is never edited; a Max of 0 or less still adds the first row.
                If i >= Max Then
                    Return True
                End If

            Next


            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Looks the record up by the first key column's value; an exception is shown in a message box
    ''' and reported as not existing.
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(Me.ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' The manager writes its validation messages into Erros; an exception replaces them
            ' with its message.
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored record opened with Edita when the key exists, otherwise a fresh
    ''' EntidadeType instance for a new record, and Nothing after an exception shown in a message
    ''' box.
    ''' </summary>
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object

        Try
            ' Existe turns its own exceptions into False, so a failed lookup yields a new instance
            ' here rather than Nothing.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(Me.ColunasChave.First))
            End If
            Return Activator.CreateInstance(Me.EntidadeType)
        Catch ex As Exception

            MsgBox(ex.ToString)
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Removes only when ValidaRemocao accepts the key; refusal reasons stay in Erros and the
    ''' result is False.
    ''' </summary>
    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean

        Try

            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function


End Class

''' <summary>
''' Same pattern as IEPaises for the Idiomas table, keyed on Idioma.
''' </summary>
Friend Class IEIdiomas
    Inherits ImportadorEntidade

    Protected ReadOnly Property Gestor() As IGcpBSIdiomas
        Get
            Return DirectCast(GestorEntidade, IGcpBSIdiomas)
        End Get
    End Property

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarColunaChave("Idioma")
        Me.RegistarNome("Idiomas")
        Me.RegistarNomePai(New String() {"Gerais", "Terceiros", "Outras Tabelas"})
        Me.RegistarNomeTabelaSQL("Idiomas")
        Me.Entidade = New GcpBEIdiomaClass
        Me.GestorEntidade = ERP.Comercial.Idiomas
        Me.DefCamposUtil = ERP.Comercial.Idiomas.DaDefCamposUtil()
    End Sub

    ''' <summary>
    ''' Unlike IEPaises, the object is cast to GcpBEIdioma and Actualiza gets no Avisos, so warnings
    ''' are never filled here; a wrong object type throws InvalidCastException, which lands in
    ''' Erros.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(DirectCast(Objecto, GcpBEIdioma))
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean

        Dim i As Integer

        Try
            Dim lc = Lista()

            For Each k In lc
                i += 1
                Dim continuar As Boolean
                RaiseProgresso(i, lc.Count, continuar)
                If Not continuar Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(k.Item1), ParaDiff)

                ' As in IEPaises, the check follows the add, so at most Max rows are read and a
                ' Max of 0 still reads one.
                If i >= Max Then
                    Return True
                End If

            Next


            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try


    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Same cast as in AtualizaInterno; an object of another type ends up in Erros through
            ' the catch.
            Gestor.ValidaActualizacao(DirectCast(Objecto, GcpBEIdioma), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object

        Try
            ' A lookup failure inside Existe falls through to creating a new instance.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(Me.ColunasChave.First))
            End If
            Return Activator.CreateInstance(Me.EntidadeType)
        Catch ex As Exception

            MsgBox(ex.ToString)
            Return Nothing

        End Try

    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean

        Try

            ' When removal is refused, Erros keeps the manager's reasons and Remove is skipped.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function


End Class

''' <summary>
''' Same pattern for the TipoTerceiros table, keyed on TipoTerceiro; updates pass Avisos as IEPaises
''' does.
''' </summary>
Friend Class IETipoTerceiro
    Inherits ImportadorEntidade

    Protected ReadOnly Property Gestor() As IGcpBSTiposTerceiro
        Get
            Return DirectCast(GestorEntidade, IGcpBSTiposTerceiro)

        End Get
    End Property

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarColunaChave("TipoTerceiro")
        Me.RegistarNome("Tipo Terceiro")
        Me.RegistarNomePai(New String() {"Gerais", "Terceiros", "Outras Tabelas"})
        Me.RegistarNomeTabelaSQL("TipoTerceiros")
        Me.Entidade = New GcpBETipoTerceiroClass
        Me.GestorEntidade = ERP.Comercial.TiposTerceiro
        Me.DefCamposUtil = ERP.Comercial.TiposTerceiro.DaDefCamposUtil()
    End Sub

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Warnings come back through Avisos; exceptions overwrite Erros rather than propagate.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean

        Dim i As Integer

        Try
            Dim lc = Lista()

            For Each k In lc
                i += 1
                Dim continuar As Boolean
                RaiseProgresso(i, lc.Count, continuar)
                If Not continuar Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(k.Item1), ParaDiff)

                ' Stops once i reaches Max, after that row has been added.
                If i >= Max Then
                    Return True
                End If

            Next


            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try


    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object

        Try
            If Existe(Linha) Then
                ' Opens the stored record so its fields can be overwritten from the row.
                Return Gestor.Edita(Linha(ColunasChave.First))
            End If
            Return Activator.CreateInstance(Me.EntidadeType)
        Catch ex As Exception

            MsgBox(ex.ToString)
            Return Nothing

        End Try

    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean

        Try

            ' Validation and removal both use the first key column's value.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function


End Class

' Three importers map ERP entities to the shared ImportadorEntidade workflow: insurance companies,
' item families and item-supplier links. Each constructor registers a display name, a parent path,
' the SQL table and its key columns, then binds an empty entity object, the ERP manager for that
' entity and its user-field definitions. The overrides are what the base class calls.
' ObterDoERPInterno copies ERP records into rows, ObterObjecto loads or creates the entity for a
' row, ValidoInterno and AtualizaInterno validate and save it, and RemoverInterno deletes by key.
' ERP exceptions become error text, or a message box with a False or Nothing result.
Imports System.Runtime.InteropServices
Imports Addons.ERP.Primavera.Partilhado
Imports Microsoft.SqlServer.Management.Smo

Partial Friend Class IECompanhias
    Inherits ImportadorEntidade


    Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Server)

        MyBase.New(ERP, SMO)
        RegistarNome("Companhias")

        ' The parent path is given from outermost to innermost, ending with the entity's own name.
        RegistarNomePai(New String() {"Gerais", "Terceiros", "Seguros", "Companhias"})
        RegistarNomeTabelaSQL("Companhias")
        ' There is a single key column, so the other methods read the key with ColunasChave.First.
        RegistarColunaChave("Companhia")

        ' Entidade is a blank ERP business object, GestorEntidade is the ERP manager behind
        ' Gestor, and DefCamposUtil holds the user-defined field definitions for this entity.
        Entidade = New Interop.EapBE900.ImoBECompanhia
        GestorEntidade = ERP.Equipamentos.Companhias
        DefCamposUtil = ERP.Equipamentos.Companhias.DaDefCamposUtil
    End Sub

    ' Associar uma interface da lista de objectos do 
    Protected ReadOnly Property Gestor() As Interop.IEapBS900.IImoBSCompanhias
        Get
            ' GestorEntidade is converted implicitly to the typed manager interface, so the
            ' methods below can call it directly.
            Return GestorEntidade
        End Get
    End Property

    ''' <summary>
    ''' The ERP may fill Avisos during the save. A thrown exception replaces Erros with its message
    ''' instead of propagating.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Walks the key list from Lista, loads each record and adds it as a row. It returns False if
    ''' the user cancels or an exception occurs, and True when the list ends or Max is reached.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional ByVal Max As Integer = 999999) As Boolean

        Try
            Dim i As Integer

            Dim registos = Lista()
            For Each Registo In registos

                i += 1
                Dim bContinuar As Boolean
                ' The loop is abandoned as soon as bContinuar is False after the progress call,
                ' and rows already added are kept.
                RaiseProgresso(i, registos.Count, bContinuar)
                If Not bContinuar Then
                    Return False
                End If


                ' Registo.Item1 is the record key. The full entity is loaded with Edita so that
                ' every field can be copied into the row.
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Registo.Item1), ParaDiff)

                ' The check runs after the row is added. With Max = 3, three rows are added and
                ' then True is returned.
                If i >= Max Then Return True
            Next

            Return True
        Catch ex As Exception

            ' Any failure during the walk is shown to the user and reported as False, not thrown.
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            ' The value in the key column is passed to the ERP. An exception is treated as "does
            ' not exist".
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
            ' An existing key is loaded for editing. Otherwise a new instance of EntidadeType is
            ' created, so saving it adds a new record.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            Else
                Return System.Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception

            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Removal runs only when the ERP's validation passes. If it fails, Erros holds the
            ' validation text and False is returned.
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

Partial Friend Class IEFamilia
    Inherits ImportadorEntidade


    Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Server)

        MyBase.New(ERP, SMO)
        ' Same pattern as the company importer, but bound to the commercial module's family
        ' manager.
        RegistarNome("Famílias")

        RegistarNomePai(New String() {"Inventário", "Estrutura Artigos", "Famílias"})
        RegistarNomeTabelaSQL("Familias")
        RegistarColunaChave("Familia")

        Entidade = New Interop.GcpBE900.GcpBEFamilia
        GestorEntidade = ERP.Comercial.Familias
        DefCamposUtil = ERP.Comercial.Familias.DaDefCamposUtilFamilias
    End Sub

    ' Associar uma interface da lista de objectos do 
    Protected ReadOnly Property Gestor() As Interop.IGcpBS900.IGcpBSFamilias
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional ByVal Max As Integer = 999999) As Boolean

        Try
            Dim i As Integer

            Dim registos = Lista()
            For Each Registo In registos

                i += 1
                Dim bContinuar As Boolean
                RaiseProgresso(i, registos.Count, bContinuar)
                If Not bContinuar Then
                    Return False
                End If


                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Registo.Item1), ParaDiff)

                If i >= Max Then Return True
            Next

            Return True
        Catch ex As Exception

            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            ' Reads the "Familia" column by name, the same column registered as the key in the
            ' constructor.
            Return Gestor.Existe(Linha("Familia"))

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
                ' Like Existe, this looks the key up by the literal column name, not by
                ' ColunasChave.
                Return Gestor.Edita(Linha("Familia"))
            Else
                Return System.Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception

            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Unlike Existe and ObterObjecto, removal reads the key through ColunasChave.First.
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


Friend Class IEArtigoFornecedor
    Inherits ImportadorEntidade


    Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Server)

        MyBase.New(ERP, SMO)
        RegistarNome("Artigos")

        RegistarNomePai(New String() {"Gerais", "Terceiros", "Fornecedores"})
        RegistarNomeTabelaSQL("ArtigoFornecedor")
        ' Two key columns are registered, article then supplier. Every ERP call below passes them
        ' in that order.
        RegistarColunaChave("Artigo")
        RegistarColunaChave("Fornecedor")

        Entidade = New Interop.GcpBE900.GcpBEArtigoFornecedor
        GestorEntidade = ERP.Comercial.ArtigosFornecedores
        DefCamposUtil = ERP.Comercial.ArtigosFornecedores.DaDefCamposUtil
    End Sub

    ' Associar uma interface da lista de objectos do 
    Protected ReadOnly Property Gestor() As Interop.IGcpBS900.IGcpBSArtigosFornecedores
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Actualiza is called without Avisos here, so warnings are never filled for this
            ' entity.
            Gestor.Actualiza(Objecto)

        Catch ex As Exception
            Erros = ex.Message

        End Try
    End Sub

    ''' <summary>
    ''' Lists the stored keys as string pairs. Item1 is used as the article and Item2 as the
    ''' supplier.
    ''' </summary>
    Public Function Lista() As List(Of Tuple(Of String, String))

        Return ObterListaTupple()
    End Function

    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional ByVal Max As Integer = 999999) As Boolean

        Try
            Dim i As Integer

            Dim registos = Lista()
            For Each Registo In registos

                i += 1
                Dim bContinuar As Boolean
                RaiseProgresso(i, registos.Count, bContinuar)
                If Not bContinuar Then
                    Return False
                End If


                ' The composite key is passed as article and supplier to load the full record.
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Registo.Item1, Registo.Item2), ParaDiff)

                If i >= Max Then Return True
            Next

            Return True
        Catch ex As Exception

            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            ' Both key columns must be present in the row, and the record exists only for that
            ' exact article-supplier pair.
            Return Gestor.Existe(Linha("Artigo"), Linha("Fornecedor"))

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
                ' A new object is created only when the pair is absent, even if the article or
                ' supplier exists alone.
                Return Gestor.Edita(Linha("Artigo"), Linha("Fornecedor"))
            Else
                Return System.Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception

            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Validation and removal both use the same article-supplier pair. Removal happens only
            ' when validation returns True.
            If Gestor.ValidaRemocao(Linha("Artigo"), Linha("Fornecedor"), Erros) Then

                Gestor.Remove(Linha("Artigo"), Linha("Fornecedor"))
                Return True
            End If
            Return False

        Catch ex As Exception

            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

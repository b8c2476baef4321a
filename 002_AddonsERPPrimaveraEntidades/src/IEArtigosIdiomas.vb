' Moves article language rows of the ArtigoIdioma table between a data table and the ERP's
' ArtigosIdiomas object, with each row keyed by Artigo and Idioma. The constructor registers the
' entity and takes both Gestor's backing object and DefCamposUtil from the same ArtigosIdiomas
' instance. Lista supplies the two-part keys that ObterDoERPInterno loads with Edita. The per-row
' methods pass ColunasChave(0) and (1) in that same order to Existe, Edita, ValidaRemocao and
' Remove.
Imports Interop.GcpBE900
Imports Interop.IGcpBS900

Friend Class IEArtigosIdiomas
    Inherits ImportadorEntidade

    Sub New(ERP As Interop.ErpBS900.ErpBS, smo As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, smo)

        'tem de ser registrado pela ordem de dependencia


        RegistarNome("Artigos Idiomas")

        'precisa dos pais
        RegistarNomePai({"Gerais", "Outras Tabelas", "Artigos"})

        'tem de ter as colunas chave
        RegistarColunaChave("Artigo")
        RegistarColunaChave("Idioma")

        'tem de ter o nome da tabela SQL
        RegistarNomeTabelaSQL("ArtigoIdioma")


        'Instanciar entidade "dummy"
        Entidade = New GcpBEArtigoIdioma
        GestorEntidade = ERP.Comercial.ArtigosIdiomas
        DefCamposUtil = ERP.Comercial.ArtigosIdiomas.DaDefCamposUtil

    End Sub


    ''' <summary>
    ''' Converts GestorEntidade to IGcpBSArtigosIdiomas on each read; any other object behind
    ''' GestorEntidade fails here with an invalid cast.
    ''' </summary>
    Protected ReadOnly Property Gestor As IGcpBSArtigosIdiomas
        Get
            Return GestorEntidade
        End Get
    End Property


    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            With Gestor

                .Actualiza(Objecto)

            End With

        Catch ex As Exception
            ' Overwrites rather than appends, so any earlier text in Erros is lost when Actualiza
            ' throws.
            Erros = ex.Message
            Exit Sub
        End Try

    End Sub


#Region "Metodo Lista"

    ''' <summary>
    ''' Lista de Campos associados as ColunasChave
    ''' </summary>
    ''' 
    Public Function Lista() As List(Of Tuple(Of String, String))
        Try

            Return ObterListaTupple()


        Catch ex As Exception
            ' Returning Nothing makes the For Each in ObterDoERPInterno throw, and that catch then
            ' returns False.
            Call MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try

            Dim listaItens = Me.Lista
            Dim pos As Integer
            For Each item In listaItens

                pos += 1
                Dim continuar As Boolean
                ' With three keys, RaiseProgresso sees 1 of 3, 2 of 3 and 3 of 3; if continuar is
                ' False after any of these calls, the read stops early with False.
                RaiseProgresso(pos, listaItens.Count, continuar)
                If Not continuar Then
                    Return False
                End If

                With Gestor
                    AdicionarLinhaAPartirDeObjecto(.Edita(item.Item1, item.Item2), ParaDiff)
                End With
                ' With Max = 50 it returns after the 50th row.
                If pos >= Max Then Return True
            Next

            Return True

        Catch ex As Exception
            Call MsgBox(ex.ToString)
            Return False

        End Try


    End Function

#End Region

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try

            With Gestor
                Return .Existe(Linha(ColunasChave(0)), Linha(ColunasChave(1)))
            End With

        Catch ex As Exception
            Call MsgBox(ex.ToString)
            ' Nothing as a Boolean is False, so an exception makes the language row look absent.
            Return Nothing
        End Try


    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

        Try
            With Gestor
                .ValidaActualizacao(Objecto, Erros)
            End With

        Catch ex As Exception
            Erros = ex.Message
            Exit Sub
        End Try

    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            ' An existing language row is loaded with Edita so the save updates it; a missing one
            ' becomes a blank EntidadeType instance.
            If Existe(Linha) Then
                With Gestor
                    Return .Edita(Linha(ColunasChave(0)), Linha(ColunasChave(1)))
                End With
            Else
                Return Activator.CreateInstance(EntidadeType)

            End If
        Catch ex As Exception
            Call MsgBox(ex.ToString)
            Return Nothing
        End Try


    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean

        Try

            With Gestor
                ' Remove is reached only when ValidaRemocao returns True; a False result returns
                ' False and leaves the row in place.
                If .ValidaRemocao(Linha(ColunasChave(0)), Linha(ColunasChave(1)), Erros) Then
                    .Remove(Linha(ColunasChave(0)), Linha(ColunasChave(1)))
                    Return True
                Else
                    Return False

                End If


            End With
        Catch ex As Exception
            Call MsgBox(ex.ToString)
            Return False
        End Try

    End Function

End Class

' Moves articles of the Artigo table between a data table and the ERP's Artigos object, keyed by
' the single Artigo column. The constructor registers the entity and points Gestor at
' ERP.Comercial.Artigos. Reading from the ERP walks Me.Lista and loads each article with Edita.
' The row methods look an article up by its key before loading, validating, saving or removing it,
' and report failures in a message box or through Erros.
Imports Interop.GcpBE900
Imports Interop.IGcpBS900

Partial Friend Class IEArtigos
    Inherits ImportadorEntidade

    Sub New(ERP As Interop.ErpBS900.ErpBS, smo As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, smo)

        'tem de ser registrado pela ordem de dependencia


        RegistarNome("Artigos")

        'precisa dos pais
        RegistarNomePai({"Gerais", "Outras Tabelas", "Artigos"})

        'tem de ter as colunas chave
        RegistarColunaChave("Artigo")

        'tem de ter o nome da tabela SQL
        RegistarNomeTabelaSQL("Artigo")


        'Instanciar entidade "dummy"
        Entidade = New GcpBEArtigo
        GestorEntidade = ERP.Comercial.Artigos

        DefCamposUtil = ERP.Comercial.Artigos.DaDefCamposUtil

    End Sub


    Protected ReadOnly Property Gestor As IGcpBSArtigos
        Get
            Return GestorEntidade
        End Get
    End Property


    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            With Gestor
                ' Unlike the price and language importers, this Actualiza also receives Avisos, so
                ' warnings from the save can reach the caller.
                .Actualiza(Objecto, Avisos)

            End With
        Catch ex As Exception
            Erros = ex.Message
            Exit Sub

        End Try

    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim listaItens = Me.Lista
            Dim pos As Integer
            For Each item In listaItens

                pos += 1
                Dim continuar As Boolean
                RaiseProgresso(pos, listaItens.Count, continuar)
                If Not continuar Then
                    Return False
                End If

                With Gestor
                    ' Only Item1 of each listed entry is used, as the single article key passed to
                    ' Edita.
                    AdicionarLinhaAPartirDeObjecto(.Edita(item.Item1), ParaDiff)
                End With
                ' The stop test uses equality, so with Max = 50 the loop ends after the 50th
                ' article, while a Max of 0 or less never matches and every article is read.
                If pos = Max Then Return True
            Next

            Return True

        Catch ex As Exception
            Call MsgBox(ex.ToString)
            Return False

        End Try


    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            With Gestor
                Return .Existe(Linha(ColunasChave.First))
            End With
        Catch ex As Exception
            Call MsgBox(ex.ToString)
            ' Nothing becomes False here, so after a failed lookup ObterObjecto takes the
            ' new-instance branch.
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
            If Existe(Linha) Then
                With Gestor
                    Return .Edita(Linha(ColunasChave.First))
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
                If .ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                    .Remove(Linha(ColunasChave.First))
                    Return True
                Else
                    Return False

                End If

            End With

        Catch ex As Exception
            Call MsgBox(ex.ToString)
            ' Nothing becomes False for this Boolean result, so an exception counts as a refused
            ' removal once the message box has been shown.
            Return Nothing
        End Try

    End Function

End Class

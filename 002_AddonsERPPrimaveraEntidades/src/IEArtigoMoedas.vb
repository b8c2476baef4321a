' Moves item price rows of the ArtigoMoeda table between a data table and the ERP's ArtigosPrecos
' object, with each row identified by Artigo, Moeda and Unidade. The constructor registers the
' entity and sets the object behind Gestor. ObterDoERPInterno reads every price through Lista and
' Edita. The row methods load, validate, save or remove one DataRow at a time. Failures are
' reported either in a message box or through Erros.
Imports System.Windows.Forms
Imports Interop.GcpBE900
Imports Interop.IGcpBS900

Friend Class IEArtigoMoedas
    Inherits ImportadorEntidade

    Sub New(ERP As Interop.ErpBS900.ErpBS, smo As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, smo)

        'tem de ser registrado pela ordem de dependencia


        RegistarNome("Artigos Preços")

        'precisa dos pais
        RegistarNomePai({"Gerais", "Outras Tabelas", "Artigos"})

        'tem de ter as colunas chave
        RegistarColunaChave("Artigo")
        RegistarColunaChave("Moeda")
        RegistarColunaChave("Unidade")

        'tem de ter o nome da tabela SQL
        RegistarNomeTabelaSQL("ArtigoMoeda")


        'Instanciar entidade "dummy"
        Entidade = New GcpBEArtigoMoeda
        GestorEntidade = ERP.Comercial.ArtigosPrecos

        DefCamposUtil = ERP.Comercial.ArtigosPrecos.DaDefCamposUtil

    End Sub


    ''' <summary>
    ''' Converts GestorEntidade to IGcpBSArtigosPrecos on every read, so GestorEntidade must hold
    ''' that interface or the call fails with an invalid cast.
    ''' </summary>
    Protected ReadOnly Property Gestor As IGcpBSArtigosPrecos
        Get
            Return GestorEntidade
        End Get
    End Property


    ''' <summary>
    ''' An exception from Actualiza replaces Erros with its message, so the caller learns of the
    ''' failure through Erros rather than an exception; Avisos is left untouched.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            With Gestor

                .Actualiza(Objecto)

            End With

        Catch ex As Exception
            Erros = ex.Message
            Exit Sub
        End Try

    End Sub


#Region "Metodo Lista"

    ''' <summary>
    ''' Lista de Campos associados as ColunasChave
    ''' </summary>
    ''' 
    Public Function Lista() As List(Of Tuple(Of String, String, String))
        ' On failure the exception is shown and Nothing is returned, so ObterDoERPInterno's For
        ' Each then throws and ends in its own catch with False.
        Try

            Return ObterListaTupple()


        Catch ex As Exception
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
                RaiseProgresso(pos, listaItens.Count, continuar)
                If Not continuar Then
                    Return False
                End If

                With Gestor
                    ' Item1, Item2 and Item3 are passed to Edita by position, the same order in
                    ' which Existe and Remove use ColunasChave(0), (1) and (2).
                    AdicionarLinhaAPartirDeObjecto(.Edita(item.Item1, item.Item2, item.Item3), ParaDiff)
                End With
                ' With Max = 50 it returns after the 50th price row.
                If pos >= Max Then Return True
            Next

            Return True

        Catch ex As Exception
            Call MsgBox(ex.ToString)
            Return False

        End Try


    End Function

#End Region

    ''' <summary>
    ''' The catch returns Nothing, which as a Boolean is False, so a failed lookup is treated as a
    ''' missing price record.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try

            With Gestor
                Return .Existe(Linha(ColunasChave(0)), Linha(ColunasChave(1)), Linha(ColunasChave(2)))
            End With

        Catch ex As Exception
            Call MsgBox(ex.ToString)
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
            ' A price that already exists is loaded with Edita so the save updates it; otherwise a
            ' blank EntidadeType instance is created, which needs a parameterless constructor.
            If Existe(Linha) Then
                With Gestor
                    Return .Edita(Linha(ColunasChave(0)), Linha(ColunasChave(1)), Linha(ColunasChave(2)))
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
                ' Remove runs only when ValidaRemocao returns True; otherwise the record stays and
                ' the method returns False with Erros as it was handed to ValidaRemocao.
                If .ValidaRemocao(Linha(ColunasChave(0)), Linha(ColunasChave(1)), Linha(ColunasChave(2)), Erros) Then
                    .Remove(Linha(ColunasChave(0)), Linha(ColunasChave(1)), Linha(ColunasChave(2)))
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

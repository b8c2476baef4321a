' Connects the ERP's model service to the generic importer, using the two-part key Marca and
' Modelo. The constructor registers both key columns in that order, the empty model object, the
' service and its user fields. Lista is shadowed so that listing yields two-string tuples, and
' their Item1 and Item2 feed Edita while loading. Every other override passes the two key columns
' of a row to the matching service call, and reports errors through Erros or a message box.
Imports Interop.GcpBE900

Friend Class IEModelos
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        'Identificar a Interface Gestora da Entidade 

        RegistarNome("Modelos")
        RegistarNomePai({"Inventário", "Estrutura Artigos", "Marcas"})
        Me.RegistarNomeTabelaSQL("Modelos")
        ' The key columns are registered in order, brand first and then model, matching the
        ' argument order of Edita, Existe, ValidaRemocao and Remove below.
        RegistarColunaChave("Marca")
        RegistarColunaChave("Modelo")

        Me.Entidade = New GcpBEModeloClass()

        GestorEntidade = ERP.Comercial.Modelos

        DefCamposUtil = DirectCast(ERP.Comercial.Modelos, Interop.IGcpBS900.IGcpBSModelos).DaDefCamposUtil

    End Sub

    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSModelos
        Get
            Return DirectCast(GestorEntidade, Interop.IGcpBS900.IGcpBSModelos)
        End Get
    End Property

    ''' <summary>
    ''' No warnings argument is passed, so Avisos is left unchanged. Exceptions are reported through
    ''' Erros.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

        Try

            Gestor.Actualiza(Objecto)

        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Shadows hides the base Lista only when it is called through an IEModelos reference, as
    ''' ObterDoERPInterno does. On failure it returns Nothing after showing the error.
    ''' </summary>
    Public Shadows Function Lista() As List(Of Tuple(Of String, String))
        Try
            Return MyBase.ObterListaTupple()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim Lin As Integer

        Try

            Dim L = Lista()

            ' If Lista returned Nothing, this For Each throws. The catch below then reports it and
            ' returns False.
            For Each Modelo In L

                Lin += 1
                Dim Continuar As Boolean
                RaiseProgresso(Lin, L.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If

                ' Item1 is the brand and Item2 is the model, in the same order as the registered
                ' key columns.
                Dim Obj = Gestor.Edita(Modelo.Item1, Modelo.Item2)

                AdicionarLinhaAPartirDeObjecto(Obj, ParaDiff)
                ' This uses >=, so Max = 2 stops after the second model. A Max of 0 still loads
                ' one model, because Lin is already 1 at the first check.
                If Lin >= Max Then Exit For

            Next

            Return True

        Catch e As Exception
            MsgBox(e.ToString())
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Both key columns must be present in the row. An exception, such as a missing column, returns
    ''' False and so leads to insertion.
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        'True: Atualizar; False: Inserir

        Try
            Return Gestor.Existe(Linha("Marca"), Linha("Modelo"))

        Catch e As Exception
            MsgBox(e.ToString())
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

    ''' <summary>
    ''' An existing model is fetched by its brand and model pair. Otherwise a blank EntidadeType
    ''' instance is created.
    ''' </summary>
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        'Ir buscar um objecto ao ERP ou EntidadeVazie, 
        Try

            If Existe(Linha) Then
                Return Gestor.Edita(Linha("Marca"), Linha("Modelo"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString())
            Return Nothing
        End Try

    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        'Código para remover uma entidade do ERP. A coluna chave está na Linha ([NOMECHAVE])

        Try

            ' The pair is validated first, and Remove runs only when validation passes. Otherwise
            ' Erros keeps the reason and the method returns False.
            If Gestor.ValidaRemocao(Linha("Marca"), Linha("Modelo"), Erros) Then

                Gestor.Remove(Linha("Marca"), Linha("Modelo"))
                Return True

            Else
                Return False

            End If

        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try

    End Function

End Class

' Connects the ERP's brand service to the generic entity importer, with "Marca" as the only key.
' The constructor registers names, table and key, then stores an empty brand object, the service
' and its user fields. The overrides then load, check, validate, save and remove brands through
' the typed Gestor property. Errors reach the caller through Erros, or through a message box
' together with False or Nothing.
Imports Interop.GcpBE900

Friend Class IEMarcas
    Inherits ImportadorEntidade


    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        'Identificar a Interface Gestora da Entidade 

        RegistarNome("Marcas")
        RegistarNomePai({"Inventário", "Estrutura Artigos", "Marcas"})
        Me.RegistarNomeTabelaSQL("Marcas")
        RegistarColunaChave("Marca")

        Me.Entidade = New GcpBEMarcaClass()

        GestorEntidade = ERP.Comercial.Marcas

        ' The user-field definitions are read from the same service through its brand interface.
        DefCamposUtil = DirectCast(ERP.Comercial.Marcas, Interop.IGcpBS900.IGcpBSMarcas).DaDefCamposUtil


    End Sub

    ''' <summary>
    ''' This cast fails at runtime if GestorEntidade is replaced by a different kind of service.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSMarcas
        Get
            Return DirectCast(GestorEntidade, Interop.IGcpBS900.IGcpBSMarcas)
        End Get
    End Property


    ''' <summary>
    ''' This Actualiza call takes no warnings argument, so Avisos is left unchanged. Exceptions
    ''' become Erros.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

        Try

            Gestor.Actualiza(Objecto)

        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim Lin As Integer

        Try

            Dim L = Lista()

            ' Each list entry is treated as a one-string tuple whose Item1 is the brand code
            ' passed to Edita.
            For Each Marca As Tuple(Of String) In L
                Lin += 1
                Dim Continuar As Boolean
                RaiseProgresso(Lin, L.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If

                Dim Obj = Gestor.Edita(Marca.Item1)

                AdicionarLinhaAPartirDeObjecto(Obj, ParaDiff)
                ' This is an equality test after the increment: with Max = 5, loading ends after
                ' the fifth brand, and a Max of 0 or less loads them all.
                If Lin = Max Then Exit For

            Next

            Return True

        Catch e As Exception
            MsgBox(e.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The literal "Marca" column matches ColunasChave.First, which RemoverInterno uses, because it
    ''' is the only key registered. A lookup exception is treated as "not found".
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        'True: Atualizar; False: Inserir

        Try
            Return Gestor.Existe(Linha("Marca"))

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

    ''' <summary>
    ''' An existing brand is loaded for editing. Otherwise a blank instance of EntidadeType is
    ''' returned for insertion.
    ''' </summary>
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        'Ir buscar um objecto ao ERP ou EntidadeVazie, 
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha("Marca"))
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
            ' Removal depends on ValidaRemocao returning True. Its reasons for refusing go into
            ' Erros.
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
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

' Connects the ERP's warehouse service to the generic entity importer. The constructor registers
' the display name, parent path, SQL table and the single key column "Armazem", then stores an
' empty warehouse object, the service itself and its user-field definitions. The overrides run
' reads, existence checks, validation, saving and removal through Gestor, keyed by the first
' registered key column. Failures come back as an Erros string, or as a message box with a False
' or Nothing result, rather than as exceptions.
Imports Interop.GcpBE900

Friend Class IEArmazens
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As Interop.ErpBS900.ErpBS, ByVal SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)

        'Identificar a Interface Gestora da Entidade 

        RegistarColunaChave("Armazem")
        RegistarNome("Armazéns")
        RegistarNomePai({"Inventário", "Armazém"})
        Me.RegistarNomeTabelaSQL("Armazens")


        Me.Entidade = New GcpBEArmazemClass

        GestorEntidade = ERP.Comercial.Armazens

        ' The user-field definitions come from the same service, cast to its warehouse interface.
        DefCamposUtil = DirectCast(ERP.Comercial.Armazens, Interop.IGcpBS900.IGcpBSArmazens).DaDefCamposUtil

    End Sub

    ''' <summary>
    ''' DirectCast throws InvalidCastException if GestorEntidade ever holds an object that is not a
    ''' warehouse service.
    ''' </summary>
    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSArmazens
        Get
            Return DirectCast(GestorEntidade, Interop.IGcpBS900.IGcpBSArmazens)
        End Get
    End Property


    ''' <summary>
    ''' The ERP may write warnings into Avisos. Any exception is turned into Erros, so callers must
    ''' check Erros instead of catching.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

        Try
            'Não mecher, a menos que seja preciso
            Gestor.Actualiza(Objecto, Avisos)

        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Loads each listed key with Edita and adds it as a row. If the progress call leaves Continuar
    ''' False, loading stops and the method returns False.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim Lin As Integer
        Try
            Dim L = Lista()
            For Each Item In L

                Lin += 1
                Dim Continuar As Boolean
                RaiseProgresso(Lin, L.Count, Continuar)

                If Not Continuar Then
                    Return False
                End If

                Dim Obj = Gestor.Edita(Item.Item1)
                AdicionarLinhaAPartirDeObjecto(Obj, ParaDiff)
                ' Lin is increased before this check, so Max = 3 stops after the third record.
                ' Because the test is equality, a Max of 0 or less never matches and every record
                ' loads.
                If Lin = Max Then Exit For
            Next

            Return True
        Catch e As Exception
            MsgBox(e.ToString())
            Return False
        End Try

    End Function

    ''' <summary>
    ''' An exception here also returns False, so a failed lookup is handled as an insert.
    ''' </summary>
    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        'True: Atualizar; False: Inserir

        Try
            Return Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            'Não mecher, a menos que seja preciso
            Gestor.ValidaActualizacao(Objecto, Erros)

        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' A new record is created with Activator.CreateInstance, which needs EntidadeType to have a
    ''' parameterless constructor. The method returns Nothing on error.
    ''' </summary>
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        'Ir buscar um objecto ao ERP ou EntidadeVazie, 
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try

    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        'Código para remover uma entidade do ERP. A coluna chave está na Linha ([NOMECHAVE])

        Try
            ' Remove runs only after ValidaRemocao returns True. On rejection, ValidaRemocao may
            ' fill Erros and the method returns False.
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

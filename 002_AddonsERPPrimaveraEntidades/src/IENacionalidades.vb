''' <summary>
''' Binds the ERP nationality service to the generic entity importer, using one key column,
''' Nacionalidade. The constructor registers the names, the SQL table and that key, then sets the
''' entity, the service and its user-field definitions. The Gestor property recasts the stored
''' service to its nationality interface on every call. Lookup, validation, update and removal each
''' pass the value of the first key column to that service.
''' </summary>
Friend Class IENacionalidades
    Inherits ImportadorEntidade

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarColunaChave("Nacionalidade")
        Me.RegistarNome("Nacionalidades")
        Me.RegistarNomePai({"Gerais", "Terceiros", "Outras Tabelas"})
        Me.RegistarNomeTabelaSQL("Nacionalidades")

        Me.Entidade = New Interop.RhpBE900.RhpBENacionalidadeClass
        Me.GestorEntidade = CType(ERP, Interop.ErpBS900.ErpBS).RecursosHumanos.Nacionalidades
        Me.DefCamposUtil = CType(CType(ERP, Interop.ErpBS900.ErpBS).RecursosHumanos.Nacionalidades, Interop.IRhpBS900.IRhpBSNacionalidades).DaDefCamposUtil()
    End Sub

    Protected ReadOnly Property Gestor As Interop.IRhpBS900.IRhpBSNacionalidades
        Get
            Return CType(Me.GestorEntidade, Interop.IRhpBS900.IRhpBSNacionalidades)
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Actualiza takes no warnings argument here, so Avisos is never set. Only an exception
            ' writes to Erros.
            Me.Gestor.Actualiza(CType(Objecto, Interop.RhpBE900.RhpBENacionalidade))
        Catch e As Exception
            Erros = e.Message
        End Try
    End Sub

    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional ByVal Max As Integer = 999999) As Boolean
        Dim contador As Integer = 0

        Try
            Dim itens = Lista()

            For Each it In itens
                contador += 1
                Dim continuar As Boolean

                RaiseProgresso(contador, itens.Count, continuar)

                If Not continuar Then
                    Return False
                End If

                ' Only Item1 of each listed tuple is used, as the single key for Edita.
                AdicionarLinhaAPartirDeObjecto(Me.Gestor.Edita(it.Item1), ParaDiff)

                ' With Max = 5 the loop returns True right after the fifth row. With Max = 0 one
                ' row is still added first.
                If contador >= Max Then
                    Return True
                End If
            Next

            Return True
        Catch e As Exception
            MsgBox(e.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean
        Try
            ' When the lookup throws, a message box is shown and False is returned, so callers
            ' treat the row as new.
            Return Me.Gestor.Existe(Linha.Item(Me.ColunasChave.First))
        Catch e As Exception
            MsgBox(e.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Me.Gestor.ValidaActualizacao(CType(Objecto, Interop.RhpBE900.RhpBENacionalidade), Erros)
        Catch e As Exception
            Erros = e.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' A row with a known key loads the ERP record for editing. Any other row, including
            ' one whose lookup failed, gets a new EntidadeType instance.
            If Existe(Linha) Then
                Return Me.Gestor.Edita(Linha.Item(Me.ColunasChave.First))
            Else
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch e As Exception
            MsgBox(e.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only after ValidaRemocao accepts the key. Its refusal reasons are
            ' written into Erros.
            If Me.Gestor.ValidaRemocao(Linha.Item(Me.ColunasChave.First), Erros) Then
                Me.Gestor.Remove(Linha.Item(Me.ColunasChave.First))
                Return True
            Else
                Return False
            End If
        Catch e As Exception
            MsgBox(e.ToString)
            Return False
        End Try
    End Function
End Class

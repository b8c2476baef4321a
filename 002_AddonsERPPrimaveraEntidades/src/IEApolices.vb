''' <summary>
''' Connects the ERP insurance-policy service to the generic entity importer. The constructor
''' registers the names, the SQL table, a hidden GUID column and a three-part key, then binds the
''' entity, the service and its user-field definitions. ObterDoERPInterno reads every listed policy
''' into a row. Validation, update and removal locate each record by the first three key columns.
''' Failures in ERP calls become error text, a message box, or a False or Nothing result.
''' </summary>
Friend Class IEApolices
    Inherits ImportadorEntidade

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarNome("Apólices")
        Me.RegistarNomePai({"Gerais", "Terceiros", "Seguros", "Companhias"})
        Me.RegistarNomeTabelaSQL("Apolices")
        ' IDApolice is registered as the GUID key column and as hidden, apart from the three
        ' RegistarColunaChave calls that follow.
        Me.RegistarColunaChaveGUID("IDApolice")
        Me.RegistarColunaOculta("IDApolice")
        ' Existe, ObterObjecto and RemoverInterno read key values from positions 0, 1 and 2 of
        ' ColunasChave and pass them to Gestor in that order.
        Me.RegistarColunaChave("Companhia")
        Me.RegistarColunaChave("Ramo")
        Me.RegistarColunaChave("Apolice")

        Me.Entidade = New Interop.EapBE900.ImoBEApoliceClass
        Me.GestorEntidade = CType(ERP, Interop.ErpBS900.ErpBS).Equipamentos.Apolices
        Me.DefCamposUtil = CType(CType(ERP, Interop.ErpBS900.ErpBS).Equipamentos.Apolices, Interop.IEapBS900.IImoBSApolices).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As Interop.IEapBS900.IImoBSApolices
        Get
            Return CType(Me.GestorEntidade, Interop.IEapBS900.IImoBSApolices)
        End Get
    End Property

    ''' <summary>
    ''' Each tuple's three strings are passed by ObterDoERPInterno as the three key arguments of
    ''' Gestor.Edita.
    ''' </summary>
    Public Function Lista() As List(Of Tuple(Of String, String, String))
        Return ObterListaTupple()
    End Function

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Avisos goes straight to Actualiza. An exception replaces Erros with its message
            ' rather than adding to it.
            Me.Gestor.Actualiza(CType(Objecto, Interop.EapBE900.ImoBEApolice), Avisos)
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

                AdicionarLinhaAPartirDeObjecto(Me.Gestor.Edita(it.Item1, it.Item2, it.Item3), ParaDiff)

                ' With Max = 10 and 50 items, the loop returns True after the tenth row. With Max
                ' = 0 it still adds one row before stopping.
                If contador >= Max Then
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
            Return Me.Gestor.Existe(Linha.Item(Me.ColunasChave.ElementAtOrDefault(0)), Linha.Item(Me.ColunasChave.ElementAtOrDefault(1)), Linha.Item(Me.ColunasChave.ElementAtOrDefault(2)))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Me.Gestor.ValidaActualizacao(CType(Objecto, Interop.EapBE900.ImoBEApolice), Erros, Avisos)
        Catch e As Exception
            Erros = e.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' A new instance of EntidadeType is returned when the key is missing, and also when
            ' the lookup throws, since Existe then gives False.
            If Existe(Linha) Then
                Return Me.Gestor.Edita(Linha.Item(Me.ColunasChave.ElementAtOrDefault(0)), Linha.Item(Me.ColunasChave.ElementAtOrDefault(1)), Linha.Item(Me.ColunasChave.ElementAtOrDefault(2)))
            Else
                Return Activator.CreateInstance(Me.EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' ValidaRemocao fills Erros and gates the removal. Remove runs, and True is returned,
            ' only when validation passes.
            If Me.Gestor.ValidaRemocao(Linha(Me.ColunasChave.ElementAtOrDefault(0)), Linha.Item(Me.ColunasChave.ElementAtOrDefault(1)), Linha.Item(Me.ColunasChave.ElementAtOrDefault(2)), Erros) Then
                Me.Gestor.Remove(Linha(Me.ColunasChave.ElementAtOrDefault(0)), Linha.Item(Me.ColunasChave.ElementAtOrDefault(1)), Linha.Item(Me.ColunasChave.ElementAtOrDefault(2)))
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

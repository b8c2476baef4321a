''' <summary>
''' Binds the ERP article-type service to the generic entity importer, listed under "Inventário"
''' with the single key column TipoArtigo. The constructor registers the names, the table and the
''' key, then sets the entity, the service and its user-field definitions. Gestor recasts the stored
''' service to its article-type interface. Reads turn each listed key into a row through Edita.
''' Validation, update and removal pass the first key column's value to the service and report
''' failures as error text or a message box.
''' </summary>
Friend Class IETipoArtigo
    Inherits ImportadorEntidade

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        Me.RegistarColunaChave("TipoArtigo")
        Me.RegistarNome("Tipos Artigo")
        Me.RegistarNomePai({"Inventário"})
        Me.RegistarNomeTabelaSQL("TiposArtigo")

        Me.Entidade = New Interop.GcpBE900.GcpBETipoArtigoClass
        Me.GestorEntidade = CType(ERP, Interop.ErpBS900.ErpBS).Comercial.TiposArtigo
        Me.DefCamposUtil = CType(CType(ERP, Interop.ErpBS900.ErpBS).Comercial.TiposArtigo, Interop.IGcpBS900.IGcpBSTiposArtigo).DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSTiposArtigo
        Get
            Return CType(Me.GestorEntidade, Interop.IGcpBS900.IGcpBSTiposArtigo)
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Any exception from Actualiza overwrites Erros with its message. Avisos is never set
            ' here.
            Me.Gestor.Actualiza(CType(Objecto, Interop.GcpBE900.GcpBETipoArtigo))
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

                ' If continuar is False after the progress call, the read ends with False and no
                ' further rows are added.
                RaiseProgresso(contador, itens.Count, continuar)

                If Not continuar Then
                    Return False
                End If

                ' Item1 of each listed tuple is the article-type key handed to Edita.
                AdicionarLinhaAPartirDeObjecto(Me.Gestor.Edita(it.Item1), ParaDiff)

                ' This is an exact match. With Max = 10 and 30 items, True is returned after the
                ' tenth row. A Max of 0 or less is never reached, so every item is read.
                If contador = Max Then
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
            Return Me.Gestor.Existe(Linha.Item(Me.ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Me.Gestor.ValidaActualizacao(CType(Objecto, Interop.GcpBE900.GcpBETipoArtigo), Erros)
        Catch e As Exception
            Erros = e.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' A known key loads the ERP record for editing. Otherwise, including when Existe
            ' swallowed an exception, a new EntidadeType instance is returned.
            If Existe(Linha) Then
                Return Me.Gestor.Edita(Linha.Item(Me.ColunasChave.First))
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
            ' Remove is called only when ValidaRemocao returns True. Its reasons for refusing go
            ' into Erros, and False is returned.
            If Me.Gestor.ValidaRemocao(Linha.Item(Me.ColunasChave.First), Erros) Then
                Me.Gestor.Remove(Linha.Item(Me.ColunasChave.First))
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

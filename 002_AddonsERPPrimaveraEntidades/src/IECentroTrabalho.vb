''' <summary>
''' Maps production work centres between rows of GPR_CentrosTrabalho and the ERP work-centre
''' service, keyed by a single CentroTrabalho value. The constructor sets the names, the table, a
''' hidden IDCentroTrabalho column and the key. It then binds the entity type and its user field
''' definitions. ObterDoERPInterno fills rows from ERP records under progress control, while the
''' per-row overrides look up, validate, save or delete one record. Errors end in a message box with
''' False or Nothing, or in the Erros text.
''' </summary>
Friend Class IECentroTrabalho
    Inherits ImportadorEntidade

#Region "Construtor"

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Centros de Trabalho")
        RegistarNomePai("Produção", "Organização")
        RegistarNomeTabelaSQL("GPR_CentrosTrabalho")
        ' IDCentroTrabalho is registered as hidden, not as a key. Lookups rely only on
        ' CentroTrabalho.
        RegistarColunaOculta("IDCentroTrabalho")
        RegistarColunaChave("CentroTrabalho")
        Entidade = New GprBE900.GprBECentroTrabalhoClass
        GestorEntidade = ERP.Producao.CentrosTrabalho
        DefCamposUtil = ERP.Producao.CentrosTrabalho.DaDefCamposUtil()
    End Sub

#End Region

#Region "Propriedades"

    Protected ReadOnly Property Gestor() As IGprBS900.IGprBSCentrosTrabalho
        Get
            Return GestorEntidade
        End Get
    End Property

#End Region

#Region "Métodos"

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)

        Try
            ' Warnings from the save go to Avisos. An exception replaces Erros with its message
            ' and is not rethrown.
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try

    End Sub

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Lista = Me.Lista
            Dim NumReg As Integer

            Dim Continuar As Boolean
            For Each item In Lista
                NumReg = NumReg + 1
                ' Continuar starts False. Loading continues only if it is True once RaiseProgresso
                ' returns.
                Me.RaiseProgresso(NumReg, Lista.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                ' Only the first tuple element is used, as the work-centre key.
                Me.AdicionarLinhaAPartirDeObjecto(Gestor.Edita(item.Item1), ParaDiff)
                ' The limit is checked after adding, so with a Max of 5 the fifth record is the
                ' last one loaded.
                If NumReg >= Max Then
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
            If Existe(Linha) Then
                ' An existing record is opened for editing; otherwise a new empty instance of
                ' EntidadeType is created.
                Return Gestor.Edita(Linha(ColunasChave.First))
            End If

            Return Activator.CreateInstance(EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only when ValidaRemocao returns True, and its message lands in Erros.
            If Gestor.ValidaRemocao(Linha.Item(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha.Item(ColunasChave.First))
                Return True
            End If

            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

#End Region

End Class

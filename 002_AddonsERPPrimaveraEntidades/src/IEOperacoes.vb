''' <summary>
''' Moves production operations between rows of GPR_OperacoesProducao and the ERP operations
''' service, keyed by the single Operacao column. After the constructor registers the entity and its
''' service, ObterDoERPInterno reads every listed operation into a row. The per-row overrides
''' resolve a row to an ERP object, validate it, save it or remove it. Existe, ObterObjecto and
''' RemoverInterno all read the key at index 0 of ColunasChave. Exceptions become a message box with
''' False or Nothing, or a message in Erros.
''' </summary>
Friend Class IEOperacoes
    Inherits ImportadorEntidade

#Region "Construtor"

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Operações")
        RegistarNomePai("Produção", "Dados Técnicos")
        RegistarNomeTabelaSQL("GPR_OperacoesProducao")
        RegistarColunaChave("Operacao")
        Entidade = New GprBE900.GprBEOperacaoProducaoClass
        GestorEntidade = ERP.Producao.OperacoesProducao
        DefCamposUtil = ERP.Producao.OperacoesProducao.DaDefCamposUtil()
    End Sub

#End Region

#Region "Propriedades"

    ''' <summary>
    ''' A typed view of GestorEntidade as the operations service, used by every override below.
    ''' </summary>
    Protected ReadOnly Property Gestor() As IGprBS900.IGprBSOperacoesProducao
        Get
            Return GestorEntidade
        End Get
    End Property

#End Region

#Region "Métodos"

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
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
                ' If Continuar is False after the progress call, the load is cancelled and the
                ' method returns False.
                Me.RaiseProgresso(NumReg, Lista.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                ' The tuple's first item is the operation code. Once the count reaches Max the
                ' method returns True, so a Max of 2 loads two rows.
                Me.AdicionarLinhaAPartirDeObjecto(Gestor.Edita(item.Item1), ParaDiff)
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
            ' A lookup error is shown and treated as the record not existing.
            Return Gestor.Existe(Linha(ColunasChave.ElementAtOrDefault(0)))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' The service writes its validation messages into Erros. An exception message
            ' overwrites them.
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.ElementAtOrDefault(0)))
            End If

            ' When no ERP record matches, a fresh entity of EntidadeType is returned.
            Return Activator.CreateInstance(EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Validation must pass before Remove is called. A failed check returns False with
            ' Erros filled.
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

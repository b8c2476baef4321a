' Maps third-party bank accounts between the ERP commercial module and DataRows, identified by the
' three columns TipoEntidade, Entidade and Conta. The constructor registers those keys, the names
' and SQL table, an empty entity prototype and the ERP manager. Lista supplies three-string tuples
' that ObterDoERPInterno hands to Edita to load each record into a row. Existe, ObterObjecto and
' RemoverInterno read the three key columns by name from the row. Update and validation failures
' land in Erros, and the other overrides show a message box and return False or Nothing.
Imports Addons.ERP.Primavera.Partilhado
Imports Interop.ErpBS900
Imports Interop.GcpBE900
Imports Microsoft.SqlServer.Management.Smo

Friend Class IEContasBancariasTerceiros
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As ErpBS, ByVal SMO As Server)
        MyBase.New(ERP, SMO)
        RegistarColunaChave("TipoEntidade")
        RegistarColunaChave("Entidade")
        RegistarColunaChave("Conta")
        RegistarNome("Contas Bancárias Terceiros")
        RegistarNomePai({"Tesouraria", "Caixa/Bancos"})
        RegistarNomeTabelaSQL("ContasBancariasTerc")

        Entidade = New GcpBEContaBancariaTerc
        GestorEntidade = ERP.Comercial.ContasBancariasTerceiros
        DefCamposUtil = ERP.Comercial.ContasBancariasTerceiros.DaDefCamposUtil
    End Sub

    Protected ReadOnly Property Gestor As Interop.IGcpBS900.IGcpBSContasBancariasTerc
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Returns the key tuples from ObterListaTupple, one per account, so the read loop can pass all
    ''' three parts to Edita.
    ''' </summary>
    Public Function Lista() As List(Of Tuple(Of String, String, String))
        Return ObterListaTupple()
    End Function

    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional ByVal Max As Integer = 999999) As Boolean
        Try
            Dim Itens = Lista()
            Dim i = 0
            For Each Item In Itens
                i += 1
                Dim Continuar As Boolean
                RaiseProgresso(i, Itens.Count, Continuar)
                If Not Continuar Then Return False
                ' The tuple items go to Edita by position, so Lista must yield them in the order
                ' TipoEntidade, Entidade, Conta.
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(Item.Item1, Item.Item2, Item.Item3), ParaDiff)
                ' The limit is tested after the row is added, so Max = 2 produces exactly two
                ' rows.
                If i >= Max Then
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
            ' Reads the key columns by name rather than through ColunasChave, so renaming a
            ' registered key also means changing these names here and below.
            Return Gestor.Existe(Linha("TipoEntidade"), Linha("Entidade"), Linha("Conta"))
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
            ' An existing account is loaded for editing, and any other row gets a fresh instance
            ' of EntidadeType to be filled.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha("TipoEntidade"), Linha("Entidade"), Linha("Conta"))
            End If

            Return Activator.CreateInstance(EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Removal needs the same three-part key as the lookup, and ValidaRemocao puts its
            ' refusal reasons in Erros.
            If Gestor.ValidaRemocao(Linha("TipoEntidade"), Linha("Entidade"), Linha("Conta"), Erros) Then
                Gestor.Remove(Linha("TipoEntidade"), Linha("Entidade"), Linha("Conta"))
                Return True
            End If

            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

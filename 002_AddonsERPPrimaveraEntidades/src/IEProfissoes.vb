' Moves HR profession records between the importer's DataRows and the ERP's
' RecursosHumanos.Profissoes manager. The constructor registers the key column, display names and
' SQL table, then hands the entity, manager and DaDefCamposUtil to the ImportadorEntidade base,
' whose hooks are overridden here. Reading walks the key list and reopens each record with Edita
' to add it as a row. Writing goes through ValidaActualizacao and Actualiza, and removal through
' ValidaRemocao and Remove. Exceptions inside the overrides become Erros text or a message box
' with a False or Nothing result.
Imports Interop.ErpBS900
Imports Interop.IRhpBS900
Imports Interop.RhpBE900
Imports Microsoft.SqlServer.Management.Smo

Friend Class IEProfissoes
    Inherits ImportadorEntidade

    ''' <summary>
    ''' Registers "Profissao" as the key column, which Existe, ObterObjecto and RemoverInterno read
    ''' through ColunasChave.First.
    ''' </summary>
    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)
        RegistarColunaChave("Profissao")
        RegistarNome("Profissões")
        RegistarNomePai("Recursos Humanos", "Dados de Funcionários")
        RegistarNomeTabelaSQL("Profissoes")

        Entidade = New RhpBEProfissao
        GestorEntidade = ERP.RecursosHumanos.Profissoes
        DefCamposUtil = ERP.RecursosHumanos.Profissoes.DaDefCamposUtil

    End Sub

    ''' <summary>
    ''' Returns the shared GestorEntidade typed as IRhpBSProfissoes, so the overrides call the
    ''' profession manager's own methods.
    ''' </summary>
    Protected ReadOnly Property Gestor As IRhpBSProfissoes
        Get
            Return GestorEntidade
        End Get
    End Property

    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Adds one row per key from Lista(). A False Continuar after the progress call aborts with
    ''' False, and Max caps the count: with Max 2 and 5 keys, two rows are added and the result is
    ''' True.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Contador As Integer = 0
            Dim Itens As List(Of Tuple(Of String)) = Lista()
            For Each tup In Itens
                Contador += 1
                Dim Continuar As Boolean
                RaiseProgresso(Contador, Itens.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(tup.Item1), ParaDiff)
                If Contador >= Max Then
                    Return True
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A lookup exception is shown and reported as "not existing", so ObterObjecto then builds a
    ''' blank entity.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Existe = Gestor.Existe(Linha(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.First))
            End If
            Return Activator.CreateInstance(EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Remove runs only when ValidaRemocao accepts the key, and the rejection reasons come back in
    ''' Erros.
    ''' </summary>
    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            If Gestor.ValidaRemocao(Linha(ColunasChave.First), Erros) Then
                Gestor.Remove(Linha(ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function

End Class

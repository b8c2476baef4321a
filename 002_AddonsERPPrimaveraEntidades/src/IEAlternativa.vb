''' <summary>
''' Imports production alternatives between rows of GPR_Alternativas and the ERP alternatives
''' service, each identified by the pair of alternative and article. The constructor registers the
''' names, the table and the two key columns. Their order decides which row value goes first in
''' every Existe, Edita, ValidaRemocao and Remove call. ObterDoERPInterno loads ERP records into
''' rows while reporting progress. ObterObjecto, ValidoInterno, AtualizaInterno and RemoverInterno
''' each act on one row. Failures end in a message box with a False or Nothing result, or in the
''' Erros text.
''' </summary>
Friend Class IEAlternativa
    Inherits ImportadorEntidade

#Region "Construtor"

    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Alternativas")
        RegistarNomePai("Produção", "Artigos")
        RegistarNomeTabelaSQL("GPR_Alternativas")
        ' Key order matters: index 0 is Alternativa and index 1 is Artigo throughout this class,
        ' matching the argument order of the service calls.
        RegistarColunaChave("Alternativa")
        RegistarColunaChave("Artigo")
        Entidade = New GprBE900.GprBEAlternativaClass
        GestorEntidade = ERP.Producao.Alternativa
        DefCamposUtil = ERP.Producao.Alternativa.DaDefCamposUtil()
    End Sub

#End Region

#Region "Propriedades"

    Protected ReadOnly Property Gestor() As IGprBS900.IGprBSAlternativa
        Get
            ' Returns the generic GestorEntidade set in the constructor, seen through the
            ' alternatives service interface.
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

    Protected Function Lista() As List(Of Tuple(Of String, String))
        ' Each tuple carries the two key values, which are passed to Edita as Item1 then Item2.
        Return ObterListaTupple()
    End Function
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim Lista = Me.Lista

            Dim NumReg As Integer
            Dim Continuar As Boolean
            For Each item In Lista
                NumReg = NumReg + 1
                ' The loop goes on only while Continuar is True after the progress call. Otherwise
                ' the method reports False.
                Me.RaiseProgresso(NumReg, Lista.Count, Continuar)
                If Not Continuar Then
                    Return False
                End If
                Me.AdicionarLinhaAPartirDeObjecto(Gestor.Edita(item.Item1, item.Item2), ParaDiff)
                ' The limit is checked after the row is added. So a Max of 0 or 1 still loads
                ' exactly one record, and a Max of 3 stops after the third.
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
            Return Gestor.Existe(Linha(ColunasChave.ElementAtOrDefault(0)), Linha(ColunasChave.ElementAtOrDefault(1)))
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
            ' Existe turns any error into False, so a failed lookup falls through to a blank
            ' entity.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha(ColunasChave.ElementAtOrDefault(0)), Linha(ColunasChave.ElementAtOrDefault(1)))
            End If

            Return Activator.CreateInstance(EntidadeType)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' ValidaRemocao writes its reason into Erros. Removal happens only when it returns
            ' True.
            If Gestor.ValidaRemocao(Linha.Item(ColunasChave.ElementAtOrDefault(0)), Linha.Item(ColunasChave.ElementAtOrDefault(1)), Erros) Then
                Gestor.Remove(Linha.Item(ColunasChave.ElementAtOrDefault(0)), Linha.Item(ColunasChave.ElementAtOrDefault(1)))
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

' Moves bank document types between the ERP commercial bank table and rows of a DocumentosBancos
' table, with Movimento as the only key column. The constructor registers the key, display names
' and SQL table, and binds the GcpBETabDocBancos prototype and its manager, which Gestor exposes
' through the bank-table interface. Export walks the keys returned by Lista and adds one row for
' each record loaded with Edita. ObterObjecto uses Existe to choose between loading the stored
' record and creating a new one, and the validation, update and removal overrides report problems
' through the ByRef Erros and Avisos strings.
Imports Interop.ErpBS900
Imports Interop.GcpBE900
Imports Interop.IGcpBS900

Imports Microsoft.SqlServer.Management.Smo


Class IEDocumentosBancos
    Inherits ImportadorEntidade

    Public Sub New(ERP As ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)

        ' This is the only key registered, and Existe, ObterObjecto and RemoverInterno all read
        ' ColunasChave.First(), so a key added before it would change what they look up.
        RegistarColunaChave("Movimento")
        RegistarNome("Bancos")
        RegistarNomePai({"Documentos & Séries", "Documentos"})
        RegistarNomeTabelaSQL("DocumentosBancos")

        Entidade = New GcpBETabDocBancos
        GestorEntidade = ERP.Comercial.TabBancos
        DefCamposUtil = CType(ERP.Comercial.TabBancos, IGcpBSTabBancos).DaDefCamposUtil
    End Sub

    ''' <summary>
    ''' Gives the manager that the constructor stored in GestorEntidade a typed view, so the calls
    ''' below bind to the bank-table interface.
    ''' </summary>
    Protected ReadOnly Property Gestor() As IGcpBSTabBancos
        Get
            Return GestorEntidade
        End Get
    End Property

    ''' <summary>
    ''' If Actualiza throws, its message replaces Erros, and warnings from the manager come back in
    ''' Avisos.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Function Lista()
        ' Reads the Movim column of DocumentosBancos and returns one single-string tuple per
        ' record, and ObterDoERPInterno passes that string to Edita.
        Return ObterListaTupple(New String() {"Movim"}, "DocumentosBancos", "")
    End Function

    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        ' EVITO O WITHEVENT PQ NAO É DECLARADO, MAS PASSA A VARIAVEL CONTINUAR PARA OS COMMANDS DAS LISTAS
        Dim NumVezes As Integer
        ' Continuar starts as False, so the loop returns False on the first item unless
        ' RaiseProgresso sets it to True.
        Dim Continuar As Boolean

        Try
            Dim Lista As List(Of Tuple(Of String)) = Me.Lista
            For Each R In Lista
                NumVezes += 1
                RaiseProgresso(NumVezes, Lista.Count, Continuar)
                If Continuar = False Then
                    Return False
                End If

                AdicionarLinhaAPartirDeObjecto(Gestor.Edita(R.Item1), ParaDiff)

                ' PARA NAO IMPORTAR MAIS QUE UM NUMERO DE LIHAS DEFINIO EM (MAX)
                If NumVezes >= Max Then
                    ' Because the test is >=, a Max of 0 or less still adds the first row before
                    ' stopping. A Max of 3 on 10 records adds three rows and returns True.
                    Return True
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            ' A lookup that throws is shown to the user and counted as not found.
            Return Gestor.Existe(Linha.Item(ColunasChave.First()))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Sub ValidoInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.ValidaActualizacao(Objecto, Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Protected Overrides Function ObterObjecto(Linha As DataRow) As Object
        Try
            ' When Existe returns False, including after it caught an error, a fresh instance of
            ' the entity type is returned instead of a stored record.
            If Existe(Linha) Then
                Return Gestor.Edita(Linha.Item(ColunasChave.First()))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Remove runs only when ValidaRemocao returns True for the same key. Otherwise the
            ' reasons stay in Erros and the method returns False.
            If (Gestor.ValidaRemocao(Linha.Item(ColunasChave.First()), Erros)) = True Then
                Gestor.Remove(Linha.Item(ColunasChave.First()))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function
End Class

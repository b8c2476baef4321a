' Imports and exports alternative-plan accounts between table rows and the ERP accounting module,
' keyed by the Plano, Ano and Conta columns. The constructor registers the keys, names and SQL
' table, and gives the base class a blank entity and the ERP manager; every override then goes
' through the Gestor property. Reading lists the key tuples and loads each record into a row.
' Writing opens an existing record or creates a blank one, then validates and updates it, and
' removal runs only after a validation call accepts it.
Imports Interop
Imports SMO = Microsoft.SqlServer.Management.Smo

Partial Friend Class IEContasPlanosAlternativos
    Inherits ImportadorEntidade

    Public Sub New(ByVal ERP As ErpBS900.ErpBS, ByVal SMO As SMO.Server)
        MyBase.New(ERP, SMO)

        ' These three key columns match, in the same order, the three arguments passed to Existe,
        ' Edita, ValidaRemocaoAno and Remove below.
        RegistarColunaChave("Plano") : RegistarColunaChave("Ano") : RegistarColunaChave("Conta")


        RegistarNome("Contas Planos Alternativos")
        RegistarNomePai({"Contabilidade", "Planos", "Contas Planos Alternativos"})
        RegistarNomeTabelaSQL("PocsAlternativos")

        Entidade = New CblBE900.CblBEContaPlanoAlternativoClass()
        GestorEntidade = ERP.Contabilidade.ContaPlanoAlternativo
        DefCamposUtil = ERP.Contabilidade.ContaPlanoAlternativo.DaDefCamposUtil

    End Sub


    ''' <summary>
    ''' Returns GestorEntidade converted implicitly to the typed accounting interface.
    ''' </summary>
    Protected ReadOnly Property Gestor As ICblBS900.ICblBSContaPlanoAlternativo
        Get
            Return GestorEntidade
        End Get
    End Property


    ''' <summary>
    ''' Failures are not thrown: the exception message is returned through Erros, and Avisos is
    ''' filled by the ERP call.
    ''' </summary>
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto, Avisos)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    Public Function Lista() As List(Of Tuple(Of String, String, String))
        Return ObterListaTupple()
    End Function


    ''' <summary>
    ''' Each tuple from Lista is opened with Edita and turned into a row. With Max = 3 the method
    ''' returns True after the third row and leaves the rest unread.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ByVal ParaDiff As Boolean, Optional ByVal Max As Integer = 999999) As Boolean
        Try
            Dim Lista = Me.Lista()

            Dim i As Integer
            For Each itm In Lista
                i += 1
                Dim Continuar As Boolean
                RaiseProgresso(i, Lista.Count, Continuar)
                ' Whenever Continuar is False after the progress call, the whole read stops and
                ' returns False.
                If Continuar = False Then Return False
                With AdicionarLinhaAPartirDeObjecto(Me.Gestor.Edita(itm.Item1, itm.Item2, itm.Item3), ParaDiff)
                End With
                If i = Max Then Return True
            Next

            Return True

        Catch ex As Exception

            MsgBox(ex.ToString)
            Return False

        End Try

    End Function


    Protected Overrides Function Existe(ByVal Linha As DataRow) As Boolean

        Try

            Return Gestor.Existe(Linha("Plano"), Linha("Ano"), Linha("Conta"))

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
                Return Gestor.Edita(Linha("Plano"), Linha("Ano"), Linha("Conta"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Removal happens only when ValidaRemocaoAno accepts the key, and that call writes its
    ''' messages to Erros. Exceptions are shown in a message box and count as not removed.
    ''' </summary>
    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            If Gestor.ValidaRemocaoAno(Linha("Plano"), Linha("Ano"), Linha("Conta"), Erros) Then
                Gestor.Remove(Linha("Plano"), Linha("Ano"), Linha("Conta"))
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

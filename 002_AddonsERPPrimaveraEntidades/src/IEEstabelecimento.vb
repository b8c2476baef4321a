' Links the generic importer to the ERP human-resources establishment service. The constructor
' registers the key column "Estabelecimento", the names and the SQL table, and sets the entity,
' service and user-field definitions. The overrides send each import step to that service, keyed
' by the first registered key column. Reading walks the service's list and turns each loaded
' record into a row. Writing checks existence, loads or creates the object, validates, saves or
' removes it.
Imports Interop.RhpBE900
Imports Interop.IRhpBS900
Imports Microsoft.SqlServer.Management.Smo
Friend Class IEEstabelecimento
    Inherits ImportadorEntidade
    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)
        ' ColunasChave.First in every lookup below relies on this being the key column.
        RegistarColunaChave("Estabelecimento")
        RegistarNome("Estabelecimentos")
        RegistarNomePai("Gerais", "Organização")
        RegistarNomeTabelaSQL("Estabelecimentos")
        '----------------------------
        Entidade = New RhpBEEstabelecimento
        GestorEntidade = ERP.RecursosHumanos.Estabelecimentos
        DefCamposUtil = CType(ERP.RecursosHumanos.Estabelecimentos, IRhpBSEstabelecimentos).DaDefCamposUtil
    End Sub
    Protected ReadOnly Property Gestor As IRhpBSEstabelecimentos
        Get
            Return GestorEntidade
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' Errors from Actualiza are captured into Erros, so one bad row does not stop the
            ' caller.
            CType(Gestor, IRhpBSEstabelecimentos).Actualiza(CType(Objecto, RhpBEEstabelecimento))
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim L = Lista()
            Dim Cont As Integer = 0
            Dim Continuar As Boolean
            ' The loop stops and returns False as soon as Continuar is False after the progress
            ' call. Because Continuar starts False, RaiseProgresso must set it True for reading to
            ' continue. With Max = 5 and 8 establishments, five rows are added and the method
            ' returns True.
            For Each tpl In L
                Cont += 1
                RaiseProgresso(Cont, L.Count, Continuar)
                If Not Continuar Then Return False
                ' tpl.Item1 is used as the establishment key passed to Edita.
                AdicionarLinhaAPartirDeObjecto(CType(Gestor, IRhpBSEstabelecimentos).Edita(tpl.Item1), ParaDiff)
                If Cont >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Exceptions here show a message and count as "does not exist", which makes ObterObjecto build
    ''' a new object.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return CType(Gestor, IRhpBSEstabelecimentos).Existe(Linha.Item(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            CType(Gestor, IRhpBSEstabelecimentos).ValidaActualizacao(CType(Objecto, RhpBEEstabelecimento), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' A known key is edited in place. Otherwise Activator creates a blank EntidadeType, so
            ' the same code handles new and existing establishments.
            If Existe(Linha) Then
                Return CType(Gestor, IRhpBSEstabelecimentos).Edita(Linha.Item(ColunasChave.First))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function
    Protected Overrides Function RemoverInterno(ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            ' Removal happens only after ValidaRemocao returns True. Otherwise its messages stay
            ' in Erros and the result is False.
            If CType(Gestor, IRhpBSEstabelecimentos).ValidaRemocao(Linha.Item(ColunasChave.First), Erros) Then
                CType(Gestor, IRhpBSEstabelecimentos).Remove(Linha.Item(ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

' Links the generic importer to the ERP human-resources department service. The constructor
' registers one key column, the display names and the SQL table, and sets the entity, service and
' user-field definitions. The overrides pass each step of the base class to that service: reading
' all departments into rows, checking existence, loading or creating the object for a row,
' validating, saving and removing. Save and validation failures come back through Erros, while
' other failures show a message box.
Imports Interop.RhpBE900
Imports Interop.IRhpBS900
Imports Microsoft.SqlServer.Management.Smo

Friend Class IEDepartamento
    Inherits ImportadorEntidade
    Public Sub New(ERP As Interop.ErpBS900.ErpBS, SMO As Server)
        MyBase.New(ERP, SMO)
        ' The methods below read the key with ColunasChave.First, so they depend on this being the
        ' registered key column.
        RegistarColunaChave("Departamento")
        RegistarNome("Departamentos")
        RegistarNomePai("Gerais", "Organização")
        RegistarNomeTabelaSQL("Departamentos")
        '----------------------------
        Entidade = New RhpBEDepartamento
        GestorEntidade = ERP.RecursosHumanos.Departamentos
        DefCamposUtil = CType(ERP.RecursosHumanos.Departamentos, IRhpBSDepartamentos).DaDefCamposUtil
    End Sub
    Protected ReadOnly Property Gestor As IRhpBSDepartamentos
        Get
            Return GestorEntidade
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            ' An exception from the save becomes the Erros text instead of propagating, so the
            ' caller sees the failed row as an error message.
            CType(Gestor, IRhpBSDepartamentos).Actualiza(CType(Objecto, RhpBEDepartamento))
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Try
            Dim L = Lista()
            Dim Cont As Integer = 0
            Dim Continuar As Boolean
            ' Continuar starts False, so the loop goes on only if RaiseProgresso sets it True, and
            ' returning False reports an interrupted read. With Max = 3, the third department is
            ' added and the method returns True without reading the rest.
            For Each tpl In L
                Cont += 1
                RaiseProgresso(Cont, L.Count, Continuar)
                If Not Continuar Then Return False
                ' Each listed key is loaded in full with Edita before it is turned into a row.
                AdicionarLinhaAPartirDeObjecto(CType(Gestor, IRhpBSDepartamentos).Edita(tpl.Item1), ParaDiff)
                If Cont >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return CType(Gestor, IRhpBSDepartamentos).Existe(Linha.Item(ColunasChave.First))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Protected Overrides Sub ValidoInterno(ByVal Objecto As Object, ByVal Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            CType(Gestor, IRhpBSDepartamentos).ValidaActualizacao(CType(Objecto, RhpBEDepartamento), Erros)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub
    Protected Overrides Function ObterObjecto(ByVal Linha As DataRow) As Object
        Try
            ' An existing key loads the stored department for editing, and a new key gets a blank
            ' EntidadeType instance, so one path serves both insert and update. If Existe itself
            ' fails it returns False, which leads to a new object.
            If Existe(Linha) Then
                Return CType(Gestor, IRhpBSDepartamentos).Edita(Linha.Item(ColunasChave.First))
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
            ' Remove runs only when ValidaRemocao accepts the key. Its reasons for refusing are
            ' left in Erros and the method returns False.
            If CType(Gestor, IRhpBSDepartamentos).ValidaRemocao(Linha.Item(ColunasChave.First), Erros) Then
                CType(Gestor, IRhpBSDepartamentos).Remove(Linha.Item(ColunasChave.First))
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

End Class

' Imports CRM contacts between a DataRow table and the ERP's CRM contact records through the
' shared entity importer. The constructor registers a hidden ID column as a GUID key alongside the
' Contacto key. It then binds the CRM contacts manager and its user-field definitions. Lookups and
' loading go by the Contacto code, while removal goes by the ID GUID, so a row needs both columns
' filled to be found and to be removed.
Imports Interop.CrmBE900
Imports Interop.ErpBS900
Imports Interop.ICrmBS900
Imports Interop.StdBE900
Imports Interop.StdPlatBS900
Imports Addons.ERP.Primavera.Partilhado
Class IEContactos
    Inherits ImportadorEntidade


    Public Sub New(ERP As ErpBS, SMO As Microsoft.SqlServer.Management.Smo.Server)
        MyBase.New(ERP, SMO)
        RegistarNome("Contactos")
        RegistarNomePai({"Contactos e Oportunidades", "Contactos"})
        RegistarNomeTabelaSQL("Contactos")
        ' ID is hidden from the user, yet RemoverInterno still reads it because it removes by this
        ' GUID rather than by code.
        RegistarColunaOculta("ID")
        RegistarColunaChaveGUID("ID")
        RegistarColunaChave("Contacto")
        Entidade = New CrmBEContactoClass
        GestorEntidade = ERP.CRM.Contactos
        DefCamposUtil = ERP.CRM.Contactos.DaDefCamposUtil()
    End Sub
    Protected ReadOnly Property Gestor As ICrmBSContactos
        Get
            Return GestorEntidade
        End Get
    End Property
    Protected Overrides Sub AtualizaInterno(Objecto As Object, Linha As DataRow, ByRef Erros As String, ByRef Avisos As String)
        Try
            Gestor.Actualiza(Objecto)
        Catch ex As Exception
            Erros = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same traversal as the customer loader. It adds one row per contact key from
    ''' Lista and raises progress before each one. It stops with False when Continuar is False, and
    ''' with True once Max contacts have been added.
    ''' </summary>
    Protected Overrides Function ObterDoERPInterno(ParaDiff As Boolean, Optional Max As Integer = 999999) As Boolean
        Dim I As Integer
        Dim E As CrmBEContacto
        Dim Continuar As Boolean
        Try
            Dim Lista = Me.Lista()
            For Each Contacto In Lista
                I += 1
                RaiseProgresso(I, Lista.Count, Continuar)
                If Not Continuar Then Return False
                E = Gestor.Edita(Contacto.Item1)
                AdicionarLinhaAPartirDeObjecto(E, ParaDiff)
                If I >= Max Then Return True
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up by the Contacto column named directly. Any failure shows the exception and reports
    ''' the contact as absent, which makes ObterObjecto build a new instance.
    ''' </summary>
    Protected Overrides Function Existe(Linha As DataRow) As Boolean
        Try
            Return Gestor.Existe(Linha("Contacto"))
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
            If Existe(Linha) Then
                Return Gestor.Edita(Linha("Contacto"))
            Else
                Return Activator.CreateInstance(EntidadeType)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Validation and removal both use the row's ID GUID. Nothing is removed when ValidaRemocaoID
    ''' returns False, and its reasons come back in Erros.
    ''' </summary>
    Protected Overrides Function RemoverInterno(Linha As DataRow, ByRef Erros As String, ByRef Avisos As String) As Boolean
        Try
            If Gestor.ValidaRemocaoID(Linha("ID"), Erros) Then
                Gestor.RemoveID(Linha("ID"))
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

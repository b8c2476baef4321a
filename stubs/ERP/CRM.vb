' Stand-in for the ERP's CRM module (Interop.CrmBE900 business objects and Interop.ICrmBS900
' managers) over the stand-in's company tables (Nucleo.vb).
Namespace CrmBE900

    ''' <summary>A contact type (table TipoContactos).</summary>
    Public Class CrmBETipoContacto
        Inherits Nucleo.ObjectoBE
        Public Property TipoContacto As String
        Public Property Descricao As String
    End Class

    Public Class CrmBETipoContactoClass
        Inherits CrmBETipoContacto
    End Class

    ''' <summary>A contact (table Contactos) with the entities it belongs to (table
    ''' LinhasContactoEntidades).</summary>
    Public Class CrmBEContacto
        Inherits Nucleo.ObjectoBE
        Public Property ID As String
        Public Property Contacto As String
        Public Property Nome As String
        Public ReadOnly Property LinhasEntidade As New Nucleo.Coleccao(Of CrmBELinhaContactoEntidade)
    End Class

    Public Class CrmBEContactoClass
        Inherits CrmBEContacto
    End Class

    ''' <summary>An entity a contact belongs to; IDContacto is the contact's ID.</summary>
    Public Class CrmBELinhaContactoEntidade
        Inherits Nucleo.ObjectoBE
        Public Property IDContacto As String
        Public Property TipoEntidade As String
        Public Property Entidade As String
        Public Property TipoContacto As String
    End Class

    Public Class CrmBELinhaContactoEntidadeClass
        Inherits CrmBELinhaContactoEntidade
    End Class

End Namespace

Namespace ICrmBS900

    ''' <summary>The module object of the ERP object.</summary>
    Public Class ICrmBS
        Inherits Nucleo.Modulo

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp)
        End Sub

        Public ReadOnly Property Contactos As New ICrmBSContactos(Erp)
        Public ReadOnly Property TiposContacto As New ICrmBSTiposContacto(Erp)
    End Class

    Public Class ICrmBSTiposContacto
        Inherits Nucleo.Gestor(Of CrmBE900.CrmBETipoContacto)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "TipoContactos", "TipoContacto")
        End Sub
    End Class

    ''' <summary>Contacts and their entity lines; a new contact gets an ID (a GUID), which its lines
    ''' carry as IDContacto.</summary>
    Public Class ICrmBSContactos
        Inherits Nucleo.GestorDocumento(Of CrmBE900.CrmBEContacto, CrmBE900.CrmBELinhaContactoEntidade)

        Public Sub New(Erp As ErpBS900.ErpBS)
            MyBase.New(Erp, "Contactos", "LinhasContactoEntidades", "LinhasEntidade", "Contacto")
        End Sub

        Protected Overrides Sub Numera(Contacto As CrmBE900.CrmBEContacto)
            If String.IsNullOrEmpty(Contacto.ID) Then Contacto.ID = Guid.NewGuid().ToString("B").ToUpperInvariant()
            For Each Linha As CrmBE900.CrmBELinhaContactoEntidade In Contacto.LinhasEntidade
                Linha.IDContacto = Contacto.ID
            Next
        End Sub

        Public Function DaDefCamposUtilEntidades() As StdBE900.StdBEDefCamposUtil
            Return DaDefCamposUtilLinhas()
        End Function

        ''' <summary>The code of the contact with that ID.</summary>
        Private Function Codigo(ID As Object) As Object
            Dim Encontrados As List(Of DataRow) = Procura(Tabela(), {"ID"}, {ID})
            If Encontrados.Count = 0 Then Throw New InvalidOperationException(NomeTabela & ": o contacto de ID " & Convert.ToString(ID) & " não existe.")
            Return Encontrados(0)("Contacto")
        End Function

        Public Function ValidaRemocaoID(ID As Object, ByRef Erros As String) As Boolean
            If Procura(Tabela(), {"ID"}, {ID}).Count > 0 Then Return True
            Erros &= NomeTabela & ": o contacto de ID " & Convert.ToString(ID) & " não existe." & vbCrLf
            Return False
        End Function

        Public Sub RemoveID(ID As Object)
            Remove(Codigo(ID))
        End Sub
    End Class

End Namespace

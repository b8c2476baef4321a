' Client specialisation of Entidades: it fixes the entity table name to "Clientes" and the
' third-party type to "C", and passes the importer straight to the base class.
Partial Class Clientes
    Inherits Entidades

#Region " Propriedades "
    Protected ReadOnly Property TabelaEntidades As String
        Get
            Return "Clientes"
        End Get
    End Property

    Private ReadOnly Property TipoTerceiro As String
        Get
            Return "C"
        End Get
    End Property
#End Region

#Region " Constructor "
    Public Sub New(ByVal Contabilidade As Importador)
        MyBase.New(Contabilidade)
    End Sub
#End Region

End Class

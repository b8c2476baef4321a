' Supplier specialisation of Entidades: it fixes the table name to "Fornecedores" and the
' third-party type to "F", and hands the importer unchanged to the base class.
Partial Class Fornecedores
    Inherits Entidades

#Region " Propriedades "
    Protected ReadOnly Property TabelaEntidades As String
        Get
            Return "Fornecedores"
        End Get
    End Property

    Private ReadOnly Property TipoTerceiro As String
        Get
            Return "F"
        End Get
    End Property

#End Region

    Public Sub New(ByVal ImportadorCBL As Importador)
        MyBase.New(ImportadorCBL)
    End Sub

End Class

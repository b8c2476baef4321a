''' <summary>
''' Gives subclasses shared access to one importer's journals, document types, chart of accounts,
''' datasets, engines, log, clients and suppliers. The importer is set once by the constructor, and
''' each property reads it again on every access, so subclasses always see what the importer
''' currently holds. If the importer is Nothing, every property except Importador throws a
''' NullReferenceException when read.
''' </summary>
Friend Class BaseClass

    ''' <summary>
    ''' The field is Protected, so a subclass can reassign it, and every property below then
    ''' resolves against the new importer.
    ''' </summary>
    Protected _ImportadorCBL As Importador

    Protected ReadOnly Property Diarios As Diarios
        Get
            Return _ImportadorCBL.Diarios
        End Get
    End Property

    Protected ReadOnly Property TiposDocumento As TiposDocumento
        Get
            Return _ImportadorCBL.TiposDocumento
        End Get
    End Property

    Protected ReadOnly Property PlanoContas As PlanoContas
        Get
            Return _ImportadorCBL.PlanoContas
        End Get
    End Property

    Protected ReadOnly Property DataSetERP As DataSetERP
        Get
            Return _ImportadorCBL.DataSetERP
        End Get
    End Property

    Protected ReadOnly Property DataSetSAFTPT As SAFTPT.DataSetSAFTPT
        Get
            ' This reaches two levels down, so both SAFTPTRepo and its DataSet must be set before
            ' the property is read.
            Return _ImportadorCBL.SAFTPTRepo.DataSet
        End Get
    End Property

    Protected ReadOnly Property Importador As Importador
        Get
            Return _ImportadorCBL
        End Get
    End Property

    Protected ReadOnly Property MotorCbl As IMotorCblInterface
        Get
            Return _ImportadorCBL.MotorCbl
        End Get
    End Property

    Protected ReadOnly Property MotorGcp As IMotorGcpInterface
        Get
            Return _ImportadorCBL.MotorGcp
        End Get
    End Property

    Public Sub New(ByVal ImportadorCBL As Importador)
        ' The argument is stored without any check, so a bad importer only fails later, when a
        ' property is used.
        _ImportadorCBL = ImportadorCBL
    End Sub

    Protected ReadOnly Property Registo As Global.Registo.Registo
        Get
            Return _ImportadorCBL.Registo
        End Get
    End Property

    Protected ReadOnly Property Clientes As Clientes
        Get
            Return _ImportadorCBL.Clientes
        End Get
    End Property

    Protected ReadOnly Property Fornecedores As Fornecedores
        Get
            Return _ImportadorCBL.Fornecedores
        End Get
    End Property

End Class

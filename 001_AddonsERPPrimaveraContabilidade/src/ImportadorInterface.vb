' Declares part of a DevExpress-based WinForms user control for an importer of accounting
' movements. It holds the grid control, grid view, columns and in-place editors for customer and
' supplier lists, journal and transaction-type state columns, and option checkboxes. The control
' implements INotifyPropertyChanged and declares its events next to an untyped protected reference
' used as the control's ERP handle. Only declarations appear here, so nothing in this part sets an
' order of calls.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Grid
Imports Addons.ERP.Primavera.Partilhado.FuncoesUteis
Imports DevExpress.XtraEditors.ViewInfo
Imports Addons.ERP.Primavera.Partilhado.Dialogos
Imports Addons.ERP.Primavera.Partilhado.CBLTools
Imports DevExpress.Utils
Imports Addons.ERP.Primavera.Partilhado

'''<summary>
'''Interface do importador de Movimentos Contabilisticos
'''</summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class ImportadorInterface
    Inherits System.Windows.Forms.UserControl
    Implements INotifyPropertyChanged

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents, so handler methods can bind to it with Handles
    ''' clauses. Assigning a new instance to one of these fields detaches handlers from the old
    ''' object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents GridColumnClienteCpLoc As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnClientePais As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' The supplier list pairs a GridControl with a GridView. The view owns the columns and
    ''' editors, and the GridControl is the container that hosts that view on the form.
    ''' </summary>
    Friend WithEvents GridControlFornecedores As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewFornecedores As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumnFornecedorFornecedor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorNome As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorNumContribuinte As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorMorada As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorMorada2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorLocalidade As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorCodigoPostal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorCodigoPostalLocalidade As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorPais As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' A lookup editor held in the repository renders nothing by itself. It only takes effect when
    ''' a grid column's ColumnEdit points to it, and then it shows a display value looked up from
    ''' the stored key.
    ''' </summary>
    Friend WithEvents RepositoryItemLookUpEdit10 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents GridColumnClienteAutoFacturacao As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnClienteTelefone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnClienteFax As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnClienteEnderecoWeb As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCustomerSelfBillingIndicator As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCustomerTelephone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCustomerFax As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCustomerWebsite As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnSpplierSelfBillingIndicator As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnSupplierTelephone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnSupplierFax As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumSupplierWebsite As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorAutoFacturacao As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorTelefone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnForneceedorFax As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorEnderecoWeb As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CheckEditSAFTMostrarApenasSuppliersComMovimento As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckEditSAFTMostrarApenasCustomersComMovimento As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GridColumnClienteCustomerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorSupplierId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CheckEditInserirInformacaoRecapitulativos As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GridColumnClienteNovo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFornecedorNovo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnJournalEstado As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Image combo box repository items map each stored value to a caption and an image. The state
    ''' columns can therefore show an icon per status instead of a raw value, and one item may serve
    ''' several columns.
    ''' </summary>
    Friend WithEvents RepositoryItemImageComboBoxJournalEstado As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents GridColumnTransactionTypeEstado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemImageComboBoxTransactionTypeEstado As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents GridColumnCustomerEstado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemImageComboBoxCustomerEstado As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents RepositoryItemImageComboBoxSupplierEstado As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents RepositoryItemImageComboBoxDiarioEstado As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents GridColummSupplierEstado As DevExpress.XtraGrid.Columns.GridColumn

    ''' <summary>
    ''' Implementing INotifyPropertyChanged lets data bindings and other listeners refresh when the
    ''' control raises this event with a property name. A null or empty name is conventionally read
    ''' as all properties changing.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The delegate type MensagemAlterouEventHandler fixes the signature that subscribers to this
    ''' event must match.
    ''' </summary>
    Public Event MensagemAlterou As MensagemAlterouEventHandler

    ''' <summary>
    ''' Because the field is typed as Object, member calls through it are either resolved at run
    ''' time or need an explicit cast. Its Protected access makes it reachable from classes that
    ''' inherit this control.
    ''' </summary>
    Protected _ErpBS As Object

    '''''''''''''''''''''''''''''''''''''''''''''''''
    ' Listas da vista
    '''''''''''''''''''''''''''''''''''''''''''''''''

    Public Event VistaMudou As VistaMudouEventHandler

End Class

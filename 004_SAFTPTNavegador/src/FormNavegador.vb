' Declares part of a DevExpress form that holds a grid view for general ledger line transactions
' with eight columns, plus a repository field that subclasses can reach.
Imports SAFTPT.Exportacao
Imports SAFTPT.Exportacao.Modelo
Imports SAFTPT.Parser.SAFT
Imports SAFTPT.Utils
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormNavegador
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods handle this view's events through Handles clauses, and Friend makes
    ''' it reachable anywhere in the assembly.
    ''' </summary>
    Friend WithEvents GridViewGeneralLedgerLinesTransactions As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn49 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn50 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn51 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn52 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn53 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn54 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn55 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn56 As DevExpress.XtraGrid.Columns.GridColumn

    ''' <summary>
    ''' Protected, so forms that inherit this one can read or replace the repository.
    ''' </summary>
    Protected Repositorio As Repositorio
End Class

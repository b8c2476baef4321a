' Links an ERP object to the import engine held in Motor, turns log entries into a message text,
' and raises the change and message events of this user control.
Imports System.Data.Common
Imports Microsoft.VisualBasic

Imports Addons.ERP.Primavera.Partilhado

Imports SAFTPT.ImportacaoFicheiro
Imports Registo
Imports System.ComponentModel
Imports SAFTPT

Partial Friend Class ImportadorInterface
    Inherits System.Windows.Forms.UserControl
    Implements INotifyPropertyChanged

    Public WithEvents XtraTabControlMain As DevExpress.XtraTab.XtraTabControl



    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub


    Protected Sub RaiseMensagemAlterou(Mensagem As String)
        RaiseEvent MensagemAlterou(Mensagem)
    End Sub


    Public Property ErpBS As Object
        Get
            Return _ErpBS
        End Get
        Set(ByVal value As Object)
            ' A null assignment is ignored, so the earlier object, the engine's copy and any prior
            ' initialisation stay as they were.
            If Not IsNothing(value) Then
                _ErpBS = value
                ' The engine gets the object before Inicializar is called.
                Motor.ErpBS = value
                Inicializar()
            End If
        End Set
    End Property


    Public Sub RegistoAlterado(e As EntradaRegisto)
        ' An entry with category A and description B yields the text "A: B".
        Mensagem = e.Categoria & ": " & e.Descricao
    End Sub

#Region "Propriedades"

    Protected Property Motor As Importador
        Get
            Return _Motor
        End Get
        Set(ByVal value As Importador)
            _Motor = value
        End Set
    End Property



#End Region
End Class

' Sets up the navigator form's grids and loading. On load, the form's control tree is walked
' recursively so that each grid of the same type as GridControlCustomer becomes read-only without
' group expand buttons. The Open button builds a new repository over DataSetSAFTPT and loads it.
Partial Public Class FormNavegador
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub BarButtonItemAbrir_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAbrir.ItemClick

        ' Each click replaces any earlier repository with a new one bound to the same dataset.
        Repositorio = New Repositorio(DataSetSAFTPT)
        Repositorio.Carregar("")

    End Sub

    Protected Sub PrepararGrelhas(ByVal Controlos As Windows.Forms.Control.ControlCollection)

        Try

            For Each ControloGrelha As Windows.Forms.Control In Controlos

                ' Matches only the exact runtime type of GridControlCustomer, so subclasses are
                ' skipped.
                If ControloGrelha.GetType.Equals(GridControlCustomer.GetType) Then

                    For Each Grelha As DevExpress.XtraGrid.Views.Grid.GridView In DirectCast(ControloGrelha, DevExpress.XtraGrid.GridControl).Views

                        Grelha.OptionsBehavior.Editable = False
                        Grelha.OptionsView.ShowGroupExpandCollapseButtons = False

                    Next

                End If

                ' Recursion reaches grids nested inside panels, tabs or other containers.
                PrepararGrelhas(ControloGrelha.Controls)

            Next

        Catch ex As Exception

        End Try

    End Sub

    Private Sub FormNavegador_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs before the form is first shown, so the grids are never editable.
        PrepararGrelhas(Controls)
    End Sub

End Class

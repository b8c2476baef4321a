' Checks a license state built from this assembly and the ERP user, and decides between full and
' demo use before building the importer form. A state other than Ok shows a demo dialog. Cancel,
' or a registration that still leaves the state not Ok, yields Nothing. The form receives the ERP
' object and the demo flag, and is shown only when AbreForm is set. Any exception is reported in a
' message box and also yields Nothing.
Imports Licenciamento.Util

<ComClass(AddonERPPrimaveraImportadorCBL.ClassId, AddonERPPrimaveraImportadorCBL.InterfaceId, AddonERPPrimaveraImportadorCBL.EventsId)>
Public Class AddonERPPrimaveraImportadorCBL
		''' <summary>
		''' These GUIDs fix the COM identity given by the ComClass attribute, so changing them
		''' breaks callers registered against the old values.
		''' </summary>
		Public Const ClassId As String = "0781374f-723e-486c-8d3d-d3d8cadc8949"
		Public Const InterfaceId As String = "f9ade54a-db0f-4a7b-9aff-7338bdf6a428"
		Public Const EventsId As String = "3b3745f3-d556-4026-88c9-ef1b819b00c0"

    Public Sub New()
        MyBase.New()
    End Sub

		''' <summary>
		''' BSO is late bound, so Licenca.Utilizador is resolved at run time, and a missing member
		''' throws into the Catch.
		''' </summary>
		Public Function InicializaAddon(ByVal BSO As Object, Optional ByVal AbreForm As Boolean = False) As Object
        Try
            Dim lc = New Licenciamento.Licenciamento(Me.GetType.Assembly, BSO.Licenca.Utilizador)
            ' Starts as demo, so only an Ok state, either on entry or after registration, clears
            ' it.
            Dim versaodemo = True

            ' Any state other than Ok offers the demo. Yes opens registration and rechecks
            ' the state, and No continues in demo mode.
            If lc.Estado <> Licenciamento.Util.EstadoLicencaEnum.Ok Then
                ' Here the 250 figure is only message text; this method passes the limit on only
                ' as the VersaoDemo flag.
                Dim result = lc.MostarVersaoDemo("RALRIVEL", "A versão de demonstração tem as seguintes limitações: " & vbNewLine _
                    & "Descrição da Conta/Cliente/Fornecedor = RALRIVEL Versão de Demonstração" & vbNewLine _
                    & "Número máximo de movimentos a importar = " & 250, My.Resources.splash_screen_100)

                If result = Windows.Forms.DialogResult.Cancel Then
                    Return Nothing
                ElseIf result = Windows.Forms.DialogResult.Yes Then
                    lc.MostarLicenciamento()
                    If lc.Estado <> EstadoLicencaEnum.Ok Then
                        Return Nothing
                    Else
                        versaodemo = False
                    End If
                ElseIf result = Windows.Forms.DialogResult.No Then
                    'pode continuar
                End If
            Else
                versaodemo = False
            End If

            Dim F As New FormImportador
            ' The ERP object is set before the form is returned or shown.
            F.ErpBS = BSO
            F.ImportadorInterface.VersaoDemo = versaodemo
            F.WindowState = FormWindowState.Maximized
            If AbreForm Then
                F.Show()
            End If
            Return F
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
            Return Nothing
        End Try
    End Function

End Class

''' <summary>
''' Drives an accounting SAFT-PT import from a ribbon window, with nearly every ribbon button
''' forwarding to the ImportadorInterface control, which holds the opened file, the mapping rules
''' and the import itself. On load the form hands the ERP object to that control and binds the rule,
''' mask and message editors to its properties, so edits flow without handler code. The control's
''' VistaMudou event decides which ribbon groups and buttons show for the current view. The
''' Bloqueado property locks the ribbon during an import and leaves only the stop button active.
''' Settings are saved when the window closes, and a licence object created on load backs the
''' licence button.
''' </summary>
Friend Class FormImportador

    ''' <summary>
    ''' Created in Load from this form's assembly and the ERP licence user; the licence button reads
    ''' its state later, so it is Nothing until Load has reached that step.
    ''' </summary>
    Protected Licenca As Licenciamento.Licenciamento

    ''' <summary>
    ''' Backing field for ErpBS, typed as Object, so members such as Licenca.Utilizador used in Load
    ''' are reached through late binding.
    ''' </summary>
    Protected _ErpBS As Object

    ''' <summary>
    ''' Has to be set before the form loads: Load passes it to ImportadorInterface and runs
    ''' Inicializar only when it is not Nothing.
    ''' </summary>
    Public Property ErpBS As Object
        Get
            Return _ErpBS
        End Get
        Set(value As Object)
            _ErpBS = value
        End Set
    End Property

    ''' <summary>
    ''' Has no field of its own; it reads and writes the flag kept on ImportadorInterface, so the
    ''' control's value is the one that counts.
    ''' </summary>
    Public Property VersaoDemo As Boolean
        Get
            Return ImportadorInterface.VersaoDemo
        End Get
        Set(value As Boolean)
            ImportadorInterface.VersaoDemo = value
        End Set
    End Property

    Private Sub BarButtonItemAbrirSaftPT_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAbrirSaftPT.ItemClick
        ' Importar stays usable only when AbreSAFT returns True, so a failed or cancelled open
        ' leaves the import button disabled.
        BarButtonItemImportar.Enabled = ImportadorInterface.AbreSAFT
    End Sub

    Private Sub BarButtonItemAbrirRegras_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAbrirRegras.ItemClick
        ImportadorInterface.AbrirRegras()
    End Sub

    Private Sub BarButtonItemGuardarRegras_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemGuardarRegras.ItemClick
        ImportadorInterface.GuardarRegras()
    End Sub

    Private Sub BarButtonItemLimparRegras_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemLimparRegras.ItemClick
        ' False is passed by the clear-all button, and True by the clear-selected button below.
        ImportadorInterface.LimparRegras(False)
    End Sub

    Private Sub BarButtonItemLimparRegraSelecionada_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemLimparRegraSelecionada.ItemClick
        ImportadorInterface.LimparRegras(True)
    End Sub

    Private Sub BarButtonItemAdicionarRegra_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAdicionarRegra.ItemClick
        ImportadorInterface.AdicionarRegra()
    End Sub

    Public Sub GuardarConfiguracao()
        ' Persists My.Settings; FormClosing calls this, so setting changes made during the session
        ' survive a restart.
        My.Settings.Save()
    End Sub

    Public Sub Inicializar()
        ' Run once per form, from Load and only when ErpBS is set: a second call would add a
        ' second binding for the same EditValue, which the binding collection rejects, and the
        ' catch would show that error.
        Try
            ' O Data Bind para o édito peroduz menos código no interface
            BarEditItemRegraSAFTPT.DataBindings.Add(New Binding("EditValue", ImportadorInterface, "RegraEntidadeDe", True, DataSourceUpdateMode.OnPropertyChanged))
            ' Each binding has formatting on and updates on property change, so a value typed in a
            ' ribbon editor reaches the control's property at once rather than on validation.
            BarEditItemPara.DataBindings.Add(New Binding("EditValue", ImportadorInterface, "RegraEntidadePara", True, DataSourceUpdateMode.OnPropertyChanged))
            BarEditItemMascara.DataBindings.Add(New Binding("EditValue", ImportadorInterface, "MascaraEntidade", True, DataSourceUpdateMode.OnPropertyChanged))

            ' The status caption is bound to Mensagem and is also set directly by the
            ' MensagemAlterou handler.
            BarStaticItemMensagem.DataBindings.Add(New Binding("Caption", ImportadorInterface, "Mensagem", True, DataSourceUpdateMode.OnPropertyChanged))
            ' Calling the view handler with Sumario sets the starting ribbon state: Sumario
            ' matches no case in the Select, so the optional groups and view-specific buttons all
            ' stay hidden.
            ConversorPlanosContas_SeparadorMudou(ImportadorInterface.VistaEnum.Sumario)
        Catch ex As Exception
            ' Shows the full exception text, stack included, whereas Load and the navigator show
            ' only the message.
            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try

    End Sub

    Private Sub BarButtonItemAjustar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAjustar.ItemClick
        ' Columns are resized first and the splits aligned after, the same alignment that the
        ' Resize handler repeats.
        ImportadorInterface.RedimensionarColunas()
        ImportadorInterface.AlinharSplits()
    End Sub

    Private Sub BarButtonItemCopiar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemCopia.ItemClick
        Try
            ' Errors from adding the rule are shown in a box instead of escaping the click
            ' handler.
            ImportadorInterface.AdicionarRegraCopiarContas()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    ''' <summary>
    ''' Hides every optional group and button first and then re-shows only those for the new view,
    ''' so nothing from the previous view stays visible; for example, moving from Planocontas to
    ''' Clientes hides Copia, CopiarDescricao and CopiarRenumerarContas, while Auto reappears
    ''' through the Clientes case.
    ''' </summary>
    Private Sub ConversorPlanosContas_SeparadorMudou(Vista As ImportadorInterface.VistaEnum) Handles ImportadorInterface.VistaMudou
        RibbonPageGroupRegras.Visible = False
        RibbonPageGroupEntidades.Visible = False
        RibbonPageGroupRelatorio.Visible = False

        BarButtonItemCopia.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        BarButtonItemCopiarDescricao.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        BarButtonItemAuto.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        BarButtonItemCopiarRenumerarContas.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        BarButtonItemCopiarDescricao.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        ' Regras shows for Diarios, Planocontas, TiposDeDocumentos, Clientes and Fornecedores;
        ' Entidades only for Clientes and Fornecedores; Relatorio only for the report view; any
        ' other view keeps everything hidden.
        Select Case Vista
            Case ImportadorInterface.VistaEnum.Diarios
                RibbonPageGroupRegras.Visible = True

            Case ImportadorInterface.VistaEnum.Planocontas
                BarButtonItemCopia.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                BarButtonItemCopiarDescricao.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                BarButtonItemAuto.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                BarButtonItemCopiarDescricao.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                BarButtonItemCopiarRenumerarContas.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                RibbonPageGroupRegras.Visible = True
            Case ImportadorInterface.VistaEnum.TiposDeDocumentos
                RibbonPageGroupRegras.Visible = True
            Case ImportadorInterface.VistaEnum.Relatorio
                RibbonPageGroupRelatorio.Visible = True
            Case ImportadorInterface.VistaEnum.Clientes
                BarButtonItemAuto.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                RibbonPageGroupRegras.Visible = True
                RibbonPageGroupEntidades.Visible = True
            Case ImportadorInterface.VistaEnum.Fornecedores
                BarButtonItemAuto.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                RibbonPageGroupRegras.Visible = True
                RibbonPageGroupEntidades.Visible = True
        End Select

    End Sub

    Private Sub BarButtonItemGuardaRegrasComo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemGuardaRegrasComo.ItemClick
        ImportadorInterface.GuardarComoRegras()
    End Sub

    ''' <summary>
    ''' True disables the control, the listed ribbon groups and the import button while enabling the
    ''' stop button, and False reverses each of these.
    ''' </summary>
    Public WriteOnly Property Bloqueado As Boolean
        Set(value As Boolean)
            ImportadorInterface.Enabled = Not value
            RibbonPageGroupConfiguracao.Enabled = Not value
            RibbonPageGroupERP.Enabled = Not value
            RibbonPageGroupRegras.Enabled = Not value
            RibbonPageGroupSAFTPT.Enabled = Not value
            BarButtonItemImportar.Enabled = Not value
            RibbonPageGroupRelatorio.Enabled = Not value
            BarButtonItemParar.Enabled = value
        End Set
    End Property

    Private Sub BarButtonItemImportar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemImportar.ItemClick
        ' Locked before the confirmation, so the ribbon stays disabled through the question and
        ' the whole Importar call; it is unlocked below whether the answer was Yes or No.
        Bloqueado = True
        Dim Resposta = MsgBox("Este processo e irreverssível! " + Chr(13) + Chr(10) + "Certifique-se quem tem uma cópia de segurança actualizada." + Chr(13) + Chr(10) + "Deseja continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Importador de SAFT-PT de Contabilidade")
        If Resposta = MsgBoxResult.Yes Then
            ' Importar returns False when the import could not be validated, and the user is
            ' pointed to the report view for the reasons.
            If Not ImportadorInterface.Importar() Then
                MsgBox("Não foi possível validar a importação verifique o Relatório de Operações.", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
            Else
                MsgBox("A importação terminou.", MsgBoxStyle.Information, "Importador de SAFT-PT de Contabilidade")
            End If
        End If
        Bloqueado = False
    End Sub

    Private Sub FormImportadorCBL_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saving here means settings are written whenever the window closes, whatever path closed
        ' it.
        GuardarConfiguracao()
    End Sub

    Private Sub RepositoryItemButtonEditPara_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemButtonEditPara.ButtonClick
        ' Plus grows the plan mask and Minus shrinks it; any other button kind on this editor is
        ' ignored.
        If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Plus Then
            ImportadorInterface.IncrementarMascaraPlano()
        ElseIf e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Minus Then
            ImportadorInterface.DecrementarMascaraPlano()
        End If
    End Sub

    Private Sub FormImportadorCBL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Without ErpBS the control gets no ERP object and no bindings are made, but the
            ' window is still maximised.
            If Not IsNothing(ErpBS) Then
                ImportadorInterface.ErpBS = ErpBS
                Inicializar()
            End If
            Me.WindowState = FormWindowState.Maximized

            ' The licence is built from this assembly and the ERP licence user, then updates are
            ' checked with False, unlike the menu button below, which passes True.
            Licenca = New Licenciamento.Licenciamento(Me.GetType.Assembly, ErpBS.Licenca.Utilizador)
            Licenciamento.Util.VerificaAtualizacoes("Importador de SAFT-PT de Contabilidade", "http://updates.vendor.example/importador/ralrivel.update.xml", Me.GetType.Assembly, False, My.Resources.splash_screen_100)
        Catch ex As Exception
            ' Any failure while loading is shown by its message only, and the form stays open.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    Private Sub BarButtonItemAtualizar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAtualizar.ItemClick
        ImportadorInterface.RefrescaExercicio()
    End Sub

    Private Sub BarButtonItemParar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemParar.ItemClick
        ' Only enabled while Bloqueado is True; since Importar runs on the UI thread, this click
        ' can be handled mid-import when DoEvents runs in ImportadorInterface_MensagemAlterou.
        ImportadorInterface.Para()
    End Sub

    Private Sub BarButtonItemCopiarDescricao_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemCopiarDescricao.ItemClick
        ImportadorInterface.AdicionarRegraDescricaoConta()
    End Sub

    Private Sub BarButtonItemNavegadorSAFT_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemNavegadorSAFT.ItemClick

        Try
            ' Opens the navigator as a modal dialog, so this form waits until it closes.
            Dim Janela As New SAFTPT.Navegador.FormNavegador
            Janela.ShowDialog()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    Private Sub ImportadorInterface_MensagemAlterou(Mensagem As String) Handles ImportadorInterface.MensagemAlterou
        BarStaticItemMensagem.Caption = Mensagem
        ' DoEvents repaints the new caption during long work on the UI thread, and also lets
        ' queued clicks run, which is why Bloqueado disables the ribbon during an import.
        Application.DoEvents()
    End Sub

    Private Sub BarButtonItemLicencas_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemLicencas.ItemClick
        Licenca.MostarLicenciamento()
        ' After the licence dialog the form closes unless the licence state is Ok.
        If Licenca.Estado() <> Licenciamento.Util.EstadoLicencaEnum.Ok Then
            Me.Close()
        End If
    End Sub

    Private Sub BarButtonItemProcurarAtualizacoes_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemProcurarAtualizacoes.ItemClick
        Try
            ' Passes True here, unlike the check made on load, which passes False.
            Licenciamento.Util.VerificaAtualizacoes("Importador de SAFT-PT de Contabilidade", "http://updates.vendor.example/importador/ralrivel.update.xml", Me.GetType.Assembly, True, My.Resources.splash_screen_100)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Importador de SAFT-PT de Contabilidade")
        End Try
    End Sub

    Private Sub RepositoryItemButtonEditMascara_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemButtonEditMascara.ButtonClick
        ' Besides Plus and Minus, this editor's Delete button clears the entity mask.
        If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Plus Then
            ImportadorInterface.IncrementarMascaraEntidade()
        ElseIf e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Minus Then
            ImportadorInterface.DecrementarMascaraEntidade()
        ElseIf e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Delete Then
            ImportadorInterface.LimparMascaraEntidade()
        End If
    End Sub

    Private Sub BarButtonItemPais_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemPais.ItemClick
        ' This and the next three handlers each insert one token into the entity mask: country,
        ' NIF, sequence and code.
        ImportadorInterface.MascaraEntidadeInserirTokenPais()
    End Sub

    Private Sub BarButtonItemNIF_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemNIF.ItemClick
        ImportadorInterface.MascaraEntidadeInserirTokenNIF()
    End Sub

    Private Sub BarButtonItemSEQ_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSEQ.ItemClick
        ImportadorInterface.MascaraEntidadeInserirTokenSEQ()
    End Sub

    Private Sub BarButtonItemCodigo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemID.ItemClick
        ImportadorInterface.MascaraEntidadeInserirTokenCodigo()
    End Sub

    Private Sub BarButtonItemAuto_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAuto.ItemClick
        ImportadorInterface.AdicionarRegrasAutomaticas()
    End Sub

    Private Sub BarButtonItemCopiarRenumerarEntidadesItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemCopiarRenumerarEntidades.ItemClick
        ' Calls the same method as the accounts copy-and-renumber button further down.
        ImportadorInterface.AdicionarRegrasCopiarRenumerar()
    End Sub

    Private Sub BarButtonItemSuporte_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSuporte.ItemClick
        ' Opens the support page through Process.Start, which hands the address to the system's
        ' default handler.
        Process.Start("https://support.vendor.example")
    End Sub

    Private Sub BarButtonItemEvmevel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemEvmevel.ItemClick
        Process.Start("https://www.vendor.example/ralrivel")
    End Sub

    Private Sub BarButtonItemCopiarRenumerarContas_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemCopiarRenumerarContas.ItemClick
        ImportadorInterface.AdicionarRegrasCopiarRenumerar()
    End Sub

    Private Sub FormImportador_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Keeps the splits aligned whenever the window size changes, including the maximise done
        ' in Load.
        ImportadorInterface.AlinharSplits()

    End Sub

    Private Sub BarButtonItemExportarRelatorio_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemExportarRelatorio.ItemClick
        ' Saves the operations report kept by the control.
        ImportadorInterface.GuardarRegisto()
    End Sub

    Private Sub BarButtonItemLimparRelatorio_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemLimparRelatorio.ItemClick
        ' Clears the operations report kept by the control.
        ImportadorInterface.LimparRegisto()
    End Sub
End Class

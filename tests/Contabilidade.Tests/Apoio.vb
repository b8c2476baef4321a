Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Addons.ERP.Primavera.Contabilidade
Imports Interop

''' <summary>
''' What the tests share: a copy of the stand-in company, the importer built on it as the form
''' builds it, and the answers to the dialogs the code opens.
''' </summary>
Friend Module Apoio

    Private ReadOnly Pasta As String = Path.GetDirectoryName(New Uri(GetType(Apoio).Assembly.CodeBase).LocalPath)
    Friend ReadOnly Exemplo As String = Path.Combine(Pasta, "SAFT-PT_Exemplo.xml")

    ''' <summary>
    ''' Opens a copy of the DEMO company in a new folder. NIF is the company's tax number as the
    ''' ERP answers it (the SAF-T sample's by default).
    ''' </summary>
    Friend Function NovaEmpresa(Optional NIF As String = "509999999") As ErpBS900.ErpBS
        Dim Empresas = Path.Combine(Path.GetTempPath, "contabilidade-tests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Empresas)
        File.Copy(Path.Combine(Pasta, "Empresas", "DEMO.xml"), Path.Combine(Empresas, "DEMO.xml"))
        Nucleo.Empresa.Pasta = Empresas
        Dim Erp As New ErpBS900.ErpBS
        Erp.AbreEmpresaTrabalho(1, "DEMO", "teste", "")
        Erp.Contexto.IFNIF = NIF
        Return Erp
    End Function

    ''' <summary>The company as saved in its file.</summary>
    Friend Function Reabrir(Erp As ErpBS900.ErpBS) As Nucleo.Empresa
        Return New Nucleo.Empresa(Erp.Contexto.CodEmp)
    End Function

    ''' <summary>The importer on the ERP object, with the opening options the form's Opções tab sets.</summary>
    Friend Function NovoImportador(Erp As ErpBS900.ErpBS) As Importador
        Dim Motor As New Importador
        Motor.ErpBS = Erp
        Motor.DiarioAbertura = "0"
        Motor.OpcaoTipoDocumentoAbertura = "AB"
        Motor.OpcaoDiaAbertura = "31"
        Motor.OpcaoMesAbertura = "00"
        Return Motor
    End Function

    Friend Function AbreSAFT(Motor As Importador, Optional Ficheiro As String = Nothing) As Boolean
        Return New Respostas With {.Ficheiro = If(Ficheiro, Exemplo)}.Executar(Function() Motor.AbreSAFT())
    End Function

    ''' <summary>
    ''' The sample SAF-T opened and every account, journal, document type and entity mapped: the
    ''' two journals to journal 1 (no entries in DEMO), customers and suppliers by the mask.
    ''' </summary>
    Friend Function ImportadorMapeado(Erp As ErpBS900.ErpBS) As Importador
        Dim Motor = NovoImportador(Erp)
        AbreSAFT(Motor)
        With Motor
            .PlanoContas.AdicionarRegrasAutomaticas()
            .PlanoContas.AdicionarRegrasViaMascara("243*", "2432[##]")
            For Each Regra In {({"111", "11"}), ({"121", "12"}), ({"51", "51"}), ({"511", "511"}), ({"6226", "6226"}), ({"7111", "7111"})}
                .PlanoContas.AdicionarRegra(Regra(0), Regra(1))
            Next
            .Diarios.AdicionarRegra("VND;CMP", "1")
            .TiposDocumento.AdicionarRegra("N", "LG")
            .Clientes.AdicionarRegrasViaMascara(.DataSetSAFTPT.Customer.ToArray, "[CP][NIF]")
            .Fornecedores.AdicionarRegrasViaMascara(.DataSetSAFTPT.Supplier.ToArray, "F[####]")
        End With
        Return Motor
    End Function

    Friend Function Erros(Motor As Importador) As String()
        Return (From Entrada In Motor.Registo.Entradas.Values Where Entrada.Tipo = EventLogEntryType.Error Select Entrada.Descricao).ToArray
    End Function

    Friend Function Linhas(Empresa As Nucleo.Empresa, Tabela As String, Optional Filtro As String = "", Optional Ordem As String = "") As DataRow()
        Return Empresa.Tabela(Tabela).Select(Filtro, Ordem)
    End Function

End Module

''' <summary>
''' Answers, while an action runs, the message boxes (with Resposta) and the file dialogs (with
''' Ficheiro, or Cancel without one) it opens, as a user would, and keeps the messages shown.
''' </summary>
Friend Class Respostas

    Private Const Privado As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Public Property Ficheiro As String
    Public Property Resposta As DialogResult = DialogResult.Yes
    Public ReadOnly Property Mensagens As New List(Of String)
    Private ReadOnly Dialogos As New HashSet(Of Form)

    Public Function Executar(Of T)(Acao As Func(Of T)) As T
        Using Relogio As New Timer With {.Interval = 50}
            AddHandler Relogio.Tick, AddressOf Responder
            Relogio.Start()
            Return Acao()
        End Using
    End Function

    Private Sub Responder(sender As Object, e As EventArgs)
        For Each Janela As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not Janela.Visible OrElse Janela.DialogResult <> DialogResult.None Then Continue For
            Select Case Janela.GetType.Name
                Case "MessageBoxForm"
                    Mensagens.Add(CStr(Janela.GetType.GetField("msgbox_text", Privado).GetValue(Janela)))
                    Janela.DialogResult = Resposta
                Case "DialogForm"
                    If Not Dialogos.Add(Janela) Then Continue For
                    If Ficheiro Is Nothing Then Janela.DialogResult = DialogResult.Cancel : Continue For
                    Dim Dialogo = DirectCast(Janela.GetType.GetField("owner", Privado).GetValue(Janela), FileDialog)
                    DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Privado).GetValue(Dialogo), ComboBox).Text = Ficheiro
                    ' Clicked once, after this tick, so that the next ticks answer a message box it opens.
                    Janela.BeginInvoke(Sub() GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Privado).Invoke(Dialogo, {Nothing, EventArgs.Empty}))
            End Select
        Next
    End Sub

End Class

Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Addons.ERP.Primavera.Importador
Imports Xunit

Public Class FormMainTests

    ''' <summary>
    ''' xunit builds a new instance per test, so this runs before each one; CodeBase is a URI and is
    ''' turned into a local path first.
    ''' </summary>
    Public Sub New()
        ' The sample company ships beside the test's build (xunit may run a shadow copy).
        Interop.Nucleo.Empresa.Pasta = Path.Combine(Path.GetDirectoryName(New Uri(GetType(FormMainTests).Assembly.CodeBase).LocalPath), "Empresas")
    End Sub

    ''' <summary>Runs Acao answering every form it opens besides Janela; returns the text of the last message box.</summary>
    Private Shared Function Responde(Janela As Form, Acao As Action) As String
        ' Stays Nothing when no opened form has a msgbox_text field, which is how a test tells
        ' that no message was shown.
        Dim Mensagem As String = Nothing
        ' A WinForms timer ticks on the UI thread while Acao's modal forms pump messages, so every
        ' 200 ms it can close each open form other than Janela.
        Using Relogio As New Timer With {.Interval = 200}
            AddHandler Relogio.Tick,
                Sub()
                    For Each Aberta In Application.OpenForms.Cast(Of Form).Where(Function(F) F IsNot Janela).ToList()
                        ' The message text is read by reflection from a private instance field
                        ' named msgbox_text.
                        Dim Texto = Aberta.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If Texto IsNot Nothing Then Mensagem = Texto.GetValue(Aberta)
                        Aberta.Close()
                    Next
                End Sub
            Relogio.Start()
            Acao()
        End Using
        Return Mensagem
    End Function

    <Fact>
    Public Sub AbreAEmpresaIndicadaNoERP()
        Using Janela As New FormMain
            Janela.TextBoxEmpresa.Text = "DEMO"
            Janela.TextBoxUtilizador.Text = "utilizador"
            Dim Erp As Interop.ErpBS900.ErpBS = Nothing
            ' A valid company and user open with no message box.
            Assert.Null(Responde(Janela, Sub() Erp = Janela.AbrirEmpresa()))

            Assert.Equal("DEMO", Erp.Empresa.Codigo)
            Assert.Equal("utilizador", Erp.Licenca.Utilizador)
        End Using
    End Sub

    ''' <summary>
    ''' A blank company and an unknown one each raise a message starting with the given text, and
    ''' the window stays open for another try.
    ''' </summary>
    <Theory>
    <InlineData("  ", "Indique a empresa.")>
    <InlineData("NAOEXISTE", "A empresa NAOEXISTE não existe em ")>
    Public Sub RecusaUmaEmpresaVaziaOuQueNaoExisteEFicaAberto(Empresa As String, Mensagem As String)
        Using Janela As New FormMain
            Janela.Show()
            Janela.TextBoxEmpresa.Text = Empresa
            Assert.StartsWith(Mensagem, Responde(Janela, Sub() Janela.ButtonAbrir.PerformClick()))
            Assert.True(Janela.Visible)
        End Using
    End Sub

End Class

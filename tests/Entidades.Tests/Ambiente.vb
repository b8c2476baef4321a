Imports System.IO
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms
Imports Addons.ERP.Primavera.Entidades
Imports Interop
Imports Microsoft.SqlServer.Management.Smo

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A copy of the sample company in a temporary folder, opened as the ERP opens it, with the SMO
''' connection the add-on makes from it. Tests run on an STA thread, as the clipboard needs; a
''' message box (any window but the add-on's two) that comes up is closed at once and fails the test.
''' </summary>
Friend Class Ambiente
    Implements IDisposable

    Public ReadOnly Pasta As String
    Public ReadOnly Erp As ErpBS900.ErpBS
    Public ReadOnly SMO As Server

    Private Sub New()
        Pasta = Path.Combine(Path.GetTempPath(), "Entidades.Tests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Pasta)
        File.Copy(Path.Combine(Path.GetDirectoryName(New Uri(GetType(ErpBS900.ErpBS).Assembly.CodeBase).LocalPath), "Empresas", "DEMO.xml"), Path.Combine(Pasta, "DEMO.xml"))
        Nucleo.Empresa.Pasta = Pasta
        Erp = Abrir()
        SMO = New Entrada().ObterSMO(Erp)
    End Sub

    ''' <summary>The company as saved in its file.</summary>
    Public Function Abrir() As ErpBS900.ErpBS
        Dim Motor As New ErpBS900.ErpBS
        Motor.AbreEmpresaTrabalho(1, "DEMO", "utilizador", "")
        Return Motor
    End Function

    ''' <summary>Puts lines on the clipboard as a spreadsheet copies them.</summary>
    Public Sub Copiar(ParamArray Linhas() As String)
        Clipboard.SetText(String.Join(vbCrLf, Linhas) & vbCrLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Nucleo.Empresa.Pasta = Nothing
        Directory.Delete(Pasta, True)
    End Sub

    Public Shared Sub Executar(Corpo As Action(Of Ambiente))
        Dim Erro As ExceptionDispatchInfo = Nothing
        Dim Mensagens As New List(Of String)
        Dim Fio As New Thread(
            Sub()
                Dim Relogio As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler Relogio.Tick,
                    Sub()
                        For Each Janela As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' The add-on's windows under test stay open.
                            If TypeOf Janela Is FormImportadorEntidades OrElse TypeOf Janela Is FormImportadorDocumentos Then Continue For
                            Dim Texto = Janela.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                            Mensagens.Add(If(Texto Is Nothing, Janela.Text, CStr(Texto.GetValue(Janela))))
                            Janela.Close()
                        Next
                    End Sub
                Relogio.Start()
                Try
                    Using A As New Ambiente
                        Corpo(A)
                    End Using
                Catch ex As Exception
                    Erro = ExceptionDispatchInfo.Capture(ex)
                Finally
                    Relogio.Dispose()
                End Try
            End Sub)
        Fio.SetApartmentState(ApartmentState.STA)
        Fio.Start()
        Fio.Join()
        If Mensagens.Count > 0 Then Throw New Xunit.Sdk.XunitException("MsgBox: " & String.Join(" | ", Mensagens))
        If Erro IsNot Nothing Then Erro.Throw()
    End Sub

    ''' <summary>The add-on's entry, for the SMO connection it makes from the ERP.</summary>
    Private Class Entrada
        Inherits AddonERPPrimaveraImportadorEntidades

        Public Overloads Function ObterSMO(Motor As ErpBS900.ErpBS) As Server
            Return ObterSMO(Motor, ObterPlataforma(Motor))
        End Function
    End Class
End Class

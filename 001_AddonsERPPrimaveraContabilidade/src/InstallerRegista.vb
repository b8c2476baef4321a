Imports System.Configuration.Install
Imports System.Runtime.InteropServices

''' <summary>
''' RunInstaller(True) lets installer tooling such as InstallUtil or a setup custom action find and
''' run this class.
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class InstallerRegista
    Inherits System.Configuration.Install.Installer
    
    Public Sub New()
        MyBase.New()
        
        'This call is required by the Component Designer.
        InitializeComponent()
        
        'Add initialization code after the call to InitializeComponent
    End Sub
    
    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    
    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer
    
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Private Sub InstallerRegista_AfterInstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.AfterInstall
        Try

            Dim RegistrationServices As New RegistrationServices
            ' SetCodeBase writes the DLL's path into the registry so COM clients can load it from
            ' the install folder. RegisterAssembly returns False when no types were registered.
            If Not RegistrationServices.RegisterAssembly(Me.GetType().Assembly, AssemblyRegistrationFlags.SetCodeBase) Then
                MsgBox("Não foi possível registar dll " & Me.GetType().Assembly.FullName & ", por favor utilize o Regasm.exe, " & vbNewLine & " ex. C:\Windows\Microsoft.NET\Framework\v4.0.30319\RegAsm.exe Addons.ERP.Primavera.Contabilidade.dll /codebase /tlb:Addons.ERP.Primavera.Contabilidade.tlb.", MsgBoxStyle.Critical)
            End If

        Catch ex As Exception
            ' The exception is shown and not rethrown, so a registration failure does not abort or
            ' roll back the install.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Util.WICNOME)
        End Try
    End Sub

    ''' <summary>
    ''' This runs before the files are removed, while the assembly can still be loaded for
    ''' unregistration.
    ''' </summary>
    Private Sub InstallerRegista_BeforeUninstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.BeforeUninstall

        Try

            Dim RegistrationServices As New RegistrationServices
            If Not RegistrationServices.UnregisterAssembly(Me.GetType().Assembly) Then
                MsgBox("Não foi possível desregistar dll " & Me.GetType().Assembly.FullName & ", por favor utilize o Regasm.exe " & vbNewLine & " ex. C:\Windows\Microsoft.NET\Framework\v4.0.30319\RegAsm.exe Addons.ERP.Primavera.Contabilidade.dll /unregister.", MsgBoxStyle.Critical)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Util.WICNOME)
        End Try
    End Sub
End Class

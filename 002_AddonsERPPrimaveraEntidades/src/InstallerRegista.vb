' Registers this assembly for COM interop once installation finishes, and unregisters it before
' uninstall, using RegistrationServices in place of a separate RegAsm run. The RunInstaller
' attribute lets the install tooling find the class, and the two handlers wired with Handles do
' the work. A failure in either step is shown in a message box and not rethrown, so the install or
' uninstall itself goes on.
Imports System.Configuration.Install
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<RunInstaller(True)> Public Class InstallerRegista
    Inherits System.Configuration.Install.Installer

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InstallerRegista_AfterInstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.AfterInstall
        Try
            ' SetCodeBase writes the assembly's file location into the registration, so COM
            ' clients can load it from its install folder; a False result shows the matching
            ' manual RegAsm command with /codebase and /tlb.
            If Not New RegistrationServices() _
            .RegisterAssembly(Me.GetType.Assembly, System.Runtime.InteropServices.AssemblyRegistrationFlags.SetCodeBase) Then
                MsgBox("Não foi possível registar dll " & Me.GetType.Assembly.FullName & ", por favor utilize o Regasm.exe, " & vbCrLf &
               " ex. C:\Windows\Microsoft.NET\Framework\v4.0.30319\RegAsm.exe " _
                 & Me.GetType.Assembly.GetName.Name _
                 & ".dll /codebase /tlb:" & Me.GetType.Assembly.GetName.Name & ".tlb.", vbCritical)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub InstallerRegista_BeforeUninstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.BeforeUninstall
        Try
            ' A False result shows the manual RegAsm command with /unregister as the fallback.
            If Not New RegistrationServices() _
            .UnregisterAssembly(Me.GetType.Assembly) Then
                MsgBox("Não foi possível desregistar dll " & Me.GetType.Assembly.GetName.Name _
                 & ", por favor utilize o Regasm.exe " & vbCrLf &
                " ex. C:\Windows\Microsoft.NET\Framework\v4.0.30319\RegAsm.exe " _
                & Me.GetType.Assembly.GetName.Name & ".dll /unregister.", vbCritical)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class

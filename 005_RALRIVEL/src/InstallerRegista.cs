/*
 * Installer hooks register the accounting importer add-on assembly for COM after installation and
 * unregister it before uninstall. The constructor wires both handlers and sets Assembly, which
 * each handler then passes to RegistrationServices. Failures are not rethrown but are shown to the
 * user in a message box.
 */
using System;
using System.ComponentModel;
using System.Configuration.Install;
using System.Diagnostics;

namespace RALRIVEL {
  [RunInstaller(true)]
  public class InstallerRegista : System.Configuration.Install.Installer {
    private System.ComponentModel.IContainer components;

    public InstallerRegista() {
      AfterInstall += InstallerRegista_AfterInstall;
      BeforeUninstall += InstallerRegista_BeforeUninstall;
      // The assembly registered is the add-on's, found through one of its types, not this
      // installer's own assembly.
      Assembly = typeof(Addons.ERP.Primavera.Contabilidade.AddonERPPrimaveraImportadorCBL).Assembly;
      InitializeComponent();
    }

    [DebuggerNonUserCode()]
    protected override void Dispose(bool disposing) {
      try {
        if (disposing && components != null) {
          components.Dispose();
        }
      }
      finally {
        base.Dispose(disposing);
      }
    }

    [DebuggerStepThrough()]
    private void InitializeComponent() {
      components = new System.ComponentModel.Container();
    }

    private System.Reflection.Assembly _Assembly;
    public System.Reflection.Assembly Assembly {
      get => _Assembly;
      set => _Assembly = value;
    }

    void InstallerRegista_AfterInstall(object sender, InstallEventArgs e) {
      try {
        var r = new System.Runtime.InteropServices.RegistrationServices();
        // SetCodeBase records the file path in the registry, so COM clients can load the assembly
        // without it being in the global assembly cache. A false return is reported along with the
        // equivalent RegAsm command.
        if (!r.RegisterAssembly(Assembly, System.Runtime.InteropServices.AssemblyRegistrationFlags.SetCodeBase)) {
          Microsoft.VisualBasic.Interaction.MsgBox("Não foi possível registar dll " + Assembly.FullName + ", por favor utilize o Regasm.exe, \r\n ex. C:\\Windows\\Microsoft.NET\\Framework\\v4.0.30319\\RegAsm.exe " + Assembly.GetName().Name + ".dll /codebase /tlb:" + Assembly.GetName().Name + ".tlb.", Microsoft.VisualBasic.MsgBoxStyle.Critical);
        }
      }
      catch (Exception exc) {
        Microsoft.VisualBasic.Interaction.MsgBox(exc.Message, Microsoft.VisualBasic.MsgBoxStyle.OkOnly);
      }
    }

    void InstallerRegista_BeforeUninstall(object sender, InstallEventArgs e) {
      try {
        var r = new System.Runtime.InteropServices.RegistrationServices();
        // A false return is reported along with the matching RegAsm unregister command to run by
        // hand.
        if (!r.UnregisterAssembly(Assembly)) {
          Microsoft.VisualBasic.Interaction.MsgBox("Não foi possível desregistar dll " + Assembly.GetName().Name + ", por favor utilize o Regasm.exe \r\n ex. C:\\Windows\\Microsoft.NET\\Framework\\v4.0.30319\\RegAsm.exe " + Assembly.GetName().Name + ".dll /unregister.", Microsoft.VisualBasic.MsgBoxStyle.Critical);
        }
      }
      catch (Exception exc) {
        Microsoft.VisualBasic.Interaction.MsgBox(exc.Message, Microsoft.VisualBasic.MsgBoxStyle.OkOnly);
      }
    }
  }
}

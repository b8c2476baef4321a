using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace RALRIVEL.My {
  [System.CodeDom.Compiler.GeneratedCode("MyTemplate", "11.0.0.0")]
  [EditorBrowsable(EditorBrowsableState.Never)]
  internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase {
    [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
    [STAThread]
    [DebuggerHidden]
    [EditorBrowsable(EditorBrowsableState.Advanced)]
    internal static void Main(string[] args) {
      Application.SetCompatibleTextRenderingDefault(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase.UseCompatibleTextRendering);
      MyProject.Application.Run(args);
    }

    void MyApplication_Startup(object sender, Microsoft.VisualBasic.ApplicationServices.StartupEventArgs e) {
      AppDomain.CurrentDomain.AssemblyResolve += Util.CurrentDomain_AssemblyResolve;
    }

    [DebuggerStepThrough]
    public MyApplication() : base(Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows) {
      Startup += MyApplication_Startup;
      IsSingleInstance = false;
      EnableVisualStyles = true;
      SaveMySettingsOnExit = true;
      ShutdownStyle = Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose;
    }

    [DebuggerStepThrough]
    protected override void OnCreateMainForm() {
      MainForm = MyProject.Forms.Form1;
    }
  }
}

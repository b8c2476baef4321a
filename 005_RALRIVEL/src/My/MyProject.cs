using System.ComponentModel;
using System.Windows.Forms;

namespace RALRIVEL.My {
  // What the VB compiler's My template gives a VB Windows Forms program (My.Application and the
  // forms' default instances, My.Forms); a C# project has to write it.
  [System.CodeDom.Compiler.GeneratedCode("MyTemplate", "11.0.0.0")]
  [EditorBrowsable(EditorBrowsableState.Never)]
  internal static class MyProject {
    private static MyApplication _Application;
    internal static MyApplication Application => _Application ?? (_Application = new MyApplication());

    internal static readonly MyForms Forms = new MyForms();

    [EditorBrowsable(EditorBrowsableState.Never)]
    internal sealed class MyForms {
      private Form1 m_Form1;
      private SplashScreen1 m_SplashScreen1;

      internal Form1 Form1 => Create__Instance__(ref m_Form1);
      internal SplashScreen1 SplashScreen1 => Create__Instance__(ref m_SplashScreen1);

      // A form's default instance is made on first use and again once it has been closed.
      private static T Create__Instance__<T>(ref T Instance) where T : Form, new() {
        if (Instance == null || Instance.IsDisposed) Instance = new T();
        return Instance;
      }
    }
  }
}

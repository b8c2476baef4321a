/*
 * Acts as an invisible launcher: on load it shows a splash screen, builds the importer window set
 * up for accounting SAF-T import, holds the splash for 1.5 seconds, then shows the importer
 * modally.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraSplashScreen;
using Microsoft.VisualBasic.CompilerServices;

namespace RALRIVEL {
  [DesignerGenerated()]
  public partial class Form1 : Form {
    public Form1() {
      Load += Form1_Load;
      HandleCreated += Form1_HandleCreated;
      InitializeComponent();
    }

    void Form1_Load(object sender, EventArgs e) {
      SplashScreenManager.ShowForm(((object)My.MyProject.Forms.SplashScreen1).GetType());
      Addons.ERP.Primavera.Importador.FormMain importador = new Addons.ERP.Primavera.Importador.FormMain() {
        Icon = My.Resources.Resources.app_icon,
        Text = "Importador de SAFT-PT de Contabilidade",
        PaginaSuporte = "https://support.example/ralrivel",
        Contabilidade = true
      };
      System.Threading.Thread.Sleep(1500);
      SplashScreenManager.CloseForm();
      importador.ShowDialog();
      // Runs only after the importer dialog returns, so closing this form then ends the
      // application.
      Close();
    }
    void Form1_HandleCreated(object sender, EventArgs e) { }
  }
}

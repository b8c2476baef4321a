/*
 * Builds a DevExpress splash screen in code: a bold, centred two-line title above a centred
 * start-up status line.
 */
using System.Drawing;
using System.Windows.Forms;

namespace RALRIVEL {
  // The splash screen Form1 shows while the importer's form is made.
  public partial class SplashScreen1 : DevExpress.XtraSplashScreen.SplashScreen {
    public SplashScreen1() {
      InitializeComponent();
    }

    private Label LabelTitulo;
    private Label LabelEstado;

    private void InitializeComponent() {
      LabelTitulo = new Label();
      LabelEstado = new Label();
      SuspendLayout();
      //
      // LabelTitulo
      //
      LabelTitulo.Font = new Font("Microsoft Sans Serif", 14F, FontStyle.Bold);
      LabelTitulo.Location = new Point(12, 40);
      LabelTitulo.Name = "LabelTitulo";
      LabelTitulo.Size = new Size(426, 60);
      LabelTitulo.Text = "RALRIVEL\r\nImportador de SAFT-PT de Contabilidade";
      LabelTitulo.TextAlign = ContentAlignment.MiddleCenter;
      //
      // LabelEstado
      //
      LabelEstado.Location = new Point(12, 130);
      LabelEstado.Name = "LabelEstado";
      LabelEstado.Size = new Size(426, 23);
      LabelEstado.Text = "A iniciar...";
      LabelEstado.TextAlign = ContentAlignment.MiddleCenter;
      //
      // SplashScreen1
      //
      BackColor = Color.White;
      ClientSize = new Size(450, 180);
      Controls.Add(LabelTitulo);
      Controls.Add(LabelEstado);
      Name = "SplashScreen1";
      Text = "SplashScreen1";
      ResumeLayout(false);
    }
  }
}

/*
 * Starts the whole program through Main on the test thread. It then checks that Form1 was open
 * when the importer's form appeared, and that the importer was set up for accounting with its
 * title, support page and 16-pixel icon.
 */
using System.Linq;
using System.Windows.Forms;
using Addons.ERP.Primavera.Importador;
using Xunit;

namespace RALRIVEL.Tests {
  public class ProgramaTests {
    [Fact]
    public void OArranqueAbreOForm1QueAbreOImportadorDaContabilidade() {
      bool Form1Aberto = false;
      FormMain Importador = null;
      // A Windows Forms timer ticks only through this thread's message loop, so its checks run
      // while Main is running.
      using (var Relogio = new Timer { Interval = 200 }) {
        // Waits for the importer's form, then closes it as the user would: the program then ends.
        Relogio.Tick += (s, e) => {
          Importador = Application.OpenForms.OfType<FormMain>().FirstOrDefault();
          if (Importador == null) return;
          Relogio.Stop();
          Form1Aberto = Application.OpenForms.OfType<Form1>().Any();
          Importador.Close();
        };
        Relogio.Start();
        My.MyApplication.Main(new string[0]);
      }

      Assert.True(Form1Aberto);
      Assert.NotNull(Importador);
      Assert.Equal("Importador de SAFT-PT de Contabilidade", Importador.Text);
      Assert.Equal("https://support.example/ralrivel", Importador.PaginaSuporte);
      Assert.True(Importador.Contabilidade);
      Assert.Equal(16, Importador.Icon.Width);
    }
  }
}

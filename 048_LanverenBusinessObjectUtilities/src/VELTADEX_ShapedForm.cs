/*
 * Shaped form that names itself, opens centred on screen and initialises the application theme in
 * its constructor; IsConnessioneAttiva runs a connection test on every read instead of caching a
 * result.
 */
using System.Windows.Forms;
using Telerik.WinControls.UI;

using Lanveren.BusinessObject.GestoreFramework;


namespace Lanveren.BusinessObject.Utilities
{
  public class VELTADEX_ShapedForm : ShapedForm
  {
    public VELTADEX_ShapedForm()
      : base()
    {
      //Inizializzo i controlli
      InitControl();
      ClsUtilityTelerik.InizializzaApplicationTheme(false);
    }

    private void InitControl()
    {
      this.SuspendLayout();

      this.Name = "VELTADEX_ShapedForm";
      this.StartPosition = FormStartPosition.CenterScreen;

      this.ResumeLayout(false);
    }

    public bool IsConnessioneAttiva
    {
      get
      {
        return ClsFramework.TestConnessione();
      }
    }
  }
}

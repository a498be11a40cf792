// Stand-in for Telerik UI for WinForms: RadDropDownMenu's ISupportInitialize, which the designer code of the
// forms library (061) calls on its pop-up menus (BeginInit/EndInit change nothing here).
using System.ComponentModel;

namespace Telerik.WinControls.UI
{
  public partial class RadDropDownMenu : ISupportInitialize
  {
    public void BeginInit() { }
    public void EndInit() { }
  }
}

using System;

using Telerik.WinControls.UI;


namespace Lanveren.BusinessObject.Utilities
{
  public partial class VELTADEX_RadMenuItem : RadMenuItem
  {
    /// <summary>
    /// Applies the item's look after a change of text or enabled state: the standard design, dimmed when disabled.
    /// </summary>
    protected void SetRadMenuItemManage(bool enabled)
    {
      SetRadMenuItemDesign();
      if (!enabled)
        this.Opacity = 0.5;
    }
  }
}

/*
 * Menu item themed as the stock menu item that passes an enabled flag to SetRadMenuItemManage
 * whenever its text or enabled state changes. On load it copies its text into the tooltip and
 * gives a root item that has no image a generic document icon.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using Lanveren.BusinessObject.GestoreFramework;

using Telerik.WinControls;
using Telerik.WinControls.UI;


namespace Lanveren.BusinessObject.Utilities
{
  public partial class VELTADEX_RadMenuItem : RadMenuItem
  {
    public VELTADEX_RadMenuItem()
    {
    }

    protected string GetMsg(string codMsg)
    {
      return ClsSecurity.GetMsg(codMsg);
    }

    protected override Type ThemeEffectiveType
    {
      get
      {
        return typeof(RadMenuItem);
      }
    }

    protected override void OnTextChanged(EventArgs e)
    {
      base.OnTextChanged(e);
      // Text changes always pass true, whatever the item's current Enabled value.
      Boolean enabled = true;
      SetRadMenuItemManage(enabled);
    }

    protected override void OnLoaded()
    {
      base.OnLoaded();
      this.ToolTipText = null;
      this.ToolTipText = this.Text;

      if (this.IsRootItem && this.Image == null)
        this.Image = ClsUtilityTelerik.GetResourceIcon("icon_documento_generico");
    }

    /// <summary>
    /// Accessible name, description and tooltip copy Text at the time of the call, so later text
    /// changes do not update them.
    /// </summary>
    protected void SetRadMenuItemDesign()
    {
      this.Opacity = 1;
      this.AccessibleName = this.Text;
      this.AccessibleDescription = this.Text;
      this.ToolTipText = this.Text;
      this.TextAlignment = ContentAlignment.MiddleCenter;
      this.TextImageRelation = TextImageRelation.ImageBeforeText;
      this.ImageAlignment = ContentAlignment.MiddleLeft;
      this.BorderHighlightColor = Color.White;
      this.DisplayStyle = DisplayStyle.ImageAndText;
      this.AutoSize = true;
      this.UseCompatibleTextRendering = true;
    }

    protected override void OnEnabledChanged(Telerik.WinControls.RadPropertyChangedEventArgs e)
    {
      base.OnEnabledChanged(e);

      SetRadMenuItemManage(this.Enabled);
    }
  }
}

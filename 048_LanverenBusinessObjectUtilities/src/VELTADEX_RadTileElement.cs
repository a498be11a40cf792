/*
 * Tile element themed as the stock tile that restyles itself once loaded: light font at size 10,
 * image at the top, wrapped text at the bottom, transparent background and a fore colour read from
 * the theme utility.
 */
using System;
using Telerik.WinControls.Primitives;
using Telerik.WinControls;
using System.Drawing;
using Telerik.WinControls.UI;



namespace Lanveren.BusinessObject.Utilities
{
  public class VELTADEX_RadTileElement : RadTileElement
  {
    protected override Type ThemeEffectiveType
    {
      get
      {
        return typeof(RadTileElement);
      }
    }

    protected override void OnLoaded()
    {
      base.OnLoaded();

      this.Font = new System.Drawing.Font("Segoe UI Light", 10);
      this.TextAlignment = System.Drawing.ContentAlignment.BottomCenter;
      this.ImageAlignment = System.Drawing.ContentAlignment.TopCenter;
      this.TextWrap = true;
      this.BackColor = Color.Transparent;
      this.ForeColor = ClsUtilityTelerik.GetResourceTileForeColor();
    }
  }
}

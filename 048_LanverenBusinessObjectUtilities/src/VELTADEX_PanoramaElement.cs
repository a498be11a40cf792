/*
 * Panorama element themed as the stock one that, after the base arrangement, re-arranges the group
 * layout at its desired size, centred in the final area.
 */
using System;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using System.Drawing;

namespace Lanveren.BusinessObject.Utilities
{
  public class VELTADEX_PanoramaElement : RadPanoramaElement
  {
    protected override Type ThemeEffectiveType
    {
      get
      {
        return typeof(RadPanoramaElement);
      }
    }

    protected override SizeF ArrangeOverride(SizeF finalSize)
    {
      base.ArrangeOverride(finalSize);

      // For example, a final size of 800×600 and a desired size of 400×200 put the layout's origin
      // at (200, 200).
      GroupLayout.Arrange(new RectangleF(
        (finalSize.Width - GroupLayout.DesiredSize.Width) / 2,
        (finalSize.Height - GroupLayout.DesiredSize.Height) / 2,
        GroupLayout.DesiredSize.Width,
        GroupLayout.DesiredSize.Height));

      return finalSize;

    }
  }
}

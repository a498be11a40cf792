/*
 * Panorama themed as the stock control that, through the element factory override, uses the
 * element that centres its group layout instead of the default element.
 */
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.Styles;
using Telerik.WinControls.Enumerations;

namespace Lanveren.BusinessObject.Utilities
{
  public class VELTADEX_RadPanorama : RadPanorama
  {
    public override string ThemeClassName
    {
      get
      {
        return typeof(RadPanorama).FullName;
      }
      set
      {
      }
    }

    protected override RadPanoramaElement CreatePanoramaElement()
    {
      return new VELTADEX_PanoramaElement();
    }
  }
}

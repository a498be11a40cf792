/*
 * Date picker themed as the stock control, with a free-form date text box; on load it sets a
 * custom day/month/four-digit-year format and CausesValidation, replacing values set before
 * loading.
 */
using System.Windows.Forms;
using System.Drawing;
using Telerik.WinControls.UI;


namespace Lanveren.BusinessObject.Utilities
{
  public class VELTADEX_RadDateTimePicker : RadDateTimePicker
  {
    public override string ThemeClassName
    {
      get
      {
        return typeof(RadDateTimePicker).FullName;
      }
      set
      {
      }
    }

    public VELTADEX_RadDateTimePicker()
    {
      InitControl();
    }

    private void InitControl()
    {
      this.DateTimePickerElement.TextBoxElement.MaskType = Telerik.WinControls.UI.MaskType.FreeFormDateTime;
    }

    protected override void OnLoad(Size desiredSize)
    {
      base.OnLoad(desiredSize);
      this.Format = DateTimePickerFormat.Custom;
      this.CustomFormat = "dd/MM/yyyy";
      this.CausesValidation = true;
    }
  }
}

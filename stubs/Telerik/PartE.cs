// Stand-in for Telerik UI for WinForms: what the documents screens of the forms library (061, job group E) call
// beyond the other files: an item added to a bound RadDropDownList, the text of a date picker not yet shown.
using System.Collections.Generic;
using System.Windows.Forms;
using System.Linq;

namespace Telerik.WinControls.UI
{
  public partial class RadListDataItemCollection
  {
    // Telerik keeps an item added to a bound list after the bound rows (061 UserControlDocumento adds a blank protocol
    // type); a WinForms list takes no item beside its bound rows, so the rows become items of their own first.
    void Sciogli()
    {
      List<RadListDataItem> voci = this.Select(i => new RadListDataItem(i.Text, i.Value)).ToList();
      owner.DataSource = null;
      foreach (RadListDataItem v in voci) { v.Owner = owner; native().Add(v); }
    }
  }

  public partial class RadDateTimePicker
  {
    // The date as the picker shows it in its format, also before its window exists (WinForms' DateTimePicker gives no
    // text then; 061 UserControlDocumento reads the dates of the system fields' page, which is not shown).
    string Testo()
    {
      return Value.ToString(format == DateTimePickerFormat.Long ? "D" : format == DateTimePickerFormat.Time ? "T" : format == DateTimePickerFormat.Custom ? customFormat : "d", Culture);
    }
  }
}

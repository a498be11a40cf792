// Stands in for Telerik UI for WinForms (RadDropDownList and the grid's combo column, data binding): the real controls
// bind to any enumerable data source (011's log browser and 061's grids bind dictionaries); WinForms' ComboBox and
// DataGridViewComboBoxColumn take only IList or IListSource, so other enumerables are bound through a list of their items.
using System.Collections;
using System.ComponentModel;
using System.Linq;

namespace Telerik.WinControls.UI
{
  public partial class RadDropDownList
  {
    public new object DataSource
    {
      get { return base.DataSource; }
      set { base.DataSource = BindableSource.Of(value); }
    }
  }

  internal static class BindableSource
  {
    internal static object Of(object value) { return value is IEnumerable e && !(value is IList) && !(value is IListSource) && !(value is string) ? e.Cast<object>().ToList() : value; }
  }
}

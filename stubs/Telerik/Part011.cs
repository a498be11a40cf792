// Stands in for Telerik UI for WinForms (RadDropDownList data binding): the real control binds to any enumerable
// data source (011's log browser binds its warning list to a dictionary); WinForms' ComboBox takes only IList or
// IListSource, so other enumerables are bound through a list of their items.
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
      set { base.DataSource = value is IEnumerable e && !(value is IList) && !(value is IListSource) && !(value is string) ? e.Cast<object>().ToList() : value; }
    }
  }
}

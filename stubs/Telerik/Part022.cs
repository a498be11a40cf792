// Stand-in for Telerik UI for WinForms: the binding events of RadListView that the main program (022) handles
// (ItemDataBound for each item made from the data source, BindingCompleted once the items are bound).
using System;

namespace Telerik.WinControls.UI
{
  public partial class RadListView
  {
    public event ListViewItemEventHandler ItemDataBound;
    public event EventHandler BindingCompleted;
    void OnItemDataBound(ListViewDataItem item) { ItemDataBound?.Invoke(this, new ListViewItemEventArgs(item)); }
    void OnBindingCompleted() { BindingCompleted?.Invoke(this, EventArgs.Empty); }
  }
}

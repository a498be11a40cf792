// Stand-in for Telerik UI for WinForms: RadListView over System.Windows.Forms.ListView. Items keep their values
// (the bound record or values set by column); the WinForms columns and cells are laid out again from the
// visible columns whenever columns, view type, sorting or data change.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.Enumerations;

namespace Telerik.WinControls.UI
{
  /// <summary>
  /// Imitates RadListView on top of the WinForms ListView. Column, item and sort-descriptor changes
  /// feed into RefreshView, which rebuilds the native columns and cell texts from the visible
  /// columns. Bound items read their cell values from the record through the column's field name.
  /// </summary>
  public enum ListViewType { ListView, IconsView, DetailsView }
  public enum ScrollState { AutoHide, AlwaysShow, AlwaysHide }

  public class ListViewDetailColumn
  {
    internal RadListView Owner;
    string headerText, fieldName; float width = 100; bool visible = true;
    public ListViewDetailColumn(string name) : this(name, name) { }
    public ListViewDetailColumn(string name, string headerText) { Name = name; this.headerText = headerText; }
    public string Name { get; private set; }
    public string HeaderText { get { return headerText; } set { headerText = value; Owner?.RefreshView(); } }
    public string FieldName { get { return fieldName ?? Name; } set { fieldName = value; Owner?.RefreshView(); } }
    public float Width { get { return width; } set { width = value; Owner?.RefreshView(); } }
    public bool Visible { get { return visible; } set { visible = value; Owner?.RefreshView(); } }
  }
  public class ListViewColumnCollection : Collection<ListViewDetailColumn>
  {
    readonly RadListView owner;
    internal ListViewColumnCollection(RadListView owner) { this.owner = owner; }
    public ListViewDetailColumn this[string name] { get { return this.FirstOrDefault(c => c.Name == name); } }
    public int IndexOf(string name) { return IndexOf(this[name]); }
    public ListViewDetailColumn Add(string name) { ListViewDetailColumn c = new ListViewDetailColumn(name); Add(c); return c; }
    public ListViewDetailColumn Add(string name, string header) { ListViewDetailColumn c = new ListViewDetailColumn(name, header); Add(c); return c; }
    public void AddRange(params ListViewDetailColumn[] cols) { foreach (ListViewDetailColumn c in cols) Add(c); }
    public void Move(int oldIndex, int newIndex) { if (oldIndex < 0 || oldIndex >= Count) return; ListViewDetailColumn c = this[oldIndex]; Items.RemoveAt(oldIndex); Items.Insert(Math.Min(newIndex, Count), c); owner.RefreshView(); }
    protected override void InsertItem(int index, ListViewDetailColumn item) { item.Owner = owner; base.InsertItem(index, item); owner.RefreshView(); }
    protected override void RemoveItem(int index) { base.RemoveItem(index); owner.RefreshView(); }
    protected override void ClearItems() { base.ClearItems(); owner.RefreshView(); }
  }

  /// <summary>A list item: a ListViewItem with its own text and values; the cells show the values of the visible columns.</summary>
  public class ListViewDataItem : ListViewItem
  {
    string text; readonly Dictionary<string, object> values = new Dictionary<string, object>();
    public ListViewDataItem() { }
    public ListViewDataItem(string text) : base(text) { this.text = text; }
    public ListViewDataItem(string text, string[] values) : base(text) { this.text = text; for (int i = 0; i < values.Length; i++) this.values["#" + (i + 1)] = values[i]; }
    public new string Text { get { return text ?? ""; } set { text = value; ListView?.RefreshItem(this); } }
    public object Value { get; set; }
    public object DataBoundItem { get; internal set; }
    /// <summary>
    /// Image, Enabled and Visible are only stored in this stub and change nothing on screen, unlike
    /// Telerik, where the image is drawn and items whose Visible is false are not shown.
    /// </summary>
    public Image Image { get; set; }
    public bool Enabled { get; set; } = true;
    public bool Visible { get; set; } = true;
    public ToggleState CheckState { get { return Checked ? ToggleState.On : ToggleState.Off; } set { Checked = value == ToggleState.On; } }
    public new RadListView ListView { get { return base.ListView as RadListView; } }
    public object this[string column]
    {
      get
      {
        object v; if (values.TryGetValue(column, out v)) return v;
        string field = ListView?.Columns[column]?.FieldName ?? column;
        PropertyDescriptor p = DataBoundItem == null ? null : TypeDescriptor.GetProperties(DataBoundItem).Find(field, true);
        return p?.GetValue(DataBoundItem);
      }
      set { values[column] = value; ListView?.RefreshItem(this); }
    }
    public object this[int column] { get { RadListView l = ListView; return l != null && column < l.Columns.Count ? this[l.Columns[column].Name] : null; } set { RadListView l = ListView; if (l != null && column < l.Columns.Count) this[l.Columns[column].Name] = value; } }
    public object this[ListViewDetailColumn column] { get { return this[column.Name]; } set { this[column.Name] = value; } }
  }
  public class ListViewDataItemCollection : IEnumerable<ListViewDataItem>
  {
    readonly RadListView owner;
    internal ListViewDataItemCollection(RadListView owner) { this.owner = owner; }
    ListView.ListViewItemCollection N { get { return owner.NativeItems; } }
    public int Count { get { return N.Count; } }
    public ListViewDataItem this[int index] { get { return (ListViewDataItem)N[index]; } }
    public void Add(ListViewDataItem item) { N.Add(item); owner.RefreshItem(item); }
    public ListViewDataItem Add(string text) { ListViewDataItem i = new ListViewDataItem(text); Add(i); return i; }
    public ListViewDataItem Add(string text, string[] values) { ListViewDataItem i = new ListViewDataItem(text, values); Add(i); return i; }
    public void AddRange(params ListViewDataItem[] items) { foreach (ListViewDataItem i in items) Add(i); }
    public void Remove(ListViewDataItem item) { N.Remove(item); }
    public void RemoveAt(int index) { N.RemoveAt(index); }
    public void Clear() { N.Clear(); }
    public int IndexOf(ListViewDataItem item) { return N.IndexOf(item); }
    public IEnumerator<ListViewDataItem> GetEnumerator() { return N.OfType<ListViewDataItem>().ToList().GetEnumerator(); }
    IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
  }
  public delegate void ListViewItemEventHandler(object sender, ListViewItemEventArgs e);
  public class ListViewItemEventArgs : EventArgs
  {
    public ListViewItemEventArgs(ListViewDataItem item) { Item = item; }
    public ListViewDataItem Item { get; private set; }
  }
  /// <summary>The look of one item for the formatting events; its Text, when set, is shown (markup tags removed).</summary>
  public class BaseListViewVisualItem : LightVisualElement
  {
    public BaseListViewVisualItem(ListViewDataItem item) { Data = item; }
    public ListViewDataItem Data { get; private set; }
  }
  public class BaseListViewGroupVisualItem : BaseListViewVisualItem { public BaseListViewGroupVisualItem(ListViewDataItem item) : base(item) { } }
  public class ListViewVisualItemEventArgs : EventArgs
  {
    public ListViewVisualItemEventArgs(BaseListViewVisualItem item) { VisualItem = item; }
    public BaseListViewVisualItem VisualItem { get; private set; }
  }
  public class ListViewVisualItemCreatingEventArgs : EventArgs
  {
    public ListViewVisualItemCreatingEventArgs(BaseListViewVisualItem item) { VisualItem = item; }
    public BaseListViewVisualItem VisualItem { get; set; }
  }
  public class ListViewCellFormattingEventArgs : EventArgs
  {
    public ListViewCellFormattingEventArgs(LightVisualElement cell) { CellElement = cell; }
    public LightVisualElement CellElement { get; private set; }
  }
  public class RadListViewElement : LightVisualElement
  {
    internal RadListView Owner;
    public int ItemSpacing { get; set; }
    public Size ItemSize { get; set; }
    public int SelectedIndex { get { return Owner.SelectedIndex; } set { Owner.SelectedIndex = value; } }
  }

  /// <summary>List view over ListView; binding fills the items (and, with no columns, the columns) from the data source.</summary>
  public partial class RadListView : ListView, ISupportInitialize
  {
    readonly RadListViewElement element = new RadListViewElement();
    object dataSource; ListViewType viewType; bool refreshing;
    public event ListViewItemEventHandler ItemMouseDoubleClick;
    public event ListViewItemEventHandler ItemCheckedChanged;
    public event EventHandler<ListViewVisualItemEventArgs> VisualItemFormatting;
    public event EventHandler<ListViewVisualItemCreatingEventArgs> VisualItemCreating;
    /// <summary>
    /// This stub never raises CellFormatting, while Telerik raises it for each cell in the details
    /// view.
    /// </summary>
    public event EventHandler<ListViewCellFormattingEventArgs> CellFormatting;
    /// <summary>Raised with the list element as sender, as in the original.</summary>
    public new event EventHandler SelectedIndexChanged;
    public event EventHandler ViewTypeChanged;
    public RadListView()
    {
      Columns = new ListViewColumnCollection(this); Items = new ListViewDataItemCollection(this);
      element.Owner = this; host = new RadHost(this, () => element); View = View.List; FullRowSelect = true; HideSelection = false;
      SortDescriptors.Changed += () => RefreshView();
    }
    internal ListViewItemCollection NativeItems { get { return base.Items; } }
    public RadListViewElement ListViewElement { get { return element; } }
    public new ListViewColumnCollection Columns { get; private set; }
    public new ListViewDataItemCollection Items { get; private set; }
    public ListViewType ViewType
    {
      get { return viewType; }
      set { viewType = value; View = value == ListViewType.DetailsView ? View.Details : value == ListViewType.IconsView ? View.LargeIcon : View.List; RefreshView(); ViewTypeChanged?.Invoke(this, EventArgs.Empty); }
    }
    public bool ShowColumnHeaders { get { return HeaderStyle != ColumnHeaderStyle.None; } set { HeaderStyle = value ? ColumnHeaderStyle.Clickable : ColumnHeaderStyle.None; } }
    public bool AllowEdit { get { return LabelEdit; } set { LabelEdit = value; } }
    /// <summary>
    /// AllowRemove is only stored here. In Telerik it lets the user remove the selected item with
    /// the Delete key.
    /// </summary>
    public bool AllowRemove { get; set; }
    public bool ShowCheckBoxes { get { return CheckBoxes; } set { CheckBoxes = value; } }
    public bool EnableSorting { get; set; }
    /// <summary>
    /// EnableFiltering, EnableGrouping and GroupDescriptors have no effect in this stub, unlike
    /// Telerik, where they filter and group the shown items.
    /// </summary>
    public bool EnableFiltering { get; set; }
    public bool EnableGrouping { get; set; }
    public bool EnableColumnSort { get; set; }
    public bool AllowArbitraryItemHeight { get; set; }
    public bool AllowColumnResize { get; set; } = true;
    public Size ItemSize { get; set; }
    public Size GroupItemSize { get; set; }
    public int ItemSpacing { get; set; }
    public int GroupIndent { get; set; }
    public ScrollState HorizontalScrollState { get; set; }
    public string DisplayMember { get; set; }
    public string ValueMember { get; set; }
    public string DataMember { get; set; }
    public string CheckedMember { get; set; }
    public SortDescriptorCollection SortDescriptors { get; } = new SortDescriptorCollection();
    public GroupDescriptorCollection GroupDescriptors { get; } = new GroupDescriptorCollection();
    public object DataSource { get { return dataSource; } set { dataSource = value; Rebind(); } }
    public ListViewDataItem SelectedItem
    {
      get { return base.SelectedItems.Count > 0 ? (ListViewDataItem)base.SelectedItems[0] : null; }
      set { foreach (ListViewItem i in base.Items) i.Selected = i == value; }
    }
    public new IList<ListViewDataItem> SelectedItems { get { return base.SelectedItems.OfType<ListViewDataItem>().ToList(); } }
    public new IList<ListViewDataItem> CheckedItems { get { return base.CheckedItems.OfType<ListViewDataItem>().ToList(); } }
    public int SelectedIndex { get { return SelectedItem == null ? -1 : SelectedItem.Index; } set { SelectedItem = value >= 0 && value < Items.Count ? Items[value] : null; } }
    public ListViewDataItem CurrentItem { get { return FocusedItem as ListViewDataItem ?? SelectedItem; } set { if (value != null) { value.Focused = true; value.Selected = true; } } }
    public void CheckAllItems() { foreach (ListViewItem i in base.Items) i.Checked = true; }
    public void UncheckAllItems() { foreach (ListViewItem i in base.Items) i.Checked = false; }

    /// <summary>Fills the items from the data source; with no columns yet, a column per field.</summary>
    public void Rebind()
    {
      base.Items.Clear();
      if (dataSource == null) return;
      CurrencyManager cm = (CurrencyManager)BindingContext[dataSource, DataMember ?? ""];
      PropertyDescriptorCollection props = cm.GetItemProperties();
      if (Columns.Count == 0) { refreshing = true; try { foreach (PropertyDescriptor p in props) Columns.Add(new ListViewDetailColumn(p.Name, p.DisplayName)); } finally { refreshing = false; } }
      PropertyDescriptor d = string.IsNullOrEmpty(DisplayMember) ? null : props.Find(DisplayMember, true), v = string.IsNullOrEmpty(ValueMember) ? null : props.Find(ValueMember, true);
      PropertyDescriptor ck = string.IsNullOrEmpty(CheckedMember) ? null : props.Find(CheckedMember, true);
      List<ListViewDataItem> list = new List<ListViewDataItem>();
      foreach (object o in cm.List)
      {
        ListViewDataItem item = new ListViewDataItem(Convert.ToString(d != null ? d.GetValue(o) : o)) { DataBoundItem = o, Value = v != null ? v.GetValue(o) : o };
        if (ck != null && ck.GetValue(o) is bool b) item.Checked = b;
        OnItemDataBound(item);
        list.Add(item);
      }
      base.Items.AddRange(list.ToArray());
      RefreshView();
      OnBindingCompleted();
    }
    /// <summary>Lays the WinForms columns and cells out again from the visible columns, sort order and formatting events.</summary>
    internal void RefreshView()
    {
      if (refreshing) return;
      refreshing = true;
      BeginUpdate();
      try
      {
        List<ListViewDetailColumn> shown = Columns.Where(c => c.Visible).ToList();
        base.Columns.Clear();
        foreach (ListViewDetailColumn c in shown) base.Columns.Add(c.Name, c.HeaderText, (int)c.Width);
        // This stub sorts whenever sort descriptors exist, whatever EnableSorting says. In Telerik
        // the descriptors take effect only while EnableSorting is true.
        if (SortDescriptors.Count > 0)
        {
          List<ListViewDataItem> items = base.Items.OfType<ListViewDataItem>().ToList();
          IOrderedEnumerable<ListViewDataItem> sorted = null;
          foreach (SortDescriptor s in SortDescriptors)
          {
            string col = s.PropertyName; Func<ListViewDataItem, object> key = i => i[col];
            sorted = sorted == null ? (s.Direction == ListSortDirection.Ascending ? items.OrderBy(key, Comparer<object>.Default) : items.OrderByDescending(key, Comparer<object>.Default))
              : (s.Direction == ListSortDirection.Ascending ? sorted.ThenBy(key, Comparer<object>.Default) : sorted.ThenByDescending(key, Comparer<object>.Default));
          }
          base.Items.Clear(); base.Items.AddRange(sorted.ToArray());
        }
        foreach (ListViewDataItem i in base.Items.OfType<ListViewDataItem>()) RefreshItem(i);
      }
      finally { EndUpdate(); refreshing = false; }
    }
    internal void RefreshItem(ListViewDataItem item)
    {
      List<ListViewDetailColumn> shown = Columns.Where(c => c.Visible).ToList();
      BaseListViewVisualItem visual = new BaseListViewVisualItem(item) { Text = item.Text };
      VisualItemCreating?.Invoke(this, new ListViewVisualItemCreatingEventArgs(visual));
      // A replacement VisualItem set by a VisualItemCreating handler is dropped in this stub,
      // because only the local visual is used afterwards. Telerik uses the replacement.
      visual.Text = item.Text;
      VisualItemFormatting?.Invoke(this, new ListViewVisualItemEventArgs(visual));
      string text = System.Text.RegularExpressions.Regex.Replace(visual.Text.Replace("<br>", " "), "<[^>]*>", "").Trim();
      item.SubItems.Clear();
      if (viewType == ListViewType.DetailsView && shown.Count > 0)
      {
        ((ListViewItem)item).Text = Convert.ToString(item[shown[0].Name]);
        for (int c = 1; c < shown.Count; c++) item.SubItems.Add(Convert.ToString(item[shown[c].Name]));
      }
      else ((ListViewItem)item).Text = text;
      if (!visual.ForeColor.IsEmpty) item.ForeColor = visual.ForeColor;
      if (!visual.BackColor.IsEmpty) item.BackColor = visual.BackColor;
      if (visual.Font != null) item.Font = visual.Font;
      if (visual.ToolTipText != null) item.ToolTipText = visual.ToolTipText;
    }
    protected override void OnItemChecked(ItemCheckedEventArgs e)
    {
      base.OnItemChecked(e);
      if (e.Item is ListViewDataItem d)
      {
        if (d.DataBoundItem != null && !string.IsNullOrEmpty(CheckedMember)) TypeDescriptor.GetProperties(d.DataBoundItem).Find(CheckedMember, true)?.SetValue(d.DataBoundItem, d.Checked);
        ItemCheckedChanged?.Invoke(this, new ListViewItemEventArgs(d));
      }
    }
    protected override void OnColumnClick(ColumnClickEventArgs e)
    {
      base.OnColumnClick(e);
      if (!EnableColumnSort && !EnableSorting) return;
      string name = base.Columns[e.Column].Name;
      ListSortDirection dir = SortDescriptors.Count > 0 && SortDescriptors[0].PropertyName == name && SortDescriptors[0].Direction == ListSortDirection.Ascending ? ListSortDirection.Descending : ListSortDirection.Ascending;
      SortDescriptors.Clear(); SortDescriptors.Add(name, dir);
    }
    protected override void OnMouseDoubleClick(MouseEventArgs e) { base.OnMouseDoubleClick(e); if (GetItemAt(e.X, e.Y) is ListViewDataItem d) ItemMouseDoubleClick?.Invoke(this, new ListViewItemEventArgs(d)); }
    protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); SelectedIndexChanged?.Invoke(element, e); }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }
}

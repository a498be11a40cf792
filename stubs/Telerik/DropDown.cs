// Stand-in for Telerik UI for WinForms: RadDropDownList (over ComboBox) and RadListControl (over ListBox)
// with RadListDataItem items, binding (DataSource / DisplayMember / ValueMember) and position events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.UI.Data;

namespace Telerik.WinControls.UI
{
  /// <summary>
  /// Models Telerik's item lists over ComboBox and ListBox. The collection wraps whatever the
  /// native list holds, reusing RadListDataItem objects as they are and caching one wrapper per
  /// bound row, while item text, value and selection read through the owning control.
  /// </summary>
  public class RadListDataItem
  {
    internal ListControl Owner;
    string text; object value;
    public RadListDataItem() { }
    public RadListDataItem(string text) { this.text = text; }
    public RadListDataItem(string text, object value) { this.text = text; this.value = value; }
    public string Text { get { return text ?? (Owner != null && DataBoundItem != null ? Owner.GetItemText(DataBoundItem) : ""); } set { text = value; } }
    public object Value { get { return value ?? (DataBoundItem != null ? ListItems.ValueOf(Owner, DataBoundItem) : null); } set { this.value = value; } }
    public object DataBoundItem { get; internal set; }
    public object Tag { get; set; }
    public Image Image { get; set; }
    public bool Enabled { get; set; } = true;
    public Font Font { get; set; }
    public Color ForeColor { get; set; }
    public int Index { get { return Owner == null ? -1 : ListItems.Of(Owner).IndexOf(this); } }
    public bool Selected
    {
      get { return Owner != null && ListItems.SelectedIndex(Owner) == Index && Index >= 0; }
      set { if (Owner != null && value) ListItems.SetSelectedIndex(Owner, Index); }
    }
    public override string ToString() { return Text; }
  }

  /// <summary>Items of a list control: its WinForms items (RadListDataItem when unbound, data rows when bound).</summary>
  public partial class RadListDataItemCollection : IList<RadListDataItem>
  {
    readonly ListControl owner; readonly Func<IList> native;
    readonly Dictionary<object, RadListDataItem> bound = new Dictionary<object, RadListDataItem>();
    internal RadListDataItemCollection(ListControl owner, Func<IList> native) { this.owner = owner; this.native = native; }
    bool IsBound { get { return owner.DataSource != null; } }
    RadListDataItem Wrap(object o)
    {
      RadListDataItem r = o as RadListDataItem;
      if (r != null) { r.Owner = owner; return r; }
      if (!bound.TryGetValue(o, out r)) bound[o] = r = new RadListDataItem { DataBoundItem = o, Owner = owner };
      return r;
    }
    public RadListDataItem this[int index] { get { return Wrap(native()[index]); } set { native()[index] = value; } }
    public int Count { get { return native().Count; } }
    /// <summary>The first item (null when empty).</summary>
    public RadListDataItem First { get { return Count > 0 ? this[0] : null; } }
    public bool IsReadOnly { get { return IsBound; } }
    public void Add(RadListDataItem item) { if (IsBound) Sciogli(); item.Owner = owner; native().Add(item); }
    public void Add(string text) { Add(new RadListDataItem(text)); }
    public void AddRange(IEnumerable<RadListDataItem> items) { foreach (RadListDataItem i in items) Add(i); }
    public void AddRange(params string[] items) { foreach (string i in items) Add(i); }
    public void Clear() { if (!IsBound) native().Clear(); bound.Clear(); }
    public bool Contains(RadListDataItem item) { return IndexOf(item) >= 0; }
    public void CopyTo(RadListDataItem[] array, int index) { foreach (RadListDataItem i in this) array[index++] = i; }
    public IEnumerator<RadListDataItem> GetEnumerator() { IList l = native(); for (int i = 0; i < l.Count; i++) yield return Wrap(l[i]); }
    IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    public int IndexOf(RadListDataItem item) { IList l = native(); for (int i = 0; i < l.Count; i++) if (Wrap(l[i]) == item) return i; return -1; }
    public void Insert(int index, RadListDataItem item) { item.Owner = owner; native().Insert(index, item); }
    public bool Remove(RadListDataItem item) { int i = IndexOf(item); if (i < 0) return false; RemoveAt(i); return true; }
    public void RemoveAt(int index) { native().RemoveAt(index); }
    /// <summary>
    /// Both do nothing here, so each change reaches the native list at once; in Telerik they hold
    /// back updates until EndUpdate.
    /// </summary>
    public void BeginUpdate() { } public void EndUpdate() { }
  }

  internal static class ListItems
  {
    static readonly System.Reflection.MethodInfo filter = typeof(ListControl).GetMethod("FilterItemOnProperty", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic, null, new[] { typeof(object), typeof(string) }, null);
    internal static object ValueOf(ListControl owner, object item)
    {
      if (owner == null || string.IsNullOrEmpty(owner.ValueMember)) return item;
      return filter.Invoke(owner, new object[] { item, owner.ValueMember });
    }
    internal static RadListDataItemCollection Of(ListControl c) { return c is RadDropDownList d ? d.Items : ((RadListControl)c).Items; }
    internal static int SelectedIndex(ListControl c) { return c.SelectedIndex; }
    internal static void SetSelectedIndex(ListControl c, int i) { c.SelectedIndex = i; }
  }

  public class RadDropDownListElement : LightVisualElement
  {
    internal RadDropDownList Owner;
    public RadDropDownListElement ListElement { get { return this; } }
    public RadTextBoxElement TextBox { get; } = new RadTextBoxElement();
    /// <summary>
    /// DropDownHeight and ItemHeight are only stored and nothing reads them, so the list keeps the
    /// ComboBox's own sizes, where Telerik applies them.
    /// </summary>
    public int DropDownHeight { get; set; }
    public RadListDataItemCollection Items { get { return Owner.Items; } }
    public int ItemHeight { get; set; }
    public RadListDataItem FindItemExact(string text, bool caseSensitive) { return Owner.FindItemExact(text, caseSensitive); }
    public object SelectedValue { get { return Owner.SelectedValue; } set { Owner.SelectedValue = value; } }
    public int SelectedIndex { get { return Owner.SelectedIndex; } set { Owner.SelectedIndex = value; } }
  }

  /// <summary>Drop-down list over ComboBox.</summary>
  public partial class RadDropDownList : ComboBox, ISupportInitialize
  {
    readonly RadDropDownListElement element = new RadDropDownListElement();
    readonly RadListDataItemCollection items;
    public new event PositionChangedEventHandler SelectedIndexChanged;
    public event PositionChangingEventHandler SelectedIndexChanging;
    public RadDropDownList()
    {
      element.Owner = this;
      items = new RadListDataItemCollection(this, () => base.Items);
      host = new RadHost(this, () => element);
      base.DropDownStyle = ComboBoxStyle.DropDown;
    }
    public RadDropDownListElement DropDownListElement { get { return element; } }
    public RadDropDownListElement ListElement { get { return element; } }
    public new RadListDataItemCollection Items { get { return items; } }
    public new RadDropDownStyle DropDownStyle
    {
      get { return base.DropDownStyle == ComboBoxStyle.DropDownList ? RadDropDownStyle.DropDownList : RadDropDownStyle.DropDown; }
      set { base.DropDownStyle = value == RadDropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
    }
    public new RadListDataItem SelectedItem
    {
      get { int i = SelectedIndex; return i >= 0 && i < items.Count ? items[i] : null; }
      set { SelectedIndex = value == null ? -1 : items.IndexOf(value); }
    }
    public new object SelectedValue
    {
      // Without a ValueMember an item's value is the item itself (bound or not).
      get { if (DataSource != null && !string.IsNullOrEmpty(ValueMember)) return base.SelectedValue; return SelectedItem?.Value; }
      set
      {
        if (DataSource != null && !string.IsNullOrEmpty(ValueMember) && value != null) { base.SelectedValue = value; return; }
        for (int i = 0; i < items.Count; i++) if (Equals(items[i].Value, value)) { SelectedIndex = i; return; }
        SelectedIndex = -1;
      }
    }
    /// <summary>
    /// Stored but never drawn; Telerik shows NullText in the empty editor when nothing is selected.
    /// </summary>
    public string NullText { get; set; }
    public string AutoCompleteValueMember { get; set; }
    public string AutoCompleteDisplayMember { get; set; }
    public IList<RadListDataItem> SelectedItems { get { List<RadListDataItem> l = new List<RadListDataItem>(); if (SelectedItem != null) l.Add(SelectedItem); return l; } }
    public void Rebind() { object ds = DataSource; DataSource = null; DataSource = ds; }
    object lastValue;
    protected override void OnSelectedValueChanged(EventArgs e) { object now = SelectedValue; ValueChangedEventArgs a = new ValueChangedEventArgs(lastValue, now); lastValue = now; base.OnSelectedValueChanged(a); }
    /// <summary>
    /// Descending also sets Sorted, so the items sort ascending and reading the property back gives
    /// Ascending; Telerik sorts them descending.
    /// </summary>
    public SortStyle SortStyle { get { return Sorted ? SortStyle.Ascending : SortStyle.None; } set { Sorted = value != SortStyle.None; } }
    public bool ReadOnly { get { return !Enabled; } set { Enabled = !value; } }
    public RadListDataItem FindItemExact(string text, bool caseSensitive)
    {
      foreach (RadListDataItem i in items) if (string.Equals(i.Text, text, caseSensitive ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase)) return i;
      return null;
    }
    int lastIndex = -1; bool reverting;
    protected override void OnSelectedIndexChanged(EventArgs e)
    {
      if (reverting) return;
      // SelectedIndexChanging is raised only after the ComboBox has already moved, unlike Telerik,
      // which raises it before the change. On cancel the old index is set back, and the re-entry
      // is cut short by the reverting flag, so neither SelectedIndexChanged nor the base event
      // fires for the change or the revert.
      if (SelectedIndexChanging != null && SelectedIndex != lastIndex)
      {
        PositionChangingCancelEventArgs a = new PositionChangingCancelEventArgs(SelectedIndex);
        SelectedIndexChanging(this, a);
        if (a.Cancel) { reverting = true; try { SelectedIndex = lastIndex; } finally { reverting = false; } return; }
      }
      lastIndex = SelectedIndex;
      base.OnSelectedIndexChanged(e);
      SelectedIndexChanged?.Invoke(this, new PositionChangedEventArgs(SelectedIndex));
    }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  /// <summary>List over ListBox.</summary>
  public class RadListControl : ListBox, ISupportInitialize
  {
    readonly RadListDataItemCollection items;
    public new event PositionChangedEventHandler SelectedIndexChanged;
    public RadListControl() { items = new RadListDataItemCollection(this, () => base.Items); host = new RadHost(this, () => new LightVisualElement()); }
    public new RadListDataItemCollection Items { get { return items; } }
    public new RadListDataItem SelectedItem
    {
      get { int i = SelectedIndex; return i >= 0 && i < items.Count ? items[i] : null; }
      set { SelectedIndex = value == null ? -1 : items.IndexOf(value); }
    }
    public new IList<RadListDataItem> SelectedItems { get { List<RadListDataItem> l = new List<RadListDataItem>(); foreach (int i in SelectedIndices) l.Add(items[i]); return l; } }
    public new object SelectedValue { get { return DataSource != null ? base.SelectedValue : SelectedItem?.Value; } set { if (DataSource != null) base.SelectedValue = value; else for (int i = 0; i < items.Count; i++) if (Equals(items[i].Value, value)) SelectedIndex = i; } }
    /// <summary>
    /// Same Descending handling as RadDropDownList.SortStyle: items sort ascending.
    /// </summary>
    public SortStyle SortStyle { get { return Sorted ? SortStyle.Ascending : SortStyle.None; } set { Sorted = value != SortStyle.None; } }
    protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); SelectedIndexChanged?.Invoke(this, new PositionChangedEventArgs(SelectedIndex)); }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }
}

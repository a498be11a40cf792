// Stand-in for Telerik UI for WinForms: RadCommandBar. Each row is a ToolStrip docked at the top of the bar;
// the strips of a row put their items (native ToolStripItems) one after the other in it.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI.Data;

namespace Telerik.WinControls.UI
{
  public class RadCommandBarBaseItem : RadButtonItem
  {
    public string DisplayName { get; set; }
    public bool VisibleInStrip { get { return Visibility == ElementVisibility.Visible; } set { Visibility = value ? ElementVisibility.Visible : ElementVisibility.Collapsed; } }
    public bool VisibleInOverflowMenu { get; set; } = true;
    public bool DrawText { get { return DisplayStyle != DisplayStyle.Image; } set { DisplayStyle = value ? DisplayStyle.ImageAndText : DisplayStyle.Image; } }
    public Orientation Orientation { get; set; }
  }
  public class CommandBarButton : RadCommandBarBaseItem
  {
    public CommandBarButton() { DisplayStyle = DisplayStyle.Image; }
    protected override ToolStripItem CreateNative() { return new ToolStripButton(); }
  }
  public class CommandBarToggleButton : CommandBarButton
  {
    public bool IsChecked { get { return ((ToolStripButton)Native).Checked; } set { ((ToolStripButton)Native).Checked = value; } }
    protected override ToolStripItem CreateNative() { return new ToolStripButton { CheckOnClick = true }; }
  }
  public class CommandBarLabel : RadCommandBarBaseItem
  {
    public CommandBarLabel() { DisplayStyle = DisplayStyle.Text; }
    protected override ToolStripItem CreateNative() { return new ToolStripLabel(); }
  }
  public class CommandBarSeparator : RadCommandBarBaseItem
  {
    protected override ToolStripItem CreateNative() { return new ToolStripSeparator(); }
    protected override void SyncNative(ToolStripItem item) { item.Visible = Visibility == ElementVisibility.Visible; }
  }
  public class CommandBarTextBox : RadCommandBarBaseItem
  {
    protected override ToolStripItem CreateNative()
    {
      ToolStripTextBox t = new ToolStripTextBox();
      t.TextChanged += (s, e) => { if (base.Text != t.Text) base.Text = t.Text; };
      t.KeyDown += (s, e) => OnKeyDown(e);
      t.KeyPress += (s, e) => KeyPress?.Invoke(this, e);
      return t;
    }
    public event KeyPressEventHandler KeyPress;
    public override string Text { get { return base.Text; } set { base.Text = value; } }
    public RadTextBoxElement TextBoxElement { get; } = new RadTextBoxElement();
    public HorizontalAlignment TextAlign { get { return ((ToolStripTextBox)Native).TextBox.TextAlign; } set { ((ToolStripTextBox)Native).TextBox.TextAlign = value; } }
    public bool ReadOnly { get { return ((ToolStripTextBox)Native).ReadOnly; } set { ((ToolStripTextBox)Native).ReadOnly = value; } }
    /// <summary>
    /// NullText and NullTextColor are only stored in this stub, unlike Telerik, which shows
    /// NullText in that color while the box is empty.
    /// </summary>
    public string NullText { get; set; }
    public Color NullTextColor { get; set; }
    /// <summary>
    /// TextChanging is never raised in this stub, while Telerik raises it before the text changes
    /// and lets a handler cancel the change.
    /// </summary>
    public event TextChangingEventHandler TextChanging;
  }
  /// <summary>Drop-down list in a command bar: a ToolStripControlHost around a RadDropDownList.</summary>
  public class CommandBarDropDownList : RadCommandBarBaseItem
  {
    readonly RadDropDownList list = new RadDropDownList { Width = 120 };
    public event PositionChangedEventHandler SelectedIndexChanged { add { list.SelectedIndexChanged += value; } remove { list.SelectedIndexChanged -= value; } }
    public event EventHandler SelectedValueChanged { add { list.SelectedValueChanged += value; } remove { list.SelectedValueChanged -= value; } }
    protected override ToolStripItem CreateNative() { return new ToolStripControlHost(list); }
    public RadDropDownList HostedControl { get { return list; } }
    public RadDropDownListElement DropDownListElement { get { return list.DropDownListElement; } }
    public RadDropDownListElement ListElement { get { return list.DropDownListElement; } }
    public RadListDataItemCollection Items { get { return list.Items; } }
    public object DataSource { get { return list.DataSource; } set { list.DataSource = value; } }
    public string DisplayMember { get { return list.DisplayMember; } set { list.DisplayMember = value; } }
    public string ValueMember { get { return list.ValueMember; } set { list.ValueMember = value; } }
    public int SelectedIndex { get { return list.SelectedIndex; } set { list.SelectedIndex = value; } }
    public RadListDataItem SelectedItem { get { return list.SelectedItem; } set { list.SelectedItem = value; } }
    public object SelectedValue { get { return list.SelectedValue; } set { list.SelectedValue = value; } }
    public RadDropDownStyle DropDownStyle { get { return list.DropDownStyle; } set { list.DropDownStyle = value; } }
    public override string Text { get { return list.Text; } set { list.Text = value; } }
    public int MinWidth { get { return list.Width; } set { list.Width = value; } }
  }
  /// <summary>Any control in a command bar.</summary>
  public class CommandBarHostItem : RadCommandBarBaseItem
  {
    Control hosted;
    public CommandBarHostItem() { }
    public CommandBarHostItem(Control hosted) { this.hosted = hosted; }
    public Control HostedControl { get { return hosted; } set { hosted = value; } }
    protected override ToolStripItem CreateNative() { return new ToolStripControlHost(hosted ?? new Control()); }
  }
  public class RadHostItem : RadItem
  {
    readonly Control hosted;
    public RadHostItem(Control hosted) { this.hosted = hosted; }
    public Control HostedControl { get { return hosted ?? (this as RadTextBoxItem)?.HostedControl; } }
    protected override ToolStripItem CreateNative() { return new ToolStripControlHost(hosted); }
  }

  /// <summary>
  /// These overflow button and grip elements are empty in this stub, so items that don't fit are
  /// not moved into an overflow menu as in Telerik, and VisibleInOverflowMenu has no effect.
  /// </summary>
  public class RadCommandBarOverflowButton : LightVisualElement { }
  public class RadCommandBarGrip : LightVisualElement { }

  public class CommandBarStripElement : LightVisualElement
  {
    readonly RadItemOwnerCollection items = new RadItemOwnerCollection();
    internal CommandBarRowElement Row;
    public CommandBarStripElement()
    {
      items.Inserted = (i, item) => Row?.Rebuild();
      items.Removed = item => Row?.Rebuild();
      Children.Add(Grip); Children.Add(new LightVisualElement()); Children.Add(OverflowButton);
    }
    public RadItemOwnerCollection Items { get { return items; } }
    public string DisplayName { get; set; }
    public RadCommandBarOverflowButton OverflowButton { get; } = new RadCommandBarOverflowButton();
    public RadCommandBarGrip Grip { get; } = new RadCommandBarGrip();
    /// <summary>
    /// EnableDragging is only stored here, while in Telerik it lets the user drag a strip by its
    /// grip to another place in the bar.
    /// </summary>
    public bool EnableDragging { get; set; }
    public Orientation TextOrientation { get; set; }
    protected override void OnVisibilityChanged() { base.OnVisibilityChanged(); Row?.Rebuild(); }
  }
  public class CommandBarStripElementCollection : Collection<CommandBarStripElement>
  {
    readonly CommandBarRowElement row;
    internal CommandBarStripElementCollection(CommandBarRowElement row) { this.row = row; }
    public void AddRange(params CommandBarStripElement[] strips) { foreach (CommandBarStripElement s in strips) Add(s); }
    protected override void InsertItem(int index, CommandBarStripElement item) { item.Row = row; base.InsertItem(index, item); row.Rebuild(); }
    protected override void RemoveItem(int index) { this[index].Row = null; base.RemoveItem(index); row.Rebuild(); }
    protected override void ClearItems() { base.ClearItems(); row.Rebuild(); }
  }

  public class CommandBarRowElement : LightVisualElement
  {
    internal readonly ToolStrip Strip = new ToolStrip { Dock = DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden, AutoSize = true };
    public CommandBarRowElement() { Strips = new CommandBarStripElementCollection(this); }
    public CommandBarStripElementCollection Strips { get; private set; }
    public string DisplayName { get; set; }
    internal void Rebuild()
    {
      Strip.SuspendLayout();
      Strip.Items.Clear();
      foreach (CommandBarStripElement s in Strips)
      {
        if (s.Visibility != ElementVisibility.Visible) continue;
        // All strips of a row share one ToolStrip and are only split by a separator, so they can't
        // be placed or resized apart as Telerik strips can.
        if (Strip.Items.Count > 0) Strip.Items.Add(new ToolStripSeparator());
        foreach (RadItem i in s.Items) { i.Load(); Strip.Items.Add(i.Native); }
      }
      Strip.ResumeLayout();
    }
  }
  public class CommandBarRowElementCollection : Collection<CommandBarRowElement>
  {
    readonly RadCommandBar bar;
    internal CommandBarRowElementCollection(RadCommandBar bar) { this.bar = bar; }
    public void AddRange(params CommandBarRowElement[] rows) { foreach (CommandBarRowElement r in rows) Add(r); }
    protected override void InsertItem(int index, CommandBarRowElement item) { base.InsertItem(index, item); bar.Controls.Add(item.Strip); item.Strip.SendToBack(); }
    protected override void RemoveItem(int index) { bar.Controls.Remove(this[index].Strip); base.RemoveItem(index); }
  }
  public class RadCommandBarElement : LightVisualElement
  {
    internal RadCommandBarElement(RadCommandBar bar) { Rows = new CommandBarRowElementCollection(bar); }
    public CommandBarRowElementCollection Rows { get; private set; }
  }

  public class RadCommandBar : RadControl
  {
    readonly RadCommandBarElement element;
    public RadCommandBar() { element = new RadCommandBarElement(this); AutoSize = true; SetAutoSizeMode(System.Windows.Forms.AutoSizeMode.GrowAndShrink); }
    protected override void CreateChildItems(RadElement parent) { parent.Children.Add(element); }
    public RadCommandBarElement CommandBarElement { get { return element; } }
    public CommandBarRowElementCollection Rows { get { return element.Rows; } }
    public RadDropDownMenu CustomizeContextMenu { get; } = new RadDropDownMenu();
    public override Size GetPreferredSize(Size proposedSize) { int h = 0, w = 0; foreach (CommandBarRowElement r in Rows) { h += r.Strip.PreferredSize.Height; w = Math.Max(w, r.Strip.PreferredSize.Width); } return new Size(Dock == DockStyle.None ? w : Width, Math.Max(h, 1)); }
  }
}

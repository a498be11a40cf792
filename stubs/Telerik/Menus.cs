// Stand-in for Telerik UI for WinForms: menus (RadMenu over MenuStrip, RadDropDownMenu / RadContextMenu over
// ContextMenuStrip), their items (native ToolStripMenuItem underneath) and RadStatusStrip over StatusStrip.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;

namespace Telerik.WinControls.UI
{
  public class RadButtonItem : RadItem
  {
    Image image; DisplayStyle displayStyle = DisplayStyle.ImageAndText;
    public Image Image { get { return image; } set { image = value; UpdateNative(); } }
    public DisplayStyle DisplayStyle { get { return displayStyle; } set { displayStyle = value; UpdateNative(); } }
    public TextImageRelation TextImageRelation { get; set; }
    public ContentAlignment ImageAlignment { get; set; }
    public ContentAlignment TextAlignment { get; set; }
    public Color BorderHighlightColor { get; set; }
    public int ImageIndex { get; set; } = -1;
    public bool IsPressed { get; protected set; }
    protected override void SyncNative(ToolStripItem item)
    {
      base.SyncNative(item);
      item.Image = image;
      item.DisplayStyle = displayStyle == DisplayStyle.Image ? ToolStripItemDisplayStyle.Image : displayStyle == DisplayStyle.Text ? ToolStripItemDisplayStyle.Text : displayStyle == DisplayStyle.None ? ToolStripItemDisplayStyle.None : ToolStripItemDisplayStyle.ImageAndText;
    }
  }

  public interface IHierarchicalItem { IHierarchicalItem HierarchyParent { get; } }

  public class RadMenuItemBase : RadButtonItem, IHierarchicalItem
  {
    readonly RadItemOwnerCollection items = new RadItemOwnerCollection();
    public event CancelEventHandler DropDownOpening;
    public event EventHandler DropDownOpened;
    public event EventHandler DropDownClosed;
    public RadMenuItemBase()
    {
      items.Inserted = (i, item) => { if (item is RadMenuItemBase m) { m.HierarchyParent = this; m.OwnerItems = items; } if (HasNative) ((ToolStripMenuItem)Native).DropDownItems.Insert(Math.Min(i, ((ToolStripMenuItem)Native).DropDownItems.Count), item.Native); };
      items.Removed = item => { if (item is RadMenuItemBase m) m.HierarchyParent = null; if (HasNative) ((ToolStripMenuItem)Native).DropDownItems.Remove(item.Native); };
    }
    public RadItemOwnerCollection Items { get { return items; } }
    public IHierarchicalItem HierarchyParent { get; internal set; }
    internal RadItemOwnerCollection OwnerItems;
    public bool IsRootItem { get { return !(HierarchyParent is RadMenuItemBase); } }
    public RadItem Next { get { int i = OwnerItems == null ? -1 : OwnerItems.IndexOf(this); return i >= 0 && i + 1 < OwnerItems.Count ? OwnerItems[i + 1] : null; } }
    public RadItem Previous { get { int i = OwnerItems == null ? -1 : OwnerItems.IndexOf(this); return i > 0 ? OwnerItems[i - 1] : null; } }
    protected override ToolStripItem CreateNative()
    {
      ToolStripMenuItem t = new ToolStripMenuItem();
      foreach (RadItem i in items) t.DropDownItems.Add(i.Native);
      // Setting Cancel in a DropDownOpening handler has no effect in this stub, because the
      // arguments are discarded and the drop-down opens anyway; in Telerik, a cancelled
      // DropDownOpening keeps the drop-down closed.
      t.DropDownOpening += (s, e) => { CancelEventArgs a = new CancelEventArgs(); DropDownOpening?.Invoke(this, a); };
      t.DropDownOpened += (s, e) => DropDownOpened?.Invoke(this, e);
      t.DropDownClosed += (s, e) => DropDownClosed?.Invoke(this, e);
      return t;
    }
    IHierarchicalItem IHierarchicalItem.HierarchyParent { get { return HierarchyParent; } }
    internal override void Load() { base.Load(); foreach (RadItem i in items) i.Load(); }
  }

  public class RadMenuItem : RadMenuItemBase
  {
    bool isChecked;
    public RadMenuItem() { }
    public RadMenuItem(string text) { Text = text; }
    public RadMenuItem(string text, object tag) { Text = text; Tag = tag; }
    public event StateChangedEventHandler ToggleStateChanged;
    public bool IsChecked { get { return isChecked; } set { if (isChecked == value) return; isChecked = value; UpdateNative(); ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(ToggleState)); } }
    public ToggleState ToggleState { get { return isChecked ? ToggleState.On : ToggleState.Off; } set { IsChecked = value == ToggleState.On; } }
    public RadDirection PopupDirection { get; set; }
    public Image DropDownHeaderImage { get; set; }
    public Font DescriptionFont { get; set; }
    public AccessibleRole AccessibleRole { get; set; }
    public Color ShadowColor { get; set; }
    public bool RightToLeft { get; set; }
    public RadFitToSizeMode FitToSizeMode { get; set; }
    protected override void SyncNative(ToolStripItem item)
    {
      base.SyncNative(item);
      ToolStripMenuItem m = (ToolStripMenuItem)item;
      m.Checked = isChecked;
      // The first shortcut of the item becomes the menu item's shortcut keys (the form runs them).
      if (Shortcuts.Count > 0 && Shortcuts[0].KeyMappings.Length > 0) try { m.ShortcutKeys = Shortcuts[0].Modifiers | Shortcuts[0].KeyMappings[0]; } catch (System.ComponentModel.InvalidEnumArgumentException) { }
    }
  }

  public class RadMenuSeparatorItem : RadMenuItemBase
  {
    protected override ToolStripItem CreateNative() { return new ToolStripSeparator(); }
    protected override void SyncNative(ToolStripItem item) { item.Visible = Visibility == ElementVisibility.Visible; }
  }

  public class RadMenuButtonItem : RadMenuItemBase
  {
    public RadMenuButtonItem() { }
    public RadMenuButtonItem(string text) { Text = text; }
    public RadButtonElement ButtonElement { get; } = new RadButtonElement();
  }

  internal static class MenuItems
  {
    /// <summary>Ties a Telerik item collection to a WinForms one and records the siblings of each menu item.</summary>
    internal static void Bind(RadItemOwnerCollection items, ToolStripItemCollection target, IHierarchicalItem parent)
    {
      items.Inserted = (i, item) =>
      {
        if (parent is Control c && c.Created) item.Load();
        if (item is RadMenuItemBase m) { m.HierarchyParent = parent; m.OwnerItems = items; }
        target.Insert(Math.Min(i, target.Count), item.Native);
      };
      items.Removed = item => { if (item is RadMenuItemBase m) { m.HierarchyParent = null; m.OwnerItems = null; } target.Remove(item.Native); };
    }
  }

  public class RadMenuElement : LightVisualElement { }

  /// <summary>Main menu over MenuStrip.</summary>
  public class RadMenu : MenuStrip, ISupportInitialize, IHierarchicalItem
  {
    readonly RadItemOwnerCollection items = new RadItemOwnerCollection();
    readonly RadMenuElement element = new RadMenuElement();
    public RadMenu() { MenuItems.Bind(items, base.Items, this); host = new RadHost(this, () => element); }
    public new RadItemOwnerCollection Items { get { return items; } }
    public RadMenuElement MenuElement { get { return element; } }
    /// <summary>
    /// Orientation is only stored, and the strip stays horizontal; in Telerik, a vertical RadMenu
    /// lays its items out in a column.
    /// </summary>
    public new Orientation Orientation { get; set; }
    IHierarchicalItem IHierarchicalItem.HierarchyParent { get { return null; } }
    protected override void OnCreateControl() { base.OnCreateControl(); foreach (RadItem i in items) i.Load(); }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }

  /// <summary>Pop-up menu over ContextMenuStrip.</summary>
  public partial class RadDropDownMenu : ContextMenuStrip, IHierarchicalItem
  {
    readonly RadItemOwnerCollection items = new RadItemOwnerCollection();
    public RadDropDownMenu() { MenuItems.Bind(items, base.Items, this); }
    /// <summary>
    /// The owner element is ignored here; in Telerik, it becomes the menu's owner element.
    /// </summary>
    public RadDropDownMenu(RadElement owner) : this() { }
    public event CancelEventHandler DropDownOpening { add { Opening += value; } remove { Opening -= value; } }
    public new RadItemOwnerCollection Items { get { return items; } }
    public string ThemeName { get; set; }
    // Pop-up looks: kept as values.
    public AlignmentCorrectionMode HorizontalAlignmentCorrectionMode { get; set; }
    public AlignmentCorrectionMode VerticalAlignmentCorrectionMode { get; set; }
    public bool RollOverItemSelection { get; set; }
    public bool ProcessKeyboard { get; set; }
    public new Size Minimum { get; set; }
    public new Size Maximum { get; set; }
    public SizeF LastShowDpiScaleFactor { get; set; }
    public FitToScreenModes FitToScreenMode { get; set; }
    public FadeAnimationType FadeAnimationType { get; set; }
    public float FadeAnimationSpeed { get; set; }
    public int FadeAnimationFrames { get; set; }
    public bool EnableAeroEffects { get; set; }
    public RadEasingType EasingType { get; set; }
    public new bool DropShadow { get; set; }
    public RadDirection DropDownAnimationDirection { get; set; }
    public PopupAnimationTypes AnimationType { get; set; }
    public int AnimationFrames { get; set; }
    public bool AnimationEnabled { get; set; }
    public new void Show(Control control, Point location) { base.Show(control, location); }
    public void Show(Control control, int x, int y) { base.Show(control, new Point(x, y)); }
    public new void Show(Point screenLocation) { base.Show(screenLocation); }
    public void Show(RadItem item, int x, int y) { if (item.Native.Owner != null) base.Show(item.Native.Owner, new Point(item.Native.Bounds.X + x, item.Native.Bounds.Y + y)); }
    protected override void OnOpening(CancelEventArgs e) { foreach (RadItem i in items) i.Load(); base.OnOpening(e); }
    IHierarchicalItem IHierarchicalItem.HierarchyParent { get { return null; } }
  }
  public enum AlignmentCorrectionMode { None, Smooth, SnapToEdges, SnapToOuterEdges }
  [Flags] public enum FitToScreenModes { None = 0, FitWidth = 1, FitHeight = 2 }
  public enum FadeAnimationType { None, FadeIn, FadeOut }
  public enum RadDirection { Left, Right, Up, Down }
  [Flags] public enum PopupAnimationTypes { None = 0, Fade = 1, Easing = 2 }

  public class RadContextMenu : Component
  {
    readonly RadDropDownMenu menu = new RadDropDownMenu();
    public RadContextMenu() { }
    public RadContextMenu(IContainer container) { container?.Add(this); }
    public RadDropDownMenu DropDown { get { return menu; } }
    public RadItemOwnerCollection Items { get { return menu.Items; } }
    public string ThemeName { get; set; }
    public event CancelEventHandler DropDownOpening { add { menu.Opening += value; } remove { menu.Opening -= value; } }
    /// <summary>
    /// Removing a handler does nothing in this stub, so a handler once added keeps firing on every
    /// close; a Telerik event unsubscribes the handler. Each add also wraps the handler in a new
    /// delegate.
    /// </summary>
    public event EventHandler DropDownClosed { add { menu.Closed += (s, e) => value(s, e); } remove { } }
    public void Show(Point screenLocation) { menu.Show(screenLocation); }
    public void Show(Control control, int x, int y) { menu.Show(control, new Point(x, y)); }
    public void Show(Control control, Point location) { menu.Show(control, location); }
    public void Show(RadItem item, int x, int y) { menu.Show(item, x, y); }
  }

  public class RadContextMenuManager : Component
  {
    public RadContextMenuManager() { }
    public RadContextMenuManager(IContainer container) { container?.Add(this); }
  }

  /// <summary>Status bar over StatusStrip.</summary>
  public class RadStatusStrip : StatusStrip, ISupportInitialize
  {
    readonly RadItemOwnerCollection items = new RadItemOwnerCollection();
    public RadStatusStrip() { items.BindTo(base.Items); host = new RadHost(this, () => new LightVisualElement()); }
    public new RadItemOwnerCollection Items { get { return items; } }
    public void SetSpring(RadItem item, bool spring) { if (item.Native is ToolStripStatusLabel l) l.Spring = spring; }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }
}

// Stand-in for Telerik UI for WinForms (Telerik.WinControls): the element model, base control, enums and
// shared event types that the suite's code calls, built on System.Windows.Forms.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Telerik.WinControls
{
  public enum ElementVisibility { Visible, Hidden, Collapsed }
  public enum DisplayStyle { None, Text, Image, ImageAndText }
  public enum RadDropDownStyle { DropDown, DropDownList }
  public enum RadGridViewBeginEditMode { BeginEditOnClick, BeginEditOnKeystroke, BeginEditOnKeystrokeOrF2, BeginEditOnEnter, BeginEditProgrammatically }
  public enum RadAutoSizeMode { Auto, WrapAroundChildren, FitToAvailableSize }
  [Flags] public enum ValueResetFlags { None = 0, Local = 1, Style = 2, Animation = 4, All = 7 }
  public enum RadEasingType { Linear, InQuad, OutQuad, InOutQuad }
  public enum GradientStyles { Solid, Linear, Radial, Glass, OfficeGlass, OfficeGlassRect, Vista, Gel, Gradient }
  public enum RadFitToSizeMode { FitToParentContent, FitToParentPadding, FitToParentBounds }

  public delegate void TextChangingEventHandler(object sender, TextChangingEventArgs e);
  public class TextChangingEventArgs : CancelEventArgs
  {
    public TextChangingEventArgs(string oldValue, string newValue) { OldValue = oldValue; NewValue = newValue; }
    public string OldValue { get; set; }
    public string NewValue { get; set; }
  }

  public delegate void ToolTipTextNeededEventHandler(object sender, ToolTipTextNeededEventArgs e);
  public class ToolTipTextNeededEventArgs : EventArgs
  {
    public ToolTipTextNeededEventArgs(string text) { ToolTipText = text; }
    public string ToolTipText { get; set; }
  }

  public class RadPropertyChangedEventArgs : EventArgs
  {
    public RadPropertyChangedEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
    public object OldValue { get; private set; }
    public object NewValue { get; private set; }
  }

  /// <summary>Children of an element.</summary>
  public class RadElementCollection : Collection<RadElement>
  {
    readonly RadElement owner;
    public RadElementCollection(RadElement owner) { this.owner = owner; }
    protected override void InsertItem(int index, RadElement item) { item.Parent = owner; base.InsertItem(index, item); }
    protected override void RemoveItem(int index) { this[index].Parent = null; base.RemoveItem(index); }
  }

  /// <summary>A node of the element tree: here it holds the values the code sets; drawing is done by the WinForms control that owns it.</summary>
  public class RadElement : IDisposable
  {
    RadElementCollection children;
    ElementVisibility visibility;
    bool enabled = true;
    public RadElement() { }
    public RadElementCollection Children { get { return children ?? (children = new RadElementCollection(this)); } }
    public RadElement Parent { get; internal set; }
    public RadElement GetChildAt(int index) { return Children[index]; }
    public string Name { get; set; }
    public object Tag { get; set; }
    public string Class { get; set; }
    public bool IsDisposed { get; private set; }
    public virtual bool AutoSize { get; set; }
    public Size Size { get; set; }
    public Size MinSize { get; set; }
    public Size MaxSize { get; set; }
    public Padding Margin { get; set; }
    public Padding Padding { get; set; }
    public bool StretchHorizontally { get; set; }
    public bool StretchVertically { get; set; }
    public ContentAlignment Alignment { get; set; }
    public RadAutoSizeMode AutoSizeMode { get; set; }
    public SizeF DesiredSize { get; protected set; }
    public bool ClipDrawing { get; set; }
    public bool UseCompatibleTextRendering { get; set; }
    public string AccessibleName { get; set; }
    public string AccessibleDescription { get; set; }
    public virtual string ToolTipText { get; set; }
    public Rectangle Bounds { get; set; }
    public RadElementTree ElementTree { get; internal set; }

    public ElementVisibility Visibility
    {
      get { return visibility; }
      set { if (visibility == value) return; visibility = value; OnVisibilityChanged(); }
    }
    public virtual bool Enabled
    {
      get { return enabled; }
      set
      {
        if (enabled == value) return;
        bool old = enabled; enabled = value;
        OnEnabledChanged(new RadPropertyChangedEventArgs(old, value));
      }
    }
    public bool Visible { get { return visibility == ElementVisibility.Visible; } set { Visibility = value ? ElementVisibility.Visible : ElementVisibility.Collapsed; } }
    protected virtual void OnVisibilityChanged() { }
    public event EventHandler Click;
    protected virtual void OnClick(EventArgs e) { Click?.Invoke(this, e); }
    protected virtual void OnEnabledChanged(RadPropertyChangedEventArgs e) { }
    protected virtual Type ThemeEffectiveType { get { return GetType(); } }
    protected internal virtual void OnLoaded() { }
    bool loaded;
    /// <summary>Runs OnLoaded once, when the control that shows the element is created (or the element joins a created one).</summary>
    internal virtual void Load() { if (!loaded) { loaded = true; OnLoaded(); } foreach (RadElement c in Children) c.Load(); }
    protected virtual SizeF MeasureOverride(SizeF availableSize) { return availableSize; }
    protected virtual SizeF ArrangeOverride(SizeF finalSize) { return finalSize; }
    public void Arrange(RectangleF finalRect) { Bounds = Rectangle.Round(finalRect); ArrangeOverride(finalRect.Size); }
    public void Measure(SizeF availableSize) { DesiredSize = MeasureOverride(availableSize); }
    /// <summary>
    /// Resetting a value does nothing in this stub, so a value set earlier stays as it was; in
    /// Telerik, ResetValue clears the element's value of that RadProperty at the given level
    /// (local, style or animation).
    /// </summary>
    public void ResetValue(object property) { }
    public void ResetValue(object property, ValueResetFlags flags) { }
    /// <summary>
    /// Setting a value through a property key does nothing here, unlike Telerik, where SetValue
    /// stores the value for that RadProperty on the element; code that sets ForeColor through
    /// SetValue sees no change in the ForeColor getter.
    /// </summary>
    public void SetValue(object property, object value) { }
    /// <summary>
    /// Invalidate, UpdateLayout and the SuspendLayout/ResumeLayout pair have empty bodies in this
    /// stub, whereas Telerik repaints the element and lays out the element tree again; here
    /// painting and layout are left to the owning WinForms control.
    /// </summary>
    public virtual void Invalidate() { }
    public void UpdateLayout() { }
    public void SuspendLayout() { }
    public void ResumeLayout(bool performLayout) { }
    public virtual void Dispose() { IsDisposed = true; }
  }

  public class RadElementTree
  {
    public RadElementTree(Control control) { Control = control; }
    public Control Control { get; private set; }
    public RootRadElement RootElement { get; internal set; }
  }

  /// <summary>An element with the appearance values (kept as plain values).</summary>
  public class VisualElement : RadElement
  {
    public virtual Color BackColor { get; set; }
    public virtual Color ForeColor { get; set; }
    public virtual Font Font { get; set; }
    public SmoothingMode SmoothingMode { get; set; }
    public double Opacity { get; set; } = 1;
    public Color BorderColor { get; set; }
    public float BorderWidth { get; set; }
    public bool DrawBorder { get; set; }
    public bool DrawFill { get; set; }
    public GradientStyles GradientStyle { get; set; }
    /// <summary>
    /// These keys are plain strings in this stub, while Telerik exposes them as RadProperty
    /// objects; because SetValue and ResetValue ignore their key here, passing these keys changes
    /// nothing.
    /// </summary>
    public static readonly object ForeColorProperty = "ForeColor", BackColorProperty = "BackColor", FontProperty = "Font";
  }

  public class RootRadElement : VisualElement
  {
    /// <summary>The control of the tree: enabling the root enables the control.</summary>
    internal Control Owner;
    protected override void OnEnabledChanged(RadPropertyChangedEventArgs e) { base.OnEnabledChanged(e); if (Owner != null) Owner.Enabled = Enabled; }
    public bool ApplyShapeToControl { get; set; }
    public Rectangle ControlBounds { get; set; }
    public Color BorderHighlightColor { get; set; }
    public Color FocusBorderColor { get; set; }
    public int FocusBorderWidth { get; set; }
    public Size DefaultSize { get; set; }
    public bool UseDefaultDisabledPaint { get; set; }
  }

  /// <summary>An element that the user works with: text, click and the native WinForms item that stands for it.</summary>
  public class RadItem : VisualElement
  {
    string text = "";
    ToolStripItem native;
    public event EventHandler DoubleClick;
    public event EventHandler TextChanged;
    public event MouseEventHandler MouseDown;
    public event MouseEventHandler MouseUp;
    public event KeyEventHandler KeyDown;
    public virtual string Text
    {
      get { return text; }
      set
      {
        if (text == (value ?? "")) return;
        text = value ?? ""; if (native != null) native.Text = text;
        OnTextChanged(EventArgs.Empty);
      }
    }
    public override string ToolTipText { get { return base.ToolTipText; } set { base.ToolTipText = value; if (native != null) native.ToolTipText = value; } }
    public Keys Shortcut { get; set; }
    RadShortcutCollection shortcuts;
    public RadShortcutCollection Shortcuts { get { if (shortcuts == null) shortcuts = new RadShortcutCollection { Changed = UpdateNative }; return shortcuts; } }
    public void Focus() { if (native != null && native.Owner != null) native.Select(); }
    public void Select() { Focus(); }
    public virtual void PerformClick() { OnClick(EventArgs.Empty); }
    protected virtual void OnDoubleClick(EventArgs e) { DoubleClick?.Invoke(this, e); }
    protected virtual void OnTextChanged(EventArgs e) { TextChanged?.Invoke(this, e); }
    protected virtual void OnMouseDown(MouseEventArgs e) { MouseDown?.Invoke(this, e); }
    protected virtual void OnMouseUp(MouseEventArgs e) { MouseUp?.Invoke(this, e); }
    protected virtual void OnKeyDown(KeyEventArgs e) { KeyDown?.Invoke(this, e); }

    /// <summary>The WinForms item that shows this item in a strip or menu.</summary>
    public ToolStripItem Native
    {
      get
      {
        if (native == null)
        {
          native = CreateNative();
          native.Tag = this;
          native.Text = text;
          native.ToolTipText = ToolTipText;
          native.Click += (s, e) => OnClick(e);
          native.DoubleClick += (s, e) => OnDoubleClick(e);
          native.MouseDown += (s, e) => OnMouseDown(e);
          native.MouseUp += (s, e) => OnMouseUp(e);
          SyncNative(native);
        }
        return native;
      }
    }
    internal bool HasNative { get { return native != null; } }
    protected virtual ToolStripItem CreateNative() { return new ToolStripLabel(); }
    protected virtual void SyncNative(ToolStripItem item)
    {
      item.Enabled = Enabled;
      item.Visible = Visibility == ElementVisibility.Visible;
      if (Font != null) item.Font = Font;
      if (!ForeColor.IsEmpty) item.ForeColor = ForeColor;
    }
    protected void UpdateNative() { if (native != null) SyncNative(native); }
    protected override void OnVisibilityChanged() { base.OnVisibilityChanged(); UpdateNative(); }
    protected override void OnEnabledChanged(RadPropertyChangedEventArgs e) { base.OnEnabledChanged(e); UpdateNative(); }
    public override Font Font { get { return base.Font; } set { base.Font = value; UpdateNative(); } }
    public override Color ForeColor { get { return base.ForeColor; } set { base.ForeColor = value; UpdateNative(); } }
    public override void Dispose() { base.Dispose(); if (native != null) native.Dispose(); }
  }

  public class RadShortcut
  {
    public RadShortcut(Keys modifiers, params Keys[] keys) { Modifiers = modifiers; KeyMappings = keys; }
    public Keys Modifiers { get; private set; }
    public Keys[] KeyMappings { get; private set; }
  }
  public class RadShortcutCollection : Collection<RadShortcut>
  {
    internal Action Changed;
    protected override void InsertItem(int index, RadShortcut item) { base.InsertItem(index, item); Changed?.Invoke(); }
    protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(); }
  }

  /// <summary>Items of an owner (menu, strip, item); the owner puts their native items in its WinForms collection.</summary>
  public class RadItemOwnerCollection : Collection<RadItem>
  {
    internal Action<int, RadItem> Inserted;
    internal Action<RadItem> Removed;
    public RadItemOwnerCollection() { }
    public void AddRange(params RadItem[] items) { foreach (RadItem i in items) Add(i); }
    public void AddRange(IEnumerable<RadItem> items) { foreach (RadItem i in items) Add(i); }
    public RadItem this[string name] { get { foreach (RadItem i in this) if (i.Name == name) return i; return null; } }
    protected override void InsertItem(int index, RadItem item) { base.InsertItem(index, item); Inserted?.Invoke(index, item); }
    protected override void RemoveItem(int index) { RadItem item = this[index]; base.RemoveItem(index); Removed?.Invoke(item); }
    protected override void ClearItems() { List<RadItem> old = new List<RadItem>(this); base.ClearItems(); foreach (RadItem i in old) Removed?.Invoke(i); }
    protected override void SetItem(int index, RadItem item) { RemoveItem(index); InsertItem(index, item); }
    /// <summary>Keeps a WinForms item collection in step with this one.</summary>
    internal void BindTo(ToolStripItemCollection target)
    {
      Inserted = (i, item) => target.Insert(Math.Min(i, target.Count), item.Native);
      Removed = item => target.Remove(item.Native);
      foreach (RadItem item in this) target.Add(item.Native);
    }
  }
  public class RadItemCollection : RadItemOwnerCollection { }

  /// <summary>Base of the stand-in controls that are not a WinForms control of their own kind.</summary>
  public class RadControl : ScrollableControl, ISupportInitialize
  {
    public static bool EnableDpiScaling { get; set; } = true;
    RootRadElement root;
    bool loaded;
    public RadControl() { ElementTree = new RadElementTree(this); }
    public RadElementTree ElementTree { get; private set; }
    public RootRadElement RootElement { get { if (root == null) { root = new RootRadElement { Owner = this }; ElementTree.RootElement = root; CreateChildItems(root); } return root; } }
    protected virtual void CreateChildItems(RadElement parent) { }
    public RadElement GetChildAt(int index) { return RootElement.GetChildAt(index); }
    /// <summary>
    /// The setter ignores its value, so the theme class name is always the full type name; in
    /// Telerik, the value set here is the one used to look up the control's theme.
    /// </summary>
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } }
    /// <summary>
    /// ThemeName is only stored and no theme is applied to the control, unlike Telerik, which
    /// applies the named theme when this is set.
    /// </summary>
    public string ThemeName { get; set; }
    public virtual void BeginInit() { }
    public virtual void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { RootElement.Load(); }
    protected override void OnCreateControl()
    {
      base.OnCreateControl();
      if (!loaded) { loaded = true; OnLoad(Size); }
    }
  }

  public class ThemeResolutionService
  {
    /// <summary>
    /// The application theme name is only stored here; in Telerik, setting it applies that theme to
    /// the application's controls.
    /// </summary>
    public static string ApplicationThemeName { get; set; }
    /// <summary>
    /// Loading a theme package has an empty body in this stub; Telerik reads the named resource and
    /// registers the themes it holds.
    /// </summary>
    public static void LoadPackageResource(string resource) { }
  }

  public class RadThemeManager
  {
    public static RadThemeManager Instance { get; } = new RadThemeManager();
  }

  /// <summary>Tool tip: System.Windows.Forms.ToolTip.</summary>
  public class RadToolTip : ToolTip { }
}

namespace Telerik.WinControls.Enumerations
{
  public enum ToggleState { Off, On, Indeterminate }
  public enum SortStyle { None, Ascending, Descending }
  public enum TickStyles { None, TopLeft, BottomRight, Both }
}

namespace Telerik.WinControls.Primitives
{
  public class BasePrimitive : VisualElement { }
  public class BorderPrimitive : BasePrimitive
  {
    public float Width { get { return BorderWidth; } set { BorderWidth = value; } }
  }
  public class FillPrimitive : BasePrimitive
  {
  }
  public class TextPrimitive : BasePrimitive { public string Text { get; set; } }
  public class ImagePrimitive : BasePrimitive { public Image Image { get; set; } }
}

namespace Telerik.WinControls.Layouts { public class StackLayoutPanel : RadElement { public Orientation Orientation { get; set; } } }
// Namespaces that files import without using a type of them (a namespace exists only with a type in it).
namespace Telerik.WinControls.Styles { internal static class NamespaceMarker { } }
namespace Telerik.WinControls.Themes { internal static class NamespaceMarker { } }
namespace Telerik.WinControls.RadDock { internal static class NamespaceMarker { } }
namespace Telerik.WinControls.RadForm { internal static class NamespaceMarker { } }
namespace Telerik.WinControls.GridView { internal static class NamespaceMarker { } }
namespace Telerik.WinControls.UI.Gallery { internal static class NamespaceMarker { } }
namespace Telerik.Charting { internal static class NamespaceMarker { } }
namespace TelerikData { internal static class NamespaceMarker { } }

// Stand-in for Telerik UI for WinForms: RadForm and ShapedForm (System.Windows.Forms.Form; RadForm's Validate commits the focused grid's edit),
// localization providers and the data event types shared by the list controls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WinControls.UI
{
  public class RadFormElement : LightVisualElement
  {
  }

  public partial class RadForm : Form, ISupportInitialize
  {
    readonly RadFormElement element = new RadFormElement();
    public RadForm() { host = new RadHost(this, () => element); SetStyle(ControlStyles.SupportsTransparentBackColor, true); }
    public RadFormElement FormElement { get { return element; } }
    public bool IsDesignMode { get { return DesignMode; } }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    /// <summary>
    /// The ThemeClassName setter discards its value, and ThemeName is only stored, so no theme is
    /// applied, unlike Telerik, where setting ThemeName restyles the form.
    /// </summary>
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected override void OnLoad(EventArgs e) { host.Load(); base.OnLoad(e); }
    // Mono's ContainerControl.Validate does nothing ("not yet implemented"): as on .NET, validating the focused grid
    // commits its pending cell edit to the bound item.
    public new bool Validate() { for (Control c = ActiveControl; c != null; c = c.Parent) if (c is RadGridView g) return g.EndEdit() && base.Validate(); return base.Validate(); }
  }

  public class ShapedForm : Form, ISupportInitialize
  {
    public ShapedForm() { }
    /// <summary>
    /// BorderColor and BorderWidth are only stored and no border is drawn, unlike Telerik's
    /// ShapedForm, which paints its border with them.
    /// </summary>
    public Color BorderColor { get; set; }
    public int BorderWidth { get; set; }
    public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }
}

namespace Telerik.WinControls.UI.Data
{
  public delegate void PositionChangedEventHandler(object sender, PositionChangedEventArgs e);
  public class PositionChangedEventArgs : EventArgs
  {
    public PositionChangedEventArgs(int position) { Position = position; }
    public int Position { get; private set; }
  }
  public delegate void PositionChangingEventHandler(object sender, PositionChangingCancelEventArgs e);
  public class PositionChangingCancelEventArgs : CancelEventArgs
  {
    public PositionChangingCancelEventArgs(int position) { Position = position; }
    public int Position { get; private set; }
  }
  public class ValueChangedEventArgs : EventArgs
  {
    public ValueChangedEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
    public object OldValue { get; private set; }
    public object NewValue { get; private set; }
  }
}

namespace Telerik.WinControls.Localization
{
  public class LocalizationProvider<T> where T : class, new()
  {
    static T current;
    public static T CurrentProvider { get { return current ?? (current = new T()); } set { current = value; } }
  }
}

namespace Telerik.WinControls.UI.Localization
{
  /// <summary>Texts of the grid: the default texts that this stand-in's grid menus show.</summary>
  public class RadGridLocalizationProvider
  {
    static readonly Dictionary<string, string> defaults = new Dictionary<string, string>
    {
      { RadGridStringId.SortAscendingMenuItem, "Sort Ascending" }, { RadGridStringId.SortDescendingMenuItem, "Sort Descending" },
      { RadGridStringId.ClearSortingMenuItem, "Clear Sorting" }, { RadGridStringId.HideMenuItem, "Hide Column" },
      { RadGridStringId.ColumnChooserMenuItem, "Column Chooser" }, { RadGridStringId.BestFitMenuItem, "Best Fit" },
      { RadGridStringId.CopyMenuItem, "Copy" }, { RadGridStringId.DeleteRowMenuItem, "Delete Row" },
      { RadGridStringId.NoDataText, "No data to display" }, { RadGridStringId.AddNewRowString, "Click here to add a new row" },
    };
    /// <summary>
    /// Only these ten ids have text here and any other id gives an empty string, while Telerik's
    /// provider returns its default English text for every grid string.
    /// </summary>
    public virtual string GetLocalizedString(string id) { string s; return defaults.TryGetValue(id, out s) ? s : string.Empty; }
  }
  public static class RadGridStringId
  {
    public const string SortAscendingMenuItem = "SortAscendingMenuItem", SortDescendingMenuItem = "SortDescendingMenuItem",
      ClearSortingMenuItem = "ClearSortingMenuItem", HideMenuItem = "HideMenuItem", ColumnChooserMenuItem = "ColumnChooserMenuItem",
      BestFitMenuItem = "BestFitMenuItem", CopyMenuItem = "CopyMenuItem", DeleteRowMenuItem = "DeleteRowMenuItem",
      NoDataText = "NoDataText", AddNewRowString = "AddNewRowString";
  }
  public class RadDockLocalizationProvider
  {
    /// <summary>
    /// Every id gives an empty string in this stub, unlike Telerik, which returns its default
    /// English dock texts.
    /// </summary>
    public virtual string GetLocalizedString(string id) { return string.Empty; }
  }
}

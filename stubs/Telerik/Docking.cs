// Stand-in for Telerik UI for WinForms: RadDock. The dock is a split container of tab strips; each tab strip is
// a TabControl whose pages hold the dock windows; MDI child forms can be hosted as tabbed documents.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Telerik.WinControls.UI.Docking
{
  /// <summary>
  /// Models the dock with plain WinForms controls: each tab strip is a TabControl whose pages each
  /// wrap one dock window, and RadDock finds its strips and windows by walking its child controls.
  /// </summary>
  public enum SplitPanelSizeMode { Auto, Absolute, Relative, Fill }
  public enum DockState { Docked, TabbedDocument, Hidden, AutoHide, Floating }
  public enum DockType { ToolWindow, Document }
  public enum DockPosition { Left, Top, Right, Bottom, Fill }
  public enum DockWindowCloseAction { Close, CloseAndDispose, Hide }
  [Flags] public enum ToolStripCaptionButtons { None = 0, Close = 1, AutoHide = 2, SystemMenu = 4, All = 7 }
  [Flags] public enum DocumentStripButtons { None = 0, Close = 1, ActiveWindowList = 2, SystemMenu = 4, All = 7 }

  /// <summary>A window of the dock (a panel shown as a tab of its strip).</summary>
  public class DockWindow : Panel, ISupportInitialize
  {
    public DockWindow() { host = new RadHost(this, () => new RadPanelElement()); }
    public DockWindow(string text) : this() { Text = text; }
    DockState dockState;
    internal DockTabStrip Home;
    /// <summary>Hidden takes the window's tab away (its strip goes when it has none left); the other states show it docked.</summary>
    public DockState DockState
    {
      get { return dockState; }
      set { if (dockState == value) return; PreviousDockState = dockState; dockState = value; Home?.UpdateWindow(this); }
    }
    public DockState PreviousDockState { get; set; }
    public virtual DockType DockType { get { return DockType.ToolWindow; } }
    /// <summary>
    /// Defaults to Close for every window type here, whereas in Telerik a tool window defaults to
    /// Hide and a document window to CloseAndDispose.
    /// </summary>
    public DockWindowCloseAction CloseAction { get; set; }
    public DocumentStripButtons DocumentButtons { get; set; }
    public ToolStripCaptionButtons ToolCaptionButtons { get; set; }
    public string Caption { get; set; }
    public Image Image { get; set; }
    public RadDock DockManager { get { Control c = Parent; while (c != null && !(c is RadDock)) c = c.Parent; return (RadDock)c; } }
    public DockTabStrip TabStrip { get { Control c = Parent; while (c != null && !(c is DockTabStrip)) c = c.Parent; return (DockTabStrip)c; } }
    [Browsable(true)] public override string Text { get { return base.Text; } set { base.Text = value; if (Parent is TabPage p) p.Text = value; } }
    public void Close() { DockManager?.CloseWindow(this); }
    public void EnsureVisible() { TabStrip?.Select(this); }
    /// <summary>Brings the window's tab forward (and its form, for a host window).</summary>
    public new void Select() { RadDock d = DockManager; if (d != null) d.ActivateWindow(this); else EnsureVisible(); base.Select(); }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    /// <summary>
    /// The setter ignores its value, so the name is always the type's full name; in Telerik a set
    /// name replaces that default.
    /// </summary>
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    /// <summary>
    /// Both do nothing here; in Telerik they suspend and resume the control's initialization.
    /// </summary>
    public void BeginInit() { } public void EndInit() { }
  }
  public class ToolWindow : DockWindow { public ToolWindow() { } public ToolWindow(string text) : base(text) { } }
  public class DocumentWindow : DockWindow
  {
    public DocumentWindow() { }
    public DocumentWindow(string text) : base(text) { }
    public override DockType DockType { get { return DockType.Document; } }
  }
  /// <summary>Document window that hosts a form (MDI child or AddDocument(form)).</summary>
  public class HostWindow : DocumentWindow
  {
    public HostWindow() { }
    public HostWindow(Control content) { LoadContent(content); }
    public Control Content { get; private set; }
    public Form MdiChild { get { return Content as Form; } }
    public void LoadContent(Control content)
    {
      Content = content; Text = content.Text; Name = content.Name;
      if (content is Form f) { f.TopLevel = false; f.FormBorderStyle = FormBorderStyle.None; f.FormClosed += (s, e) => { DockManager?.RemoveWindow(this); }; f.TextChanged += (s, e) => Text = f.Text; }
      content.Dock = DockStyle.Fill; Controls.Add(content); content.Visible = true;
    }
  }

  /// <summary>Tabs of dock windows: a TabControl filling the split panel.</summary>
  public class DockTabStrip : SplitPanel
  {
    internal readonly TabControl Tabs = new TabControl { Dock = DockStyle.Fill };
    public DockTabStrip() { base.Controls.Add(Tabs); Tabs.SelectedIndexChanged += (s, e) => DockManager?.OnActiveChanged(ActiveWindow); }
    public RadDock DockManager { get { Control c = Parent; while (c != null && !(c is RadDock)) c = c.Parent; return (RadDock)c; } }
    protected override void OnControlAdded(ControlEventArgs e)
    {
      base.OnControlAdded(e);
      if (e.Control is DockWindow w) { base.Controls.Remove(w); Add(w); }
    }
    internal void Add(DockWindow w)
    {
      TabPage p = new TabPage(w.Text) { Name = w.Name };
      w.Dock = DockStyle.Fill; p.Controls.Add(w); w.Home = this;
      if (w.DockState != DockState.Hidden) Tabs.TabPages.Add(p);
      Visible = Tabs.TabCount > 0 || this is DocumentTabStrip;
    }
    internal void UpdateWindow(DockWindow w)
    {
      TabPage p = w.Parent as TabPage;
      if (p == null) return;
      bool shown = p.Parent == Tabs;
      if (w.DockState == DockState.Hidden && shown) RemovePage(p);
      else if (w.DockState != DockState.Hidden && !shown) { Tabs.TabPages.Add(p); Tabs.SelectedTab = p; }
      Visible = Tabs.TabCount > 0 || this is DocumentTabStrip;
    }
    internal bool Remove(DockWindow w) { TabPage p = w.Parent as TabPage; if (p == null || p.Parent != Tabs) return false; RemovePage(p); p.Controls.Remove(w); w.Home = null; Visible = Tabs.TabCount > 0 || this is DocumentTabStrip; return true; }
    /// <summary>Mono's TabControl keeps its selected index past the end when a page goes: the last page's selection moves back first.</summary>
    void RemovePage(TabPage p) { if (Tabs.TabCount > 1 && Tabs.SelectedIndex == Tabs.TabCount - 1) Tabs.SelectedIndex = Tabs.TabCount - 2; Tabs.TabPages.Remove(p); }
    internal void Select(DockWindow w) { if (w.Parent is TabPage p) Tabs.SelectedTab = p; }
    public IEnumerable<DockWindow> Windows { get { return Tabs.TabPages.Cast<TabPage>().SelectMany(p => p.Controls.OfType<DockWindow>()); } }
    public DockWindow ActiveWindow { get { return Tabs.SelectedTab?.Controls.OfType<DockWindow>().FirstOrDefault(); } set { if (value != null) Select(value); } }
    public int SelectedIndex { get { return Tabs.SelectedIndex; } set { if (value < Tabs.TabCount) Tabs.SelectedIndex = value; } }
    /// <summary>
    /// TabStripVisible and ShowItemCloseButton are only stored. The tabs always show, and no close
    /// button is drawn on them, whereas in Telerik these hide the strip and add per-tab close
    /// buttons.
    /// </summary>
    public bool TabStripVisible { get; set; } = true;
    public bool ShowItemCloseButton { get; set; }
    public bool CanUpdateChildIndex { get; set; }
  }
  public class DocumentTabStrip : DockTabStrip { }
  public class ToolTabStrip : DockTabStrip
  {
  }
  public class DocumentContainer : RadSplitContainer { public DocumentContainer() { SizeInfo.SizeMode = SplitPanelSizeMode.Fill; } }

  public class DocumentManager
  {
    readonly RadDock dock;
    internal DocumentManager(RadDock dock) { this.dock = dock; }
    public DockWindow[] DocumentArray { get { return dock.Strips.OfType<DocumentTabStrip>().SelectMany(s => s.Windows).ToArray(); } }
    public DockWindow ActiveDocument { get { return dock.MainStrip?.ActiveWindow; } set { if (value != null) dock.ActivateWindow(value); } }
  }
  public class DockWindowEventArgs : EventArgs { public DockWindowEventArgs(DockWindow w) { DockWindow = w; } public DockWindow DockWindow { get; private set; } }
  public class DockWindowCancelEventArgs : CancelEventArgs { public DockWindowCancelEventArgs(DockWindow w) { NewWindow = w; } public DockWindow NewWindow { get; private set; } public DockWindow OldWindow { get; set; } }
  public delegate void DockWindowEventHandler(object sender, DockWindowEventArgs e);
  public delegate void DockWindowCancelEventHandler(object sender, DockWindowCancelEventArgs e);

  /// <summary>The dock: tab strips in split containers, documents in the main document container.</summary>
  public class RadDock : RadSplitContainer
  {
    DocumentContainer main; Form mdiForm; bool autoDetect;
    public event DockWindowEventHandler ActiveWindowChanged;
    public event DockWindowCancelEventHandler DockWindowClosing;
    public event DockWindowEventHandler DockWindowClosed;
    public RadDock() { DocumentManager = new DocumentManager(this); }
    public DocumentManager DocumentManager { get; private set; }
    public DocumentContainer MainDocumentContainer { get { return main; } set { main = value; } }
    public bool AutoDetectMdiChildren { get { return autoDetect; } set { autoDetect = value; HookMdi(); } }
    internal IEnumerable<DockTabStrip> Strips { get { return All(this).OfType<DockTabStrip>(); } }
    static IEnumerable<Control> All(Control c) { foreach (Control x in c.Controls) { yield return x; foreach (Control y in All(x)) yield return y; } }
    internal DocumentTabStrip MainStrip
    {
      get
      {
        DocumentTabStrip s = Strips.OfType<DocumentTabStrip>().FirstOrDefault();
        if (s != null) return s;
        if (main == null) { main = new DocumentContainer(); SplitPanels.Add(main); }
        s = new DocumentTabStrip(); main.SplitPanels.Add(s);
        return s;
      }
    }
    public DockWindowCollection DockWindows { get { return new DockWindowCollection(Strips.SelectMany(s => s.Windows).ToList()); } }
    public DockWindow ActiveWindow
    {
      get { DockTabStrip s = Strips.FirstOrDefault(t => t.ContainsFocus) ?? MainStrip; return s.ActiveWindow; }
      set { if (value != null) ActivateWindow(value); }
    }
    internal void OnActiveChanged(DockWindow w) { if (w != null) ActiveWindowChanged?.Invoke(this, new DockWindowEventArgs(w)); }
    public void ActivateWindow(DockWindow w)
    {
      w.EnsureVisible();
      if (w is HostWindow h && h.Content is Form f) f.Activate();
    }
    public void AddDocument(DockWindow window) { MainStrip.Add(window); window.DockState = DockState.TabbedDocument; ActivateWindow(window); }
    public HostWindow AddDocument(Control content) { HostWindow h = new HostWindow(content); AddDocument(h); return h; }
    public void DockWindow(DockWindow window, DockPosition position)
    {
      if (position == DockPosition.Fill) { AddDocument(window); return; }
      ToolTabStrip strip = new ToolTabStrip();
      strip.SizeInfo.SizeMode = SplitPanelSizeMode.Absolute; strip.SizeInfo.AbsoluteSize = new Size(200, 200);
      Controls.Add(strip);
      if (position == DockPosition.Left || position == DockPosition.Top) Controls.SetChildIndex(strip, 0);
      strip.Add(window); window.DockState = DockState.Docked;
    }
    public bool CloseWindow(DockWindow window)
    {
      if (DockWindowClosing != null) { DockWindowCancelEventArgs a = new DockWindowCancelEventArgs(window); DockWindowClosing(this, a); if (a.Cancel) return false; }
      if (window is HostWindow h && h.Content is Form f && !f.IsDisposed) { f.Close(); if (!f.IsDisposed && f.Visible) return false; }
      RemoveWindow(window);
      // Close disposes the window here just as CloseAndDispose does, whereas in Telerik Close
      // takes the window out without disposing it. Hide also takes the window off its strip, so it
      // drops out of DockWindows, where Telerik keeps it as a hidden window.
      if (window.CloseAction != DockWindowCloseAction.Hide) window.Dispose();
      return true;
    }
    internal void RemoveWindow(DockWindow window) { foreach (DockTabStrip s in Strips.ToList()) if (s.Remove(window)) { DockWindowClosed?.Invoke(this, new DockWindowEventArgs(window)); break; } }
    public bool CloseAllWindows() { foreach (DockWindow w in DocumentManager.DocumentArray.ToList()) if (!CloseWindow(w)) return false; return true; }
    protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); HookMdi(); }
    void HookMdi()
    {
      Form f = FindForm();
      if (!autoDetect || f == null || f == mdiForm) return;
      mdiForm = f;
      f.MdiChildActivate += (s, e) => { Form c = f.ActiveMdiChild; if (c != null && !(c.Parent is HostWindow)) BeginInvoke((Action)(() => HostMdiChild(c))); };
    }
    void HostMdiChild(Form child)
    {
      if (child.IsDisposed || child.Parent is HostWindow) return;
      child.Visible = false;
      DetachMdi(child);
      AddDocument(child);
    }
    /// <summary>Makes an MDI child an ordinary form again. Mono's MDI window manager leaves its form handlers
    /// behind when MdiParent is cleared; they are taken off here (no-op where the field is not there).</summary>
    static void DetachMdi(Form child)
    {
      const System.Reflection.BindingFlags Any = System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public;
      object wm = typeof(Form).GetField("window_manager", Any)?.GetValue(child);
      child.MdiParent = null;
      if (wm == null || wm.GetType().Name != "MdiWindowManager") return;
      string[,] handlers = { { "Closed", "FormClosed" }, { "TextChanged", "FormTextChangedHandler" }, { "SizeChanged", "FormSizeChangedHandler" }, { "LocationChanged", "FormLocationChangedHandler" }, { "VisibleChanged", "FormVisibleChangedHandler" } };
      for (int i = 0; i < handlers.GetLength(0); i++)
      {
        System.Reflection.MethodInfo m = wm.GetType().GetMethod(handlers[i, 1], Any);
        if (m != null) typeof(Form).GetEvent(handlers[i, 0]).RemoveEventHandler(child, Delegate.CreateDelegate(typeof(EventHandler), wm, m));
      }
    }
  }
  public class DockWindowCollection : System.Collections.ObjectModel.ReadOnlyCollection<DockWindow>
  {
    internal DockWindowCollection(IList<DockWindow> l) : base(l) { }
    public DockWindow this[string name] { get { return this.FirstOrDefault(w => w.Name == name); } }
  }
}

namespace Telerik.WinControls.UI.Localization
{
  public static class RadDockStringId { public const string DocumentCloseMenuItem = "DocumentCloseMenuItem"; }
}

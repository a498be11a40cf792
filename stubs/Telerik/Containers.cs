// Stand-in for Telerik UI for WinForms: RadPageView (over TabControl), RadSplitContainer / SplitPanel (panels
// laid out side by side with draggable gaps), RadTreeView (over TreeView).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;

namespace Telerik.WinControls.UI
{
  // ---------------- page view
  [Flags] public enum StripViewButtons { None = 0, LeftScroll = 1, RightScroll = 2, Scroll = 3, Close = 4, ItemList = 8, Auto = 16, VS2005Style = 11, All = 31 }
  public enum StripViewAlignment { Top, Bottom, Left, Right }
  public enum StripViewItemFitMode { None, Fill, Shrink, FillHeight, ShrinkAndFill }
  public enum PageViewMode { Strip, Stack, Outlook, ExplorerBar, Backstage, NavigationView }
  public class RadPageViewStripElement : LightVisualElement
  {
    internal TabControl Owner;
    /// <summary>
    /// StripButtons, ItemFitMode and ShowItemCloseButton are only stored here. The strip is a plain
    /// TabControl header that shows no scroll, list or close buttons and does not resize items,
    /// whereas Telerik's strip follows these settings.
    /// </summary>
    public StripViewButtons StripButtons { get; set; }
    public StripViewAlignment StripAlignment { get { return Owner == null ? StripViewAlignment.Top : (StripViewAlignment)Owner.Alignment; } set { if (Owner != null) Owner.Alignment = (TabAlignment)value; } }
    public StripViewItemFitMode ItemFitMode { get; set; }
    public bool ShowItemCloseButton { get; set; }
  }
  public class RadPageViewItem : LightVisualElement { }
  public class RadPageViewPage : TabPage
  {
    public RadPageViewPage() { }
    public RadPageViewPage(string text) : base(text) { }
    public string Title { get { return Text; } set { Text = value; } }
    /// <summary>
    /// Description and Image are only stored here. Telerik shows the image on the page's item in
    /// the strip.
    /// </summary>
    public string Description { get; set; }
    public Image Image { get; set; }
    public RadPageViewItem Item { get; } = new RadPageViewItem();
    public SizeF ItemSize { get; set; }
  }
  public class RadPageViewPageCollection : IEnumerable<RadPageViewPage>
  {
    readonly RadPageView owner;
    internal RadPageViewPageCollection(RadPageView owner) { this.owner = owner; }
    public int Count { get { return owner.TabPages.Count; } }
    public RadPageViewPage this[int index] { get { return (RadPageViewPage)owner.TabPages[index]; } }
    public RadPageViewPage this[string name] { get { return owner.TabPages.OfType<RadPageViewPage>().FirstOrDefault(p => p.Name == name); } }
    public void Add(RadPageViewPage page) { owner.TabPages.Add(page); }
    public void Insert(int index, RadPageViewPage page) { owner.TabPages.Insert(index, page); }
    public void Remove(RadPageViewPage page) { owner.TabPages.Remove(page); }
    public void RemoveAt(int index) { owner.TabPages.RemoveAt(index); }
    public void Clear() { owner.TabPages.Clear(); }
    public bool Contains(RadPageViewPage page) { return owner.TabPages.Contains(page); }
    public int IndexOf(RadPageViewPage page) { return owner.TabPages.IndexOf(page); }
    public IEnumerator<RadPageViewPage> GetEnumerator() { return owner.TabPages.OfType<RadPageViewPage>().ToList().GetEnumerator(); }
    IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
  }
  public class RadPageViewCancelEventArgs : CancelEventArgs
  {
    public RadPageViewCancelEventArgs(RadPageViewPage page) { Page = page; }
    public RadPageViewPage Page { get; private set; }
  }
  /// <summary>Page view over TabControl.</summary>
  public class RadPageView : TabControl, ISupportInitialize
  {
    readonly RadPageViewStripElement element = new RadPageViewStripElement();
    public event EventHandler SelectedPageChanged;
    public event EventHandler<RadPageViewCancelEventArgs> SelectedPageChanging;
    public RadPageView() { element.Owner = this; Pages = new RadPageViewPageCollection(this); host = new RadHost(this, () => element); }
    public RadPageViewPageCollection Pages { get; private set; }
    public RadPageViewPage SelectedPage { get { return SelectedTab as RadPageViewPage; } set { SelectedTab = value; } }
    public RadPageViewStripElement ViewElement { get { return element; } }
    /// <summary>
    /// ViewMode is only stored, so the pages always show as tabs, unlike Telerik, where setting it
    /// switches the view to the stack, outlook or another layout.
    /// </summary>
    public PageViewMode ViewMode { get; set; }
    public event EventHandler PageIndexChanged { add { SelectedIndexChanged += value; } remove { SelectedIndexChanged -= value; } }
    public bool IsDisplayed { get { return Visible; } }
    public RadPageViewPage DefaultPage { get; set; }
    protected override void OnSelecting(TabControlCancelEventArgs e)
    {
      base.OnSelecting(e);
      if (SelectedPageChanging != null && e.TabPage is RadPageViewPage p) { RadPageViewCancelEventArgs a = new RadPageViewCancelEventArgs(p); SelectedPageChanging(this, a); e.Cancel = a.Cancel; }
    }
    protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); SelectedPageChanged?.Invoke(this, e); }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }

  // ---------------- split container
  public class SplitPanelSizeInfo
  {
    internal Action Changed;
    Docking.SplitPanelSizeMode mode = Docking.SplitPanelSizeMode.Auto; SizeF factor; Size absolute;
    public Docking.SplitPanelSizeMode SizeMode { get { return mode; } set { mode = value; Changed?.Invoke(); } }
    public SizeF AutoSizeScale { get { return factor; } set { factor = value; Changed?.Invoke(); } }
    /// <summary>
    /// RelativeRatio, MinimumSize and MaximumSize are only stored, and the layout and splitter drag
    /// in RadSplitContainer never read them. Telerik uses the ratio for relative sizing and keeps a
    /// panel within its minimum and maximum.
    /// </summary>
    public SizeF RelativeRatio { get; set; }
    public Size AbsoluteSize { get { return absolute; } set { absolute = value; Changed?.Invoke(); } }
    public Size SplitterCorrection { get; set; }
    public Size MinimumSize { get; set; }
    public Size MaximumSize { get; set; }
  }
  /// <summary>A pane of a RadSplitContainer.</summary>
  public class SplitPanel : Panel, ISupportInitialize
  {
    public SplitPanel() { SizeInfo.Changed = () => Parent?.PerformLayout(); host = new RadHost(this, () => new RadPanelElement()); }
    public SplitPanelSizeInfo SizeInfo { get; } = new SplitPanelSizeInfo();
    public bool Collapsed { get { return !Visible; } set { Visible = !value; } }
    public RadSplitContainer SplitContainer { get { return Parent as RadSplitContainer; } }
    public SplitPanelElement SplitPanelElement { get; } = new SplitPanelElement();
    public event EventHandler Initialized;
    public bool IsCleanUpTarget { get; set; }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }
  public class SplitPanelElement : LightVisualElement { }
  public class SplitPanelCollection : IEnumerable<SplitPanel>
  {
    readonly RadSplitContainer owner;
    internal SplitPanelCollection(RadSplitContainer owner) { this.owner = owner; }
    List<SplitPanel> List { get { return owner.Controls.OfType<SplitPanel>().ToList(); } }
    public int Count { get { return List.Count; } }
    public SplitPanel this[int index] { get { return List[index]; } }
    public void Add(SplitPanel panel) { owner.Controls.Add(panel); }
    public void AddRange(params SplitPanel[] panels) { foreach (SplitPanel p in panels) Add(p); }
    public void Remove(SplitPanel panel) { owner.Controls.Remove(panel); }
    public void Clear() { foreach (SplitPanel p in List) owner.Controls.Remove(p); }
    public IEnumerator<SplitPanel> GetEnumerator() { return List.GetEnumerator(); }
    IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
  }
  /// <summary>Panels side by side (or stacked) with a gap between them that the mouse can drag.</summary>
  public class RadSplitContainer : SplitPanel
  {
    Orientation orientation = Orientation.Vertical; int dragIndex = -1; int dragStart;
    public RadSplitContainer() { SplitPanels = new SplitPanelCollection(this); }
    public SplitPanelCollection SplitPanels { get; private set; }
    public Orientation Orientation { get { return orientation; } set { orientation = value; PerformLayout(); } }
    public int SplitterWidth { get; set; } = 4;
    bool Horizontal { get { return orientation == Orientation.Vertical; } }
    List<SplitPanel> Shown { get { return SplitPanels.Where(p => p.Visible).ToList(); } }
    protected override void OnLayout(LayoutEventArgs e)
    {
      List<SplitPanel> panels = Shown;
      Rectangle r = DisplayRectangle;
      if (panels.Count == 0) { base.OnLayout(e); return; }
      int total = (Horizontal ? r.Width : r.Height) - SplitterWidth * (panels.Count - 1);
      int[] size = new int[panels.Count]; float weights = 0; int fixedSum = 0;
      bool anyFill = panels.Any(p => p.SizeInfo.SizeMode == Docking.SplitPanelSizeMode.Fill);
      bool[] flex = new bool[panels.Count];
      for (int i = 0; i < panels.Count; i++)
      {
        SplitPanelSizeInfo s = panels[i].SizeInfo; Size abs = s.AbsoluteSize.IsEmpty ? panels[i].Size : s.AbsoluteSize;
        flex[i] = s.SizeMode == Docking.SplitPanelSizeMode.Fill || (!anyFill && s.SizeMode != Docking.SplitPanelSizeMode.Absolute);
        if (!flex[i]) { size[i] = Horizontal ? abs.Width : abs.Height; fixedSum += size[i]; }
        else weights += Weight(s);
      }
      int left = Math.Max(0, total - fixedSum);
      for (int i = 0; i < panels.Count; i++)
        if (flex[i]) size[i] = weights > 0 ? (int)(left * Weight(panels[i].SizeInfo) / weights) : 0;
      int pos = Horizontal ? r.Left : r.Top;
      for (int i = 0; i < panels.Count; i++)
      {
        panels[i].Bounds = Horizontal ? new Rectangle(pos, r.Top, size[i], r.Height) : new Rectangle(r.Left, pos, r.Width, size[i]);
        pos += size[i] + SplitterWidth;
      }
    }
    float Weight(SplitPanelSizeInfo s) { float f = 1 + (Horizontal ? s.AutoSizeScale.Width : s.AutoSizeScale.Height); return Math.Max(0.05f, f); }
    int GapAt(Point p)
    {
      List<SplitPanel> panels = Shown;
      for (int i = 0; i + 1 < panels.Count; i++)
      {
        int end = Horizontal ? panels[i].Right : panels[i].Bottom, v = Horizontal ? p.X : p.Y;
        if (v >= end && v <= end + SplitterWidth) return i;
      }
      return -1;
    }
    protected override void OnMouseMove(MouseEventArgs e)
    {
      base.OnMouseMove(e);
      if (dragIndex >= 0)
      {
        List<SplitPanel> panels = Shown; int delta = (Horizontal ? e.X : e.Y) - dragStart;
        SplitPanel a = panels[dragIndex], b = panels[dragIndex + 1];
        int sa = (Horizontal ? a.Width : a.Height) + delta, sb = (Horizontal ? b.Width : b.Height) - delta;
        if (sa < 10 || sb < 10) return;
        Fix(a, sa); Fix(b, sb); dragStart += delta;
      }
      else Cursor = GapAt(e.Location) >= 0 ? (Horizontal ? Cursors.VSplit : Cursors.HSplit) : Cursors.Default;
    }
    void Fix(SplitPanel p, int size)
    {
      foreach (SplitPanel q in Shown) if (q.SizeInfo.SizeMode != Docking.SplitPanelSizeMode.Absolute) { q.SizeInfo.SizeMode = Docking.SplitPanelSizeMode.Absolute; q.SizeInfo.AbsoluteSize = q.Size; }
      p.SizeInfo.AbsoluteSize = Horizontal ? new Size(size, p.Height) : new Size(p.Width, size);
    }
    protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); dragIndex = GapAt(e.Location); dragStart = Horizontal ? e.X : e.Y; if (dragIndex >= 0) Capture = true; }
    protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); dragIndex = -1; Capture = false; }
    protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); e.Control.VisibleChanged += (s, a) => PerformLayout(); }
  }

  // ---------------- tree view
  public enum TreeLineStyle { Solid, Dot, Dash, DashDot, DashDotDot }
  public class RadTreeViewElement : LightVisualElement
  {
    internal TreeView Owner;
    /// <summary>
    /// LineStyle, NodeSpacing, ExpandImage and CollapseImage are only stored, and the WinForms tree
    /// draws its own lines and expander glyphs, whereas Telerik draws with these.
    /// </summary>
    public TreeLineStyle LineStyle { get; set; }
    public Color LineColor { get { return Owner?.LineColor ?? Color.Empty; } set { if (Owner != null) Owner.LineColor = value; } }
    public int NodeSpacing { get; set; }
    public int ItemHeight { get { return Owner?.ItemHeight ?? 16; } set { if (Owner != null && value > 0) Owner.ItemHeight = value; } }
    public Image ExpandImage { get; set; }
    public Image CollapseImage { get; set; }
  }
  public class RadTreeNode : TreeNode
  {
    public RadTreeNode() { }
    public RadTreeNode(string text) : base(text) { }
    public RadTreeNode(string text, Image image) : base(text) { Image = image; }
    public object Value { get; set; }
    /// <summary>
    /// Image is only stored and never drawn, and Visible and Enabled below are only stored too, so
    /// a hidden or disabled node still shows and responds, unlike in Telerik.
    /// </summary>
    public Image Image { get; set; }
    public new RadTreeNodeCollection Nodes { get { return new RadTreeNodeCollection(base.Nodes); } }
    public new RadTreeNode Parent { get { return base.Parent as RadTreeNode; } }
    public bool Expanded { get { return IsExpanded; } set { if (value) Expand(); else Collapse(); } }
    /// <summary>
    /// Setting false does nothing here, whereas Telerik deselects the node.
    /// </summary>
    public bool Selected { get { return IsSelected; } set { if (value && TreeView != null) TreeView.SelectedNode = this; } }
    public new bool Checked { get { return base.Checked; } set { base.Checked = value; } }
    /// <summary>
    /// Indeterminate is stored as unchecked and never read back, unlike Telerik, whose tri-state
    /// trees keep it.
    /// </summary>
    public ToggleState CheckState { get { return Checked ? ToggleState.On : ToggleState.Off; } set { Checked = value == ToggleState.On; } }
    public RadTreeViewElement TreeViewElement { get { return (TreeView as RadTreeView)?.TreeViewElement; } }
    public bool Visible { get; set; } = true;
    public bool Enabled { get; set; } = true;
    public Font Font { get { return NodeFont; } set { NodeFont = value; } }
  }
  public class RadTreeNodeCollection : IEnumerable<RadTreeNode>
  {
    readonly TreeNodeCollection nodes;
    internal RadTreeNodeCollection(TreeNodeCollection nodes) { this.nodes = nodes; }
    internal TreeNodeCollection Native { get { return nodes; } }
    public int Count { get { return nodes.Count; } }
    public RadTreeNode this[int index] { get { return (RadTreeNode)nodes[index]; } }
    public RadTreeNode this[string name] { get { return nodes[name] as RadTreeNode; } }
    public void Add(RadTreeNode node) { nodes.Add(node); }
    public RadTreeNode Add(string text) { RadTreeNode n = new RadTreeNode(text); nodes.Add(n); return n; }
    public void AddRange(params RadTreeNode[] ns) { nodes.AddRange(ns); }
    public void Insert(int index, RadTreeNode node) { nodes.Insert(index, node); }
    public void Remove(RadTreeNode node) { nodes.Remove(node); }
    public void RemoveAt(int index) { nodes.RemoveAt(index); }
    public void Clear() { nodes.Clear(); }
    public bool Contains(RadTreeNode node) { return nodes.Contains(node); }
    public int IndexOf(RadTreeNode node) { return nodes.IndexOf(node); }
    public IEnumerator<RadTreeNode> GetEnumerator() { return nodes.OfType<RadTreeNode>().ToList().GetEnumerator(); }
    IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
  }
  public delegate void TreeNodeCheckedEventHandler(object sender, TreeNodeCheckedEventArgs e);
  public class TreeNodeCheckedEventArgs : EventArgs
  {
    public TreeNodeCheckedEventArgs(RadTreeNode node) { Node = node; }
    public RadTreeNode Node { get; private set; }
  }
  /// <summary>Tree over TreeView.</summary>
  public class RadTreeView : TreeView, ISupportInitialize
  {
    readonly RadTreeViewElement element = new RadTreeViewElement();
    public event TreeNodeCheckedEventHandler NodeCheckedChanged;
    public RadTreeView() { element.Owner = this; host = new RadHost(this, () => element); }
    public RadTreeViewElement TreeViewElement { get { return element; } }
    public new RadTreeNodeCollection Nodes { get { return new RadTreeNodeCollection(base.Nodes); } }
    public new RadTreeNode SelectedNode { get { return base.SelectedNode as RadTreeNode; } set { base.SelectedNode = value; } }
    /// <summary>
    /// MultiSelect is only stored, and the WinForms tree still selects one node at a time, unlike
    /// Telerik, where it allows several; SpacingBetweenNodes is likewise only stored.
    /// </summary>
    public bool MultiSelect { get; set; }
    public bool AllowEdit { get { return LabelEdit; } set { LabelEdit = value; } }
    public TreeLineStyle LineStyle { get { return element.LineStyle; } set { element.LineStyle = value; } }
    public int SpacingBetweenNodes { get; set; }
    public IList<RadTreeNode> CheckedNodes { get { return All(Nodes).Where(n => n.Checked).ToList(); } }
    object dataSource; string displayMember = "", childMember = "";
    public object DataSource { get { return dataSource; } set { dataSource = value; Bind(); } }
    public string DisplayMember { get { return displayMember; } set { displayMember = value ?? ""; Bind(); } }
    public string ChildMember { get { return childMember; } set { childMember = value ?? ""; Bind(); } }
    /// <summary>Fills the nodes from the data source: level i shows DisplayMember part i and takes its children from ChildMember part i+1.</summary>
    void Bind()
    {
      if (dataSource == null) return;
      base.Nodes.Clear();
      string[] disp = displayMember.Split('\\'), child = childMember.Split('\\');
      Action<IEnumerable, TreeNodeCollection, int> add = null;
      add = (list, target, level) =>
      {
        foreach (object o in list)
        {
          string dm = disp[Math.Min(level, disp.Length - 1)];
          PropertyDescriptor dp = dm.Length == 0 ? null : TypeDescriptor.GetProperties(o).Find(dm, true);
          RadTreeNode n = new RadTreeNode(Convert.ToString(dp != null ? dp.GetValue(o) : o)) { Tag = o, Value = o };
          target.Add(n);
          if (level + 1 < child.Length) { PropertyDescriptor cp = TypeDescriptor.GetProperties(o).Find(child[level + 1], true); if (cp?.GetValue(o) is IEnumerable c && !(c is string)) add(c, n.Nodes.Native, level + 1); }
        }
      };
      IEnumerable items = ListBindingHelper.GetList(dataSource) as IEnumerable;
      if (items != null) add(items, base.Nodes, 0);
    }
    public RadTreeNode Find(Predicate<RadTreeNode> match) { return All(Nodes).FirstOrDefault(n => match(n)); }
    static IEnumerable<RadTreeNode> All(RadTreeNodeCollection c) { foreach (RadTreeNode n in c) { yield return n; foreach (RadTreeNode m in All(n.Nodes)) yield return m; } }
    protected override void OnAfterCheck(TreeViewEventArgs e) { base.OnAfterCheck(e); NodeCheckedChanged?.Invoke(this, new TreeNodeCheckedEventArgs(e.Node as RadTreeNode)); }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }
}

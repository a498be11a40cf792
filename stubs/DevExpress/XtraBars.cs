// Stands in for DevExpress.XtraBars (BarManager, Bar, bar items) and DevExpress.XtraTab on
// System.Windows.Forms: each Bar becomes a ToolStrip (or the form's MenuStrip for a main menu) on the
// manager's Form, each item a ToolStrip item raising ItemClick; XtraTab is a TabControl.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    public enum BarItemPaintStyle { Standard, Caption, CaptionInMenu, CaptionGlyph }
    public enum BarLinkUserDefines { None, Caption, Glyph, PaintStyle, Width, KeyTip }
    public enum BarButtonStyle { Default, DropDown, Check, CheckDropDown }
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }

    public class BarShortcut
    {
        public BarShortcut() { }
        public BarShortcut(Keys key) { Key = key; }
        public BarShortcut(Shortcut shortcut) { Key = (Keys)shortcut; }
        public Keys Key { get; set; }
        public static BarShortcut Empty { get { return new BarShortcut(); } }
    }

    public class LinkPersistInfo
    {
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        /// <summary>
        /// Every constructor here drops userDefine, and the long form also drops caption, visible,
        /// enabled, width and glyph. DevExpress keeps these on the link info, so per-link captions
        /// and widths don't show here.
        /// </summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, bool beginGroup, BarItemPaintStyle paintStyle) { Item = item; BeginGroup = beginGroup; PaintStyle = paintStyle; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle) { Item = item; PaintStyle = paintStyle; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, bool visible, BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool visible, bool enabled, int width, Image glyph, BarItemPaintStyle paintStyle) { Item = item; BeginGroup = beginGroup; PaintStyle = paintStyle; }
        public BarItem Item { get; }
        public bool BeginGroup { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
    }

    public class LinksInfo : List<LinkPersistInfo> { }

    public class BarItemLink
    {
        internal BarItemLink(BarItem item) { Item = item; }
        public BarItem Item { get; }
        public bool BeginGroup { get; set; }
        public bool Visible { get { return Item.Visible; } set { Item.Visible = value; } }
        public string Caption { get { return Item.Caption; } }
    }
    public class BarButtonItemLink : BarItemLink { internal BarButtonItemLink(BarItem item) : base(item) { } }

    public class BarItemLinkCollection : List<BarItemLink> { }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class BarItem : Component
    {
        internal ToolStripItem Strip;
        string caption;
        bool enabled = true, visible = true;
        Image glyph;
        public string Name { get; set; }
        public int Id { get; set; }
        public BarManager Manager { get; internal set; }
        public string Caption { get { return caption; } set { caption = value; if (Strip != null) Strip.Text = value; } }
        public bool Enabled { get { return enabled; } set { enabled = value; if (Strip != null) Strip.Enabled = value; } }
        public bool Visible { get { return visible; } set { visible = value; if (Strip != null) Strip.Visible = value; } }
        /// <summary>
        /// Only Never hides the item here, and OnlyInCustomizing counts as visible. DevExpress
        /// hides such an item outside customization.
        /// </summary>
        public BarItemVisibility Visibility { get { return visible ? BarItemVisibility.Always : BarItemVisibility.Never; } set { Visible = value != BarItemVisibility.Never; } }
        public Image Glyph { get { return glyph; } set { glyph = value; if (Strip != null) Strip.Image = value; } }
        public Image LargeGlyph { get; set; }
        public string Hint { get; set; }
        public string Description { get; set; }
        public BarShortcut ItemShortcut { get; set; } = new BarShortcut();
        public BarItemPaintStyle PaintStyle { get; set; }
        public object Tag { get; set; }
        public int Width { get; set; }
        public int ImageIndex { get; set; } = -1;
        public bool CausesValidation { get; set; }
        public BarItemLinkCollection Links { get; } = new BarItemLinkCollection();
        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemPress;

        public void PerformClick() { OnClick(null); }

        internal void OnClick(BarItemLink link)
        {
            var e = new ItemClickEventArgs(this, link ?? new BarItemLink(this));
            ItemPress?.Invoke(this, e);
            ItemClick?.Invoke(this, e);
            Manager?.RaiseItemClick(e);
        }

        internal virtual ToolStripItem CreateStripItem(bool inMenu)
        {
            ToolStripItem t = inMenu ? (ToolStripItem)new ToolStripMenuItem(caption) : new ToolStripButton(caption);
            t.Image = glyph;
            t.ToolTipText = Hint ?? caption;
            if (!inMenu) t.DisplayStyle = glyph != null && PaintStyle != BarItemPaintStyle.CaptionGlyph ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.ImageAndText;
            if (inMenu && ItemShortcut != null && ItemShortcut.Key != Keys.None) { try { ((ToolStripMenuItem)t).ShortcutKeys = ItemShortcut.Key; } catch (Exception) { } }
            t.Enabled = enabled;
            t.Visible = visible;
            t.Click += (s, e) => OnClick(null);
            Strip = t;
            return t;
        }
    }

    public class BarBaseButtonItem : BarItem
    {
        bool down;
        public BarButtonStyle ButtonStyle { get; set; }
        public int GroupIndex { get; set; }
        public bool AllowAllUp { get; set; }
        public bool Down
        {
            get { return down; }
            // GroupIndex and AllowAllUp are never read here, so checking one button of a group
            // leaves the others down, unlike DevExpress.
            set { down = value; if (Strip is ToolStripButton b) b.Checked = value; else if (Strip is ToolStripMenuItem m) m.Checked = value; }
        }
        public event ItemClickEventHandler DownChanged;
        internal override ToolStripItem CreateStripItem(bool inMenu)
        {
            var t = base.CreateStripItem(inMenu);
            if (ButtonStyle == BarButtonStyle.Check)
            {
                t.Click += (s, e) => { Down = !Down; DownChanged?.Invoke(this, new ItemClickEventArgs(this, null)); };
                Down = down;
            }
            return t;
        }
    }

    public class BarButtonItem : BarBaseButtonItem
    {
        public BarButtonItem() { }
        public BarButtonItem(BarManager manager, string caption) { Caption = caption; manager?.Items.Add(this); }
        public Control DropDownControl { get; set; }
        public bool ActAsDropDown { get; set; }
    }

    public class BarCheckItem : BarBaseButtonItem
    {
        public BarCheckItem() { ButtonStyle = BarButtonStyle.Check; }
        public bool Checked { get { return Down; } set { Down = value; } }
        public event ItemClickEventHandler CheckedChanged { add { DownChanged += value; } remove { DownChanged -= value; } }
    }

    public class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; }
        public bool AutoSize_ { get; set; }
        /// <summary>
        /// Glyph and Enabled are not applied when the label is made. Clicking it raises no
        /// ItemClick, while DevExpress raises ItemClick for static items too.
        /// </summary>
        internal override ToolStripItem CreateStripItem(bool inMenu) { var l = new ToolStripLabel(Caption) { Visible = Visible }; Strip = l; return l; }
    }

    public class BarEditItem : BarItem
    {
        public RepositoryItem Edit { get; set; }
        public object EditValue { get; set; }
        public event EventHandler EditValueChanged;
        internal override ToolStripItem CreateStripItem(bool inMenu)
        {
            // Every RepositoryItem edits as a plain text box here, so EditValue becomes the typed
            // string. Setting EditValue after the strip exists doesn't change the box. DevExpress
            // hosts the Edit's own editor.
            var tb = new ToolStripTextBox { Text = Convert.ToString(EditValue), Visible = Visible, Width = Width > 0 ? Width : 100 };
            tb.TextChanged += (s, e) => { EditValue = tb.Text; EditValueChanged?.Invoke(this, EventArgs.Empty); };
            Strip = tb;
            return tb;
        }
    }

    public class MenuAppearance
    {
        public MenuAppearanceSet AppearanceMenu { get; } = new MenuAppearanceSet();
        public AppearanceObject HeaderItemAppearance { get; } = new AppearanceObject();
    }
    public class MenuAppearanceSet { public AppearanceObject Normal { get; } = new AppearanceObject(); public AppearanceObject Hovered { get; } = new AppearanceObject(); }

    public class BarLinkContainerItem : BarItem
    {
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public MenuAppearance MenuAppearance { get; } = new MenuAppearance();
        /// <summary>
        /// Links added after the strip item exists don't reach its drop-down here, while DevExpress
        /// shows them the next time the menu opens.
        /// </summary>
        public BarItemLink AddItem(BarItem item) { LinksPersistInfo.Add(new LinkPersistInfo(item)); var l = new BarItemLink(item); ItemLinks.Add(l); return l; }
        public void AddItems(BarItem[] items) { foreach (var i in items) AddItem(i); }
        public void ClearLinks() { LinksPersistInfo.Clear(); ItemLinks.Clear(); }
        public event EventHandler Popup;

        internal override ToolStripItem CreateStripItem(bool inMenu)
        {
            var m = new ToolStripDropDownButton(Caption) { Image = Glyph, Visible = Visible, Enabled = Enabled };
            ToolStripItem t = inMenu ? (ToolStripItem)new ToolStripMenuItem(Caption) { Image = Glyph, Visible = Visible, Enabled = Enabled } : m;
            var items = inMenu ? ((ToolStripMenuItem)t).DropDownItems : m.DropDownItems;
            foreach (var li in LinksPersistInfo.Where(l => l.Item != null))
            {
                if (li.BeginGroup && items.Count > 0) items.Add(new ToolStripSeparator());
                items.Add(li.Item.CreateStripItem(true));
            }
            if (inMenu) ((ToolStripMenuItem)t).DropDownOpening += (s, e) => Popup?.Invoke(this, e);
            else m.DropDownOpening += (s, e) => Popup?.Invoke(this, e);
            Strip = t;
            return t;
        }
    }

    public class BarSubItem : BarLinkContainerItem
    {
        public BarSubItem() { }
        public BarSubItem(BarManager manager, string caption) { Caption = caption; manager?.Items.Add(this); }
    }

    public class BarOptions
    {
        public bool AllowQuickCustomization { get; set; } = true;
        public bool DisableClose { get; set; }
        public bool DrawDragBorder { get; set; } = true;
        public bool UseWholeRow { get; set; }
        public bool MultiLine { get; set; }
        public bool DisableCustomization { get; set; }
        public bool AllowRename { get; set; }
        public bool DrawSizeGrip { get; set; }
    }

    public class Bar : Component
    {
        internal ToolStrip Strip;
        public Bar() { }
        public Bar(BarManager manager, string name) { BarName = name; Text = name; manager?.Bars.Add(this); }
        public string BarName { get; set; }
        public string Text { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; }
        /// <summary>
        /// Before the manager builds the strip, this reads true and a value that is set is dropped.
        /// DevExpress keeps a hidden bar hidden.
        /// </summary>
        public bool Visible { get { return Strip == null || Strip.Visible; } set { if (Strip != null) Strip.Visible = value; } }
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public BarOptions OptionsBar { get; } = new BarOptions();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public BarManager Manager { get; internal set; }
        public BarItemLink AddItem(BarItem item)
        {
            LinksPersistInfo.Add(new LinkPersistInfo(item));
            var l = new BarItemLink(item);
            ItemLinks.Add(l);
            if (Strip != null) Strip.Items.Add(item.CreateStripItem(Strip is MenuStrip));
            return l;
        }
        public void AddItems(BarItem[] items) { foreach (var i in items) AddItem(i); }

        public void RemoveLink(BarItemLink link)
        {
            if (link == null) return;
            ItemLinks.Remove(link);
            LinksPersistInfo.RemoveAll(p => p.Item == link.Item);
            if (Strip != null && link.Item.Strip != null) Strip.Items.Remove(link.Item.Strip);
        }

        internal ToolStrip Build(bool mainMenu)
        {
            ToolStrip ts = mainMenu ? new MenuStrip() : new BarStrip();
            // Only Bottom is kept: Left, Right, None and Standalone bars dock at the top, and
            // DockCol is never read. DevExpress docks each bar at its own side and column.
            ts.Dock = DockStyle == BarDockStyle.Bottom ? System.Windows.Forms.DockStyle.Bottom : System.Windows.Forms.DockStyle.Top;
            ts.Text = Text;
            ts.GripStyle = ToolStripGripStyle.Hidden;
            foreach (var li in LinksPersistInfo.Where(l => l.Item != null))
            {
                if (li.BeginGroup && ts.Items.Count > 0) ts.Items.Add(new ToolStripSeparator());
                ts.Items.Add(li.Item.CreateStripItem(mainMenu));
            }
            Strip = ts;
            return ts;
        }
    }

    // A bar's strip. When a link comes back from the overflow (a link before it hidden, or the form made wider), Mono
    // lays the overflow's old links out once more, over the place the strip has just given it: a second pass puts it back.
    class BarStrip : ToolStrip
    {
        protected override void OnLayout(LayoutEventArgs e) { base.OnLayout(e); base.OnLayout(e); }
    }

    public class Bars : List<Bar>
    {
        public Bar this[string name] { get { return this.FirstOrDefault(b => b.BarName == name); } }
    }

    public class BarItems : List<BarItem>
    {
        public BarItem this[string name] { get { return this.FirstOrDefault(b => b.Name == name); } }
    }

    public class BarDockControl : Control
    {
        public BarManager Manager { get; set; }
        public BarDockControl() { TabStop = false; }
    }

    public class BarDockControls : List<BarDockControl> { }

    public class BarManager : Component, ISupportInitialize
    {
        Control form;
        bool built;
        public BarManager() { }
        public BarManager(IContainer container) { container?.Add(this); }
        public Bars Bars { get; } = new Bars();
        public BarItems Items { get; } = new BarItems();
        public BarDockControls DockControls { get; } = new BarDockControls();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public Control Form { get { return form; } set { form = value; } }
        public int MaxItemId { get; set; }
        public bool AllowCustomization { get; set; } = true;
        public bool AllowQuickCustomization { get; set; } = true;
        public bool AllowShowToolbarsPopup { get; set; } = true;
        public bool AllowMoveBarOnToolbar { get; set; } = true;
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public object Images { get; set; }
        public DevExpress.Utils.ToolTipController ToolTipController { get; set; }
        public bool ShowScreenTipsInToolbars { get; set; } = true;
        public bool ShowFullMenus { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemPress;
        internal void RaiseItemClick(ItemClickEventArgs e) { ItemPress?.Invoke(this, e); ItemClick?.Invoke(this, e); }

        public void BeginInit() { }
        public void EndInit() { Build(); }
        public void BeginUpdate() { }
        public void EndUpdate() { }
        public void ForceInitialize() { Build(); }

        // Puts one strip per bar on the form (top bars first, in DockRow order); the form takes the items' shortcuts.
        void Build()
        {
            // Runs once, and only when a Form is set. Bars added to Bars afterwards never get a
            // strip, and a Form set after EndInit gets nothing until ForceInitialize. DevExpress
            // shows bars as they are added.
            if (built || form == null) return;
            built = true;
            foreach (var i in Items) i.Manager = this;
            foreach (var b in Bars) b.Manager = this;
            foreach (var b in Bars.OrderByDescending(b => b.DockRow))
            {
                var ts = b.Build(b == MainMenu);
                form.Controls.Add(ts);
                if (b == MainMenu && form is Form f && ts is MenuStrip ms) f.MainMenuStrip = ms;
            }
            // Form.KeyDown fires for keys pressed in child controls only when KeyPreview is on, so
            // toolbar shortcuts depend on it here (menu items also get ShortcutKeys). DevExpress
            // catches its shortcuts without it.
            form.KeyDown += RunShortcut;
        }

        // A key pressed on the form runs the enabled, visible item (of the manager or linked in its bars) whose shortcut it is.
        void RunShortcut(object sender, KeyEventArgs e)
        {
            var item = Items.Concat(Bars.SelectMany(b => b.LinksPersistInfo.Select(l => l.Item))).FirstOrDefault(i => i != null && i.Enabled && i.Visible && i.ItemShortcut?.Key == e.KeyData);
            if (item == null) return;
            e.Handled = true;
            item.PerformClick();
        }
    }

    public class PopupMenu : Component
    {
        public PopupMenu() { }
        public PopupMenu(BarManager manager) { Manager = manager; }
        public BarManager Manager { get; set; }
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public BarItemLink AddItem(BarItem item) { LinksPersistInfo.Add(new LinkPersistInfo(item)); var l = new BarItemLink(item); ItemLinks.Add(l); return l; }
        public void ShowPopup(Point p)
        {
            var cm = new ContextMenuStrip();
            foreach (var li in LinksPersistInfo.Where(l => l.Item != null))
            {
                if (li.BeginGroup && cm.Items.Count > 0) cm.Items.Add(new ToolStripSeparator());
                cm.Items.Add(li.Item.CreateStripItem(true));
            }
            cm.Show(p);
        }
    }
}

namespace DevExpress.XtraTab
{
    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; }
        public XtraTabPage Page { get; }
    }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);

    public class TabPageChangingEventArgs : CancelEventArgs
    {
        public TabPageChangingEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; }
        public XtraTabPage Page { get; }
    }
    public delegate void TabPageChangingEventHandler(object sender, TabPageChangingEventArgs e);

    public class PageAppearance
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
        public AppearanceObject HeaderActive { get; } = new AppearanceObject();
        public AppearanceObject PageClient { get; } = new AppearanceObject();
    }

    public class XtraTabPage : TabPage
    {
        public XtraTabPage() { }
        public XtraTabPage(string text) : base(text) { }
        public PageAppearance Appearance { get; } = new PageAppearance();
        public bool PageEnabled { get { return Enabled; } set { Enabled = value; } }
        /// <summary>
        /// Plain flag here: a page with PageVisible false keeps its tab, while DevExpress hides it.
        /// </summary>
        public bool PageVisible { get; set; } = true;
        public Image Image { get; set; }
        public string Tooltip { get; set; }
    }

    public class XtraTabPageCollection
    {
        readonly TabControl owner; // the WinForms pages (XtraTabControl.TabPages is this collection)
        internal XtraTabPageCollection(XtraTabControl owner) { this.owner = owner; }
        public int Count { get { return ((TabControl)owner).TabPages.Count; } }
        public XtraTabPage this[int index] { get { return (XtraTabPage)((TabControl)owner).TabPages[index]; } }
        public void Add(XtraTabPage page) { ((TabControl)owner).TabPages.Add(page); }
        public XtraTabPage Add(string text) { var p = new XtraTabPage(text); ((TabControl)owner).TabPages.Add(p); return p; }
        public void AddRange(XtraTabPage[] pages) { ((TabControl)owner).TabPages.AddRange(pages); }
        public void Remove(XtraTabPage page) { ((TabControl)owner).TabPages.Remove(page); }
        public void Insert(int index, XtraTabPage page) { ((TabControl)owner).TabPages.Insert(index, page); }
        public int IndexOf(XtraTabPage page) { return ((TabControl)owner).TabPages.IndexOf(page); }
        public bool Contains(XtraTabPage page) { return ((TabControl)owner).TabPages.Contains(page); }
        public void Clear() { ((TabControl)owner).TabPages.Clear(); }
        public System.Collections.IEnumerator GetEnumerator() { return ((TabControl)owner).TabPages.GetEnumerator(); }
    }

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        XtraTabPage prev;
        public XtraTabControl() { TabPages = new XtraTabPageCollection(this); }
        public new XtraTabPageCollection TabPages { get; }
        public PageAppearance AppearancePage { get; } = new PageAppearance();
        /// <summary>
        /// Never read here, so False does not hide the tab headers as it does in DevExpress.
        /// </summary>
        public DevExpress.Utils.DefaultBoolean ShowTabHeader { get; set; }
        public XtraTabPage SelectedTabPage { get { return (XtraTabPage)SelectedTab; } set { SelectedTab = value; } }
        public int SelectedTabPageIndex { get { return SelectedIndex; } set { SelectedIndex = value; } }
        public event TabPageChangedEventHandler SelectedPageChanged;
        public event TabPageChangingEventHandler SelectedPageChanging;
        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            var a = new TabPageChangingEventArgs(SelectedTabPage, e.TabPage as XtraTabPage);
            SelectedPageChanging?.Invoke(this, a);
            e.Cancel = a.Cancel || (e.TabPage != null && !e.TabPage.Enabled);
            base.OnSelecting(e);
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            var now = SelectedTabPage;
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, now));
            prev = now;
        }
        public void BeginInit() { }
        public void EndInit() { prev = SelectedTabPage; }
    }
}

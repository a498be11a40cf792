// Stand-in for Telerik UI for WinForms: RadPanorama tiles (buttons on a flowing ToolStrip), RadLayoutControl
// (controls placed at their items' bounds, scaled to the control), RadWizard (pages with Back / Next / Finish).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace Telerik.WinControls.UI
{
  public class RadTileElement : LightVisualElement
  {
    public int Row { get; set; }
    public int Column { get { return (Parent as TileGroupElement)?.Items.IndexOf(this) ?? columnValue; } set { columnValue = value; } }
    int columnValue;
    public override Image Image { get { return base.Image; } set { base.Image = value; if (HasNative) Native.Image = value; } }
    protected override ToolStripItem CreateNative()
    {
      // Every tile gets this fixed size and margin, and Row, Column and spans play no part; in
      // Telerik, a tile's place and size come from its cell and spans.
      return new ToolStripButton { AutoSize = false, Size = new Size(140, 110), TextImageRelation = TextImageRelation.ImageAboveText, ImageScaling = ToolStripItemImageScaling.None, Image = Image, Margin = new Padding(6) };
    }
  }
  public class RadLiveTileElement : RadTileElement { }
  public class TileGroupElement : LightVisualElement
  {
    internal RadPanoramaElement Owner;
    public TileGroupElement()
    {
      Items.Inserted = (i, item) => { item.Parent = this; Owner?.Rebuild(); };
      Items.Removed = item => Owner?.Rebuild();
    }
    public RadItemOwnerCollection Items { get; } = new RadItemOwnerCollection();
    public int RowsCount { get; set; }
  }
  public class TileDragDropService
  {
    public TileDragDropService(RadElement owner) { Owner = owner; }
    public RadElement Owner { get; private set; }
    protected virtual void OnStopped() { }
    protected virtual void OnStarted() { }
  }
  public class RadPanoramaElement : LightVisualElement
  {
    internal readonly ToolStrip Strip = new ToolStrip { Dock = DockStyle.Fill, LayoutStyle = ToolStripLayoutStyle.Flow, GripStyle = ToolStripGripStyle.Hidden, BackColor = Color.Transparent, RenderMode = ToolStripRenderMode.System };
    public RadPanoramaElement()
    {
      Groups.Inserted = (i, g) => { if (g is TileGroupElement t) t.Owner = this; Rebuild(); };
      Groups.Removed = g => Rebuild();
      Items.Inserted = (i, g) => Rebuild(); Items.Removed = g => Rebuild();
    }
    public RadItemOwnerCollection Groups { get; } = new RadItemOwnerCollection();
    public RadItemOwnerCollection Items { get; } = new RadItemOwnerCollection();
    public RadElement GroupLayout { get; } = new RadElement();
    public TileDragDropService DragDropService { get; set; }
    /// <summary>
    /// ShowGroups and RowsCount are only stored: Rebuild lists the tiles of every visible group and
    /// then the loose Items in one flow, with no group headers or row limit. In Telerik, ShowGroups
    /// chooses between showing the groups and showing Items.
    /// </summary>
    public bool ShowGroups { get; set; }
    public int RowsCount { get; set; }
    internal void Rebuild()
    {
      Strip.SuspendLayout(); Strip.Items.Clear();
      foreach (RadItem g in Groups) if (g is TileGroupElement t && t.Visibility == ElementVisibility.Visible) foreach (RadItem i in t.Items) { i.Load(); Strip.Items.Add(i.Native); }
      foreach (RadItem i in Items) { i.Load(); Strip.Items.Add(i.Native); }
      Strip.ResumeLayout();
    }
  }
  /// <summary>Tiles over a ToolStrip laid out as a flow.</summary>
  public class RadPanorama : RadControl
  {
    RadPanoramaElement element;
    public RadPanorama() { }
    protected virtual RadPanoramaElement CreatePanoramaElement() { return new RadPanoramaElement(); }
    public RadPanoramaElement PanoramaElement { get { if (element == null) { element = CreatePanoramaElement(); Controls.Add(element.Strip); } return element; } }
    protected override void CreateChildItems(RadElement parent) { parent.Children.Add(PanoramaElement); }
    public RadItemOwnerCollection Groups { get { return PanoramaElement.Groups; } }
    public RadItemOwnerCollection Items { get { return PanoramaElement.Items; } }
    public bool ShowGroups { get { return PanoramaElement.ShowGroups; } set { PanoramaElement.ShowGroups = value; } }
    public int RowsCount { get { return PanoramaElement.RowsCount; } set { PanoramaElement.RowsCount = value; } }
    /// <summary>
    /// AllowDragDrop is only stored, and tiles cannot be dragged to a new place; in Telerik, it
    /// lets the user reorder tiles.
    /// </summary>
    public bool AllowDragDrop { get; set; }
  }

  // ---------------- layout control
  public class LayoutControlItemBase : LightVisualElement
  {
    internal RadLayoutControl Owner;
    Rectangle bounds;
    public new Rectangle Bounds { get { return bounds; } set { bounds = value; Owner?.PerformLayout(); } }
    protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Owner?.Invalidate(); }
  }
  public class LayoutControlItem : LayoutControlItemBase
  {
    public Control AssociatedControl { get; set; }
  }
  public class LayoutControlLabelItem : LayoutControlItemBase { }
  public class LayoutControlSeparatorItem : LayoutControlItemBase { }
  public class LayoutControlSplitterItem : LayoutControlItemBase { }
  /// <summary>
  /// The items of a group are never laid out, because OnLayout and OnPaint walk only the control's
  /// top-level Items; in Telerik, a group arranges and shows its own items.
  /// </summary>
  public class LayoutControlGroupItem : LayoutControlItemBase { public RadItemOwnerCollection Items { get; } = new RadItemOwnerCollection(); }
  /// <summary>Places each item's control (and paints each label) at the item's bounds, scaled to the control.</summary>
  public class RadLayoutControl : RadControl
  {
    public RadLayoutControl()
    {
      Items.Inserted = (i, item) => { if (item is LayoutControlItemBase b) b.Owner = this; PerformLayout(); };
      Items.Removed = item => PerformLayout();
      SetStyle(ControlStyles.ResizeRedraw, true);
    }
    public RadItemOwnerCollection Items { get; } = new RadItemOwnerCollection();
    /// <summary>
    /// DrawBorder is only stored, and OnPaint draws no border.
    /// </summary>
    public bool DrawBorder { get; set; }
    IEnumerable<LayoutControlItemBase> All { get { return Items.OfType<LayoutControlItemBase>(); } }
    SizeF ItemScale { get { Rectangle ext = All.Select(i => i.Bounds).Aggregate(Rectangle.Empty, Rectangle.Union); return ext.Width <= 0 || ext.Height <= 0 ? new SizeF(1, 1) : new SizeF((float)ClientSize.Width / ext.Right, (float)ClientSize.Height / ext.Bottom); } }
    Rectangle Scaled(Rectangle r, SizeF s) { return new Rectangle((int)(r.X * s.Width), (int)(r.Y * s.Height), (int)(r.Width * s.Width), (int)(r.Height * s.Height)); }
    protected override void OnLayout(LayoutEventArgs e)
    {
      base.OnLayout(e);
      SizeF s = ItemScale;
      foreach (LayoutControlItem i in All.OfType<LayoutControlItem>())
        if (i.AssociatedControl != null && !i.Bounds.IsEmpty)
        {
          if (i.AssociatedControl.Parent != this) Controls.Add(i.AssociatedControl);
          i.AssociatedControl.Bounds = Scaled(i.Bounds, s); i.AssociatedControl.Visible = i.Visibility == ElementVisibility.Visible;
        }
    }
    protected override void OnPaint(PaintEventArgs e)
    {
      base.OnPaint(e);
      SizeF s = ItemScale;
      foreach (LayoutControlItemBase i in All)
        if (!(i is LayoutControlItem c && c.AssociatedControl != null) && i.Visibility == ElementVisibility.Visible && !string.IsNullOrEmpty(i.Text))
          TextRenderer.DrawText(e.Graphics, i.Text, i.Font ?? Font, Scaled(i.Bounds, s), i.ForeColor.IsEmpty ? ForeColor : i.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak);
    }
  }

  // ---------------- wizard
  public class WizardPage : LightVisualElement
  {
    public Panel ContentArea { get; set; }
    public string Title { get; set; }
    public string Header { get; set; }
  }
  public class WizardCommandArea : LightVisualElement
  {
    readonly RadWizard owner;
    internal WizardCommandArea(RadWizard owner) { this.owner = owner; }
    public RadButtonElement NextButton { get { return owner.NextButton; } }
    public RadButtonElement BackButton { get { return owner.BackButton; } }
    public RadButtonElement FinishButton { get { return owner.FinishButton; } }
    public RadButtonElement CancelButton { get { return owner.CancelButton; } }
    public RadButtonElement HelpButton { get { return owner.HelpButton; } }
  }
  public delegate void SelectedPageChangedEventHandler(object sender, SelectedPageChangedEventArgs e);
  public delegate void SelectedPageChangingEventHandler(object sender, SelectedPageChangingEventArgs e);
  public delegate void WizardCancelEventHandler(object sender, WizardCancelEventArgs e);
  public class WizardCancelEventArgs : CancelEventArgs { }
  public class SelectedPageChangedEventArgs : EventArgs
  {
    public SelectedPageChangedEventArgs(WizardPage oldPage, WizardPage newPage) { SelectedPage = oldPage; NewPage = newPage; }
    public WizardPage SelectedPage { get; private set; }
    public WizardPage NewPage { get; private set; }
  }
  public class SelectedPageChangingEventArgs : CancelEventArgs
  {
    public SelectedPageChangingEventArgs(WizardPage page, WizardPage nextPage) { SelectedPage = page; NextPage = nextPage; }
    public WizardPage SelectedPage { get; private set; }
    public WizardPage NextPage { get; private set; }
  }
  /// <summary>Pages (each a panel) shown one at a time with the command buttons below.</summary>
  public class RadWizard : RadControl
  {
    readonly Label title = new Label { Dock = DockStyle.Top, Height = 36, Font = new Font(SystemFonts.DefaultFont.FontFamily, 11, FontStyle.Bold), Padding = new Padding(8, 8, 0, 0) };
    readonly ToolStrip commands = new ToolStrip { Dock = DockStyle.Bottom, GripStyle = ToolStripGripStyle.Hidden, RightToLeft = RightToLeft.Yes };
    WizardPage selected;
    public event WizardCancelEventHandler Next, Previous;
    public event EventHandler Finish, Cancel, Help;
    public event SelectedPageChangedEventHandler SelectedPageChanged;
    public event SelectedPageChangingEventHandler SelectedPageChanging;
    public RadWizard()
    {
      Controls.Add(title); Controls.Add(commands);
      foreach (RadButtonElement b in new[] { CancelButton, FinishButton, NextButton, BackButton, HelpButton }) commands.Items.Add(b.Native);
      HelpButton.Text = "Help"; BackButton.Text = "< Back"; NextButton.Text = "Next >"; FinishButton.Text = "Finish"; CancelButton.Text = "Cancel";
      NextButton.Click += (s, e) => { WizardCancelEventArgs a = new WizardCancelEventArgs(); Next?.Invoke(this, a); if (!a.Cancel) SelectNextPage(); };
      BackButton.Click += (s, e) => { WizardCancelEventArgs a = new WizardCancelEventArgs(); Previous?.Invoke(this, a); if (!a.Cancel) SelectPreviousPage(); };
      FinishButton.Click += (s, e) => Finish?.Invoke(this, e);
      CancelButton.Click += (s, e) => Cancel?.Invoke(this, e);
      HelpButton.Click += (s, e) => Help?.Invoke(this, e);
      Pages.Inserted = (i, p) => { if (selected == null) SelectedPage = (WizardPage)p; else Show(); };
    }
    public RadItemOwnerCollection Pages { get; } = new RadItemOwnerCollection();
    public RadButtonElement BackButton { get; } = new WizardButton();
    public RadButtonElement NextButton { get; } = new WizardButton();
    public RadButtonElement FinishButton { get; } = new WizardButton();
    public RadButtonElement CancelButton { get; } = new WizardButton();
    public RadButtonElement HelpButton { get; } = new WizardButton();
    public WizardCommandArea CommandArea { get { return new WizardCommandArea(this); } }
    /// <summary>
    /// WelcomePage and CompletionPage are only stored; navigation and the buttons use Pages alone,
    /// and the Finish button stays enabled on every page.
    /// </summary>
    public WizardPage WelcomePage { get; set; }
    public WizardPage CompletionPage { get; set; }
    public bool EnableAeroStyle { get; set; }
    public Image PageHeaderIcon { get; set; }
    public WizardPage SelectedPage
    {
      get { return selected; }
      set
      {
        if (value == selected) return;
        if (SelectedPageChanging != null) { SelectedPageChangingEventArgs a = new SelectedPageChangingEventArgs(selected, value); SelectedPageChanging(this, a); if (a.Cancel) return; }
        WizardPage old = selected; selected = value; Show();
        SelectedPageChanged?.Invoke(this, new SelectedPageChangedEventArgs(old, value));
      }
    }
    void Show()
    {
      foreach (WizardPage p in Pages.OfType<WizardPage>())
        if (p.ContentArea != null) { if (p.ContentArea.Parent != this) Controls.Add(p.ContentArea); p.ContentArea.Dock = DockStyle.Fill; p.ContentArea.Visible = p == selected; if (p == selected) p.ContentArea.BringToFront(); }
      title.Text = selected?.Title ?? "";
      int i = Pages.IndexOf(selected);
      BackButton.Enabled = i > 0; NextButton.Enabled = i >= 0 && i < Pages.Count - 1;
    }
    public void SelectNextPage() { int i = Pages.IndexOf(selected); if (i + 1 < Pages.Count) SelectedPage = (WizardPage)Pages[i + 1]; }
    public void SelectPreviousPage() { int i = Pages.IndexOf(selected); if (i > 0) SelectedPage = (WizardPage)Pages[i - 1]; }
    class WizardButton : RadButtonElement { protected override ToolStripItem CreateNative() { return new ToolStripButton { DisplayStyle = ToolStripItemDisplayStyle.Text }; } }
  }
}

namespace Telerik.ReportViewer.WinForms { internal static class NamespaceMarker { } }

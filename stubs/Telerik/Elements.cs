// Stand-in for Telerik UI for WinForms: the elements of the controls that the code reaches through
// GetChildAt / XxxElement and sets values on; each forwards what it changes to its WinForms control.
using System;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.Primitives;

namespace Telerik.WinControls.UI
{
  public class LightVisualElement : RadItem
  {
    /// <summary>
    /// These layout values are only stored and nothing is drawn from them here, while Telerik's
    /// element lays out and paints its text and image by them.
    /// </summary>
    public ContentAlignment TextAlignment { get; set; }
    public ContentAlignment ImageAlignment { get; set; }
    public TextImageRelation TextImageRelation { get; set; }
    public bool TextWrap { get; set; }
    public virtual Image Image { get; set; }
    public float BorderBottomWidth { get; set; }
    public ImageLayout ImageLayout { get; set; }
    public int NumberOfColors { get; set; }
    public static readonly object NumberOfColorsProperty = "NumberOfColors", DrawFillProperty = "DrawFill", TextAlignmentProperty = "TextAlignment";
  }

  /// <summary>Element of a RadLabel / status strip label: text changes go to the WinForms label.</summary>
  public class RadLabelElement : LightVisualElement
  {
    internal Label Owner;
    protected override ToolStripItem CreateNative() { return new ToolStripStatusLabel(); }
    protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); if (Owner != null) Owner.Text = Text; }
    public override Font Font { get { return base.Font; } set { base.Font = value; if (Owner != null && value != null) Owner.Font = value; } }
    public new ContentAlignment TextAlignment { get { return base.TextAlignment; } set { base.TextAlignment = value; if (Owner != null) Owner.TextAlign = value; } }
    /// <summary>
    /// Only stored, so no border is drawn, unlike Telerik, which shows or hides the label's border
    /// by this value.
    /// </summary>
    public bool BorderVisible { get; set; }
    public override Image Image { get { return base.Image; } set { base.Image = value; if (HasNative) Native.Image = value; } }
  }

  public class RadTextBoxElement : LightVisualElement
  {
    internal TextBoxBase Owner;
    public RadTextBoxElement() { TextBoxItem = new RadTextBoxItem(this); }
    public RadTextBoxItem TextBoxItem { get; private set; }
    protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); if (Owner != null && Owner.Text != Text) Owner.Text = Text; }
    public HorizontalAlignment TextAlign { get { return (Owner as TextBox)?.TextAlign ?? HorizontalAlignment.Left; } set { if (Owner is TextBox t) t.TextAlign = value; } }
    /// <summary>
    /// NullText is kept but never shown in the empty WinForms text box, while Telerik draws it as a
    /// hint while the box is empty.
    /// </summary>
    public string NullText { get; set; }
    public bool ShowBorder { get; set; }
    public FillPrimitive Fill { get; } = new FillPrimitive();
  }
  public class RadTextBoxItem : RadHostItem
  {
    readonly RadTextBoxElement owner;
    internal RadTextBoxItem(RadTextBoxElement owner) : base(null) { this.owner = owner; }
    public new TextBoxBase HostedControl { get { return owner.Owner; } }
    public string NullText { get { return owner.NullText; } set { owner.NullText = value; } }
    public bool ReadOnly { get { return owner.Owner != null && owner.Owner.ReadOnly; } set { if (owner.Owner != null) owner.Owner.ReadOnly = value; } }
    public override string Text { get { return owner.Owner?.Text ?? ""; } set { if (owner.Owner != null) owner.Owner.Text = value; } }
  }

  public class RadButtonElement : LightVisualElement
  {
    internal static readonly ToolTip Tips = new ToolTip();
    internal Control Owner;
    public override string ToolTipText { get { return base.ToolTipText; } set { base.ToolTipText = value; if (Owner != null) Tips.SetToolTip(Owner, value); } }
    public bool ShowBorder { get; set; }
  }

  public class RadToggleButtonElement : RadButtonElement
  {
    ToggleState state;
    public event StateChangingEventHandler ToggleStateChanging;
    public event StateChangedEventHandler ToggleStateChanged;
    public ToggleState ToggleState
    {
      get { return state; }
      set
      {
        if (state == value) return;
        StateChangingEventArgs a = new StateChangingEventArgs(state, value, false);
        ToggleStateChanging?.Invoke(this, a);
        if (a.Cancel) return;
        state = value;
        ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(value));
      }
    }
    public bool IsChecked { get { return state == ToggleState.On; } set { ToggleState = value ? ToggleState.On : ToggleState.Off; } }
  }
  public class RadCheckBoxElement : RadToggleButtonElement { }
  public class RadRadioButtonElement : RadToggleButtonElement { }

  public delegate void StateChangedEventHandler(object sender, StateChangedEventArgs args);
  public class StateChangedEventArgs : EventArgs
  {
    public StateChangedEventArgs(ToggleState state) { ToggleState = state; }
    public ToggleState ToggleState { get; private set; }
  }
  public delegate void StateChangingEventHandler(object sender, StateChangingEventArgs args);
  public class StateChangingEventArgs : System.ComponentModel.CancelEventArgs
  {
    public StateChangingEventArgs(ToggleState oldValue, ToggleState newValue, bool cancel) : base(cancel) { OldValue = oldValue; NewValue = newValue; }
    public ToggleState OldValue { get; private set; }
    public ToggleState NewValue { get; private set; }
  }

  public class RadPanelElement : LightVisualElement
  {
    public RadPanelElement() { Children.Add(new FillPrimitive()); Children.Add(new BorderPrimitive()); }
    public FillPrimitive PanelFill { get { return (FillPrimitive)Children[0]; } }
    public BorderPrimitive PanelBorder { get { return (BorderPrimitive)Children[1]; } }
  }

  public class RadProgressBarElement : LightVisualElement
  {
    internal ProgressBar Owner;
    public int Value1 { get { return Owner?.Value ?? 0; } set { if (Owner != null) Owner.Value = Math.Max(Owner.Minimum, Math.Min(Owner.Maximum, value)); } }
    /// <summary>
    /// Value2 is only stored and draws nothing, unlike Telerik, which paints it as a second
    /// progress indicator.
    /// </summary>
    public int Value2 { get; set; }
    public int Minimum { get { return Owner?.Minimum ?? 0; } set { if (Owner != null) Owner.Minimum = value; } }
    public int Maximum { get { return Owner?.Maximum ?? 100; } set { if (Owner != null) Owner.Maximum = value; } }
    public int Step { get; set; }
    public int StepWidth { get; set; }
    public int SweepAngle { get; set; }
    public int SeparatorNumberOfColors { get; set; }
    public float SeparatorGradientPercentage1 { get; set; }
    public float SeparatorGradientPercentage2 { get; set; }
    public float SeparatorGradientAngle { get; set; }
    public Color SeparatorColor1 { get; set; }
    public Color SeparatorColor2 { get; set; }
    public Color SeparatorColor3 { get; set; }
    public Color SeparatorColor4 { get; set; }
    public bool DrawText { get; set; }
    public System.Drawing.Text.TextRenderingHint DisabledTextRenderingHint { get; set; }
    public Size DefaultSize { get; set; }
    public bool ShowProgressIndicators { get; set; }
  }

  public class RadMaskedEditBoxElement : RadTextBoxElement
  {
    /// <summary>
    /// MaskType and Mask are only stored, so the text box takes any input, unlike Telerik's masked
    /// edit box, which restricts input to the mask.
    /// </summary>
    public MaskType MaskType { get; set; }
    public string Mask { get; set; }
  }
  public enum MaskType { None, Standard, Numeric, DateTime, FreeFormDateTime, IP, EMail, Regex, TimeSpan }
}

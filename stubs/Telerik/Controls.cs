// Stand-in for Telerik UI for WinForms: the simple editors and containers (RadLabel, RadTextBox, RadButton,
// RadCheckBox...), each the WinForms control of its kind with the Telerik members the code calls.
// The lines marked "common" repeat on each control: root element, theme name (kept only), init and load.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI.Data;

namespace Telerik.WinControls.UI
{
  /// <summary>Builds the element tree and runs OnLoad once for a control that is not a RadControl.</summary>
  internal sealed class RadHost
  {
    RootRadElement root; readonly Func<RadElement> main; readonly Control owner; bool loaded;
    public RadHost(Control owner, Func<RadElement> main) { this.owner = owner; this.main = main; }
    public RootRadElement Root { get { if (root == null) { root = new RootRadElement { Owner = owner }; RadElement m = main?.Invoke(); if (m != null) root.Children.Add(m); } return root; } }
    public bool Load() { if (loaded) return false; loaded = true; Root.Load(); return true; }
  }

  public class RadLabel : Label, ISupportInitialize
  {
    readonly RadLabelElement element = new RadLabelElement();
    public RadLabel() { element.Owner = this; AutoSize = true; host = new RadHost(this, () => element); }
    public RadLabelElement LabelElement { get { return element; } }
    /// <summary>
    /// BorderVisible and TextWrap are only stored and change nothing drawn, whereas Telerik shows
    /// the border and wraps the text by them.
    /// </summary>
    public bool BorderVisible { get; set; }
    public ContentAlignment TextAlignment { get { return TextAlign; } set { TextAlign = value; } }
    public bool TextWrap { get; set; }
    public bool AutoScroll { get; set; }
    public new Image Image { get { return base.Image; } set { base.Image = value; } }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  public class RadTextBoxBase : TextBox, ISupportInitialize
  {
    readonly RadTextBoxElement element;
    public event TextChangingEventHandler TextChanging;
    string lastText = "";
    public RadTextBoxBase() { element = CreateTextBoxElement(); element.Owner = this; host = new RadHost(this, () => element); }
    protected virtual RadTextBoxElement CreateTextBoxElement() { return new RadTextBoxElement(); }
    public RadTextBoxElement TextBoxElement { get { return element; } }
    public string NullText { get { return element.NullText; } set { element.NullText = value; } }
    public bool ShowItemToolTips { get; set; }
    public event ToolTipTextNeededEventHandler ToolTipTextNeeded;
    ToolTip tip;
    protected override void OnMouseHover(EventArgs e)
    {
      base.OnMouseHover(e);
      if (!ShowItemToolTips || ToolTipTextNeeded == null) return;
      ToolTipTextNeededEventArgs a = new ToolTipTextNeededEventArgs(Text);
      ToolTipTextNeeded(this, a);
      if (tip == null) tip = new ToolTip();
      tip.SetToolTip(this, a.ToolTipText);
    }
    public event ScrollEventHandler Scroll;
    public bool AutoScroll { get; set; }
    protected override void OnTextChanged(EventArgs e)
    {
      // TextChanging is raised here only after the box already holds the new text, whereas Telerik
      // raises it before the edit lands. A cancel writes the old text back and puts the caret one
      // before where it stood, clamped to 0 and the text length. For example, typing a fourth
      // character leaves the caret at 4, and a cancel restores the three-character text with the
      // caret at 3.
      if (TextChanging != null && Text != lastText)
      {
        TextChangingEventArgs a = new TextChangingEventArgs(lastText, Text);
        TextChanging(this, a);
        if (a.Cancel) { int s = SelectionStart; Text = lastText; SelectionStart = Math.Max(0, Math.Min(s - 1, Text.Length)); return; }
      }
      lastText = Text;
      if (element.Text != Text) element.Text = Text;
      base.OnTextChanged(e);
    }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }
  public class RadTextBox : RadTextBoxBase { }
  public class RadTextBoxControl : RadTextBoxBase { }

  /// <summary>Masked editor: a standard mask goes to MaskedTextBox; numeric and date masks format the value on leaving.</summary>
  public class RadMaskedEditBox : MaskedTextBox, ISupportInitialize
  {
    readonly RadMaskedEditBoxElement element = new RadMaskedEditBoxElement();
    MaskType maskType; string mask = "";
    /// <summary>
    /// ValueChanging is never raised in this stub, unlike Telerik, which raises it before the value
    /// changes so a handler can cancel. ValueChanged below fires on every text change.
    /// </summary>
    public event CancelEventHandler ValueChanging;
    public event EventHandler ValueChanged;
    public RadMaskedEditBox() { host = new RadHost(this, () => element); }
    public RadMaskedEditBoxElement MaskedEditBoxElement { get { return element; } }
    public MaskType MaskType { get { return maskType; } set { maskType = value; element.MaskType = value; ApplyMask(); } }
    public new string Mask { get { return mask; } set { mask = value ?? ""; element.Mask = mask; ApplyMask(); } }
    /// <summary>
    /// NullText is only stored, so an empty box shows nothing, whereas Telerik shows this text.
    /// </summary>
    public string NullText { get; set; }
    public CultureInfo Culture { get; set; } = CultureInfo.CurrentCulture;
    void ApplyMask() { base.Mask = maskType == MaskType.Standard ? mask : ""; }
    public object Value
    {
      get
      {
        switch (maskType)
        {
          case MaskType.Numeric: decimal d; return decimal.TryParse(Text, NumberStyles.Any, Culture, out d) ? (object)d : null;
          case MaskType.DateTime: case MaskType.FreeFormDateTime: DateTime t; return DateTime.TryParse(Text, Culture, DateTimeStyles.None, out t) ? (object)t : null;
          default: return Text;
        }
      }
      set { Text = Format(value); }
    }
    string Format(object value)
    {
      if (value == null || value == DBNull.Value) return "";
      if ((maskType == MaskType.Numeric || maskType == MaskType.DateTime) && value is IFormattable f && mask.Length > 0) return f.ToString(mask, Culture);
      return Convert.ToString(value, Culture);
    }
    protected override void OnLeave(EventArgs e) { if (maskType == MaskType.Numeric || maskType == MaskType.DateTime) { object v = Value; if (v != null) Text = Format(v); } base.OnLeave(e); }
    protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); ValueChanged?.Invoke(this, e); }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  public class RadButton : Button, ISupportInitialize
  {
    readonly RadButtonElement element = new RadButtonElement();
    public RadButton() { element.Owner = this; host = new RadHost(this, () => element); }
    public RadButtonElement ButtonElement { get { return element; } }
    DisplayStyle displayStyle = DisplayStyle.ImageAndText; string text = ""; Image image;
    /// <summary>Image shows only the image, Text only the text (the WinForms button draws what is left).</summary>
    public DisplayStyle DisplayStyle { get { return displayStyle; } set { displayStyle = value; Show(); } }
    [Browsable(true)] public override string Text { get { return text; } set { text = value ?? ""; Show(); } }
    public new Image Image { get { return image; } set { image = value; Show(); } }
    void Show()
    {
      base.Text = displayStyle == DisplayStyle.Image || displayStyle == DisplayStyle.None ? "" : text;
      base.Image = displayStyle == DisplayStyle.Text || displayStyle == DisplayStyle.None ? null : image;
    }
    public ContentAlignment TextAlignment { get { return TextAlign; } set { TextAlign = value; } }
    public ContentAlignment ImageAlignment { get { return ImageAlign; } set { ImageAlign = value; } }
    /// <summary>
    /// Always false here, whereas Telerik reports true while the button is held down.
    /// </summary>
    public bool IsPressed { get { return false; } }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  /// <summary>Check box: the WinForms check state and the element's toggle state follow each other.</summary>
  public class RadCheckBox : CheckBox, ISupportInitialize
  {
    readonly RadButtonElement element; bool syncing;
    public event StateChangedEventHandler ToggleStateChanged;
    public event StateChangingEventHandler ToggleStateChanging;
    public RadCheckBox()
    {
      element = CreateButtonElement();
      host = new RadHost(this, () => element);
      if (element is RadToggleButtonElement t)
        t.ToggleStateChanging += (s, e) => OnToggleStateChanging(e);
    }
    protected virtual RadButtonElement CreateButtonElement()
    {
      RadCheckBoxElement e = new RadCheckBoxElement();
      e.ToggleStateChanged += (s, a) => OnToggleStateChanged(a);
      return e;
    }
    public RadButtonElement ButtonElement { get { return element; } }
    RadToggleButtonElement Toggle { get { return (RadToggleButtonElement)element; } }
    public ToggleState ToggleState { get { return Toggle.ToggleState; } set { Toggle.ToggleState = value; } }
    public bool IsChecked { get { return Checked; } set { Checked = value; } }
    public ContentAlignment TextAlignment { get { return TextAlign; } set { TextAlign = value; } }
    protected override void OnCheckStateChanged(EventArgs e) { base.OnCheckStateChanged(e); SyncToggle(); }
    protected override void OnCheckedChanged(EventArgs e) { base.OnCheckedChanged(e); SyncToggle(); }
    void SyncToggle()
    {
      if (syncing) return;
      ToggleState ts = CheckState == CheckState.Checked ? ToggleState.On : CheckState == CheckState.Unchecked ? ToggleState.Off : ToggleState.Indeterminate;
      syncing = true;
      try { Toggle.ToggleState = ts; if (Toggle.ToggleState != ts) CheckState = ToCheck(Toggle.ToggleState); } finally { syncing = false; }
    }
    static CheckState ToCheck(ToggleState s) { return s == ToggleState.On ? CheckState.Checked : s == ToggleState.Off ? CheckState.Unchecked : CheckState.Indeterminate; }
    protected virtual void OnToggleStateChanging(StateChangingEventArgs e) { ToggleStateChanging?.Invoke(this, e); }
    protected virtual void OnToggleStateChanged(StateChangedEventArgs e)
    {
      if (!syncing) { syncing = true; try { CheckState = ToCheck(e.ToggleState); } finally { syncing = false; } }
      ToggleStateChanged?.Invoke(this, e);
    }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  public class RadRadioButton : RadioButton, ISupportInitialize
  {
    readonly RadRadioButtonElement element = new RadRadioButtonElement();
    public event StateChangedEventHandler ToggleStateChanged;
    /// <summary>
    /// ToggleStateChanging is never raised in this stub, so a handler cannot cancel a change,
    /// unlike in Telerik.
    /// </summary>
    public event StateChangingEventHandler ToggleStateChanging;
    public RadRadioButton() { host = new RadHost(this, () => element); }
    public RadRadioButtonElement ButtonElement { get { return element; } }
    public ToggleState ToggleState { get { return Checked ? ToggleState.On : ToggleState.Off; } set { Checked = value == ToggleState.On; } }
    public bool IsChecked { get { return Checked; } set { Checked = value; } }
    public event EventHandler CheckStateChanged;
    public CheckState CheckState { get { return Checked ? CheckState.Checked : CheckState.Unchecked; } set { Checked = value == CheckState.Checked; } }
    protected override void OnCheckedChanged(EventArgs e)
    {
      base.OnCheckedChanged(e);
      CheckStateChanged?.Invoke(this, e);
      element.ToggleState = ToggleState;
      ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(ToggleState));
    }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  public enum RadGroupBoxStyle { Standard, Office }
  public enum HeaderAlignment { Near, Center, Far }
  public class RadGroupBox : GroupBox, ISupportInitialize
  {
    readonly RadPanelElement element = new RadPanelElement();
    public RadGroupBox() { host = new RadHost(this, () => element); }
    public string HeaderText { get { return Text; } set { Text = value; } }
    /// <summary>
    /// HeaderMargin, GroupBoxStyle and HeaderAlignment are only stored, and the WinForms group box
    /// draws its caption its own way, whereas Telerik lays out the header by them.
    /// </summary>
    public Padding HeaderMargin { get; set; }
    public RadGroupBoxStyle GroupBoxStyle { get; set; }
    public HeaderAlignment HeaderAlignment { get; set; }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  public class RadPanel : Panel, ISupportInitialize
  {
    readonly RadPanelElement element = new RadPanelElement();
    public RadPanel() { host = new RadHost(this, () => element); }
    public RadPanelElement PanelElement { get { return element; } }
    /// <summary>
    /// TextAlignment is only stored, since OnPaint always centres the text, whereas Telerik places
    /// it by this alignment.
    /// </summary>
    public ContentAlignment TextAlignment { get; set; }
    public bool UseCompatibleTextRendering { get; set; }
    public bool ShowItemToolTips { get; set; }
    [Browsable(true)] public override string Text { get { return base.Text; } set { base.Text = value; Invalidate(); } }
    protected override void OnPaint(PaintEventArgs e)
    {
      base.OnPaint(e);
      if (!string.IsNullOrEmpty(Text)) TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.HorizontalCenter);
    }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  public class RadScrollablePanel : Panel, ISupportInitialize
  {
    public RadScrollablePanel() { AutoScroll = true; host = new RadHost(this, () => new RadPanelElement()); }
    /// <summary>
    /// Returns the panel itself, so child controls land directly in it, whereas Telerik's
    /// PanelContainer is a separate inner panel.
    /// </summary>
    public Panel PanelContainer { get { return this; } }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }

  public delegate void ValueChangingEventHandler(object sender, ValueChangingEventArgs e);
  public class ValueChangingEventArgs : CancelEventArgs
  {
    public ValueChangingEventArgs(object newValue, object oldValue) { NewValue = newValue; OldValue = oldValue; }
    public object NewValue { get; set; }
    public object OldValue { get; private set; }
  }

  public class RadSpinEditor : NumericUpDown, ISupportInitialize
  {
    decimal last;
    public event ValueChangingEventHandler ValueChanging;
    public RadSpinEditor() { host = new RadHost(this, () => new RadTextBoxElement()); }
    public bool ShowUpDownButtons { get { return Controls.Count == 0 || Controls[0].Visible; } set { if (Controls.Count > 0) Controls[0].Visible = value; } }
    public bool ShowBorder { get; set; }
    public HorizontalAlignment TextAlignment { get { return TextAlign; } set { TextAlign = value; } }
    public decimal? NullableValue { get { return string.IsNullOrEmpty(Text) ? (decimal?)null : Value; } set { if (value == null) Text = ""; else Value = Math.Max(Minimum, Math.Min(Maximum, value.Value)); } }
    public RadSpinEditor SpinElement { get { return this; } }
    protected override void OnValueChanged(EventArgs e)
    {
      // ValueChanging is raised after NumericUpDown already holds the new value, and a cancel sets
      // the old value back, whereas Telerik raises it before the change. Setting the old value
      // back comes through here again with Value equal to last, so ValueChanging does not fire a
      // second time.
      if (ValueChanging != null && Value != last)
      {
        ValueChangingEventArgs a = new ValueChangingEventArgs(Value, last);
        ValueChanging(this, a);
        if (a.Cancel) { Value = last; return; }
      }
      last = Value;
      base.OnValueChanged(e);
    }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  public class RadDateTimePickerElement : LightVisualElement
  {
    public RadMaskedEditBoxElement TextBoxElement { get; } = new RadMaskedEditBoxElement();
  }

  /// <summary>Date picker with a nullable value: a null (or out-of-range, e.g. DateTime.MinValue) value shows empty.</summary>
  public partial class RadDateTimePicker : DateTimePicker, ISupportInitialize
  {
    readonly RadDateTimePickerElement element = new RadDateTimePickerElement();
    public event ValueChangingEventHandler ValueChanging;
    /// <summary>Raised as the calendar drops down.</summary>
    public event CancelEventHandler Opening;
    /// <summary>
    /// The Cancel flag a handler sets is ignored and the calendar opens anyway, unlike Telerik,
    /// where cancelling Opening keeps it closed.
    /// </summary>
    protected override void OnDropDown(EventArgs e) { Opening?.Invoke(this, new CancelEventArgs()); base.OnDropDown(e); }
    public RadDateTimePicker() { host = new RadHost(this, () => element); }
    public RadDateTimePickerElement DateTimePickerElement { get { return element; } }
    /// <summary>
    /// NullText and CalendarSize are only stored. A null value shows an empty field through a blank
    /// custom format, whereas Telerik shows this text.
    /// </summary>
    public string NullText { get; set; }
    public Size CalendarSize { get; set; }
    public CultureInfo Culture { get; set; } = CultureInfo.CurrentCulture;
    bool isNull, settingNull; DateTimePickerFormat format = DateTimePickerFormat.Long; string customFormat;
    public DateTime NullDate { get; set; } = DateTime.MinValue;
    public new DateTime Value
    {
      get { return isNull ? NullDate : base.Value; }
      set
      {
        bool toNull = value == NullDate || value < MinDate || value > MaxDate;
        if (toNull ? isNull : !isNull && value == base.Value) return;
        if (ValueChanging != null) { ValueChangingEventArgs a = new ValueChangingEventArgs(toNull ? (object)null : value, NullableValue); ValueChanging(this, a); if (a.Cancel) return; }
        if (toNull) SetNull(); else { ClearNull(); base.Value = value; }
      }
    }
    public DateTime? NullableValue { get { return isNull ? (DateTime?)null : base.Value; } set { if (value == null) Value = NullDate; else Value = value.Value; } }
    public void SetToNullValue() { NullableValue = null; }
    public new DateTimePickerFormat Format { get { return format; } set { format = value; if (!isNull) base.Format = value; } }
    public new string CustomFormat { get { return customFormat; } set { customFormat = value; if (!isNull) base.CustomFormat = value; } }
    public override string Text { get { return isNull ? "" : Testo(); } set { if (string.IsNullOrWhiteSpace(value)) SetNull(); else { DateTime d; if (DateTime.TryParse(value, Culture, DateTimeStyles.None, out d) || DateTime.TryParse(value, CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) Value = d; } } }
    void SetNull()
    {
      if (isNull) return;
      isNull = true; settingNull = true;
      try { base.Format = DateTimePickerFormat.Custom; base.CustomFormat = " "; OnValueChanged(EventArgs.Empty); } finally { settingNull = false; }
    }
    void ClearNull() { if (!isNull) return; isNull = false; base.Format = format; base.CustomFormat = customFormat; }
    protected override void OnValueChanged(EventArgs e) { if (isNull && !settingNull) ClearNull(); base.OnValueChanged(e); }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
    protected virtual void OnLoad(Size desiredSize) { } protected override void OnCreateControl() { base.OnCreateControl(); if (host.Load()) OnLoad(Size); }
  }

  public enum BrowseEditorDialogType { OpenFileDialog, FolderBrowserDialog, SaveFileDialog, FontDialog }

  /// <summary>Path editor: a text box and a button that opens the file or folder dialog.</summary>
  public class RadBrowseEditor : RadControl
  {
    readonly TextBox box = new TextBox { Dock = DockStyle.Fill };
    readonly Button button = new Button { Dock = DockStyle.Right, Text = "...", Width = 28 };
    public event ValueChangingEventHandler ValueChanging;
    public event EventHandler ValueChanged;
    public RadBrowseEditor()
    {
      Controls.Add(box); Controls.Add(button); Height = 22;
      button.Click += (s, e) => Browse();
      box.TextChanged += (s, e) => { ValueChanged?.Invoke(this, EventArgs.Empty); OnTextChanged(e); };
      box.Validated += (s, e) => OnValidated(e);
    }
    public BrowseEditorDialogType DialogType { get; set; }
    public RadBrowseEditor BrowseElement { get { return this; } }
    readonly RadTextBoxElement textElement = new RadTextBoxElement();
    public RadTextBoxItem TextBoxItem { get { textElement.Owner = box; return textElement.TextBoxItem; } }
    /// <summary>
    /// FontDialog falls to the open-file dialog here, both in Dialog and when the button is
    /// clicked, whereas Telerik opens a font dialog.
    /// </summary>
    public CommonDialog Dialog { get { return DialogType == BrowseEditorDialogType.FolderBrowserDialog ? (CommonDialog)FolderBrowserDialog : DialogType == BrowseEditorDialogType.SaveFileDialog ? SaveFileDialog : OpenFileDialog; } }
    // Read-only stops typing in the text field only; the browse button still picks the file (as Telerik's).
    public bool ReadOnly { get { return box.ReadOnly; } set { box.ReadOnly = value; } }
    public string Value
    {
      get { return box.Text; }
      set
      {
        if (box.Text == (value ?? "")) return;
        ValueChangingEventArgs a = new ValueChangingEventArgs(value, box.Text);
        ValueChanging?.Invoke(this, a);
        if (!a.Cancel) box.Text = value ?? "";
      }
    }
    public override string Text { get { return box.Text; } set { box.Text = value ?? ""; } }
    public OpenFileDialog OpenFileDialog { get; } = new OpenFileDialog();
    public FolderBrowserDialog FolderBrowserDialog { get; } = new FolderBrowserDialog();
    public SaveFileDialog SaveFileDialog { get; } = new SaveFileDialog();
    public string Filter { get { return OpenFileDialog.Filter; } set { OpenFileDialog.Filter = value; SaveFileDialog.Filter = value; } }
    void Browse()
    {
      switch (DialogType)
      {
        case BrowseEditorDialogType.FolderBrowserDialog:
          FolderBrowserDialog.SelectedPath = Value;
          if (FolderBrowserDialog.ShowDialog(this) == DialogResult.OK) Value = FolderBrowserDialog.SelectedPath;
          break;
        case BrowseEditorDialogType.SaveFileDialog:
          if (SaveFileDialog.ShowDialog(this) == DialogResult.OK) Value = SaveFileDialog.FileName;
          break;
        default:
          if (OpenFileDialog.ShowDialog(this) == DialogResult.OK) Value = OpenFileDialog.FileName;
          break;
      }
    }
  }

  public class RadProgressBar : ProgressBar, ISupportInitialize
  {
    readonly RadProgressBarElement element = new RadProgressBarElement();
    public RadProgressBar() { element.Owner = this; host = new RadHost(this, () => element); }
    public RadProgressBarElement ProgressBarElement { get { return element; } }
    public int Value1 { get { return element.Value1; } set { element.Value1 = value; } }
    /// <summary>
    /// Value2, ShowProgressIndicators, Dash, StepWidth, SweepAngle, SeparatorWidth and
    /// ImageScalingSize are only stored and change nothing drawn, whereas Telerik draws the second
    /// value and these styles.
    /// </summary>
    public int Value2 { get; set; }
    public bool ShowProgressIndicators { get; set; }
    public bool Dash { get; set; }
    public int StepWidth { get; set; }
    public int SweepAngle { get; set; }
    public int SeparatorWidth { get; set; }
    public Size ImageScalingSize { get; set; }
    [Browsable(true)] public override string Text { get { return base.Text; } set { base.Text = value; } }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
    public void BeginInit() { } public void EndInit() { }
  }

  public class RadWaitingBar : ProgressBar, ISupportInitialize
  {
    public RadWaitingBar() { Style = ProgressBarStyle.Marquee; MarqueeAnimationSpeed = 0; }
    public bool IsWaiting { get; private set; }
    public void StartWaiting() { IsWaiting = true; MarqueeAnimationSpeed = 30; }
    public void StopWaiting() { IsWaiting = false; MarqueeAnimationSpeed = 0; }
    public string ThemeName { get; set; }
    public Size WaitingIndicatorSize { get; set; }
    public RootRadElement RootElement { get; } = new RootRadElement();
    public void BeginInit() { } public void EndInit() { }
  }

  public class RadTrackBar : TrackBar, ISupportInitialize
  {
    public RadTrackBar() { host = new RadHost(this, () => new LightVisualElement()); }
    /// <summary>
    /// The float value is clamped and then cut to an int, so 2.7 becomes 2, whereas Telerik keeps
    /// the fraction. Minimum and Maximum below are cut the same way.
    /// </summary>
    public new float Value { get { return base.Value; } set { base.Value = (int)Math.Max(Minimum, Math.Min(Maximum, value)); } }
    public new float Minimum { get { return base.Minimum; } set { base.Minimum = (int)value; } }
    public new float Maximum { get { return base.Maximum; } set { base.Maximum = (int)value; } }
    public new TickStyles TickStyle { get { return (TickStyles)base.TickStyle; } set { base.TickStyle = (TickStyle)value; } }
    public Size ThumbSize { get; set; }
    public int LargeTickFrequency { get { return LargeChange; } set { LargeChange = value; } }
    // common
    readonly RadHost host; public RootRadElement RootElement { get { return host.Root; } } public RadElement GetChildAt(int i) { return host.Root.GetChildAt(i); }
    public virtual string ThemeClassName { get { return GetType().FullName; } set { } } public string ThemeName { get; set; }
  }

  /// <summary>Colour editor: a swatch and a button that opens the ColorDialog.</summary>
  public class RadColorBox : RadControl
  {
    readonly Panel swatch = new Panel { Dock = DockStyle.Fill, BorderStyle = BorderStyle.FixedSingle };
    readonly Button button = new Button { Dock = DockStyle.Right, Text = "...", Width = 28 };
    public event EventHandler ValueChanged;
    public RadColorBox()
    {
      Controls.Add(swatch); Controls.Add(button); Height = 22;
      button.Click += (s, e) => { using (ColorDialog d = new ColorDialog { Color = Value }) if (d.ShowDialog(this) == DialogResult.OK) Value = d.Color; };
    }
    public Color Value { get { return swatch.BackColor; } set { swatch.BackColor = value; ValueChanged?.Invoke(this, EventArgs.Empty); } }
  }

  /// <summary>Open file dialog over System.Windows.Forms.OpenFileDialog.</summary>
  public class RadOpenFileDialog : Component
  {
    public OpenFileDialog OpenFileDialogForm { get; } = new OpenFileDialog();
    public string FileName { get { return OpenFileDialogForm.FileName; } set { OpenFileDialogForm.FileName = value; } }
    public string[] FileNames { get { return OpenFileDialogForm.FileNames; } }
    public string Filter { get { return OpenFileDialogForm.Filter; } set { OpenFileDialogForm.Filter = value; } }
    public bool MultiSelect { get { return OpenFileDialogForm.Multiselect; } set { OpenFileDialogForm.Multiselect = value; } }
    public string InitialDirectory { get { return OpenFileDialogForm.InitialDirectory; } set { OpenFileDialogForm.InitialDirectory = value; } }
    public string Title { get { return OpenFileDialogForm.Title; } set { OpenFileDialogForm.Title = value; } }
    public DialogResult ShowDialog() { return OpenFileDialogForm.ShowDialog(); }
    public DialogResult ShowDialog(IWin32Window owner) { return OpenFileDialogForm.ShowDialog(owner); }
  }
}

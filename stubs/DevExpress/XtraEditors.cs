// Stands in for DevExpress.XtraEditors (editors, repository items, panels, buttons, message box)
// on System.Windows.Forms: each editor hosts the nearest WinForms control; appearance members are
// plain properties.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Ellipsis, Combo, Glyph, Close, Delete, Down, Up, Left, Right, OK, Plus, Minus, Redo, Undo, Search, Clear, DropDown }
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum CheckStyles { Standard, Style1, Style2, Style3, Style4, Style5, Style6, Style7, Style8, Style9, Style10, Style11, Style12, Style13, Style14, Style15, Style16, Radio, UserDefined, Style }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum ProgressViewStyle { Broken, Solid }
    public enum PictureSizeMode { Clip, Stretch, Zoom, Squeeze, StretchHorizontal, StretchVertical }
    public enum ShowDropDown { SingleClick, DoubleClick, Never }

    public class EditorButton
    {
        public EditorButton() { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
        public string Caption { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public Image Image { get; set; }
        public object Tag { get; set; }
        public string ToolTip { get; set; }
        public bool IsLeft { get; set; }
        public int Width { get; set; } = -1;
    }

    public class EditorButtonCollection : List<EditorButton> { }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class ChangingEventArgs : CancelEventArgs
    {
        public ChangingEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
        public object OldValue { get; }
        public object NewValue { get; set; }
    }
    public delegate void ChangingEventHandler(object sender, ChangingEventArgs e);

    public class ComboBoxItemCollection : List<object> { }
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }

    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; }
        public bool BeepOnError { get; set; }
        public bool UseMaskAsDisplayFormat { get; set; }
        public bool SaveLiteral { get; set; }
        public bool ShowPlaceHolders { get; set; }
        public char PlaceHolder { get; set; } = '_';
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItem : Component, ISupportInitialize
    {
        public string Name { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public AppearanceObject AppearanceFocused { get; } = new AppearanceObject();
        public AppearanceObject AppearanceReadOnly { get; } = new AppearanceObject();
        public bool AutoHeight { get; set; } = true;
        public bool ReadOnly { get; set; }
        public BorderStyles BorderStyle { get; set; }
        public object Tag { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
        public string NullText { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        internal void RaiseEditValueChanged(object sender) { EditValueChanged?.Invoke(sender, EventArgs.Empty); }
        internal bool RaiseEditValueChanging(object sender, object oldValue, object newValue)
        {
            var e = new ChangingEventArgs(oldValue, newValue);
            EditValueChanging?.Invoke(sender, e);
            return !e.Cancel;
        }
        public void BeginInit() { }
        public void EndInit() { }
        public virtual void BeginUpdate() { }
        public virtual void EndUpdate() { }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        public int MaxLength { get; set; }
        public char PasswordChar { get; set; }
        public bool UseSystemPasswordChar { get; set; }
        public CharacterCasing CharacterCasing { get; set; }
        public DevExpress.XtraEditors.Mask.MaskProperties Mask { get; } = new DevExpress.XtraEditors.Mask.MaskProperties();
        public HorzAlignment Alignment { get; set; }
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        public TextEditStyles TextEditStyle { get; set; }
        public event ButtonPressedEventHandler ButtonClick;
        internal void RaiseButtonClick(object sender, EditorButton b) { ButtonClick?.Invoke(sender, new ButtonPressedEventArgs(b)); }
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
        public int DropDownRows { get; set; } = 7;
        public ShowDropDown ShowDropDown { get; set; }
        public event EventHandler SelectedIndexChanged;
        internal void RaiseSelectedIndexChanged(object sender) { SelectedIndexChanged?.Invoke(sender, EventArgs.Empty); }
    }

    public class RepositoryItemImageComboBox : RepositoryItemComboBox { }
    public class RepositoryItemLookUpEdit : RepositoryItemButtonEdit
    {
        public object DataSource { get; set; }
        public string DisplayMember { get; set; }
        public string ValueMember { get; set; }
    }
    public class RepositoryItemDateEdit : RepositoryItemButtonEdit { }
    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit { }
    public class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
        public bool WordWrap { get; set; } = true;
        public ScrollBars ScrollBars { get; set; }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        public string Caption { get; set; }
        public CheckStyles CheckStyle { get; set; }
        public Image PictureChecked { get; set; }
        public Image PictureUnchecked { get; set; }
        public Image PictureGrayed { get; set; }
        public object ValueChecked { get; set; } = true;
        public object ValueUnchecked { get; set; } = false;
        public object ValueGrayed { get; set; }
        public bool AllowGrayed { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        public event EventHandler CheckedChanged;
        internal void RaiseCheckedChanged(object sender) { CheckedChanged?.Invoke(sender, EventArgs.Empty); }
    }

    public class RepositoryItemPictureEdit : RepositoryItem
    {
        public PictureSizeMode SizeMode { get; set; }
        public bool ShowMenu { get; set; } = true;
    }

    public class RepositoryItemProgressBar : RepositoryItem
    {
        public ProgressViewStyle ProgressViewStyle { get; set; }
        public int Minimum { get; set; }
        public int Maximum { get; set; } = 100;
        public int Step { get; set; } = 10;
        public bool ShowTitle { get; set; }
    }

    public class RepositoryItemCollection : List<RepositoryItem> { }
}

namespace DevExpress.XtraEditors
{
    public class BaseControl : Control, ISupportInitialize
    {
        public void BeginInit() { }
        public virtual void EndInit() { }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public string ToolTip { get; set; }
    }

    // Base of the editors: EditValue, Properties and EditValueChanged.
    public abstract class BaseEdit : BaseControl
    {
        public abstract RepositoryItem PropertiesBase { get; }
        public virtual object EditValue { get; set; }
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public object OldEditValue { get; protected set; }
        public bool IsModified { get; set; }
        protected bool OnChanging(object oldValue, object newValue)
        {
            var e = new ChangingEventArgs(oldValue, newValue);
            EditValueChanging?.Invoke(this, e);
            return !e.Cancel && PropertiesBase.RaiseEditValueChanging(this, oldValue, newValue);
        }
        protected void OnEditValueChanged()
        {
            IsModified = true;
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            PropertiesBase.RaiseEditValueChanged(this);
        }
        public virtual bool DoValidate() { return Validate(); }
        public bool Validate() { var e = new CancelEventArgs(); OnValidating(e); if (!e.Cancel) OnValidated(EventArgs.Empty); return !e.Cancel; }
        public virtual void SelectAll() { }
        public virtual void ShowPopup() { }
        public virtual void ClosePopup() { }
    }

    public class TextEdit : BaseEdit
    {
        protected readonly TextBox box = new TextBox { Dock = DockStyle.Fill, BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle };
        readonly RepositoryItemTextEdit props;
        object lastValue;

        public TextEdit() : this(new RepositoryItemTextEdit()) { }
        protected TextEdit(RepositoryItemTextEdit p)
        {
            props = p;
            Size = new Size(100, 20);
            Controls.Add(box);
            box.TextChanged += (s, e) =>
            {
                if (!OnChanging(lastValue, box.Text)) { box.Text = Convert.ToString(lastValue); return; }
                OldEditValue = lastValue; lastValue = box.Text; base.OnTextChanged(e); OnEditValueChanged();
            };
            box.KeyDown += (s, e) => OnKeyDown(e);
            box.KeyPress += (s, e) => OnKeyPress(e);
            box.KeyUp += (s, e) => OnKeyUp(e);
            box.GotFocus += (s, e) => OnGotFocus(e);
            box.Enter += (s, e) => OnEnter(e);
            box.Click += (s, e) => OnClick(e);
            box.DoubleClick += (s, e) => OnDoubleClick(e);
            box.MouseDown += (s, e) => OnMouseDown(e);
            box.MouseUp += (s, e) => OnMouseUp(e);
        }

        public RepositoryItemTextEdit Properties { get { return props; } }
        public override RepositoryItem PropertiesBase { get { return props; } }

        public override string Text { get { return box.Text; } set { box.Text = value ?? ""; } }
        /// <summary>
        /// Reads back the text, not the value that was set: an int 5 comes back as "5", and null or
        /// DBNull as "". DevExpress returns the assigned object.
        /// </summary>
        public override object EditValue { get { return box.Text; } set { box.Text = value == null || value is DBNull ? "" : Convert.ToString(value); } }
        public override void SelectAll() { box.SelectAll(); }
        public int SelectionStart { get { return box.SelectionStart; } set { box.SelectionStart = value; } }
        public int SelectionLength { get { return box.SelectionLength; } set { box.SelectionLength = value; } }
        public string SelectedText { get { return box.SelectedText; } set { box.SelectedText = value; } }
        public void Select(int start, int length) { box.Select(start, length); }
        public override bool Focused { get { return box.Focused || base.Focused; } }
        public new bool Focus() { return box.Focus(); }

        protected override void OnEnabledChanged(EventArgs e) { box.Enabled = Enabled; base.OnEnabledChanged(e); }
        protected override void OnLayout(LayoutEventArgs e)
        {
            // Only these properties are copied to the box, and only on layout. Mask,
            // Properties.Alignment and the appearance colors and font are never applied here,
            // unlike DevExpress.
            box.MaxLength = props.MaxLength > 0 ? props.MaxLength : 32767;
            if (props.PasswordChar != '\0') box.PasswordChar = props.PasswordChar;
            box.ReadOnly = props.ReadOnly;
            box.CharacterCasing = props.CharacterCasing;
            if (props.Appearance.TextOptions.HAlignment == HorzAlignment.Far) box.TextAlign = HorizontalAlignment.Right;
            else if (props.Appearance.TextOptions.HAlignment == HorzAlignment.Center) box.TextAlign = HorizontalAlignment.Center;
            base.OnLayout(e);
        }
    }

    public class ButtonEdit : TextEdit
    {
        readonly Button button = new Button { Dock = DockStyle.Right, Width = 20, Text = "...", TabStop = false };
        public ButtonEdit() : this(new RepositoryItemButtonEdit()) { }
        protected ButtonEdit(RepositoryItemButtonEdit p) : base(p)
        {
            Controls.Add(button);
            button.Visible = false;
            button.Click += (s, e) =>
            {
                // One "..." button stands for all defined buttons whatever their Kind, and its
                // click reports the first one. DevExpress draws each button and reports the one
                // pressed.
                var b = Properties.Buttons.Count > 0 ? Properties.Buttons[0] : new EditorButton();
                ButtonClick?.Invoke(this, new ButtonPressedEventArgs(b));
                Properties.RaiseButtonClick(this, b);
            };
        }
        public new RepositoryItemButtonEdit Properties { get { return (RepositoryItemButtonEdit)base.Properties; } }
        public event ButtonPressedEventHandler ButtonClick;
        public void PerformClick(EditorButton b) { ButtonClick?.Invoke(this, new ButtonPressedEventArgs(b)); }
        // The editor button shows when a visible button is defined and someone handles its click.
        protected virtual bool ShowButton { get { return Properties.Buttons.Exists(b => b.Visible && b.Kind != ButtonPredefines.Combo) && ButtonClick != null; } }
        protected override void OnLayout(LayoutEventArgs e)
        {
            button.Visible = ShowButton;
            box.ReadOnly = Properties.ReadOnly || Properties.TextEditStyle != TextEditStyles.Standard;
            base.OnLayout(e);
        }
    }

    public class MemoEdit : TextEdit
    {
        /// <summary>
        /// Always shows a vertical scroll bar; Properties.WordWrap and ScrollBars are never read
        /// here.
        /// </summary>
        public MemoEdit() : base(new RepositoryItemMemoEdit()) { box.Multiline = true; box.ScrollBars = ScrollBars.Vertical; box.AcceptsReturn = true; }
        public new RepositoryItemMemoEdit Properties { get { return (RepositoryItemMemoEdit)base.Properties; } }
        public string[] Lines { get { return box.Lines; } set { box.Lines = value; } }
    }

    public class DateEdit : ButtonEdit
    {
        public DateEdit() : base(new RepositoryItemDateEdit()) { }
        /// <summary>
        /// EditValue stays text here rather than a DateTime as in DevExpress, and there is no
        /// calendar drop-down. Text that doesn't parse in the current culture reads as
        /// DateTime.MinValue.
        /// </summary>
        public DateTime DateTime
        {
            get { DateTime d; return DateTime.TryParse(Text, out d) ? d : DateTime.MinValue; }
            set { Text = value.ToShortDateString(); }
        }
    }

    public class ComboBoxEdit : BaseEdit
    {
        /// <summary>
        /// DropDownList here, so the user can only pick a listed item. A DevExpress ComboBoxEdit
        /// with the Standard TextEditStyle also accepts typed text.
        /// </summary>
        protected readonly ComboBox combo = new ComboBox { Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDownList };
        readonly RepositoryItemComboBox props = new RepositoryItemComboBox();
        public ComboBoxEdit()
        {
            Size = new Size(100, 20);
            Controls.Add(combo);
            // EditValueChanging is never raised for this editor here, so a handler can't cancel a
            // selection as it can in DevExpress.
            combo.SelectedIndexChanged += (s, e) => { OnSelectedIndexChanged(e); props.RaiseSelectedIndexChanged(this); OnEditValueChanged(); };
            combo.KeyDown += (s, e) => OnKeyDown(e);
            combo.Enter += (s, e) => OnEnter(e);
        }
        public RepositoryItemComboBox Properties { get { return props; } }
        public override RepositoryItem PropertiesBase { get { return props; } }
        public event EventHandler SelectedIndexChanged;
        protected virtual void OnSelectedIndexChanged(EventArgs e) { SelectedIndexChanged?.Invoke(this, e); }
        public int SelectedIndex { get { return combo.SelectedIndex; } set { combo.SelectedIndex = value; } }
        public object SelectedItem { get { return combo.SelectedItem; } set { combo.SelectedItem = value; } }
        public override string Text { get { return combo.Text; } set { combo.Text = value; } }
        public override object EditValue { get { return combo.SelectedItem; } set { combo.SelectedItem = value; } }
        protected override void OnEnabledChanged(EventArgs e) { combo.Enabled = Enabled; base.OnEnabledChanged(e); }
        protected override void OnLayout(LayoutEventArgs e)
        {
            // Items are copied from Properties only on layout and only when the counts differ.
            // Replacing one item with another therefore keeps the old one shown, while DevExpress
            // lists Properties.Items directly.
            if (combo.DataSource == null && combo.Items.Count != props.Items.Count) { combo.Items.Clear(); combo.Items.AddRange(props.Items.ToArray()); }
            combo.MaxDropDownItems = Math.Max(1, props.DropDownRows);
            base.OnLayout(e);
        }
    }

    public class ImageComboBoxEdit : ComboBoxEdit { }

    public class CheckEdit : BaseEdit
    {
        protected readonly CheckBox check = new CheckBox { Dock = DockStyle.Fill };
        readonly RepositoryItemCheckEdit props = new RepositoryItemCheckEdit();
        public CheckEdit()
        {
            Size = new Size(75, 19);
            Controls.Add(check);
            check.CheckedChanged += (s, e) => { OnCheckedChanged(e); props.RaiseCheckedChanged(this); OnEditValueChanged(); };
            check.KeyDown += (s, e) => OnKeyDown(e);
            check.Enter += (s, e) => OnEnter(e);
            check.Click += (s, e) => OnClick(e);
        }
        public RepositoryItemCheckEdit Properties { get { return props; } }
        public override RepositoryItem PropertiesBase { get { return props; } }
        public event EventHandler CheckedChanged;
        public event EventHandler CheckStateChanged;
        protected virtual void OnCheckedChanged(EventArgs e) { CheckedChanged?.Invoke(this, e); CheckStateChanged?.Invoke(this, e); }
        public bool Checked { get { return check.Checked; } set { check.Checked = value; } }
        public CheckState CheckState { get { return check.CheckState; } set { check.CheckState = value; } }
        public override object EditValue
        {
            get { return check.Checked ? props.ValueChecked : props.ValueUnchecked; }
            // AllowGrayed and ValueGrayed are ignored, so a grayed value shows unchecked. With
            // ValueChecked "Y": "Y" checks, true checks, and "N" and null uncheck.
            set { check.Checked = value != null && !(value is DBNull) && (Equals(value, props.ValueChecked) || Convert.ToString(value) == Convert.ToString(props.ValueChecked) || (value is bool && (bool)value)); }
        }
        public override string Text { get { return props.Caption; } set { props.Caption = value; check.Text = value; } }
        protected override void OnEnabledChanged(EventArgs e) { check.Enabled = Enabled; base.OnEnabledChanged(e); }
        protected override void OnLayout(LayoutEventArgs e)
        {
            check.Text = props.Caption;
            // Appearance.Font never gives null, so the box takes the appearance font at each
            // layout. That is Control.DefaultFont unless one was set, and the editor's own Font
            // doesn't reach the box.
            if (props.Appearance.Font != null) check.Font = props.Appearance.Font;
            base.OnLayout(e);
        }
    }

    public class PictureEdit : BaseEdit
    {
        protected readonly PictureBox picture = new PictureBox { Dock = DockStyle.Fill };
        readonly RepositoryItemPictureEdit props = new RepositoryItemPictureEdit();
        public PictureEdit() { Controls.Add(picture); picture.Click += (s, e) => OnClick(e); picture.DoubleClick += (s, e) => OnDoubleClick(e); }
        public RepositoryItemPictureEdit Properties { get { return props; } }
        public override RepositoryItem PropertiesBase { get { return props; } }
        public Image Image { get { return picture.Image; } set { picture.Image = value; OnEditValueChanged(); } }
        public override object EditValue
        {
            get { return picture.Image; }
            set
            {
                // A byte array is decoded to an Image, and EditValue then returns that Image,
                // while DevExpress returns the bytes that were set. Bytes that hold no image make
                // Image.FromStream throw.
                if (value is byte[] b) picture.Image = Image.FromStream(new System.IO.MemoryStream(b));
                else picture.Image = value as Image;
                OnEditValueChanged();
            }
        }
        protected override void OnLayout(LayoutEventArgs e)
        {
            switch (props.SizeMode)
            {
                case PictureSizeMode.Stretch: picture.SizeMode = PictureBoxSizeMode.StretchImage; break;
                // Squeeze maps to Zoom, which also enlarges small pictures, while DevExpress shows
                // them at their own size. StretchHorizontal and StretchVertical fall to Normal.
                case PictureSizeMode.Zoom: case PictureSizeMode.Squeeze: picture.SizeMode = PictureBoxSizeMode.Zoom; break;
                default: picture.SizeMode = PictureBoxSizeMode.Normal; break;
            }
            base.OnLayout(e);
        }
    }

    public class ProgressBarControl : BaseEdit
    {
        protected readonly ProgressBar bar = new ProgressBar { Dock = DockStyle.Fill };
        readonly RepositoryItemProgressBar props = new RepositoryItemProgressBar();
        public ProgressBarControl() { Controls.Add(bar); Size = new Size(100, 18); }
        public RepositoryItemProgressBar Properties { get { return props; } }
        public override RepositoryItem PropertiesBase { get { return props; } }
        public int Position
        {
            get { return bar.Value; }
            // ShowTitle and ProgressViewStyle are never read here, so no percentage text is drawn.
            // Setting Position clamps the value: with 0 to 100, 150 becomes 100.
            set { bar.Minimum = props.Minimum; bar.Maximum = Math.Max(props.Minimum, props.Maximum); bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, value)); bar.Refresh(); }
        }
        public override object EditValue { get { return Position; } set { Position = Convert.ToInt32(value); } }
        public void Increment(int value) { Position = Position + value; }
        public void PerformStep() { Position = Position + props.Step; }
    }

    public class LabelControl : Label
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class SimpleButton : Button, ISupportInitialize
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public string ToolTip { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
        protected override void OnLayout(LayoutEventArgs e)
        {
            // Applies only the font, and only when UseFont is set by hand, because setting
            // Appearance.Font leaves it false here. The appearance colors are never applied.
            if (Appearance.Options.UseFont && Appearance.Font != null) Font = Appearance.Font;
            base.OnLayout(e);
        }
        // Mono leaves out the caption of a button less than a text line and 8 pixels high (the designers' 21): it is drawn here then.
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (ClientSize.Height - 8 < TextRenderer.MeasureText(Text, Font).Height)
                TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, Enabled ? ForeColor : SystemColors.GrayText, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }
    }

    public class PanelControl : Panel, ISupportInitialize
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public new BorderStyles BorderStyle { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public void BeginInit() { }
        public void EndInit() { if (Appearance.Options.UseBackColor && Appearance.BackColor != Color.Empty) BackColor = Appearance.BackColor; }
    }

    // A panel with a caption drawn on its top border.
    public class GroupControl : PanelControl
    {
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public bool ShowCaption { get; set; } = true;
        public GroupElementLocation CaptionLocation { get; set; }
        public string Caption { get { return Text; } set { Text = value; } }
        public GroupControl() { Padding = new Padding(2, 20, 2, 2); SetStyle(ControlStyles.ResizeRedraw, true); }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var r = ClientRectangle;
            if (!ShowCaption) { ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid); return; }
            // AppearanceCaption.Font is never null, so the caption uses Control.DefaultFont rather
            // than the panel's Font unless AppearanceCaption.Font is set. CaptionLocation is never
            // read.
            var f = AppearanceCaption.Font ?? Font;
            int h = Math.Max(18, f.Height + 4);
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, 0, 0, r.Width, h);
            TextRenderer.DrawText(e.Graphics, Text, f, new Rectangle(4, 0, r.Width - 8, h), ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid);
        }
    }

    public class ListBoxControl : ListBox, ISupportInitialize
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class CheckedListBoxControl : CheckedListBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class SplitterControl : Splitter { }

    public class XtraForm : Form
    {
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
    }

    public static class XtraMessageBox
    {
        public static DialogResult Show(string text) { return MessageBox.Show(text); }
        public static DialogResult Show(string text, string caption) { return MessageBox.Show(text, caption); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) { return MessageBox.Show(text, caption, buttons); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(text, caption, buttons, icon); }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(owner, text, caption, buttons, icon); }
    }
}

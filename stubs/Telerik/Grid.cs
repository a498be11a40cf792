// Stand-in for Telerik UI for WinForms: RadGridView over System.Windows.Forms.DataGridView. Templates, columns,
// rows and cells wrap the DataGridView's own; binding, editing, selection, sorting, filtering and the grid's
// events are handed on to it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI.Localization;
using Telerik.WinControls.Localization;

namespace Telerik.WinControls.UI
{
  public enum GridViewAutoSizeColumnsMode { None, Fill, LastColumn }
  public enum GridViewClipboardCutMode { Disable, Disabled = 0, Enable, Enabled = 1, EnableAlwaysIncludeHeaderText, EnableWithoutHeaderText }
  public enum SystemRowPosition { Top, Bottom }
  public enum RadSortOrder { None, Ascending, Descending }
  public enum GridViewSelectionMode { FullRowSelect, CellSelect }
  public enum RadGridViewNewRowEnterKeyMode { None, EnterMovesToNextCell, EnterMovesToLastAddedRow, EnterMovesToNextRow, RaiseCurrentChangedEvent }
  public enum GridExpandAnimationType { None, Default, Fade, Slide, WinMenu }
  public class TableViewDefinition { }

  /// <summary>Settings and contents of the grid (the master template of a RadGridView).</summary>
  public class GridViewTemplate : ISupportInitialize
  {
    internal readonly RadGridView Owner;
    readonly GridViewColumnCollection columns; readonly GridViewRowCollection rows;
    object dataSource; bool allowAddNewRow = true, enableSorting = true, enableAlternating;
    GridViewAutoSizeColumnsMode autoSize;
    internal GridViewTemplate(RadGridView owner)
    {
      Owner = owner; columns = new GridViewColumnCollection(this); rows = new GridViewRowCollection(this);
      SortDescriptors = new SortDescriptorCollection(); FilterDescriptors = new FilterDescriptorCollection();
      SortDescriptors.Changed += () => owner.ApplySort(); FilterDescriptors.Changed += () => owner.ApplyFilter();
    }
    DataGridView G { get { return Owner.Grid; } }
    public GridViewColumnCollection Columns { get { return columns; } }
    public GridViewRowCollection Rows { get { return rows; } }
    public SortDescriptorCollection SortDescriptors { get; private set; }
    public FilterDescriptorCollection FilterDescriptors { get; private set; }
    /// <summary>
    /// Descriptors added here are never read, so rows are never grouped, unlike Telerik, which
    /// groups the grid's rows by them.
    /// </summary>
    public GroupDescriptorCollection GroupDescriptors { get; } = new GroupDescriptorCollection();
    public object DataSource { get { return dataSource; } set { dataSource = value; Owner.Bind(); } }
    public string DataMember { get; set; } = "";
    public bool AutoGenerateColumns { get; set; } = true;
    public bool AllowAddNewRow { get { return allowAddNewRow; } set { allowAddNewRow = value; Owner.UpdateAccess(); } }
    public bool AllowDeleteRow { get { return G.AllowUserToDeleteRows; } set { G.AllowUserToDeleteRows = value; } }
    public bool AllowEditRow { get { return !G.ReadOnly; } set { G.ReadOnly = !value; } }
    public bool ReadOnly { get { return G.ReadOnly; } set { G.ReadOnly = value; Owner.UpdateAccess(); } }
    public bool MultiSelect { get { return G.MultiSelect; } set { G.MultiSelect = value; } }
    public bool AllowColumnReorder { get { return G.AllowUserToOrderColumns; } set { G.AllowUserToOrderColumns = value; } }
    public bool AllowRowResize { get { return G.AllowUserToResizeRows; } set { G.AllowUserToResizeRows = value; } }
    public bool AllowColumnResize { get { return G.AllowUserToResizeColumns; } set { G.AllowUserToResizeColumns = value; } }
    public bool ShowRowHeaderColumn { get { return G.RowHeadersVisible; } set { G.RowHeadersVisible = value; } }
    public bool ShowColumnHeaders { get { return G.ColumnHeadersVisible; } set { G.ColumnHeadersVisible = value; } }
    public bool EnableSorting { get { return enableSorting; } set { enableSorting = value; foreach (GridViewDataColumn c in columns) c.ApplySortMode(); } }
    /// <summary>
    /// Turning this on uses a fixed light gray for alternate rows instead of a color taken from a
    /// theme as Telerik does.
    /// </summary>
    public bool EnableAlternatingRowColor { get { return enableAlternating; } set { enableAlternating = value; G.AlternatingRowsDefaultCellStyle.BackColor = value ? Color.FromArgb(240, 240, 240) : Color.Empty; } }
    public GridViewAutoSizeColumnsMode AutoSizeColumnsMode
    {
      get { return autoSize; }
      // LastColumn maps to the DataGridView's None here, so the last column is not stretched,
      // unlike Telerik, where it takes the remaining width.
      set { autoSize = value; G.AutoSizeColumnsMode = value == GridViewAutoSizeColumnsMode.Fill ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None; }
    }
    public GridViewSelectionMode SelectionMode
    {
      get { return G.SelectionMode == DataGridViewSelectionMode.FullRowSelect ? GridViewSelectionMode.FullRowSelect : GridViewSelectionMode.CellSelect; }
      set { G.SelectionMode = value == GridViewSelectionMode.FullRowSelect ? DataGridViewSelectionMode.FullRowSelect : DataGridViewSelectionMode.CellSelect; }
    }
    // Looks and features without a DataGridView counterpart: kept as values.
    public bool EnableFiltering { get; set; }
    public bool EnableCustomFiltering { get; set; }
    public bool EnableGrouping { get; set; }
    public bool ShowFilteringRow { get; set; }
    public bool ShowHeaderCellButtons { get; set; }
    public bool ShowGroupedColumns { get; set; }
    public bool AutoExpandGroups { get; set; }
    public bool AllowDragToGroup { get; set; }
    public bool AllowRowReorder { get; set; }
    public bool AllowRowHeaderContextMenu { get; set; } = true;
    public bool AllowCellContextMenu { get; set; } = true;
    public bool AllowColumnHeaderContextMenu { get; set; } = true;
    public bool SelectLastAddedRow { get; set; } = true;
    public SystemRowPosition AddNewRowPosition { get; set; } = SystemRowPosition.Bottom;
    public GridViewClipboardCutMode ClipboardCutMode { get; set; }
    public TableViewDefinition ViewDefinition { get; set; }
    public string Caption { get; set; }
    public GridViewTemplate MasterTemplate { get { return Owner.MasterTemplate; } }
    public void BestFitColumns() { G.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells); }
    /// <summary>
    /// The mode is ignored and columns are always sized to the displayed cells, while Telerik sizes
    /// them by the given mode, for example by header cells only.
    /// </summary>
    public void BestFitColumns(BestFitColumnMode mode) { BestFitColumns(); }
    public void Refresh() { G.Refresh(); }
    public void BeginUpdate() { G.SuspendLayout(); }
    public void EndUpdate() { G.ResumeLayout(); G.Invalidate(); }
    /// <summary>
    /// The notify flag is ignored, and the call only resumes layout and repaints.
    /// </summary>
    public void EndUpdate(bool notify) { EndUpdate(); }
    public IDisposable DeferRefresh() { BeginUpdate(); return new Deferred(this); }
    sealed class Deferred : IDisposable { readonly GridViewTemplate t; public Deferred(GridViewTemplate t) { this.t = t; } public void Dispose() { t.EndUpdate(); } }
    public void BeginInit() { }
    public void EndInit() { }
  }
  public class MasterGridViewTemplate : GridViewTemplate { internal MasterGridViewTemplate(RadGridView owner) : base(owner) { } }
  public enum BestFitColumnMode { None, AllCells, DisplayedCells, DisplayedDataCells, HeaderCells }

  /// <summary>View of the master template: current row, the add-new row.</summary>
  public class GridViewInfo
  {
    readonly RadGridView owner;
    internal GridViewInfo(RadGridView owner) { this.owner = owner; TableAddNewRow = new GridViewNewRowInfo(this); }
    internal RadGridView Owner { get { return owner; } }
    public GridViewRowInfo CurrentRow { get { return owner.CurrentRow; } set { owner.CurrentRow = value; } }
    public GridViewRowCollection Rows { get { return owner.Rows; } }
    public GridViewNewRowInfo TableAddNewRow { get; private set; }
    public GridViewTemplate ViewTemplate { get { return owner.MasterTemplate; } }
    public void Refresh() { owner.Grid.Refresh(); }
  }

  public class GridTableElement : LightVisualElement
  {
    readonly RadGridView owner;
    internal GridTableElement(RadGridView owner) { this.owner = owner; }
    public override string Text { get { return base.Text; } set { base.Text = value; owner.Grid.Invalidate(); } }
    public int RowHeight { get { return owner.Grid.RowTemplate.Height; } set { owner.Grid.RowTemplate.Height = value; } }
    public GridViewRowInfo CurrentRow { get { return owner.CurrentRow; } }
    public void BeginUpdate() { owner.Grid.SuspendLayout(); }
    public void EndUpdate() { owner.Grid.ResumeLayout(); owner.Grid.Invalidate(); }
    public void EndUpdate(bool notify) { EndUpdate(); }
    public void ScrollToRow(GridViewRowInfo row) { if (row.Native != null && row.Native.Index >= 0 && row.Native.Visible) owner.Grid.FirstDisplayedScrollingRowIndex = row.Native.Index; }
  }

  public class GridViewElement : LightVisualElement
  {
    internal GridViewElement(RadGridView owner) { TableElement = new GridTableElement(owner); Children.Add(TableElement); }
    public GridTableElement TableElement { get; private set; }
  }

  /// <summary>Moves the current row.</summary>
  public class GridNavigator
  {
    readonly RadGridView owner;
    internal GridNavigator(RadGridView owner) { this.owner = owner; }
    bool MoveTo(int index)
    {
      GridViewRowCollection rows = owner.Rows;
      if (rows.Count == 0) return false;
      index = Math.Max(0, Math.Min(rows.Count - 1, index));
      owner.CurrentRow = rows[index];
      return true;
    }
    int Current { get { GridViewRowInfo r = owner.CurrentRow; return r == null ? -1 : r.Index; } }
    public bool SelectNextRow(int step) { return MoveTo(Current + step); }
    public bool SelectPreviousRow(int step) { return MoveTo(Math.Max(0, Current - step)); }
    public bool SelectFirstRow() { return MoveTo(0); }
    public bool SelectLastRow() { return MoveTo(owner.Rows.Count - 1); }
    public void ClearSelection() { owner.Grid.ClearSelection(); }
    public void SelectAll() { owner.Grid.SelectAll(); }
  }

  /// <summary>Edits in progress: the editor of the current cell.</summary>
  public class GridViewEditManager
  {
    readonly RadGridView owner;
    internal GridViewEditManager(RadGridView owner) { this.owner = owner; }
    public IInputEditor ActiveEditor { get { return owner.ActiveEditor; } }
    public bool IsInEditMode { get { return owner.IsInEditMode; } }
    public bool BeginEdit() { return owner.BeginEdit(); }
    public bool EndEdit() { return owner.EndEdit(); }
    public bool CancelEdit() { return owner.CancelEdit(); }
  }

  public interface IInputEditor { object Value { get; set; } void BeginEdit(); bool EndEdit(); event EventHandler ValueChanged; }

  /// <summary>The editing control of the current cell, seen as an editor.</summary>
  public class BaseGridEditor : IInputEditor
  {
    internal DataGridView Grid; internal Control EditorControl;
    public event EventHandler ValueChanged;
    public event ValueChangingEventHandler ValueChanging;
    internal void RaiseValueChanged() { ValueChanged?.Invoke(this, EventArgs.Empty); }
    public virtual object Value
    {
      get { return Grid?.CurrentCell?.EditedFormattedValue; }
      set { if (EditorControl != null) EditorControl.Text = Convert.ToString(value); else if (Grid?.CurrentCell != null) Grid.CurrentCell.Value = value; }
    }
    public void BeginEdit() { Grid?.BeginEdit(false); }
    public bool EndEdit() { return Grid == null || Grid.EndEdit(); }
  }
  public class RadTextBoxEditor : BaseGridEditor { }
  public class RadCheckBoxEditor : BaseGridEditor { }
  public class GridSpinEditor : BaseGridEditor { }
  public class RadDateTimeEditor : BaseGridEditor { }
  public class RadDropDownListEditor : BaseGridEditor
  {
    public override object Value
    {
      get { return EditorControl is ComboBox c && c.ValueMember != "" ? c.SelectedValue : base.Value; }
      set { if (EditorControl is ComboBox c && c.ValueMember != "") c.SelectedValue = value; else base.Value = value; }
    }
  }

  public class GridViewColumnCollection : IList<GridViewDataColumn>
  {
    readonly GridViewTemplate owner;
    internal GridViewColumnCollection(GridViewTemplate owner) { this.owner = owner; }
    DataGridViewColumnCollection N { get { return owner.Owner.Grid.Columns; } }
    public GridViewDataColumn this[int index] { get { return GridViewDataColumn.Of(N[index]); } set { throw new NotSupportedException(); } }
    public GridViewDataColumn this[string name] { get { DataGridViewColumn c = Find(name); return c == null ? null : GridViewDataColumn.Of(c); } }
    DataGridViewColumn Find(string name) { foreach (DataGridViewColumn c in N) if (c.Name == name) return c; foreach (DataGridViewColumn c in N) if (string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase)) return c; return null; }
    public int Count { get { return N.Count; } }
    public bool IsReadOnly { get { return false; } }
    public void Add(GridViewDataColumn column) { column.OwnerTemplate = owner; N.Add(column.Native); column.ApplySortMode(); }
    public GridViewDataColumn Add(string name) { GridViewTextBoxColumn c = new GridViewTextBoxColumn(name); Add(c); return c; }
    public GridViewDataColumn Add(string name, string headerText, string fieldName) { GridViewTextBoxColumn c = new GridViewTextBoxColumn(name, fieldName) { HeaderText = headerText }; Add(c); return c; }
    public void AddRange(params GridViewDataColumn[] columns) { foreach (GridViewDataColumn c in columns) Add(c); }
    public void Insert(int index, GridViewDataColumn column) { column.OwnerTemplate = owner; N.Insert(index, column.Native); }
    public void Clear() { N.Clear(); }
    public bool Contains(string name) { return Find(name) != null; }
    public bool Contains(GridViewDataColumn column) { return N.Contains(column.Native); }
    public int IndexOf(string name) { DataGridViewColumn c = Find(name); return c == null ? -1 : c.Index; }
    public int IndexOf(GridViewDataColumn column) { return N.IndexOf(column.Native); }
    public bool Remove(GridViewDataColumn column) { if (!N.Contains(column.Native)) return false; N.Remove(column.Native); return true; }
    public void Remove(string name) { DataGridViewColumn c = Find(name); if (c != null) N.Remove(c); }
    public void RemoveAt(int index) { N.RemoveAt(index); }
    public void Move(int oldIndex, int newIndex) { N[oldIndex].DisplayIndex = newIndex; }
    public void CopyTo(GridViewDataColumn[] array, int index) { foreach (GridViewDataColumn c in this) array[index++] = c; }
    public IEnumerator<GridViewDataColumn> GetEnumerator() { List<GridViewDataColumn> l = new List<GridViewDataColumn>(); foreach (DataGridViewColumn c in N) l.Add(GridViewDataColumn.Of(c)); return l.GetEnumerator(); }
    IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    /// <summary>
    /// Both calls do nothing here: changes to the columns take effect on the DataGridView at once.
    /// </summary>
    public void BeginUpdate() { } public void EndUpdate() { }
    public GridViewDataColumn[] GetColumnByFieldName(string fieldName) { return this.Where(c => c.FieldName == fieldName).ToArray(); }
  }

  /// <summary>A grid column: a DataGridView column of the matching kind.</summary>
  public abstract class GridViewColumn
  {
    internal readonly DataGridViewColumn Native;
    string formatString = "", headerText; RadSortOrder sortOrder; bool allowSort = true;
    protected GridViewColumn(DataGridViewColumn native) { Native = native; native.Tag = this; native.SortMode = DataGridViewColumnSortMode.Automatic; }
    public GridViewTemplate OwnerTemplate { get; internal set; }
    public string Name { get { return Native.Name; } set { Native.Name = value; if (string.IsNullOrEmpty(Native.HeaderText) && headerText == null) Native.HeaderText = value; } }
    public string HeaderText { get { return Native.HeaderText; } set { headerText = value; Native.HeaderText = value; } }
    public int Width { get { return Native.Width; } set { Native.Width = Math.Max(Native.MinimumWidth, value); Native.FillWeight = Math.Max(1, value); } }
    public int MinWidth { get { return Native.MinimumWidth; } set { Native.MinimumWidth = Math.Max(2, value); } }
    /// <summary>
    /// Only stored: the DataGridView column can still be made wider, while Telerik limits the
    /// column to this width.
    /// </summary>
    public int MaxWidth { get; set; }
    public bool IsVisible { get { return Native.Visible; } set { Native.Visible = value; } }
    public bool IsCurrent { get { return Native.DataGridView?.CurrentCell?.OwningColumn == Native; } set { DataGridView g = Native.DataGridView; if (value && g?.CurrentRow != null && Native.Visible) g.CurrentCell = g.CurrentRow.Cells[Native.Index]; } }
    public virtual bool ReadOnly { get { return Native.ReadOnly; } set { Native.ReadOnly = value; } }
    public int Index { get { return Native.Index; } }
    public object Tag { get; set; }
    public bool AllowSort { get { return allowSort; } set { allowSort = value; ApplySortMode(); } }
    internal void ApplySortMode() { Native.SortMode = allowSort && (OwnerTemplate == null || OwnerTemplate.EnableSorting) && !(Native is DataGridViewButtonColumn) ? DataGridViewColumnSortMode.Automatic : DataGridViewColumnSortMode.NotSortable; }
    public bool AllowFiltering { get; set; } = true;
    public bool VisibleInColumnChooser { get; set; } = true;
    public bool WrapText { get { return Native.DefaultCellStyle.WrapMode == DataGridViewTriState.True; } set { Native.DefaultCellStyle.WrapMode = value ? DataGridViewTriState.True : DataGridViewTriState.NotSet; } }
    public ContentAlignment TextAlignment { get { return (ContentAlignment)Native.DefaultCellStyle.Alignment; } set { Native.DefaultCellStyle.Alignment = ToCellAlignment(value); } }
    public ContentAlignment HeaderTextAlignment { get { return (ContentAlignment)Native.HeaderCell.Style.Alignment; } set { Native.HeaderCell.Style.Alignment = ToCellAlignment(value); } }
    public BestFitColumnMode AutoSizeMode { get; set; }
    public string FormatString
    {
      get { return formatString; }
      set { formatString = value ?? ""; Match m = Regex.Match(formatString, @"\{0(?:,[^:}]*)?:([^}]*)\}"); Native.DefaultCellStyle.Format = m.Success ? m.Groups[1].Value : ""; }
    }
    public IFormatProvider FormatInfo { get { return Native.DefaultCellStyle.FormatProvider; } set { Native.DefaultCellStyle.FormatProvider = value; } }
    public bool IsAutoGenerated { get; set; }
    internal bool Generated;
    /// <summary>
    /// EnableExpressionEditor and Expression are only stored, so no values are computed, unlike
    /// Telerik, where a column with an Expression shows calculated values.
    /// </summary>
    public bool EnableExpressionEditor { get; set; }
    public string Expression { get; set; }
    public bool StretchVertically { get; set; }
    public virtual string FieldName { get { return Native.DataPropertyName; } set { Native.DataPropertyName = value ?? ""; if (string.IsNullOrEmpty(Name)) Name = value; } }
    public RadSortOrder SortOrder
    {
      get { return sortOrder; }
      set { sortOrder = value; if (OwnerTemplate != null && value != RadSortOrder.None) OwnerTemplate.SortDescriptors.Add(Name, value == RadSortOrder.Ascending ? ListSortDirection.Ascending : ListSortDirection.Descending); }
    }
    public void BestFit() { Native.DataGridView?.AutoResizeColumn(Native.Index, DataGridViewAutoSizeColumnMode.AllCells); }
    static DataGridViewContentAlignment ToCellAlignment(ContentAlignment a)
    {
      switch (a)
      {
        case ContentAlignment.TopLeft: return DataGridViewContentAlignment.TopLeft;
        case ContentAlignment.TopCenter: return DataGridViewContentAlignment.TopCenter;
        case ContentAlignment.TopRight: return DataGridViewContentAlignment.TopRight;
        case ContentAlignment.MiddleLeft: return DataGridViewContentAlignment.MiddleLeft;
        case ContentAlignment.MiddleCenter: return DataGridViewContentAlignment.MiddleCenter;
        case ContentAlignment.MiddleRight: return DataGridViewContentAlignment.MiddleRight;
        case ContentAlignment.BottomLeft: return DataGridViewContentAlignment.BottomLeft;
        case ContentAlignment.BottomCenter: return DataGridViewContentAlignment.BottomCenter;
        case ContentAlignment.BottomRight: return DataGridViewContentAlignment.BottomRight;
        default: return DataGridViewContentAlignment.NotSet;
      }
    }
  }

  public class GridViewDataColumn : GridViewColumn
  {
    public GridViewDataColumn() : this(new DataGridViewTextBoxColumn()) { }
    public GridViewDataColumn(string fieldName) : this() { Name = fieldName; FieldName = fieldName; }
    public GridViewDataColumn(string uniqueName, string fieldName) : this() { Name = uniqueName; FieldName = fieldName; }
    protected internal GridViewDataColumn(DataGridViewColumn native) : base(native) { }
    public Type DataType { get { return Native.ValueType; } set { Native.ValueType = value; } }
    public ImageLayout ImageLayout { get; set; }
    public string NullValue { get { return Convert.ToString(Native.DefaultCellStyle.NullValue); } set { Native.DefaultCellStyle.NullValue = value; } }
    /// <summary>
    /// Setting this filters nothing here, unlike Telerik, where a column's filter descriptor goes
    /// into the template's filter descriptors and filters the rows.
    /// </summary>
    public Telerik.WinControls.Data.FilterDescriptor FilterDescriptor { get; set; }
    /// <summary>The stand-in column for a DataGridView column (made for columns the DataGridView generated).</summary>
    internal static GridViewDataColumn Of(DataGridViewColumn c)
    {
      GridViewDataColumn d = c.Tag as GridViewDataColumn;
      if (d != null) return d;
      if (c is DataGridViewCheckBoxColumn) d = new GridViewCheckBoxColumn(c);
      else if (c is DataGridViewImageColumn) d = new GridViewImageColumn(c);
      else if (c is DataGridViewComboBoxColumn) d = new GridViewComboBoxColumn(c);
      else if (c is DataGridViewButtonColumn) d = new GridViewCommandColumn(c);
      else d = new GridViewTextBoxColumn(c);
      return d;
    }
  }
  public class GridViewTextBoxColumn : GridViewDataColumn
  {
    public GridViewTextBoxColumn() : base(new DataGridViewTextBoxColumn()) { }
    public GridViewTextBoxColumn(string fieldName) : this() { Name = fieldName; FieldName = fieldName; }
    public GridViewTextBoxColumn(string uniqueName, string fieldName) : this() { Name = uniqueName; FieldName = fieldName; }
    internal GridViewTextBoxColumn(DataGridViewColumn native) : base(native) { }
    /// <summary>
    /// A value of 0 or less becomes 32767, the DataGridView's own default, while in Telerik 0 means
    /// the length is not limited.
    /// </summary>
    public int MaxLength { get { return (Native as DataGridViewTextBoxColumn)?.MaxInputLength ?? 0; } set { if (Native is DataGridViewTextBoxColumn t) t.MaxInputLength = value > 0 ? value : 32767; } }
    /// <summary>
    /// Multiline, AcceptsTab and AcceptsReturn are only stored and do not change the DataGridView's
    /// text editor, unlike Telerik, whose editor follows them.
    /// </summary>
    public bool Multiline { get; set; }
    public bool AcceptsTab { get; set; }
    public bool AcceptsReturn { get; set; }
  }
  public class GridViewDecimalColumn : GridViewDataColumn
  {
    int decimals = 2;
    public GridViewDecimalColumn() : base(new DataGridViewTextBoxColumn()) { DataType = typeof(decimal); }
    public GridViewDecimalColumn(string fieldName) : this() { Name = fieldName; FieldName = fieldName; }
    public GridViewDecimalColumn(string uniqueName, string fieldName) : this() { Name = uniqueName; FieldName = fieldName; }
    /// <summary>
    /// DecimalPlaces, Minimum, Maximum, Step and ShowUpDownButtons are only stored: values are
    /// edited as text and neither bounded nor rounded, unlike Telerik's spin editor, which applies
    /// them.
    /// </summary>
    public int DecimalPlaces { get { return decimals; } set { decimals = value; } }
    public decimal Minimum { get; set; } = decimal.MinValue;
    public decimal Maximum { get; set; } = decimal.MaxValue;
    public decimal Step { get; set; } = 1;
    public bool ShowUpDownButtons { get; set; }
  }
  public class GridViewDateTimeColumn : GridViewDataColumn
  {
    DateTimePickerFormat format = DateTimePickerFormat.Long; string customFormat;
    public GridViewDateTimeColumn() : base(new DataGridViewTextBoxColumn()) { DataType = typeof(DateTime); }
    public GridViewDateTimeColumn(string fieldName) : this() { Name = fieldName; FieldName = fieldName; }
    public GridViewDateTimeColumn(string uniqueName, string fieldName) : this() { Name = uniqueName; FieldName = fieldName; }
    public DateTimePickerFormat Format { get { return format; } set { format = value; Apply(); } }
    public string CustomFormat { get { return customFormat; } set { customFormat = value; Apply(); } }
    void Apply()
    {
      if (!string.IsNullOrEmpty(FormatString)) return;
      Native.DefaultCellStyle.Format = format == DateTimePickerFormat.Custom ? customFormat : format == DateTimePickerFormat.Short ? "d" : format == DateTimePickerFormat.Time ? "T" : "D";
    }
  }
  public class GridViewCheckBoxColumn : GridViewDataColumn
  {
    bool readOnly;
    // The grid toggles the value itself on a click (see RadGridView), so the DataGridView column stays read-only.
    public GridViewCheckBoxColumn() : this(new DataGridViewCheckBoxColumn()) { DataType = typeof(bool); }
    public override bool ReadOnly { get { return readOnly; } set { readOnly = value; } }
    public GridViewCheckBoxColumn(string fieldName) : this() { Name = fieldName; FieldName = fieldName; }
    public GridViewCheckBoxColumn(string uniqueName, string fieldName) : this() { Name = uniqueName; FieldName = fieldName; }
    internal GridViewCheckBoxColumn(DataGridViewColumn native) : base(native) { readOnly = native.ReadOnly; native.ReadOnly = true; }
    /// <summary>
    /// EnableHeaderCheckBox, EditMode and HeaderCheckBoxAlignment are only stored, so no check box
    /// appears in the header, unlike Telerik, which draws one there and uses it to check all rows.
    /// </summary>
    public bool EnableHeaderCheckBox { get; set; }
    public EditMode EditMode { get; set; }
    public ContentAlignment HeaderCheckBoxAlignment { get; set; }
  }
  public enum EditMode { OnValueChange, OnValidate }
  public class GridViewComboBoxColumn : GridViewDataColumn
  {
    public GridViewComboBoxColumn() : base(new DataGridViewComboBoxColumn { CellTemplate = new ListComboCell() }) { }
    public GridViewComboBoxColumn(string fieldName) : this() { Name = fieldName; FieldName = fieldName; }
    public GridViewComboBoxColumn(string uniqueName, string fieldName) : this() { Name = uniqueName; FieldName = fieldName; }
    internal GridViewComboBoxColumn(DataGridViewColumn native) : base(native) { }
    DataGridViewComboBoxColumn C { get { return (DataGridViewComboBoxColumn)Native; } }
    public object DataSource { get { return C.DataSource; } set { C.DataSource = BindableSource.Of(value); } }
    public string DisplayMember { get { return C.DisplayMember; } set { C.DisplayMember = value; } }
    public string ValueMember { get { return C.ValueMember; } set { C.ValueMember = value; } }
    /// <summary>
    /// DropDownStyle and AutoCompleteMode are only stored and do not reach the DataGridView's combo
    /// editor, unlike Telerik, whose drop-down editor follows them.
    /// </summary>
    public RadDropDownStyle DropDownStyle { get; set; }
    public AutoCompleteMode AutoCompleteMode { get; set; }
    public bool DisplayMemberSort { get { return C.Sorted; } set { C.Sorted = value; } }
  }
  /// <summary>Mono's combo cell with a list starts its editor on the list's current item and commits the picked item's
  /// text: the editor starts on the item shown in the cell, and a pick commits the item's ValueMember, as the original does.</summary>
  internal sealed class ListComboCell : DataGridViewComboBoxCell
  {
    public override void InitializeEditingControl(int rowIndex, object initialFormattedValue, DataGridViewCellStyle dataGridViewCellStyle)
    {
      base.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle);
      if (DataSource != null && DataGridView.EditingControl is ComboBox cb) cb.SelectedIndex = cb.FindStringExact(initialFormattedValue as string);
    }
    public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
    {
      if (IsInEditMode && DataGridView.EditingControl is ComboBox cb && cb.DataSource != null && !string.IsNullOrEmpty(cb.ValueMember) && Equals(formattedValue, cb.Text)) return cb.SelectedValue;
      return base.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter);
    }
  }
  public class GridViewCommandColumn : GridViewDataColumn
  {
    public GridViewCommandColumn() : base(new DataGridViewButtonColumn()) { }
    public GridViewCommandColumn(string name) : this() { Name = name; }
    public GridViewCommandColumn(string uniqueName, string fieldName) : this() { Name = uniqueName; FieldName = fieldName; }
    internal GridViewCommandColumn(DataGridViewColumn native) : base(native) { }
    DataGridViewButtonColumn B { get { return (DataGridViewButtonColumn)Native; } }
    public string DefaultText { get { return B.Text; } set { B.Text = value; } }
    public bool UseDefaultText { get { return B.UseColumnTextForButtonValue; } set { B.UseColumnTextForButtonValue = value; } }
    /// <summary>
    /// Image, ImageLayout, TextImageRelation and ImageAlignment are only stored, so the buttons
    /// show text only, unlike Telerik, which draws the image on each button.
    /// </summary>
    public Image Image { get; set; }
    public new ImageLayout ImageLayout { get; set; }
    public TextImageRelation TextImageRelation { get; set; }
    public ContentAlignment ImageAlignment { get; set; }
  }
  public class GridViewImageColumn : GridViewDataColumn
  {
    public GridViewImageColumn() : base(new DataGridViewImageColumn()) { }
    public GridViewImageColumn(string fieldName) : this() { Name = fieldName; FieldName = fieldName; }
    public GridViewImageColumn(string uniqueName, string fieldName) : this() { Name = uniqueName; FieldName = fieldName; }
    internal GridViewImageColumn(DataGridViewColumn native) : base(native) { }
    public ImageLayout ImageLayout { get { return (ImageLayout)((DataGridViewImageColumn)Native).ImageLayout; } set { ((DataGridViewImageColumn)Native).ImageLayout = value == ImageLayout.Stretch ? DataGridViewImageCellLayout.Stretch : value == ImageLayout.Zoom ? DataGridViewImageCellLayout.Zoom : DataGridViewImageCellLayout.Normal; } }
    /// <summary>
    /// Only stored: images keep the DataGridView's own alignment.
    /// </summary>
    public ContentAlignment ImageAlignment { get; set; }
  }
  public class GridViewColorColumn : GridViewDataColumn
  {
    /// <summary>
    /// This is a plain text column typed as Color, with no color swatch or color picker editor as
    /// Telerik's color column has.
    /// </summary>
    public GridViewColorColumn() : base(new DataGridViewTextBoxColumn()) { DataType = typeof(Color); }
    public GridViewColorColumn(string fieldName) : this() { Name = fieldName; FieldName = fieldName; }
    public GridViewColorColumn(string uniqueName, string fieldName) : this() { Name = uniqueName; FieldName = fieldName; }
  }

  /// <summary>A grid row: a DataGridView row, or a row made in code that is not in the grid yet.</summary>
  public class GridViewRowInfo
  {
    internal DataGridViewRow Native; internal GridViewInfo View;
    internal readonly Dictionary<string, object> Pending = new Dictionary<string, object>();
    readonly GridViewCellInfoCollection cells;
    public GridViewRowInfo(GridViewInfo viewInfo) { View = viewInfo; cells = new GridViewCellInfoCollection(this); }
    internal GridViewRowInfo(GridViewInfo viewInfo, DataGridViewRow native) : this(viewInfo) { Native = native; }
    internal RadGridView Grid { get { return View?.Owner; } }
    public GridViewCellInfoCollection Cells { get { return cells; } }
    public GridViewInfo ViewInfo { get { return View; } }
    public GridViewTemplate ViewTemplate { get { return View?.ViewTemplate; } }
    public virtual int Index { get { return Native == null ? -1 : Native.Index; } }
    public object DataBoundItem { get { return Native?.DataBoundItem; } }
    public object Tag { get; set; }
    public string ErrorText { get { return Native?.ErrorText ?? ""; } set { if (Native != null) Native.ErrorText = value; } }
    public int Height { get { return Native?.Height ?? 0; } set { if (Native != null) Native.Height = value; } }
    public bool IsSelected { get { return Native != null && Native.Index >= 0 && Native.Selected; } set { if (Native != null && Native.Index >= 0) Native.Selected = value; } }
    public virtual bool IsCurrent { get { return Native != null && Native.DataGridView?.CurrentRow == Native; } set { if (value && Grid != null) Grid.CurrentRow = this; } }
    public bool IsVisible { get { return Native == null || Native.Visible; } set { if (Native != null && Native.Index >= 0) try { Native.Visible = value; } catch (InvalidOperationException) { } } }
    /// <summary>
    /// IsExpanded is only stored and Parent is always null, because this grid has no hierarchy,
    /// unlike Telerik, where child rows report their parent row.
    /// </summary>
    public bool IsExpanded { get; set; }
    public bool IsModified { get { return Native != null && Native.DataGridView != null && (Native.IsNewRow ? Native.DataGridView.IsCurrentRowDirty : Native.DataBoundItem is DataRowView v && v.Row.RowState != DataRowState.Unchanged); } }
    public Type RowElementType { get { return this is GridViewNewRowInfo ? typeof(GridNewRowElement) : typeof(GridDataRowElement); } }
    public void Dispose() { }
    public GridViewRowInfo Parent { get { return null; } }
    public void Delete() { Grid?.Rows.Remove(this); }
    public void InvalidateRow() { if (Native != null && Native.Index >= 0) Native.DataGridView?.InvalidateRow(Native.Index); }
    public void EnsureVisible() { if (Native != null && Native.Index >= 0 && Native.Visible && Native.DataGridView != null) Native.DataGridView.FirstDisplayedScrollingRowIndex = Native.Index; }
    public void EnsureVisible(bool expand) { EnsureVisible(); }
  }
  public class GridViewDataRowInfo : GridViewRowInfo
  {
    public GridViewDataRowInfo(GridViewInfo viewInfo) : base(viewInfo) { }
    internal GridViewDataRowInfo(GridViewInfo viewInfo, DataGridViewRow native) : base(viewInfo, native) { }
  }
  public class GridViewTableHeaderRowInfo : GridViewRowInfo { internal GridViewTableHeaderRowInfo(GridViewInfo v) : base(v) { } public override int Index { get { return -1; } } }
  public class GridViewFilteringRowInfo : GridViewRowInfo { internal GridViewFilteringRowInfo(GridViewInfo v) : base(v) { } }
  /// <summary>The row for a new record (the DataGridView's new row).</summary>
  public class GridViewNewRowInfo : GridViewRowInfo
  {
    internal GridViewNewRowInfo(GridViewInfo v) : base(v) { }
    public override int Index { get { return -1; } }
    public override bool IsCurrent
    {
      get { DataGridView g = Grid?.Grid; return g != null && g.CurrentRow != null && g.CurrentRow.IsNewRow; }
      set { DataGridView g = Grid?.Grid; if (value && g != null && g.NewRowIndex >= 0) g.CurrentCell = g[FirstVisible(g), g.NewRowIndex]; }
    }
    static int FirstVisible(DataGridView g) { foreach (DataGridViewColumn c in g.Columns) if (c.Visible) return c.Index; return 0; }
    internal GridViewNewRowInfo Attach(DataGridViewRow r) { Native = r; return this; }
    public void EndAddNewRow() { DataGridView g = Grid?.Grid; if (g != null) { g.EndEdit(); g.NotifyCurrentCellDirty(false); } }
    public void CancelAddNewRow() { DataGridView g = Grid?.Grid; if (g != null) { g.CancelEdit(); if (g.CurrentRow != null && g.CurrentRow.IsNewRow) g.EndEdit(); } }
  }

  public class GridViewCellInfoCollection : IEnumerable<GridViewCellInfo>
  {
    readonly GridViewRowInfo row;
    internal GridViewCellInfoCollection(GridViewRowInfo row) { this.row = row; }
    public GridViewCellInfo this[int index] { get { return new GridViewCellInfo(row, row.Grid.Columns[index]); } }
    public GridViewCellInfo this[string name]
    {
      get
      {
        GridViewDataColumn c = row.Grid?.Columns[name];
        if (c == null && row.Grid != null) throw new ArgumentException("Column not found: " + name);
        return new GridViewCellInfo(row, c, name);
      }
    }
    public GridViewCellInfo this[GridViewColumn column] { get { return new GridViewCellInfo(row, (GridViewDataColumn)column); } }
    public int Count { get { return row.Grid?.Columns.Count ?? row.Pending.Count; } }
    public IEnumerator<GridViewCellInfo> GetEnumerator() { if (row.Grid != null) foreach (GridViewDataColumn c in row.Grid.Columns) yield return new GridViewCellInfo(row, c); }
    IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
  }

  /// <summary>A cell: reads and writes the DataGridView cell (and the bound record behind it).</summary>
  public class GridViewCellInfo
  {
    readonly GridViewRowInfo row; readonly GridViewDataColumn column; readonly string name;
    internal GridViewCellInfo(GridViewRowInfo row, GridViewDataColumn column, string name = null) { this.row = row; this.column = column; this.name = name ?? column?.Name; }
    public GridViewRowInfo RowInfo { get { return row; } }
    public GridViewDataColumn ColumnInfo { get { return column; } }
    DataGridViewCell Cell { get { return row.Native != null && column != null && row.Native.DataGridView != null ? row.Native.Cells[column.Native.Index] : null; } }
    public object Value
    {
      get
      {
        DataGridViewCell c = Cell;
        if (c == null) { object v; return row.Pending.TryGetValue(name, out v) ? v : null; }
        return c.Value;
      }
      set
      {
        DataGridViewCell c = Cell;
        if (c == null) { row.Pending[name] = value; return; }
        object item = row.Native.DataBoundItem; string fieldName = column.FieldName;
        if (item != null && !string.IsNullOrEmpty(fieldName))
        {
          PropertyDescriptor p = TypeDescriptor.GetProperties(item).Find(fieldName, true);
          if (p != null)
          {
            object old = p.GetValue(item);
            object v = value ?? (item is DataRowView ? (object)DBNull.Value : null);
            if (item is DataRowView && v != DBNull.Value && v != null) { Type t = ((DataRowView)item).Row.Table.Columns[p.Name]?.DataType; if (t != null && !t.IsInstanceOfType(v)) v = Convert.ChangeType(v, t); }
            p.SetValue(item, v);
            if (item is DataRowView drv && drv.IsEdit) drv.EndEdit();
            row.Native.DataGridView.InvalidateCell(c);
            if (!Equals(old, v)) { RadGridView g = row.Grid; object prev = g.ValueSender; g.ValueSender = prev ?? this; try { g.RaiseCellValueChanged(row, column); } finally { g.ValueSender = prev; } }
            return;
          }
        }
        RadGridView grid = row.Grid; object was = grid.ValueSender;
        grid.ValueSender = was ?? this;
        try { c.Value = value; } finally { grid.ValueSender = was; }
      }
    }
    public string ErrorText { get { return Cell?.ErrorText ?? ""; } set { if (Cell != null) Cell.ErrorText = value; } }
    public bool ReadOnly { get { return Cell != null && Cell.ReadOnly; } set { if (Cell != null) Cell.ReadOnly = value; } }
    public object Tag { get { return Cell?.Tag; } set { if (Cell != null) Cell.Tag = value; } }
    public string ToolTipText { get { return Cell?.ToolTipText ?? ""; } set { if (Cell != null) Cell.ToolTipText = value; } }
    public bool IsSelected { get { return Cell != null && Cell.Selected; } set { if (Cell != null) Cell.Selected = value; } }
    public GridViewCellStyle Style { get { return new GridViewCellStyle(Cell); } }
    public void BeginEdit() { DataGridViewCell c = Cell; if (c != null) { c.DataGridView.CurrentCell = c; c.DataGridView.BeginEdit(true); } }
    public void EnsureVisible() { row.EnsureVisible(); }
    public bool IsCurrent { get { DataGridViewCell c = Cell; return c != null && c.DataGridView.CurrentCell == c; } set { if (value && Cell != null) Cell.DataGridView.CurrentCell = Cell; } }
    public bool EndEdit() { return Cell == null || Cell.DataGridView.EndEdit(); }
  }
  public class GridViewCellStyle
  {
    readonly DataGridViewCell cell;
    internal GridViewCellStyle(DataGridViewCell cell) { this.cell = cell; }
    public Color BackColor { get { return cell?.Style.BackColor ?? Color.Empty; } set { if (cell != null) cell.Style.BackColor = value; } }
    public Color ForeColor { get { return cell?.Style.ForeColor ?? Color.Empty; } set { if (cell != null) cell.Style.ForeColor = value; } }
    public Font Font { get { return cell?.Style.Font; } set { if (cell != null) cell.Style.Font = value; } }
    /// <summary>
    /// In this stub BackColor applies whether or not CustomizeFill is set, while in Telerik a
    /// cell's BackColor shows only when CustomizeFill is true; DrawFill and GradientStyle are only
    /// stored.
    /// </summary>
    public bool CustomizeFill { get; set; }
    public bool DrawFill { get; set; }
    public GradientStyles GradientStyle { get; set; }
    public void Reset() { if (cell != null) cell.Style = new DataGridViewCellStyle(); }
  }

  /// <summary>Data rows of the grid (the DataGridView rows without its new row).</summary>
  public class GridViewRowCollection : IList<GridViewRowInfo>
  {
    readonly GridViewTemplate owner;
    internal GridViewRowCollection(GridViewTemplate owner) { this.owner = owner; }
    RadGridView G { get { return owner.Owner; } }
    DataGridView N { get { return G.Grid; } }
    public int Count { get { return N.Rows.Count - (N.NewRowIndex >= 0 ? 1 : 0); } }
    public bool IsReadOnly { get { return false; } }
    public GridViewRowInfo this[int index] { get { if (index < 0 || index >= Count) throw new ArgumentOutOfRangeException("index"); return G.Wrap(N.Rows[index]); } set { throw new NotSupportedException(); } }
    public IEnumerator<GridViewRowInfo> GetEnumerator() { int n = Count; for (int i = 0; i < n && i < Count; i++) yield return G.Wrap(N.Rows[i]); }
    IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    public int IndexOf(GridViewRowInfo row) { return row.Native != null && row.Native.DataGridView == N ? row.Native.Index : -1; }
    public bool Contains(GridViewRowInfo row) { return IndexOf(row) >= 0; }
    public void CopyTo(GridViewRowInfo[] array, int index) { foreach (GridViewRowInfo r in this) array[index++] = r; }
    IList BoundList { get { return G.BoundList; } }
    public GridViewRowInfo Add(params object[] values)
    {
      IList list = BoundList;
      if (list == null) return G.Wrap(N.Rows[N.Rows.Add(values)]);
      return AddBound(list, item => { int i = 0; foreach (GridViewDataColumn c in G.Columns) { if (i >= values.Length) break; SetField(item, c.FieldName, values[i++]); } });
    }
    /// <summary>Adds a record to the bound list (a DataRow to the table behind a DataView) and returns its row.</summary>
    GridViewRowInfo AddBound(IList list, Action<object> fill)
    {
      if (list is DataView dv)
      {
        DataRow r = dv.Table.NewRow(); fill(r); dv.Table.Rows.Add(r);
        foreach (GridViewRowInfo x in this) if (x.DataBoundItem is DataRowView v && v.Row == r) return x;
        return null;
      }
      object item;
      if (list is IBindingList bl && bl.AllowNew) { item = bl.AddNew(); fill(item); if (item is IEditableObject e) e.EndEdit(); }
      else
      {
        // A plain list tells nobody of changes: the record is added and the grid bound again.
        item = Activator.CreateInstance(RadGridView.ItemType(list)); fill(item); list.Add(item); G.Rebind();
      }
      return FindByItem(item);
    }
    public void Add(GridViewRowInfo row)
    {
      IList list = BoundList;
      if (list == null)
      {
        int i = N.Rows.Add(); row.Native = N.Rows[i]; row.View = G.MasterView; N.Rows[i].Tag = row;
        foreach (KeyValuePair<string, object> p in row.Pending) { GridViewDataColumn c = G.Columns[p.Key]; if (c != null) N.Rows[i].Cells[c.Index].Value = p.Value; }
      }
      else
      {
        GridViewRowInfo added = AddBound(list, item => { foreach (KeyValuePair<string, object> p in row.Pending) { GridViewDataColumn c = G.Columns[p.Key]; SetField(item, c?.FieldName ?? p.Key, p.Value); } });
        row.Native = added?.Native; row.View = G.MasterView;
      }
      row.Pending.Clear();
    }
    /// <summary>
    /// The index is ignored and the row is appended at the end, unlike Telerik, which inserts it at
    /// the given position.
    /// </summary>
    public void Insert(int index, GridViewRowInfo row) { Add(row); }
    public GridViewRowInfo AddNew()
    {
      GridViewRowInfo r = Add(new object[0]);
      if (r != null) G.CurrentRow = r;
      return r;
    }
    static void SetField(object item, string field, object value)
    {
      if (string.IsNullOrEmpty(field)) return;
      if (item is DataRow dr) { if (dr.Table.Columns.Contains(field)) dr[field] = value ?? DBNull.Value; return; }
      PropertyDescriptor p = TypeDescriptor.GetProperties(item).Find(field, true);
      if (p != null) p.SetValue(item, value ?? (item is DataRowView ? DBNull.Value : null));
    }
    GridViewRowInfo FindByItem(object item) { foreach (GridViewRowInfo r in this) if (ReferenceEquals(r.DataBoundItem, item) || (item is DataRowView v && r.DataBoundItem is DataRowView w && v.Row == w.Row)) return r; return null; }
    public bool Remove(GridViewRowInfo row)
    {
      if (row.Native == null || row.Native.DataGridView != N || row.Native.IsNewRow) return false;
      object item = row.Native.DataBoundItem;
      int index = row.Native.Index, col = N.CurrentCell?.ColumnIndex ?? -1;
      bool wasCurrent = N.CurrentRow == row.Native;
      // Leave the row before it goes, so the DataGridView (Mono's too) holds no current cell in a removed row.
      if (wasCurrent) N.CurrentCell = null;
      if (item is DataRowView v) v.Delete();
      else if (item != null && BoundList != null) { BoundList.Remove(item); if (!(BoundList is IBindingList)) G.Rebind(); }
      else N.Rows.Remove(row.Native);
      if (wasCurrent && Count > 0 && col >= 0) G.CurrentRow = this[Math.Min(index, Count - 1)];
      return true;
    }
    public void RemoveAt(int index) { Remove(this[index]); }
    public void Clear()
    {
      IList list = BoundList;
      if (list == null) { N.Rows.Clear(); return; }
      if (list is DataView dv) dv.Table.Rows.Clear(); else { list.Clear(); if (!(list is IBindingList)) G.Rebind(); }
    }
    /// <summary>
    /// Empty body: no row is moved, unlike Telerik, which moves the row from oldIndex to newIndex.
    /// </summary>
    public void Move(int oldIndex, int newIndex) { }
    public GridViewRowInfo NewRow() { return new GridViewDataRowInfo(G.MasterView); }
    /// <summary>
    /// Both calls do nothing here: rows change in the DataGridView at once.
    /// </summary>
    public void BeginUpdate() { } public void EndUpdate() { }
  }

  public class GridViewSelectedRowsCollection : System.Collections.ObjectModel.ReadOnlyCollection<GridViewRowInfo>
  {
    internal GridViewSelectedRowsCollection(IList<GridViewRowInfo> rows) : base(rows) { }
    public GridViewRowInfo[] ToArray() { return this.ToList().ToArray(); }
  }
}

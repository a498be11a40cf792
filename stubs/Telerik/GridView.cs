// Stand-in for Telerik UI for WinForms: the RadGridView control (a DataGridView docked inside it), its event
// argument types and cell elements, and the sort / filter descriptors of Telerik.WinControls.Data.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.Localization;
using Telerik.WinControls.UI.Localization;

namespace Telerik.WinControls.UI
{
  public class RadGridView : RadControl
  {
    internal readonly DataGridView Grid = new NativeGrid { Dock = DockStyle.Fill, AutoGenerateColumns = false, BackgroundColor = SystemColors.Window, BorderStyle = BorderStyle.None, SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false, RowHeadersWidth = 24 };
    readonly MasterGridViewTemplate template; readonly GridViewInfo view;
    readonly GridViewElement element;
    int lastRow = -1; GridRowElement rowStyle; int rowStyleIndex = -1;

    public RadGridView()
    {
      template = new MasterGridViewTemplate(this);
      view = new GridViewInfo(this);
      element = new GridViewElement(this);
      GridNavigator = new GridNavigator(this);
      EditorManager = new GridViewEditManager(this);
      // A binding context of its own: the grid keeps its own position in a source that other controls also show
      // (Mono's DataGridView fails to bind to a source whose shared position is past its first row).
      Grid.BindingContext = new BindingContext();
      Controls.Add(Grid);
      UpdateAccess();
      // Any DataGridView data error is swallowed here and reported nowhere, while Telerik's
      // RadGridView raises its own DataError event for such errors.
      Grid.DataError += (s, e) => { e.ThrowException = false; };
      Grid.CellFormatting += OnNativeCellFormatting;
      Grid.RowPrePaint += (s, e) => { rowStyle = null; rowStyleIndex = e.RowIndex; if (RowFormatting != null && e.RowIndex >= 0 && e.RowIndex < Grid.Rows.Count) { rowStyle = new GridRowElement(Wrap(Grid.Rows[e.RowIndex])); RowFormatting(this, new RowFormattingEventArgs(rowStyle)); } };
      Grid.CellValueChanged += (s, e) => { if (e.RowIndex >= 0 && e.ColumnIndex >= 0) RaiseCellValueChanged(Wrap(Grid.Rows[e.RowIndex]), Column(e.ColumnIndex)); };
      Grid.CurrentCellDirtyStateChanged += (s, e) =>
      {
        if (!Grid.IsCurrentCellDirty) return;
        if (ValueChanging != null)
        {
          ValueChangingEventArgs a = new ValueChangingEventArgs(Grid.CurrentCell.EditedFormattedValue, Grid.CurrentCell.Value);
          ValueChanging(this, a);
          if (a.Cancel) { Grid.CancelEdit(); Grid.RefreshEdit(); return; }
        }
        if (Grid.CurrentCell is DataGridViewCheckBoxCell) { ValueChanged?.Invoke(ActiveEditor, EventArgs.Empty); Grid.CommitEdit(DataGridViewDataErrorContexts.Commit); }
      };
      Grid.CellValidating += (s, e) =>
      {
        if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
        GridViewRowInfo r = Wrap(Grid.Rows[e.RowIndex]);
        if (CellValidating != null)
        {
          object value = e.FormattedValue;
          try { DataGridViewCell c = Grid.Rows[e.RowIndex].Cells[e.ColumnIndex]; if (Grid.IsCurrentCellInEditMode) value = c.ParseFormattedValue(e.FormattedValue, c.InheritedStyle, null, null); } catch (Exception) { }
          CellValidatingEventArgs a = new CellValidatingEventArgs(r, Column(e.ColumnIndex), value, Grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value, ActiveEditor);
          CellValidating(this, a); e.Cancel = a.Cancel;
        }
      };
      Grid.CellValidated += (s, e) => { if (e.RowIndex >= 0 && e.ColumnIndex >= 0 && e.RowIndex < Grid.Rows.Count) CellValidated?.Invoke(this, new CellValidatedEventArgs(Wrap(Grid.Rows[e.RowIndex]), Column(e.ColumnIndex), Grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value)); };
      ((NativeGrid)Grid).RowChanging = (oldIndex, newIndex) =>
      {
        if (Disposing || Grid.Disposing) return true; // rows cleared as the grid goes: no validation, as in the original
        GridViewRowInfo r = Wrap(Grid.Rows[oldIndex]), n = newIndex >= 0 && newIndex < Grid.Rows.Count ? Wrap(Grid.Rows[newIndex]) : null;
        if (CurrentRowChanging != null) { CurrentRowChangingEventArgs a = new CurrentRowChangingEventArgs(r, n); CurrentRowChanging(this, a); if (a.Cancel) return false; }
        if (RowValidating != null) { RowValidatingEventArgs a = new RowValidatingEventArgs(r); RowValidating(this, a); if (a.Cancel) return false; }
        return true;
      };
      ((NativeGrid)Grid).RowChanged = oldIndex => { if (oldIndex < Grid.Rows.Count) RowValidated?.Invoke(this, new RowValidatedEventArgs(Wrap(Grid.Rows[oldIndex]))); };
      Grid.CurrentCellChanged += (s, e) =>
      {
        CurrentCellChanged?.Invoke(this, new CurrentCellChangedEventArgs(CurrentCell, CurrentCell));
        int now = Grid.CurrentCell == null ? -1 : Grid.CurrentCell.RowIndex;
        if (now == lastRow) return;
        GridViewRowInfo old = lastRow >= 0 && lastRow < Grid.Rows.Count ? Wrap(Grid.Rows[lastRow]) : null;
        lastRow = now;
        CurrentRowChanged?.Invoke(this, new CurrentRowChangedEventArgs(old, CurrentRow));
      };
      Grid.SelectionChanged += (s, e) => { SelectionChanged?.Invoke(this, e); };
      // The sender of a cell click is the cell element, as in the original.
      Grid.CellClick += (s, e) => { if (CellClick != null) { GridViewCellEventArgs a = CellArgs(e.RowIndex, e.ColumnIndex); CellClick(CellElementOf(a), a); } };
      Grid.CellDoubleClick += (s, e) => { if (CellDoubleClick != null) { GridViewCellEventArgs a = CellArgs(e.RowIndex, e.ColumnIndex); CellDoubleClick(CellElementOf(a), a); } };
      Grid.CellContentClick += (s, e) => { if (e.RowIndex >= 0 && e.ColumnIndex >= 0 && Grid.Columns[e.ColumnIndex] is DataGridViewButtonColumn) CommandCellClick?.Invoke(this, CellArgs(e.RowIndex, e.ColumnIndex)); };
      Grid.CellBeginEdit += (s, e) => { if (CellBeginEdit != null) { GridViewCellCancelEventArgs a = new GridViewCellCancelEventArgs(Wrap(Grid.Rows[e.RowIndex]), Column(e.ColumnIndex), ActiveEditor); CellBeginEdit(this, a); e.Cancel = a.Cancel; } };
      Grid.CellEndEdit += (s, e) => { CellEndEdit?.Invoke(this, CellArgs(e.RowIndex, e.ColumnIndex)); if (activeEditor != null) activeEditor.EditorControl = null; };
      Grid.EditingControlShowing += (s, e) =>
      {
        DataGridViewColumn col = Grid.CurrentCell.OwningColumn;
        BaseGridEditor ed = col is DataGridViewComboBoxColumn ? new RadDropDownListEditor() : col is DataGridViewCheckBoxColumn ? (BaseGridEditor)new RadCheckBoxEditor() : new RadTextBoxEditor();
        ed.Grid = Grid; ed.EditorControl = e.Control; activeEditor = ed;
        if (e.Control is ComboBox cb) { cb.SelectedIndexChanged -= EditorChanged; cb.SelectedIndexChanged += EditorChanged; }
        else { e.Control.TextChanged -= EditorChanged; e.Control.TextChanged += EditorChanged; }
        // The edit manager is the sender, as the handlers of the suite expect.
        CellEditorInitialized?.Invoke(EditorManager, CellArgs(Grid.CurrentCell.RowIndex, Grid.CurrentCell.ColumnIndex));
      };
      Grid.UserAddedRow += (s, e) =>
      {
        int i = e.Row.Index - 1;
        if (i < 0) return;
        GridViewRowInfo r = Wrap(Grid.Rows[i]);
        if (UserAddingRow != null) { GridViewRowCancelEventArgs a = new GridViewRowCancelEventArgs(r); UserAddingRow(this, a); if (a.Cancel) { BeginInvokeSafe(() => { if (!Grid.Rows[i].IsNewRow) Rows.Remove(r); }); return; } }
        UserAddedRow?.Invoke(this, new GridViewRowEventArgs(r));
      };
      Grid.UserDeletingRow += (s, e) => { if (UserDeletingRow != null) { GridViewRowCancelEventArgs a = new GridViewRowCancelEventArgs(Wrap(e.Row)); UserDeletingRow(this, a); e.Cancel = a.Cancel; } };
      Grid.DefaultValuesNeeded += (s, e) => DefaultValuesNeeded?.Invoke(this, new GridViewRowEventArgs(Wrap(e.Row)));
      Grid.CellMouseClick += OnNativeCellMouseClick;
      // The sender of a tool tip request is the cell element under the mouse, as in the original.
      Grid.CellToolTipTextNeeded += (s, e) => { if (ToolTipTextNeeded != null && e.RowIndex >= 0 && e.ColumnIndex >= 0) { ToolTipTextNeededEventArgs a = new ToolTipTextNeededEventArgs(e.ToolTipText); ToolTipTextNeeded(CellElementOf(CellArgs(e.RowIndex, e.ColumnIndex)), a); e.ToolTipText = a.ToolTipText; } };
      Grid.KeyDown += (s, e) => OnKeyDown(e);
      Grid.KeyUp += (s, e) => OnKeyUp(e);
      Grid.KeyPress += (s, e) => OnKeyPress(e);
      Grid.MouseDoubleClick += (s, e) => OnMouseDoubleClick(e);
      Grid.MouseDown += (s, e) => OnMouseDown(e);
      Grid.MouseUp += (s, e) => OnMouseUp(e);
      Grid.MouseClick += (s, e) => OnMouseClick(e);
      Grid.DoubleClick += (s, e) => OnDoubleClick(e);
      Grid.Click += (s, e) => OnClick(e);
      Grid.Paint += (s, e) => { if (Grid.Rows.Count == 0 && !string.IsNullOrEmpty(element.TableElement.Text)) TextRenderer.DrawText(e.Graphics, element.TableElement.Text, Font, Grid.ClientRectangle, ForeColor); };
    }
    void EditorChanged(object sender, EventArgs e) { activeEditor?.RaiseValueChanged(); ValueChanged?.Invoke(ActiveEditor, EventArgs.Empty); }
    void BeginInvokeSafe(Action a) { if (IsHandleCreated) BeginInvoke(a); else a(); }
    BaseGridEditor activeEditor;

    // --- model
    public MasterGridViewTemplate MasterTemplate { get { return template; } }
    public GridViewInfo MasterView { get { return view; } }
    public GridViewElement GridViewElement { get { return element; } }
    public GridViewElement GridElement { get { return element; } }
    public GridTableElement TableElement { get { return element.TableElement; } }
    public GridNavigator GridNavigator { get; private set; }
    public GridViewEditManager EditorManager { get; private set; }
    public GridViewColumnCollection Columns { get { return template.Columns; } }
    public GridViewRowCollection Rows { get { return template.Rows; } }
    public SortDescriptorCollection SortDescriptors { get { return template.SortDescriptors; } }
    public FilterDescriptorCollection FilterDescriptors { get { return template.FilterDescriptors; } }
    public GroupDescriptorCollection GroupDescriptors { get { return template.GroupDescriptors; } }
    internal GridViewRowInfo Wrap(DataGridViewRow r)
    {
      if (r.IsNewRow) return view.TableAddNewRow.Attach(r);
      GridViewRowInfo w = r.Tag as GridViewRowInfo;
      if (w == null || w.Native != r) { w = new GridViewDataRowInfo(view, r); r.Tag = w; }
      return w;
    }
    GridViewDataColumn Column(int index) { return index >= 0 && index < Grid.Columns.Count ? GridViewDataColumn.Of(Grid.Columns[index]) : null; }
    static GridCellElement CellElementOf(GridViewCellEventArgs a)
    {
      GridCellElement c = a.Row is GridViewTableHeaderRowInfo ? new GridHeaderCellElement(a.Row, a.Column) : a.Column == null ? new GridRowHeaderCellElement(a.Row, null)
        : a.Column.Native is DataGridViewCheckBoxColumn ? new GridCheckBoxCellElement(a.Row, a.Column) : (GridCellElement)new GridDataCellElement(a.Row, a.Column);
      c.SetValue(a.Value);
      return c;
    }
    GridViewCellEventArgs CellArgs(int row, int column)
    {
      GridViewRowInfo r = row >= 0 && row < Grid.Rows.Count ? Wrap(Grid.Rows[row]) : new GridViewTableHeaderRowInfo(view);
      GridViewDataColumn c = Column(column);
      return new GridViewCellEventArgs(r, c, ActiveEditor);
    }

    // --- binding
    public object DataSource { get { return template.DataSource; } set { template.DataSource = value; } }
    public string DataMember { get { return template.DataMember; } set { template.DataMember = value; } }
    public bool AutoGenerateColumns { get { return template.AutoGenerateColumns; } set { template.AutoGenerateColumns = value; } }
    internal IList BoundList { get { return Grid.DataSource == null ? null : ListBindingHelper.GetList(Grid.DataSource, Grid.DataMember) as IList; } }
    internal void Bind()
    {
      object ds = template.DataSource;
      // Columns this grid generated for the previous source go; columns set up by the code stay.
      foreach (GridViewDataColumn c in Columns.Where(c => c.Generated).ToList()) Columns.Remove(c);
      if (ds != null && template.AutoGenerateColumns)
      {
        foreach (PropertyDescriptor p in ItemProperties(ListBindingHelper.GetList(ds, template.DataMember ?? "")))
        {
          bool present = false;
          foreach (DataGridViewColumn c in Grid.Columns) if (string.Equals(c.DataPropertyName, p.Name, StringComparison.OrdinalIgnoreCase)) present = true;
          if (present) continue;
          Type t = Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
          GridViewDataColumn col = t == typeof(bool) ? new GridViewCheckBoxColumn(p.Name) : t == typeof(DateTime) ? new GridViewDateTimeColumn(p.Name) { Format = DateTimePickerFormat.Short }
            : typeof(Image).IsAssignableFrom(t) || t == typeof(byte[]) ? new GridViewImageColumn(p.Name) : t == typeof(decimal) || t == typeof(double) || t == typeof(float) ? (GridViewDataColumn)new GridViewDecimalColumn(p.Name) : new GridViewTextBoxColumn(p.Name);
          col.HeaderText = p.DisplayName; col.DataType = p.PropertyType; col.Generated = true; col.IsAutoGenerated = true;
          Columns.Add(col);
        }
      }
      lastRow = -1;
      Grid.DataSource = null;
      Grid.DataMember = template.DataMember ?? "";
      Grid.DataSource = ds;
      ApplySort(); ApplyFilter();
    }
    /// <summary>Fields of the items of a list (Mono's ListBindingHelper.GetListItemProperties is not implemented).</summary>
    static PropertyDescriptorCollection ItemProperties(object list)
    {
      if (list is ITypedList t) return t.GetItemProperties(null);
      Type item = ItemType(list);
      return item != null && item != typeof(object) ? TypeDescriptor.GetProperties(item) : PropertyDescriptorCollection.Empty;
    }
    internal static Type ItemType(object list)
    {
      Type item = list?.GetType().GetInterfaces().Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IList<>)).Select(i => i.GetGenericArguments()[0]).FirstOrDefault();
      if ((item == null || item == typeof(object)) && list is IList l && l.Count > 0) item = l[0].GetType();
      return item;
    }
    /// <summary>Binds the DataGridView to the same source again (after a change to a list that raises no events).</summary>
    internal void Rebind() { object ds = Grid.DataSource; Grid.DataSource = null; Grid.DataSource = ds; }
    internal void UpdateAccess() { Grid.AllowUserToAddRows = template.AllowAddNewRow && !Grid.ReadOnly; }

    DataView View { get { object ds = Grid.DataSource; if (ds is DataTable t) return t.DefaultView; if (ds is DataSet s && !string.IsNullOrEmpty(Grid.DataMember)) return s.Tables[Grid.DataMember].DefaultView; return ds as DataView; } }
    internal void ApplySort()
    {
      if (template.SortDescriptors.Count == 0) { DataView dv0 = View; if (dv0 != null) dv0.Sort = ""; return; }
      DataView dv = View;
      if (dv != null) { dv.Sort = string.Join(", ", template.SortDescriptors.Select(d => "[" + FieldOf(d.PropertyName) + "] " + (d.Direction == ListSortDirection.Ascending ? "ASC" : "DESC"))); return; }
      SortDescriptor first = template.SortDescriptors[0];
      GridViewDataColumn c = Columns[first.PropertyName];
      // When the source is not a DataView, this stub sorts by the first sort descriptor only, and
      // only if the bound list supports sorting. Telerik sorts its own view by every descriptor in
      // order, whatever the source supports.
      if (c != null && (Grid.DataSource == null || BoundList is IBindingList b && b.SupportsSorting)) Grid.Sort(c.Native, first.Direction);
    }
    string FieldOf(string name) { GridViewDataColumn c = Columns[name]; return c != null && !string.IsNullOrEmpty(c.FieldName) ? c.FieldName : name; }
    internal void ApplyFilter()
    {
      FilterChanged?.Invoke(this, new GridViewCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset));
      DataView dv = View;
      if (dv != null) { dv.RowFilter = template.FilterDescriptors.ToRowFilter(FieldOf); return; }
      foreach (DataGridViewRow r in Grid.Rows)
        if (!r.IsNewRow)
        {
          GridViewRowInfo w = Wrap(r);
          w.IsVisible = template.FilterDescriptors.Matches(n => w.Cells[Columns[n] != null ? n : Columns.First(c => c.FieldName == n).Name].Value);
        }
    }

    // --- state
    public GridViewRowInfo CurrentRow
    {
      get { DataGridViewRow r = Grid.CurrentRow; return r == null ? null : Wrap(r); }
      set
      {
        if (value == null) { Grid.CurrentCell = null; return; }
        if (value is GridViewNewRowInfo n) { n.IsCurrent = true; return; }
        if (value.Native == null || value.Native.Index < 0 || !value.Native.Visible) return;
        int col = Grid.CurrentCell != null && Grid.CurrentCell.Visible ? Grid.CurrentCell.ColumnIndex : -1;
        if (col < 0) foreach (DataGridViewColumn c in Grid.Columns) if (c.Visible) { col = c.Index; break; }
        if (col >= 0) Grid.CurrentCell = value.Native.Cells[col];
        if (Grid.SelectionMode == DataGridViewSelectionMode.FullRowSelect) value.Native.Selected = true;
      }
    }
    public GridViewDataColumn CurrentColumn
    {
      get { return Grid.CurrentCell == null ? null : Column(Grid.CurrentCell.ColumnIndex); }
      set { if (value != null && Grid.CurrentRow != null) Grid.CurrentCell = Grid.CurrentRow.Cells[value.Index]; }
    }
    public GridDataCellElement CurrentCell { get { DataGridViewCell c = Grid.CurrentCell; return c == null ? null : new GridDataCellElement(Wrap(Grid.Rows[c.RowIndex]), Column(c.ColumnIndex)); } }
    public GridViewSelectedRowsCollection SelectedRows
    {
      get
      {
        List<GridViewRowInfo> l = new List<GridViewRowInfo>();
        if (Grid.SelectionMode == DataGridViewSelectionMode.FullRowSelect) { foreach (DataGridViewRow r in Grid.SelectedRows) if (!r.IsNewRow) l.Add(Wrap(r)); l.Sort((a, b) => a.Index.CompareTo(b.Index)); }
        else { foreach (DataGridViewCell c in Grid.SelectedCells) { GridViewRowInfo r = Wrap(Grid.Rows[c.RowIndex]); if (!l.Contains(r) && !(r is GridViewNewRowInfo)) l.Add(r); } }
        if (l.Count == 0 && Grid.CurrentRow != null && !Grid.CurrentRow.IsNewRow) l.Add(Wrap(Grid.CurrentRow));
        return new GridViewSelectedRowsCollection(l);
      }
    }
    public bool IsInEditMode { get { return Grid.IsCurrentCellInEditMode; } }
    RadCheckBoxEditor checkEditor;
    bool toggling;
    public IInputEditor ActiveEditor
    {
      get
      {
        // A check box cell edits in place (no editing control): its editor is made here.
        if (toggling || Grid.CurrentCell is DataGridViewCheckBoxCell && Grid.IsCurrentCellInEditMode) return checkEditor ?? (checkEditor = new RadCheckBoxEditor { Grid = Grid });
        return Grid.IsCurrentCellInEditMode ? activeEditor : null;
      }
    }
    public bool BeginEdit() { return Grid.BeginEdit(true); }
    public bool EndEdit() { return Grid.EndEdit(); }
    public bool CancelEdit() { return Grid.CancelEdit(); }
    public void CloseEditor() { Grid.EndEdit(); }
    public int RowCount { get { return Rows.Count; } }
    public void ClearSelection() { Grid.ClearSelection(); }
    public void SelectAll() { Grid.SelectAll(); }
    public void BestFitColumns() { template.BestFitColumns(); }
    /// <summary>
    /// The mode is ignored in this stub, and every column is fitted the same way. Telerik applies
    /// the given BestFitColumnMode when it sizes the columns.
    /// </summary>
    public void BestFitColumns(BestFitColumnMode mode) { template.BestFitColumns(); }
    public void BeginUpdate() { template.BeginUpdate(); }
    public void EndUpdate() { template.EndUpdate(); }
    public void EndUpdate(bool notify) { template.EndUpdate(); }
    public void LoadLayout(string fileName) { GridLayout.Load(this, fileName); }
    public void SaveLayout(string fileName) { GridLayout.Save(this, fileName); }
    public void LoadLayout(System.IO.Stream stream) { GridLayout.Load(this, stream); }
    public void SaveLayout(System.IO.Stream stream) { GridLayout.Save(this, stream); }
    public new void Focus() { Grid.Focus(); }
    protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Grid.Focus(); }
    public override bool Focused { get { return Grid.Focused || base.Focused; } }

    // --- settings forwarded to the master template
    public bool AllowAddNewRow { get { return template.AllowAddNewRow; } set { template.AllowAddNewRow = value; } }
    public bool AllowDeleteRow { get { return template.AllowDeleteRow; } set { template.AllowDeleteRow = value; } }
    public bool AllowEditRow { get { return template.AllowEditRow; } set { template.AllowEditRow = value; } }
    public bool ReadOnly { get { return template.ReadOnly; } set { template.ReadOnly = value; } }
    public bool MultiSelect { get { return template.MultiSelect; } set { template.MultiSelect = value; } }
    public bool EnableFiltering { get { return template.EnableFiltering; } set { template.EnableFiltering = value; } }
    public bool EnableGrouping { get { return template.EnableGrouping; } set { template.EnableGrouping = value; } }
    public bool EnableSorting { get { return template.EnableSorting; } set { template.EnableSorting = value; } }
    public bool EnableAlternatingRowColor { get { return template.EnableAlternatingRowColor; } set { template.EnableAlternatingRowColor = value; } }
    public bool ShowFilteringRow { get { return template.ShowFilteringRow; } set { template.ShowFilteringRow = value; } }
    public bool ShowHeaderCellButtons { get { return template.ShowHeaderCellButtons; } set { template.ShowHeaderCellButtons = value; } }
    public bool AllowColumnReorder { get { return template.AllowColumnReorder; } set { template.AllowColumnReorder = value; } }
    public bool AllowRowResize { get { return template.AllowRowResize; } set { template.AllowRowResize = value; } }
    public bool AllowColumnResize { get { return template.AllowColumnResize; } set { template.AllowColumnResize = value; } }
    public bool AllowColumnHeaderContextMenu { get { return template.AllowColumnHeaderContextMenu; } set { template.AllowColumnHeaderContextMenu = value; } }
    public bool AllowCellContextMenu { get { return template.AllowCellContextMenu; } set { template.AllowCellContextMenu = value; } }
    public bool AllowRowHeaderContextMenu { get { return template.AllowRowHeaderContextMenu; } set { template.AllowRowHeaderContextMenu = value; } }
    public bool ShowRowHeaderColumn { get { return template.ShowRowHeaderColumn; } set { template.ShowRowHeaderColumn = value; } }
    public bool ShowColumnHeaders { get { return template.ShowColumnHeaders; } set { template.ShowColumnHeaders = value; } }
    public GridViewAutoSizeColumnsMode AutoSizeColumnsMode { get { return template.AutoSizeColumnsMode; } set { template.AutoSizeColumnsMode = value; } }
    public GridViewSelectionMode SelectionMode { get { return template.SelectionMode; } set { template.SelectionMode = value; } }
    public SystemRowPosition AddNewRowPosition { get { return template.AddNewRowPosition; } set { template.AddNewRowPosition = value; } }
    public GridViewClipboardCutMode ClipboardCutMode { get { return template.ClipboardCutMode; } set { template.ClipboardCutMode = value; } }
    public RadGridViewBeginEditMode BeginEditMode
    {
      get { return beginEditMode; }
      set
      {
        beginEditMode = value;
        Grid.EditMode = value == RadGridViewBeginEditMode.BeginEditProgrammatically ? DataGridViewEditMode.EditProgrammatically : value == RadGridViewBeginEditMode.BeginEditOnKeystroke ? DataGridViewEditMode.EditOnKeystroke
          : value == RadGridViewBeginEditMode.BeginEditOnKeystrokeOrF2 ? DataGridViewEditMode.EditOnKeystrokeOrF2 : DataGridViewEditMode.EditOnEnter;
      }
    }
    RadGridViewBeginEditMode beginEditMode = RadGridViewBeginEditMode.BeginEditOnKeystrokeOrF2;
    // Looks without a DataGridView counterpart: kept as values.
    public bool ShowGroupPanel { get; set; }
    public bool ShowCellErrors { get { return Grid.ShowCellErrors; } set { Grid.ShowCellErrors = value; } }
    public bool ShowRowErrors { get { return Grid.ShowRowErrors; } set { Grid.ShowRowErrors = value; } }
    /// <summary>
    /// This value is only stored: rows are not highlighted under the mouse here, while Telerik
    /// hot-tracks them when it is true.
    /// </summary>
    public bool EnableHotTracking { get; set; }
    /// <summary>
    /// This value is only stored: no group is expanded or animated in this stub.
    /// </summary>
    public GridExpandAnimationType GroupExpandAnimationType { get; set; }
    public RadGridViewNewRowEnterKeyMode NewRowEnterKeyMode { get; set; }
    public RadSortOrder ColumnChooserSortOrder { get; set; }
    public bool ShowGroupedColumns { get { return template.ShowGroupedColumns; } set { template.ShowGroupedColumns = value; } }
    public bool EnableCustomFiltering { get { return template.EnableCustomFiltering; } set { template.EnableCustomFiltering = value; } }
    /// <summary>
    /// This value is only stored: no child templates are built from related tables here, while
    /// Telerik creates a hierarchy from the source when it is true.
    /// </summary>
    public bool AutoGenerateHierarchy { get; set; }
    public bool AllowShowFocusCues { get; set; }
    public IDisposable DeferRefresh() { return template.DeferRefresh(); }
    public bool ShowItemToolTips { get { return Grid.ShowCellToolTips; } set { Grid.ShowCellToolTips = value; } }

    // --- events
    public event CellFormattingEventHandler CellFormatting;
    public event RowFormattingEventHandler RowFormatting;
    public event GridViewCellEventHandler CellValueChanged;
    public event EventHandler ValueChanged;
    public event ValueChangingEventHandler ValueChanging;
    public event CellValidatingEventHandler CellValidating;
    public event CellValidatedEventHandler CellValidated;
    public event RowValidatingEventHandler RowValidating;
    public event RowValidatedEventHandler RowValidated;
    public event CurrentRowChangedEventHandler CurrentRowChanged;
    public event CurrentRowChangingEventHandler CurrentRowChanging;
    public event CurrentCellChangedEventHandler CurrentCellChanged;
    public event EventHandler SelectionChanged;
    public event GridViewCellEventHandler CellClick;
    public event GridViewCellEventHandler CellDoubleClick;
    public event CommandCellClickEventHandler CommandCellClick;
    public event GridViewCellCancelEventHandler CellBeginEdit;
    public event GridViewCellEventHandler CellEndEdit;
    public event GridViewCellEventHandler CellEditorInitialized;
    public event GridViewRowCancelEventHandler UserAddingRow;
    public event GridViewRowEventHandler UserAddedRow;
    public event GridViewRowCancelEventHandler UserDeletingRow;
    public event GridViewCollectionChangedEventHandler FilterChanged;
    public event GridViewRowEventHandler DefaultValuesNeeded;
    public event ContextMenuOpeningEventHandler ContextMenuOpening;
    public event ToolTipTextNeededEventHandler ToolTipTextNeeded;

    /// <summary>Who changed the value, as the original reports it: the GridViewCellInfo for a value set in code,
    /// the check box cell element for a click, the data cell element for an edit.</summary>
    internal object ValueSender;
    internal void RaiseCellValueChanged(GridViewRowInfo row, GridViewDataColumn column)
    {
      object sender = ValueSender ?? (column?.Native is DataGridViewCheckBoxColumn ? new GridCheckBoxCellElement(row, column) : (object)new GridDataCellElement(row, column));
      // .NET's BindingSource reports a change to its current record as ItemChanged (Mono's does not): so does the grid.
      if (Grid.DataSource is BindingSource bs && !(bs.List is IBindingList) && row?.DataBoundItem != null) { int i = bs.IndexOf(row.DataBoundItem); if (i >= 0) bs.ResetItem(i); }
      CellValueChanged?.Invoke(sender, new GridViewCellEventArgs(row, column, ActiveEditor));
    }

    void OnNativeCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
    {
      if (e.RowIndex < 0 || e.ColumnIndex < 0 || e.RowIndex >= Grid.Rows.Count) return;
      if (rowStyle != null && rowStyleIndex == e.RowIndex) rowStyle.ApplyTo(e.CellStyle);
      if (CellFormatting == null) return;
      GridDataCellElement cell = Grid.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn ? new GridCheckBoxCellElement(Wrap(Grid.Rows[e.RowIndex]), Column(e.ColumnIndex)) : new GridDataCellElement(Wrap(Grid.Rows[e.RowIndex]), Column(e.ColumnIndex));
      cell.SetValue(e.Value);
      CellFormattingEventArgs a = new CellFormattingEventArgs(cell);
      CellFormatting?.Invoke(this, a);
      cell.ApplyTo(e.CellStyle);
      if (cell.TextSet) { e.Value = cell.Text; e.FormattingApplied = true; }
    }

    void OnNativeCellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
    {
      if (e.Button == MouseButtons.Left) { ToggleCheckBox(e.RowIndex, e.ColumnIndex); return; }
      if (e.Button != MouseButtons.Right) return;
      if (e.RowIndex >= 0 && e.ColumnIndex >= 0 && Grid.CurrentCell?.RowIndex != e.RowIndex) try { Grid.CurrentCell = Grid.Rows[e.RowIndex].Cells[e.ColumnIndex]; } catch (InvalidOperationException) { }
      RadGridLocalizationProvider loc = LocalizationProvider<RadGridLocalizationProvider>.CurrentProvider;
      RadDropDownMenu menu = new RadDropDownMenu();
      GridViewDataColumn col = Column(e.ColumnIndex);
      object provider;
      if (e.RowIndex < 0)
      {
        if (!template.AllowColumnHeaderContextMenu) return;
        provider = new GridHeaderCellElement(new GridViewTableHeaderRowInfo(view), col);
        if (col != null)
        {
          // This header menu holds only sort ascending, sort descending, clear sorting, hide and
          // best fit. Telerik's default column header menu also offers more, such as the column
          // chooser.
          AddMenu(menu, loc.GetLocalizedString(RadGridStringId.SortAscendingMenuItem), () => { SortDescriptors.Clear(); SortDescriptors.Add(col.Name, ListSortDirection.Ascending); });
          AddMenu(menu, loc.GetLocalizedString(RadGridStringId.SortDescendingMenuItem), () => { SortDescriptors.Clear(); SortDescriptors.Add(col.Name, ListSortDirection.Descending); });
          AddMenu(menu, loc.GetLocalizedString(RadGridStringId.ClearSortingMenuItem), () => SortDescriptors.Clear());
          AddMenu(menu, loc.GetLocalizedString(RadGridStringId.HideMenuItem), () => col.IsVisible = false);
          AddMenu(menu, loc.GetLocalizedString(RadGridStringId.BestFitMenuItem), () => col.BestFit());
        }
      }
      else
      {
        if (!template.AllowCellContextMenu) return;
        provider = e.ColumnIndex < 0 ? (object)new GridRowHeaderCellElement(Wrap(Grid.Rows[e.RowIndex]), null) : new GridDataCellElement(Wrap(Grid.Rows[e.RowIndex]), col);
        AddMenu(menu, loc.GetLocalizedString(RadGridStringId.CopyMenuItem), () => { DataObject d = Grid.GetClipboardContent(); if (d != null) Clipboard.SetDataObject(d); });
        if (template.AllowDeleteRow && !Grid.Rows[e.RowIndex].IsNewRow) { GridViewRowInfo r = Wrap(Grid.Rows[e.RowIndex]); AddMenu(menu, loc.GetLocalizedString(RadGridStringId.DeleteRowMenuItem), () => Rows.Remove(r)); }
      }
      ContextMenuOpeningEventArgs a = new ContextMenuOpeningEventArgs(provider, menu);
      ContextMenuOpening?.Invoke(this, a);
      if (!a.Cancel && a.ContextMenu != null && a.ContextMenu.Items.Count > 0)
      {
        Rectangle cell = Grid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false);
        a.ContextMenu.Show(Grid, new Point(cell.X + e.X, cell.Y + e.Y));
      }
    }
    /// <summary>A click on a check box cell sets the opposite value at once (ValueChanging can refuse it) and raises
    /// ValueChanged / CellValueChanged, as the original grid does (Mono's DataGridView commits only on leaving the cell).</summary>
    void ToggleCheckBox(int row, int column)
    {
      if (row < 0 || column < 0 || row >= Grid.Rows.Count || Grid.ReadOnly || Grid.Rows[row].IsNewRow) return;
      GridViewCheckBoxColumn col = Column(column) as GridViewCheckBoxColumn;
      if (col == null || col.ReadOnly) return;
      GridViewRowInfo r = Wrap(Grid.Rows[row]);
      object old = r.Cells[col.Name].Value;
      bool now = !(old is bool b && b);
      toggling = true;
      try
      {
        // The click edits the cell: CellBeginEdit can refuse it, CellEndEdit follows the change.
        if (CellBeginEdit != null) { GridViewCellCancelEventArgs begin = new GridViewCellCancelEventArgs(r, col, ActiveEditor); CellBeginEdit(this, begin); if (begin.Cancel) return; }
        if (ValueChanging != null) { ValueChangingEventArgs a = new ValueChangingEventArgs(now, old); ValueChanging(this, a); if (a.Cancel) return; }
        ValueSender = new GridCheckBoxCellElement(r, col);
        try { r.Cells[col.Name].Value = now; } finally { ValueSender = null; }
        ValueChanged?.Invoke(ActiveEditor, EventArgs.Empty);
        CellEndEdit?.Invoke(this, new GridViewCellEventArgs(r, col, ActiveEditor));
      }
      finally { toggling = false; }
    }
    static void AddMenu(RadDropDownMenu menu, string text, Action action) { RadMenuItem i = new RadMenuItem(text); i.Click += (s, e) => action(); menu.Items.Add(i); }
  }
  /// <summary>DataGridView that asks before the current row changes (row validation of the grid, raised here on every runtime).</summary>
  internal sealed class NativeGrid : DataGridView
  {
    internal Func<int, int, bool> RowChanging; internal Action<int> RowChanged; bool busy, rebinding;
    // Mono's grid binds again as its handle is made, clearing its current cell: the original leaves no row there (no row validation).
    protected override void OnHandleCreated(EventArgs e) { rebinding = true; try { base.OnHandleCreated(e); } finally { rebinding = false; } }
    protected override bool SetCurrentCellAddressCore(int columnIndex, int rowIndex, bool setAnchorCellAddress, bool validateCurrentCell, bool throughMouseClick)
    {
      int old = CurrentCellAddress.Y;
      bool leaving = !busy && !rebinding && old >= 0 && old < Rows.Count && old != rowIndex && RowChanging != null;
      if (leaving)
      {
        busy = true;
        try { if (!RowChanging(old, rowIndex)) return false; } finally { busy = false; }
      }
      // Mono cancels the new row on leaving it through a nested move that clears the current cell under this one: cancel it first.
      if (rowIndex < 0 && !busy && CurrentCell != null && CurrentCell.RowIndex == NewRowIndex) { busy = true; try { CancelEdit(); } finally { busy = false; } }
      bool done = rowIndex < 0 && CurrentCell == null || base.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick);
      if (leaving && done) RowChanged?.Invoke(old);
      return done;
    }
    // Mono turns an empty image cell's DBNull into an image through the ImageConverter, which throws while painting:
    // an empty cell is given no image, which the grid draws as its missing-image mark.
    protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
    {
      base.OnCellFormatting(e);
      if (!e.FormattingApplied && e.DesiredType == typeof(Image) && (e.Value == null || e.Value is DBNull)) { e.Value = null; e.FormattingApplied = true; }
      // Mono's combo cell shows its value as it is: a combo column with a list shows the DisplayMember of the item whose ValueMember is the value.
      if (!e.FormattingApplied && e.ColumnIndex >= 0 && Columns[e.ColumnIndex] is DataGridViewComboBoxColumn c && c.DataSource != null && e.Value != null && !(e.Value is DBNull) && !string.IsNullOrEmpty(c.ValueMember))
      {
        PropertyDescriptorCollection p = ListBindingHelper.GetListItemProperties(c.DataSource); PropertyDescriptor v = p.Find(c.ValueMember, true), d = p.Find(c.DisplayMember ?? "", true) ?? v;
        if (v != null) foreach (object i in ListBindingHelper.GetList(c.DataSource) as IEnumerable ?? new object[0]) if (Equals(Convert.ToString(v.GetValue(i)), Convert.ToString(e.Value))) { e.Value = Convert.ToString(d.GetValue(i)); e.FormattingApplied = true; break; }
      }
    }
  }

  /// <summary>Saves and loads the columns' order, width and visibility as XML.</summary>
  internal static class GridLayout
  {
    internal static void Save(RadGridView g, string file) { using (System.IO.FileStream s = System.IO.File.Create(file)) Save(g, s); }
    internal static void Load(RadGridView g, string file) { using (System.IO.FileStream s = System.IO.File.OpenRead(file)) Load(g, s); }
    /// <summary>
    /// Only each column's name, width, visibility and display index are written. Telerik's
    /// SaveLayout also keeps settings such as sorting and filtering, which this stub neither writes
    /// nor restores.
    /// </summary>
    internal static void Save(RadGridView g, System.IO.Stream s)
    {
      System.Xml.Linq.XElement root = new System.Xml.Linq.XElement("RadGridView");
      foreach (GridViewDataColumn c in g.Columns)
        root.Add(new System.Xml.Linq.XElement("Column", new System.Xml.Linq.XAttribute("Name", c.Name ?? ""), new System.Xml.Linq.XAttribute("Width", c.Width),
          new System.Xml.Linq.XAttribute("IsVisible", c.IsVisible), new System.Xml.Linq.XAttribute("DisplayIndex", c.Native.DisplayIndex)));
      root.Save(s);
    }
    internal static void Load(RadGridView g, System.IO.Stream s)
    {
      System.Xml.Linq.XElement root = System.Xml.Linq.XElement.Load(s);
      foreach (System.Xml.Linq.XElement x in root.Elements("Column"))
      {
        GridViewDataColumn c = g.Columns[(string)x.Attribute("Name")];
        if (c == null) continue;
        c.Width = (int)x.Attribute("Width"); c.IsVisible = (bool)x.Attribute("IsVisible");
        int di = (int)x.Attribute("DisplayIndex"); if (di < g.Columns.Count) c.Native.DisplayIndex = di;
      }
    }
  }

  // --- cell and row elements (values of one formatting pass)
  public class GridCellElement : LightVisualElement
  {
    internal bool TextSet; object value;
    public GridCellElement(GridViewRowInfo row, GridViewColumn column) { RowInfo = row; ColumnInfo = column as GridViewDataColumn; }
    public GridViewRowInfo RowInfo { get; private set; }
    public GridViewDataColumn ColumnInfo { get; private set; }
    public object Value { get { return value; } }
    internal void SetValue(object v) { value = v; }
    public override string Text { get { return TextSet ? base.Text : Convert.ToString(value); } set { base.Text = value; TextSet = true; } }
    public int RowIndex { get { return RowInfo?.Index ?? -1; } }
    public int ColumnIndex { get { return ColumnInfo?.Index ?? -1; } }
    public bool IsSelected { get { return RowInfo != null && RowInfo.IsSelected; } }
    public bool IsCurrent { get { return RowInfo != null && RowInfo.IsCurrent; } }
    public int NumberOfColors { get; set; }
    public GridTableElement TableElement { get; set; }
    internal void ApplyTo(DataGridViewCellStyle style)
    {
      if (!BackColor.IsEmpty && BackColor.A > 0) { style.BackColor = BackColor; style.SelectionBackColor = Blend(BackColor); }
      if (!ForeColor.IsEmpty) style.ForeColor = ForeColor;
      if (Font != null) style.Font = Font;
    }
    static Color Blend(Color c) { return Color.FromArgb((c.R + SystemColors.Highlight.R) / 2, (c.G + SystemColors.Highlight.G) / 2, (c.B + SystemColors.Highlight.B) / 2); }
  }
  public class GridDataCellElement : GridCellElement { public GridDataCellElement(GridViewRowInfo row, GridViewColumn column) : base(row, column) { } }
  public class GridCheckBoxCellElement : GridDataCellElement { public GridCheckBoxCellElement(GridViewRowInfo row, GridViewColumn column) : base(row, column) { } }
  public class GridHeaderCellElement : GridCellElement { public GridHeaderCellElement(GridViewRowInfo row, GridViewColumn column) : base(row, column) { } }
  public class GridRowHeaderCellElement : GridCellElement { public GridRowHeaderCellElement(GridViewRowInfo row, GridViewColumn column) : base(row, column) { } }
  public class GridRowElement : LightVisualElement
  {
    public GridRowElement(GridViewRowInfo row) { RowInfo = row; }
    public GridViewRowInfo RowInfo { get; private set; }
    public bool IsCurrent { get { return RowInfo.IsCurrent; } }
    public bool IsSelected { get { return RowInfo.IsSelected; } }
    public int NumberOfColors { get; set; }
    internal void ApplyTo(DataGridViewCellStyle style)
    {
      if (!BackColor.IsEmpty && BackColor.A > 0) style.BackColor = BackColor;
      if (!ForeColor.IsEmpty) style.ForeColor = ForeColor;
      if (Font != null) style.Font = Font;
    }
  }
  public class GridDataRowElement : GridRowElement { public GridDataRowElement(GridViewRowInfo row) : base(row) { } }
  public class GridNewRowElement : GridRowElement { public GridNewRowElement(GridViewRowInfo row) : base(row) { } }
  public delegate void CommandCellClickEventHandler(object sender, GridViewCellEventArgs e);

  // --- event arguments
  public delegate void CellFormattingEventHandler(object sender, CellFormattingEventArgs e);
  public class CellFormattingEventArgs : EventArgs
  {
    public CellFormattingEventArgs(GridCellElement cell) { CellElement = cell; }
    public GridCellElement CellElement { get; private set; }
    public GridViewRowInfo Row { get { return CellElement.RowInfo; } }
    public GridViewDataColumn Column { get { return CellElement.ColumnInfo; } }
  }
  public delegate void RowFormattingEventHandler(object sender, RowFormattingEventArgs e);
  public class RowFormattingEventArgs : EventArgs
  {
    public RowFormattingEventArgs(GridRowElement row) { RowElement = row; }
    public GridRowElement RowElement { get; private set; }
  }
  public delegate void GridViewCellEventHandler(object sender, GridViewCellEventArgs e);
  public class GridViewCellEventArgs : EventArgs
  {
    public GridViewCellEventArgs(GridViewRowInfo row, GridViewColumn column, IInputEditor editor) { Row = row; Column = column as GridViewDataColumn; ActiveEditor = editor; }
    public GridViewRowInfo Row { get; private set; }
    public GridViewDataColumn Column { get; private set; }
    public IInputEditor ActiveEditor { get; private set; }
    public int RowIndex { get { return Row?.Index ?? -1; } }
    public int ColumnIndex { get { return Column?.Index ?? -1; } }
    public object Value { get { return Row != null && Column != null && !(Row is GridViewTableHeaderRowInfo) ? Row.Cells[Column.Name].Value : null; } }
  }
  public delegate void GridViewCellCancelEventHandler(object sender, GridViewCellCancelEventArgs e);
  public class GridViewCellCancelEventArgs : CancelEventArgs
  {
    public GridViewCellCancelEventArgs(GridViewRowInfo row, GridViewColumn column, IInputEditor editor) { Row = row; Column = column as GridViewDataColumn; ActiveEditor = editor; }
    public GridViewRowInfo Row { get; private set; }
    public GridViewDataColumn Column { get; private set; }
    public IInputEditor ActiveEditor { get; private set; }
    public int RowIndex { get { return Row?.Index ?? -1; } }
    public int ColumnIndex { get { return Column?.Index ?? -1; } }
  }
  public delegate void CellValidatingEventHandler(object sender, CellValidatingEventArgs e);
  public class CellValidatingEventArgs : CancelEventArgs
  {
    public CellValidatingEventArgs(GridViewRowInfo row, GridViewColumn column, object value, object oldValue, IInputEditor editor) { Row = row; Column = column as GridViewDataColumn; Value = value; OldValue = oldValue; ActiveEditor = editor; }
    public GridViewRowInfo Row { get; private set; }
    public GridViewDataColumn Column { get; private set; }
    public object Value { get; private set; }
    public object OldValue { get; private set; }
    public IInputEditor ActiveEditor { get; private set; }
    public int RowIndex { get { return Row?.Index ?? -1; } }
    public int ColumnIndex { get { return Column?.Index ?? -1; } }
  }
  public delegate void CellValidatedEventHandler(object sender, CellValidatedEventArgs e);
  public class CellValidatedEventArgs : EventArgs
  {
    public CellValidatedEventArgs(GridViewRowInfo row, GridViewColumn column, object value) { Row = row; Column = column as GridViewDataColumn; Value = value; }
    public GridViewRowInfo Row { get; private set; }
    public GridViewDataColumn Column { get; private set; }
    public object Value { get; private set; }
    public int RowIndex { get { return Row?.Index ?? -1; } }
    public int ColumnIndex { get { return Column?.Index ?? -1; } }
  }
  public delegate void RowValidatingEventHandler(object sender, RowValidatingEventArgs e);
  public class RowValidatingEventArgs : CancelEventArgs
  {
    public RowValidatingEventArgs(GridViewRowInfo row) { Row = row; }
    public GridViewRowInfo Row { get; private set; }
  }
  public delegate void RowValidatedEventHandler(object sender, RowValidatedEventArgs e);
  public class RowValidatedEventArgs : EventArgs
  {
    public RowValidatedEventArgs(GridViewRowInfo row) { Row = row; }
    public GridViewRowInfo Row { get; private set; }
  }
  public delegate void CurrentRowChangedEventHandler(object sender, CurrentRowChangedEventArgs e);
  public class CurrentRowChangedEventArgs : EventArgs
  {
    public CurrentRowChangedEventArgs(GridViewRowInfo oldRow, GridViewRowInfo currentRow) { OldRow = oldRow; CurrentRow = currentRow; }
    public GridViewRowInfo OldRow { get; private set; }
    public GridViewRowInfo CurrentRow { get; private set; }
  }
  public delegate void CurrentRowChangingEventHandler(object sender, CurrentRowChangingEventArgs e);
  public class CurrentRowChangingEventArgs : CancelEventArgs
  {
    public CurrentRowChangingEventArgs(GridViewRowInfo currentRow, GridViewRowInfo newRow) { CurrentRow = currentRow; NewRow = newRow; }
    public GridViewRowInfo CurrentRow { get; private set; }
    public GridViewRowInfo NewRow { get; private set; }
  }
  public delegate void CurrentCellChangedEventHandler(object sender, CurrentCellChangedEventArgs e);
  public class CurrentCellChangedEventArgs : EventArgs
  {
    public CurrentCellChangedEventArgs(GridDataCellElement currentCell, GridDataCellElement newCell) { CurrentCell = currentCell; NewCell = newCell; }
    public GridDataCellElement CurrentCell { get; private set; }
    public GridDataCellElement NewCell { get; private set; }
  }
  public delegate void GridViewRowEventHandler(object sender, GridViewRowEventArgs e);
  public class GridViewRowEventArgs : EventArgs
  {
    public GridViewRowEventArgs(params GridViewRowInfo[] rows) { Rows = rows; }
    public GridViewRowInfo[] Rows { get; private set; }
    public GridViewRowInfo Row { get { return Rows.Length > 0 ? Rows[0] : null; } }
  }
  public delegate void GridViewRowCancelEventHandler(object sender, GridViewRowCancelEventArgs e);
  public class GridViewRowCancelEventArgs : CancelEventArgs
  {
    public GridViewRowCancelEventArgs(params GridViewRowInfo[] rows) { Rows = rows; }
    public GridViewRowInfo[] Rows { get; private set; }
    public GridViewRowInfo Row { get { return Rows.Length > 0 ? Rows[0] : null; } }
  }
  public delegate void GridViewCollectionChangedEventHandler(object sender, GridViewCollectionChangedEventArgs e);
  public class GridViewCollectionChangedEventArgs : EventArgs
  {
    public GridViewCollectionChangedEventArgs(NotifyCollectionChangedAction action) { Action = action; }
    public NotifyCollectionChangedAction Action { get; private set; }
    public IList NewItems { get; } = new ArrayList();
    public IList OldItems { get; } = new ArrayList();
  }
  public delegate void ContextMenuOpeningEventHandler(object sender, ContextMenuOpeningEventArgs e);
  public class ContextMenuOpeningEventArgs : CancelEventArgs
  {
    public ContextMenuOpeningEventArgs(object provider, RadDropDownMenu menu) { ContextMenuProvider = provider; ContextMenu = menu; }
    public object ContextMenuProvider { get; private set; }
    public RadDropDownMenu ContextMenu { get; set; }
  }
}

namespace Telerik.WinControls.Data
{
  public enum NotifyCollectionChangedAction { Add, Remove, Replace, Move, Reset, Batch, ItemChanging, ItemChanged }
  public class NotifyCollectionChangedEventArgs : EventArgs
  {
    public NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction action) { Action = action; }
    public NotifyCollectionChangedAction Action { get; private set; }
    public IList NewItems { get; } = new ArrayList();
    public IList OldItems { get; } = new ArrayList();
  }
  public delegate void NotifyCollectionChangedEventHandler(object sender, NotifyCollectionChangedEventArgs e);

  public class SortDescriptor
  {
    public SortDescriptor() { }
    public SortDescriptor(string propertyName, ListSortDirection direction) { PropertyName = propertyName; Direction = direction; }
    public string PropertyName { get; set; }
    public ListSortDirection Direction { get; set; }
  }
  /// <summary>Descriptor lists that tell their grid when they change.</summary>
  public class DescriptorCollection<T> : System.Collections.ObjectModel.Collection<T>
  {
    internal event Action Changed;
    public event NotifyCollectionChangedEventHandler CollectionChanged;
    protected void Notify(NotifyCollectionChangedAction a) { Changed?.Invoke(); CollectionChanged?.Invoke(this, new NotifyCollectionChangedEventArgs(a)); }
    protected override void InsertItem(int index, T item) { base.InsertItem(index, item); Notify(NotifyCollectionChangedAction.Add); }
    protected override void RemoveItem(int index) { base.RemoveItem(index); Notify(NotifyCollectionChangedAction.Remove); }
    protected override void ClearItems() { base.ClearItems(); Notify(NotifyCollectionChangedAction.Reset); }
    protected override void SetItem(int index, T item) { base.SetItem(index, item); Notify(NotifyCollectionChangedAction.Replace); }
    public void AddRange(params T[] items) { foreach (T i in items) Items.Add(i); Notify(NotifyCollectionChangedAction.Add); }
  }
  public class SortDescriptorCollection : DescriptorCollection<SortDescriptor>
  {
    public void Add(string propertyName, ListSortDirection direction)
    {
      for (int i = Count - 1; i >= 0; i--) if (this[i].PropertyName == propertyName) Items.RemoveAt(i);
      Add(new SortDescriptor(propertyName, direction));
    }
    public bool Contains(string propertyName) { return this.Any(d => d.PropertyName == propertyName); }
    public int IndexOf(string propertyName) { for (int i = 0; i < Count; i++) if (this[i].PropertyName == propertyName) return i; return -1; }
    public bool Remove(string propertyName) { int i = IndexOf(propertyName); if (i < 0) return false; RemoveAt(i); return true; }
    public string Expression { get { return string.Join(",", this.Select(d => d.PropertyName + (d.Direction == ListSortDirection.Ascending ? " ASC" : " DESC"))); } }
  }

  public enum FilterOperator { None, IsLike, IsNotLike, IsLessThan, IsLessThanOrEqualTo, IsEqualTo, IsNotEqualTo, IsGreaterThanOrEqualTo, IsGreaterThan, StartsWith, EndsWith, Contains, NotContains, IsNull, IsNotNull, IsContainedIn, IsNotContainedIn }
  public enum FilterLogicalOperator { And, Or }

  /// <summary>A filter on one field; gives a DataView RowFilter or tests a value.</summary>
  public class FilterDescriptor
  {
    public FilterDescriptor() { }
    public FilterDescriptor(string propertyName, FilterOperator filterOperator, object value) { PropertyName = propertyName; Operator = filterOperator; Value = value; }
    public string PropertyName { get; set; }
    public FilterOperator Operator { get; set; }
    public object Value { get; set; }
    public bool IsFilterEditor { get; set; }
    public string Expression { get { return ToRowFilter(n => n); } }
    public virtual string ToRowFilter(Func<string, string> field)
    {
      string f = "[" + field(PropertyName) + "]";
      string v = Literal(Value), s = Convert.ToString(Value, CultureInfo.InvariantCulture).Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]");
      switch (Operator)
      {
        case FilterOperator.IsEqualTo: return f + " = " + v;
        case FilterOperator.IsNotEqualTo: return f + " <> " + v;
        case FilterOperator.IsLessThan: return f + " < " + v;
        case FilterOperator.IsLessThanOrEqualTo: return f + " <= " + v;
        case FilterOperator.IsGreaterThan: return f + " > " + v;
        case FilterOperator.IsGreaterThanOrEqualTo: return f + " >= " + v;
        case FilterOperator.StartsWith: return "CONVERT(" + f + ", 'System.String') LIKE '" + s + "*'";
        case FilterOperator.EndsWith: return "CONVERT(" + f + ", 'System.String') LIKE '*" + s + "'";
        case FilterOperator.Contains: case FilterOperator.IsLike: return "CONVERT(" + f + ", 'System.String') LIKE '*" + s + "*'";
        case FilterOperator.NotContains: case FilterOperator.IsNotLike: return "CONVERT(" + f + ", 'System.String') NOT LIKE '*" + s + "*'";
        case FilterOperator.IsNull: return f + " IS NULL";
        case FilterOperator.IsNotNull: return f + " IS NOT NULL";
        default: return "";
      }
    }
    static string Literal(object v)
    {
      if (v == null || v == DBNull.Value) return "NULL";
      if (v is string str) return "'" + str.Replace("'", "''") + "'";
      if (v is DateTime d) return "#" + d.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) + "#";
      if (v is bool b) return b ? "true" : "false";
      return Convert.ToString(v, CultureInfo.InvariantCulture);
    }
    public virtual bool Matches(Func<string, object> valueOf)
    {
      object a = valueOf(PropertyName); string sa = Convert.ToString(a) ?? "", sv = Convert.ToString(Value) ?? "";
      int cmp = 0;
      try { cmp = a is IComparable c && Value != null ? c.CompareTo(Convert.ChangeType(Value, a.GetType(), CultureInfo.CurrentCulture)) : string.Compare(sa, sv, StringComparison.CurrentCultureIgnoreCase); } catch (Exception) { cmp = string.Compare(sa, sv, StringComparison.CurrentCultureIgnoreCase); }
      switch (Operator)
      {
        case FilterOperator.IsEqualTo: return cmp == 0;
        case FilterOperator.IsNotEqualTo: return cmp != 0;
        case FilterOperator.IsLessThan: return cmp < 0;
        case FilterOperator.IsLessThanOrEqualTo: return cmp <= 0;
        case FilterOperator.IsGreaterThan: return cmp > 0;
        case FilterOperator.IsGreaterThanOrEqualTo: return cmp >= 0;
        case FilterOperator.StartsWith: return sa.StartsWith(sv, StringComparison.CurrentCultureIgnoreCase);
        case FilterOperator.EndsWith: return sa.EndsWith(sv, StringComparison.CurrentCultureIgnoreCase);
        case FilterOperator.Contains: case FilterOperator.IsLike: return sa.IndexOf(sv, StringComparison.CurrentCultureIgnoreCase) >= 0;
        case FilterOperator.NotContains: case FilterOperator.IsNotLike: return sa.IndexOf(sv, StringComparison.CurrentCultureIgnoreCase) < 0;
        case FilterOperator.IsNull: return a == null || a == DBNull.Value;
        case FilterOperator.IsNotNull: return a != null && a != DBNull.Value;
        default: return true;
      }
    }
  }
  public class CompositeFilterDescriptor : FilterDescriptor
  {
    public FilterDescriptorCollection FilterDescriptors { get; } = new FilterDescriptorCollection();
    public FilterLogicalOperator LogicalOperator { get { return FilterDescriptors.LogicalOperator; } set { FilterDescriptors.LogicalOperator = value; } }
    public bool NotOperator { get; set; }
    public override string ToRowFilter(Func<string, string> field) { string s = FilterDescriptors.ToRowFilter(field); return s.Length == 0 ? "" : (NotOperator ? "NOT " : "") + "(" + s + ")"; }
    public override bool Matches(Func<string, object> valueOf) { return FilterDescriptors.Matches(valueOf) != NotOperator; }
  }
  public class FilterDescriptorCollection : DescriptorCollection<FilterDescriptor>
  {
    public FilterLogicalOperator LogicalOperator { get; set; }
    public void Add(string propertyName, FilterOperator op, object value) { Add(new FilterDescriptor(propertyName, op, value)); }
    public bool Remove(string propertyName) { bool any = false; for (int i = Count - 1; i >= 0; i--) if (this[i].PropertyName == propertyName) { Items.RemoveAt(i); any = true; } if (any) Notify(NotifyCollectionChangedAction.Remove); return any; }
    public string Expression { get { return ToRowFilter(n => n); } }
    internal string ToRowFilter(Func<string, string> field)
    {
      return string.Join(LogicalOperator == FilterLogicalOperator.And ? " AND " : " OR ", this.Select(d => d.ToRowFilter(field)).Where(s => s.Length > 0).Select(s => "(" + s + ")"));
    }
    internal bool Matches(Func<string, object> valueOf)
    {
      if (Count == 0) return true;
      return LogicalOperator == FilterLogicalOperator.And ? this.All(d => d.Matches(valueOf)) : this.Any(d => d.Matches(valueOf));
    }
  }
  public class GroupDescriptor
  {
    public GroupDescriptor() { }
    public GroupDescriptor(SortDescriptor[] names) { foreach (SortDescriptor d in names) GroupNames.Add(d); }
    public GroupDescriptor(string propertyName) { GroupNames.Add(new SortDescriptor(propertyName, ListSortDirection.Ascending)); }
    public SortDescriptorCollection GroupNames { get; } = new SortDescriptorCollection();
  }
  public class GroupDescriptorCollection : DescriptorCollection<GroupDescriptor> { }
}

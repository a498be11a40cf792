// Stands in for DevExpress.XtraGrid (GridControl, GridView, GridColumn and their events) on a
// System.Windows.Forms.DataGridView: the view's columns become DataGridView columns bound by FieldName,
// the focused row is the current row, and cell/row events are raised from the DataGridView's.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    public enum ColumnFilterMode { Value, DisplayText }
    public enum FormatConditionEnum { None, Equal, NotEqual, Between, NotBetween, Less, Greater, GreaterOrEqual, LessOrEqual, Expression }

    public class StyleFormatCondition
    {
        public StyleFormatCondition() { }
        public StyleFormatCondition(FormatConditionEnum condition, GridColumn column, object tag, object val1) { Condition = condition; Column = column; Tag = tag; Value1 = val1; }
        public FormatConditionEnum Condition { get; set; }
        public GridColumn Column { get; set; }
        public object Tag { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }
        public string Expression { get; set; }
        public bool ApplyToRow { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class StyleFormatConditionCollection : List<StyleFormatCondition> { }

    public class GridControlNavigator { public string Name { get; set; } public bool Visible { get; set; } }

    public class ViewRepositoryCollection : List<BaseView> { }

    public class GridControl : Control, ISupportInitialize
    {
        internal readonly DataGridView Grid = new NewItemRowGrid
        {
            Dock = DockStyle.Fill, AutoGenerateColumns = false, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
            SelectionMode = DataGridViewSelectionMode.CellSelect, MultiSelect = false, RowHeadersWidth = 24
        };
        BaseView main;
        object dataSource;
        string dataMember;

        // Leaving the grid posts its focused row.
        public GridControl() { Size = new Size(400, 200); Controls.Add(Grid); Leave += (s, e) => (main as ColumnView)?.UpdateCurrentRow(); }

        public BaseView MainView { get { return main; } set { main = value; if (value != null) { value.GridControl = this; if (!ViewCollection.Contains(value)) ViewCollection.Add(value); } } }
        public BaseView DefaultView { get { return main; } }
        /// <summary>
        /// Setting FocusedView does nothing in this stub, where the main view is the only view,
        /// whereas DevExpress makes the given view the focused one.
        /// </summary>
        public BaseView FocusedView { get { return main; } set { } }
        public ViewRepositoryCollection ViewCollection { get; } = new ViewRepositoryCollection();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public GridControlNavigator EmbeddedNavigator { get; } = new GridControlNavigator();
        /// <summary>
        /// Setting this shows no navigator in this stub, unlike DevExpress, which shows the
        /// embedded data navigator under the grid.
        /// </summary>
        public bool UseEmbeddedNavigator { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public string DataMember { get { return dataMember; } set { dataMember = value; Rebind(); } }
        public object DataSource { get { return dataSource; } set { dataSource = value; Rebind(); } }

        internal void Rebind()
        {
            var v = main as ColumnView;
            if (v != null) v.BuildColumns();
            Grid.DataSource = null;
            if (dataMember != null) Grid.DataMember = dataMember;
            Follow();
            Grid.DataSource = dataSource;
            if (position != null) position.ListChanged += OnItemAddedAgain;
            if (v != null) v.RaiseDataSourceChanged();
        }

        // The focused row follows the data's current position: a row added through the binding becomes the focused row.
        CurrencyManager position;
        void Follow()
        {
            if (position != null) { position.PositionChanged -= OnPositionChanged; position.ListChanged -= OnListChanged; position.ListChanged -= OnItemAddedAgain; }
            position = dataSource == null || Grid.BindingContext == null ? null : Grid.BindingContext[dataSource, dataMember ?? ""] as CurrencyManager;
            if (position != null) { position.PositionChanged += OnPositionChanged; position.ListChanged += OnListChanged; OnPositionChanged(position, EventArgs.Empty); }
        }

        // Mono's CurrencyManager hands a BindingSource's new list on to the grid with the old list's position, and the grid then
        // moves to a row the new list may not have: joined before the grid binds, this brings the position into the list first.
        void OnListChanged(object sender, ListChangedEventArgs e) { if (position.Position >= position.Count) position.Refresh(); }

        // Mono's CurrencyManager, when a filter shortens its list, pushes its current item to the bound fields before it brings its
        // position into the list: reading past the list's end fails, the reset stops there (the DataView swallows the error) and the
        // grid keeps its old rows. Before the grid moves, the reset is run to its end with the bindings suspended, then for them.
        internal void EndStoppedReset()
        {
            if (position == null || position.Position < position.Count) return;
            position.SuspendBinding(); position.Refresh(); position.ResumeBinding(); position.Refresh();
        }

        // Mono's DataView reports a row added through AddNew as added again when the row is committed, and Mono's grid lays out
        // another row for it, with no data behind it: joined after the grid binds, this takes that row out again.
        void OnItemAddedAgain(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemAdded && Grid.Rows.Count - (Grid.NewRowIndex >= 0 ? 1 : 0) > position.Count) Grid.Rows.RemoveAt(position.Count);
        }

        void OnPositionChanged(object sender, EventArgs e)
        {
            if (main is ColumnView v && position.Position >= 0 && position.Position < Grid.Rows.Count && v.FocusedRowHandle != position.Position) v.FocusedRowHandle = position.Position;
        }

        internal void EndCurrentEdit() { position?.EndCurrentEdit(); }

        // The data's current row while the grid has no current cell of its own (rows the grid has not laid out yet).
        internal int Position { get { return position == null || position.Position >= Grid.Rows.Count ? -1 : position.Position; } }

        // Mono's DataGridView adds two rows when the user enters its new-item row (the added row's position change
        // enters the new-item row again): the user's row is added as the view's AddNewRow adds it. A click gives the grid the
        // focus, as on Windows (Mono gives none to a grid already its form's active control once a message box took the focus).
        class NewItemRowGrid : DataGridView
        {
            protected override void OnMouseDown(MouseEventArgs e) { if (!ContainsFocus) Focus(); base.OnMouseDown(e); }
            protected override void OnUserAddedRow(DataGridViewRowEventArgs e) { if (ContainsFocus) (((GridControl)Parent).main as ColumnView)?.AddNewRow(); else base.OnUserAddedRow(e); }
        }

        public void BeginInit() { }
        public void EndInit() { if (main is ColumnView v) v.BuildColumns(); }
        public void BeginUpdate() { Grid.SuspendLayout(); }
        public void EndUpdate() { Grid.ResumeLayout(); }
        /// <summary>
        /// This stub only repaints the DataGridView, while DevExpress reloads the rows from the
        /// data source.
        /// </summary>
        public void RefreshDataSource() { Grid.Refresh(); }
        public void ForceInitialize() { }
        /// <summary>
        /// ShowPrintPreview and Print do nothing in this stub, unlike DevExpress, which opens a
        /// print preview or prints the grid.
        /// </summary>
        public void ShowPrintPreview() { }
        public void Print() { }
        /// <summary>
        /// Both Excel exports write the visible columns' headers and formatted cells as
        /// tab-separated text to the path, unlike DevExpress, which writes a real XLS or XLSX
        /// workbook.
        /// </summary>
        public void ExportToXls(string path) { ExportToText(path, "\t"); }
        public void ExportToXlsx(string path) { ExportToText(path, "\t"); }
        public void ExportToCsv(string path) { ExportToText(path, ";"); }
        public void ExportToText(string path) { ExportToText(path, "\t"); }
        void ExportToText(string path, string sep)
        {
            var cols = Grid.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).ToList();
            var lines = new List<string> { string.Join(sep, cols.Select(c => c.HeaderText)) };
            foreach (DataGridViewRow r in Grid.Rows) lines.Add(string.Join(sep, cols.Select(c => Convert.ToString(r.Cells[c.Index].FormattedValue))));
            System.IO.File.WriteAllLines(path, lines);
        }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public enum FilterPopupMode { Default, List, CheckedList, Date }

    public class OptionsColumn
    {
        bool allowEdit = true, readOnly;
        internal Action Changed;
        public bool AllowEdit { get { return allowEdit; } set { allowEdit = value; Changed?.Invoke(); } }
        public bool AllowFocus { get; set; } = true;
        public bool ReadOnly { get { return readOnly; } set { readOnly = value; Changed?.Invoke(); } }
        public DefaultBoolean AllowSort { get; set; }
        public bool AllowSize { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool FixedWidth { get; set; }
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowIncrementalSearch { get; set; } = true;
        public bool TabStop { get; set; } = true;
    }

    public class OptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowAutoFilter { get; set; } = true;
        public FilterPopupMode FilterPopupMode { get; set; }
    }

    public class GridColumn : Component
    {
        internal DataGridViewColumn Column;
        string caption, fieldName;
        bool visible;
        int width = 75;
        public string Name { get; set; }
        public string Caption { get { return caption; } set { caption = value; if (Column != null) Column.HeaderText = value; } }
        public string FieldName { get { return fieldName; } set { fieldName = value; if (Column != null) Column.DataPropertyName = value; } }
        public bool Visible { get { return visible; } set { visible = value; if (Column != null) Column.Visible = value; } }
        internal int visibleIndex = -1;
        // A column shown at an index takes that place and moves the view's columns from there on one place right; -1 hides it.
        public int VisibleIndex { get { return visibleIndex; } set { Visible = value >= 0; if (View != null && !View.Loading) View.Place(this, value); else visibleIndex = value; } }
        public int Width { get { return width; } set { width = value; if (Column != null) Column.Width = Math.Max(2, value); } }
        public int AbsoluteIndex { get { return View == null ? -1 : View.Columns.IndexOf(this); } }
        public ColumnView View { get; internal set; }
        RepositoryItem edit;
        // A new list for a look-up column shows in its cells at once.
        public RepositoryItem ColumnEdit
        {
            get { return edit; }
            set { edit = value; if (Column is DataGridViewComboBoxColumn cc && value is RepositoryItemLookUpEdit lu) { cc.DataSource = lu.DataSource; cc.DisplayMember = lu.DisplayMember; cc.ValueMember = lu.ValueMember; } }
        }
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        // A column enabled or disabled after the grid is built takes effect in its cells at once.
        public GridColumn() { OptionsColumn.Changed = () => { if (Column != null) Column.ReadOnly = !OptionsColumn.AllowEdit || OptionsColumn.ReadOnly; }; }
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public DevExpress.XtraGrid.ColumnFilterMode FilterMode { get; set; }
        public StringAlignment ImageAlignment { get; set; }
        public Image Image { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        /// <summary>
        /// Sort and group settings are only stored in this stub, while DevExpress sorts or groups
        /// the rows by them.
        /// </summary>
        public DevExpress.Data.ColumnSortOrder SortOrder { get; set; }
        public int SortIndex { get; set; } = -1;
        public int GroupIndex { get; set; } = -1;
        public DevExpress.Data.UnboundColumnType UnboundType { get; set; }
        public string ToolTip { get; set; }
        public object Tag { get; set; }
        public Type ColumnType { get { return Column?.ValueType ?? typeof(object); } }
        public void BestFit() { Column?.DataGridView?.AutoResizeColumn(Column.Index); }
        public override string ToString() { return caption ?? fieldName ?? Name; }
    }

    public class GridColumnCollection : List<GridColumn>
    {
        public GridColumn this[string fieldName] { get { return ColumnByFieldName(fieldName); } }
        public GridColumn ColumnByFieldName(string fieldName) { return this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)); }
        public GridColumn ColumnByName(string name) { return this.FirstOrDefault(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase)); }
        public GridColumn AddField(string fieldName) { var c = new GridColumn { FieldName = fieldName, Name = "col" + fieldName, Caption = fieldName }; Add(c); return c; }
        public GridColumn AddVisible(string fieldName) { var c = AddField(fieldName); c.Visible = true; return c; }
        // A column already in the view is not added again.
        public new void Add(GridColumn column) { if (!Contains(column)) { base.Add(column); column.View = View; } }
        internal ColumnView View;
        public void AddRange(GridColumn[] columns) { foreach (var c in columns) Add(c); }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowFilterPanelMode { Default, ShowAlways, Never }
    public enum ScrollVisibility { Never, Always, Auto }

    public class BaseView : Component, ISupportInitialize
    {
        public string Name { get; set; }
        public virtual GridControl GridControl { get; set; }
        public bool Enabled { get; set; } = true;
        public bool ActiveFilterEnabled { get; set; } = true;
        public Rectangle CustomizationFormBounds { get; set; }
        public object Tag { get; set; }
        // While the designer sets the view up, column indexes are taken as given.
        internal bool Loading;
        public void BeginInit() { Loading = true; }
        public virtual void EndInit() { Loading = false; }
        public virtual void BeginUpdate() { }
        public virtual void EndUpdate() { }
        public virtual void BeginDataUpdate() { }
        public virtual void EndDataUpdate() { }
        public virtual void RefreshData() { GridControl?.Grid.Refresh(); }
        public virtual void LayoutChanged() { }
        public bool Focus() { return GridControl != null && GridControl.Grid.Focus(); }
        public bool IsFocusedView { get { return GridControl != null && GridControl.Grid.Focused; } }
    }

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class FocusedColumnChangedEventArgs : EventArgs
    {
        public FocusedColumnChangedEventArgs(GridColumn prev, GridColumn focused) { PrevFocusedColumn = prev; FocusedColumn = focused; }
        public GridColumn PrevFocusedColumn { get; }
        public GridColumn FocusedColumn { get; }
    }
    public delegate void FocusedColumnChangedEventHandler(object sender, FocusedColumnChangedEventArgs e);

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    public class RowAllowEventArgs : EventArgs
    {
        public RowAllowEventArgs(int rowHandle, bool allow) { RowHandle = rowHandle; Allow = allow; }
        public int RowHandle { get; }
        public bool Allow { get; set; }
    }
    public delegate void RowAllowEventHandler(object sender, RowAllowEventArgs e);

    public class ValidateRowEventArgs : EventArgs
    {
        public ValidateRowEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; }
        public object Row { get; }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; }
    }
    public delegate void ValidateRowEventHandler(object sender, ValidateRowEventArgs e);

    public class CustomColumnDisplayTextEventArgs : EventArgs
    {
        public GridColumn Column { get; internal set; }
        public object Value { get; internal set; }
        public string DisplayText { get; set; }
        public int ListSourceRowIndex { get; internal set; }
    }
    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);

    // A view over the GridControl's DataGridView. Row handles are the DataGridView row indexes.
    public class ColumnView : BaseView
    {
        public const int InvalidRowHandle = -2147483648;
        public GridColumnCollection Columns { get; }
        public ColumnView() { Columns = new GridColumnCollection { View = this }; }
        /// <summary>
        /// This stub never reads FormatConditions, so their appearances are not applied to cells or
        /// rows, unlike in DevExpress.
        /// </summary>
        public StyleFormatConditionCollection FormatConditions { get; } = new StyleFormatConditionCollection();
        public AppearanceObject AppearanceEvenRow { get; } = new AppearanceObject();
        public AppearanceObject AppearanceFocusedRow { get; } = new AppearanceObject();
        bool wired;
        int lastRow = InvalidRowHandle;
        object lastItem;
        GridColumn lastColumn;

        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event FocusedColumnChangedEventHandler FocusedColumnChanged;
        public event CellValueChangedEventHandler CellValueChanged;
        public event CellValueChangedEventHandler CellValueChanging;
        public event EventHandler DataSourceChanged;
        public event EventHandler ColumnFilterChanged;
        public event ValidateRowEventHandler ValidateRow;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event CancelEventHandler ShowingEditor;
        public event EventHandler ShownEditor;
        public event EventHandler HiddenEditor;
        public event KeyEventHandler KeyDown;
        public event KeyPressEventHandler KeyPress;
        public event MouseEventHandler MouseDown;
        public event EventHandler DoubleClick;
        public event EventHandler Click;

        protected internal DataGridView Dgv { get { return GridControl?.Grid; } }

        public override GridControl GridControl
        {
            get { return base.GridControl; }
            set { base.GridControl = value; Wire(); }
        }

        void Wire()
        {
            if (wired || Dgv == null) return;
            wired = true;
            var g = Dgv;
            g.CurrentCellChanged += (s, e) =>
            {
                CheckFocusedRow();
                var col = FocusedColumn;
                if (col != lastColumn) { var prev = lastColumn; lastColumn = col; FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(prev, col)); }
            };
            g.CellValueChanged += (s, e) => { if (e.RowIndex >= 0) CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(e.RowIndex, ColumnOf(e.ColumnIndex), g.Rows[e.RowIndex].Cells[e.ColumnIndex].Value)); };
            g.CellParsing += (s, e) => CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(e.RowIndex, ColumnOf(e.ColumnIndex), e.Value));
            // A click on a check box changes the value at once: CellValueChanging with the new value, then the commit
            // (Mono toggles the cell on its content click without marking it dirty).
            Action checkClick = () =>
            {
                if (!(g.CurrentCell is DataGridViewCheckBoxCell cb) || !cb.IsInEditMode) return;
                var cc = (DataGridViewCheckBoxColumn)cb.OwningColumn;
                CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(cb.RowIndex, ColumnOf(cb.ColumnIndex), Convert.ToBoolean(cb.EditingCellFormattedValue) ? cc.TrueValue ?? true : cc.FalseValue ?? false));
                g.CommitEdit(DataGridViewDataErrorContexts.Commit);
            };
            g.CurrentCellDirtyStateChanged += (s, e) => { if (g.IsCurrentCellDirty) checkClick(); };
            g.CellContentClick += (s, e) => checkClick();
            g.CellBeginEdit += (s, e) =>
            {
                var c = new CancelEventArgs(!Editable || !CanEdit(e.RowIndex, ColumnOf(e.ColumnIndex)));
                if (!c.Cancel) ShowingEditor?.Invoke(this, c);
                e.Cancel = c.Cancel;
                if (!c.Cancel) ShownEditor?.Invoke(this, EventArgs.Empty);
            };
            g.CellEndEdit += (s, e) => HiddenEditor?.Invoke(this, EventArgs.Empty);
            g.RowValidating += (s, e) =>
            {
                if (ValidateRow == null || e.RowIndex < 0 || e.RowIndex >= g.Rows.Count || !g.IsCurrentRowDirty) return;
                var a = new ValidateRowEventArgs(e.RowIndex, g.Rows[e.RowIndex].DataBoundItem);
                ValidateRow(this, a);
                if (!a.Valid) { e.Cancel = true; if (!string.IsNullOrEmpty(a.ErrorText)) MessageBox.Show(a.ErrorText); }
            };
            g.CellFormatting += (s, e) =>
            {
                if (e.RowIndex < 0) return;
                if (g.Columns[e.ColumnIndex] is DataGridViewComboBoxColumn cc && LookUpCell.Find(cc.DataSource, cc.ValueMember, cc.DisplayMember, e.Value, out object text)) { e.Value = text; e.FormattingApplied = true; }
                OnCellFormatting(e);
                if (CustomColumnDisplayText != null)
                {
                    var a = new CustomColumnDisplayTextEventArgs { Column = ColumnOf(e.ColumnIndex), Value = e.Value, DisplayText = Convert.ToString(e.Value), ListSourceRowIndex = e.RowIndex };
                    CustomColumnDisplayText(this, a);
                    e.Value = a.DisplayText; e.FormattingApplied = true;
                }
            };
            g.DataError += (s, e) => { e.ThrowException = false; };
            g.KeyDown += (s, e) => KeyDown?.Invoke(this, e);
            g.KeyPress += (s, e) => KeyPress?.Invoke(this, e);
            g.MouseDown += (s, e) => MouseDown?.Invoke(this, e);
            g.DoubleClick += (s, e) => DoubleClick?.Invoke(this, e);
            g.Click += (s, e) => Click?.Invoke(this, e);
            // In this stub a click on a column header raises ColumnFilterChanged, whereas
            // DevExpress raises it when a column's filter changes.
            g.ColumnHeaderMouseClick += (s, e) => ColumnFilterChanged?.Invoke(this, EventArgs.Empty);
        }

        // The focused row changes when its handle does, or when another data row is now under the same handle (a filter or
        // reset of the list). A grid with no data source yet has no rows: the DataGridView's new-item row it focuses is no row change.
        void CheckFocusedRow()
        {
            int row = FocusedRowHandle;
            object item = RowItem(row);
            item = (item as DataRowView)?.Row ?? item;
            if ((row != lastRow || item != lastItem) && GridControl.DataSource != null) { int prev = lastRow; lastRow = row; lastItem = item; OnFocusedRowChanged(new FocusedRowChangedEventArgs(prev, row)); }
        }

        protected virtual void OnFocusedRowChanged(FocusedRowChangedEventArgs e) { FocusedRowChanged?.Invoke(this, e); }
        protected virtual void OnCellFormatting(DataGridViewCellFormattingEventArgs e) { }
        protected virtual bool CanEdit(int rowHandle, GridColumn column) { return column == null || (column.OptionsColumn.AllowEdit && !column.OptionsColumn.ReadOnly); }
        internal void RaiseDataSourceChanged() { lastRow = InvalidRowHandle; DataSourceChanged?.Invoke(this, EventArgs.Empty); }

        public virtual bool Editable { get { return true; } }

        internal GridColumn ColumnOf(int index)
        {
            if (index < 0 || Dgv == null || index >= Dgv.Columns.Count) return null;
            var dc = Dgv.Columns[index];
            return Columns.FirstOrDefault(c => c.Column == dc);
        }

        internal void Place(GridColumn column, int index)
        {
            var shown = Columns.Where(c => c != column && c.VisibleIndex >= 0).OrderBy(c => c.VisibleIndex).ToList();
            column.visibleIndex = -1;
            if (index >= 0) shown.Insert(Math.Min(index, shown.Count), column);
            for (int i = 0; i < shown.Count; i++) shown[i].visibleIndex = i;
        }

        // Builds one DataGridView column per GridColumn (visible ones in VisibleIndex order).
        internal void BuildColumns()
        {
            var g = Dgv;
            if (g == null) return;
            Wire();
            g.Columns.Clear();
            foreach (var c in Columns.OrderBy(c => c.VisibleIndex < 0 ? int.MaxValue : c.VisibleIndex))
            {
                c.View = this;
                DataGridViewColumn dc;
                if (c.ColumnEdit is RepositoryItemCheckEdit ce)
                    dc = new DataGridViewCheckBoxColumn { CellTemplate = new CheckCell(), TrueValue = ce.ValueChecked, FalseValue = ce.ValueUnchecked, IndeterminateValue = ce.ValueGrayed };
                else if (c.ColumnEdit is RepositoryItemComboBox cb)
                {
                    var cc = new DataGridViewComboBoxColumn { DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing };
                    cc.Items.AddRange(cb.Items.ToArray());
                    dc = cc;
                }
                else if (c.ColumnEdit is RepositoryItemLookUpEdit lu)
                    dc = new DataGridViewComboBoxColumn { CellTemplate = new LookUpCell(), DataSource = lu.DataSource, DisplayMember = lu.DisplayMember, ValueMember = lu.ValueMember, DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing };
                else dc = new DataGridViewTextBoxColumn();
                dc.Name = c.Name ?? c.FieldName;
                dc.DataPropertyName = c.FieldName;
                dc.HeaderText = c.Caption ?? c.FieldName;
                dc.Visible = c.Visible;
                dc.Width = Math.Max(2, c.Width);
                dc.ReadOnly = !c.OptionsColumn.AllowEdit || c.OptionsColumn.ReadOnly;
                dc.SortMode = c.OptionsColumn.AllowSort == DefaultBoolean.False ? DataGridViewColumnSortMode.NotSortable : DataGridViewColumnSortMode.Automatic;
                if (c.AppearanceCell.TextOptions.HAlignment == HorzAlignment.Far) dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                if (c.AppearanceCell.TextOptions.WordWrap == WordWrap.Wrap) dc.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
                if (!string.IsNullOrEmpty(c.DisplayFormat.FormatString)) dc.DefaultCellStyle.Format = c.DisplayFormat.FormatString;
                c.Column = dc;
                g.Columns.Add(dc);
            }
            g.ReadOnly = !Editable;
            g.AllowUserToAddRows = AllowNewItemRow;
        }

        // The new-item row where the user types a new row (GridView's NewItemRowPosition).
        protected virtual bool AllowNewItemRow { get { return false; } }

        public int RowCount { get { return Dgv == null ? 0 : Dgv.Rows.Count - (Dgv.AllowUserToAddRows ? 1 : 0); } }
        public int DataRowCount { get { return RowCount; } }

        public int FocusedRowHandle
        {
            get { var g = Dgv; return g?.CurrentCell != null ? g.CurrentCell.RowIndex : GridControl.Position >= 0 ? GridControl.Position : InvalidRowHandle; }
            set
            {
                GridControl?.EndStoppedReset();
                var g = Dgv;
                if (g == null || value < 0 || value >= g.Rows.Count) return;
                int col = g.CurrentCell != null ? g.CurrentCell.ColumnIndex : FirstVisibleColumn();
                if (col >= 0) g.CurrentCell = g.Rows[value].Cells[col];
                CheckFocusedRow();
            }
        }

        int FirstVisibleColumn() { var g = Dgv; foreach (DataGridViewColumn c in g.Columns) if (c.Visible) return c.Index; return -1; }

        public GridColumn FocusedColumn
        {
            get { var g = Dgv; return g?.CurrentCell == null ? null : ColumnOf(g.CurrentCell.ColumnIndex); }
            set { var g = Dgv; if (g != null && value?.Column != null && value.Column.Visible && g.CurrentCell != null) g.CurrentCell = g.Rows[g.CurrentCell.RowIndex].Cells[value.Column.Index]; }
        }

        public object FocusedValue { get { return Dgv?.CurrentCell?.Value; } }
        public object EditingValue { get { return Dgv?.EditingControl?.Text; } set { if (Dgv?.CurrentCell != null) Dgv.CurrentCell.Value = value; } }
        /// <summary>
        /// Only handles 0 and up count here, and the new-item row is its DataGridView index. In
        /// DevExpress group rows have negative handles and the new-item row has the handle
        /// GridControl.NewItemRowHandle.
        /// </summary>
        public bool IsValidRowHandle(int rowHandle) { return Dgv != null && rowHandle >= 0 && rowHandle < Dgv.Rows.Count; }
        public bool IsNewItemRow(int rowHandle) { return Dgv != null && rowHandle >= 0 && rowHandle < Dgv.Rows.Count && Dgv.Rows[rowHandle].IsNewRow; }
        /// <summary>
        /// Both mappings are the identity in this stub, unlike DevExpress, where sorting, filtering
        /// or grouping can make a row handle differ from its data source index.
        /// </summary>
        public int GetDataSourceRowIndex(int rowHandle) { return rowHandle; }
        public int GetRowHandle(int dataSourceIndex) { return dataSourceIndex; }
        public int[] GetSelectedRows() { var g = Dgv; return g == null ? new int[0] : g.SelectedCells.Cast<DataGridViewCell>().Select(c => c.RowIndex).Distinct().OrderBy(i => i).ToArray(); }

        GridColumn Col(object column)
        {
            if (column is GridColumn gc) return gc;
            return Columns.ColumnByFieldName(Convert.ToString(column));
        }

        object RowItem(int rowHandle) { return IsValidRowHandle(rowHandle) ? Dgv.Rows[rowHandle].DataBoundItem : null; }

        public object GetRow(int rowHandle) { return RowItem(rowHandle); }
        public object GetFocusedRow() { return RowItem(FocusedRowHandle); }

        public DataRow GetDataRow(int rowHandle) { return (RowItem(rowHandle) as DataRowView)?.Row; }
        public DataRow GetFocusedDataRow() { return GetDataRow(FocusedRowHandle); }

        public object GetRowCellValue(int rowHandle, object column)
        {
            var item = RowItem(rowHandle);
            string field = column is GridColumn gc ? gc.FieldName : Convert.ToString(column);
            if (item is DataRowView drv) return drv.Row.Table.Columns.Contains(field) ? drv[field] : null;
            if (item != null) { var p = TypeDescriptor.GetProperties(item).Find(field, true); if (p != null) return p.GetValue(item); }
            var c = Col(column);
            return c?.Column != null && IsValidRowHandle(rowHandle) ? Dgv.Rows[rowHandle].Cells[c.Column.Index].Value : null;
        }

        public string GetRowCellDisplayText(int rowHandle, object column)
        {
            var c = Col(column);
            if (c?.Column != null && IsValidRowHandle(rowHandle)) return Convert.ToString(Dgv.Rows[rowHandle].Cells[c.Column.Index].FormattedValue);
            return Convert.ToString(GetRowCellValue(rowHandle, column));
        }

        public object GetFocusedRowCellValue(object column) { return GetRowCellValue(FocusedRowHandle, column); }
        public string GetFocusedRowCellDisplayText(object column) { return GetRowCellDisplayText(FocusedRowHandle, column); }

        public void SetRowCellValue(int rowHandle, object column, object value)
        {
            var item = RowItem(rowHandle);
            string field = column is GridColumn gc ? gc.FieldName : Convert.ToString(column);
            if (item is DataRowView drv) { drv[field] = value ?? DBNull.Value; Dgv.InvalidateRow(rowHandle); }
            else { var c = Col(column); if (c?.Column != null && IsValidRowHandle(rowHandle)) Dgv.Rows[rowHandle].Cells[c.Column.Index].Value = value; }
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, Col(column), value));
        }

        public void SetFocusedRowCellValue(object column, object value) { SetRowCellValue(FocusedRowHandle, column, value); }
        public void SetFocusedValue(object value) { if (Dgv?.CurrentCell != null) Dgv.CurrentCell.Value = value; }

        public void MoveFirst() { FocusedRowHandle = 0; }
        public void MoveLast() { FocusedRowHandle = RowCount - 1; }
        public void MoveNext() { FocusedRowHandle = FocusedRowHandle + 1; }
        public void MovePrev() { FocusedRowHandle = FocusedRowHandle - 1; }
        public void MoveBy(int delta) { FocusedRowHandle = FocusedRowHandle + delta; }
        public void SelectRow(int rowHandle) { if (IsValidRowHandle(rowHandle)) Dgv.Rows[rowHandle].Selected = true; }
        public void SelectAll() { Dgv?.SelectAll(); }
        public void ClearSelection() { Dgv?.ClearSelection(); }
        public void ShowEditor() { Dgv?.BeginEdit(true); }
        /// <summary>
        /// HideEditor commits the edit in this stub just as CloseEditor does, whereas DevExpress's
        /// HideEditor closes the editor and discards its changes.
        /// </summary>
        public void HideEditor() { Dgv?.EndEdit(); }
        public void CloseEditor() { Dgv?.EndEdit(); }
        public bool PostEditor() { return Dgv == null || Dgv.EndEdit(); }
        public void UpdateCurrentRow() { Dgv?.EndEdit(); (RowItem(FocusedRowHandle) as DataRowView)?.EndEdit(); GridControl?.EndCurrentEdit(); }
        public void DeleteRow(int rowHandle) { if (RowItem(rowHandle) is DataRowView drv) drv.Delete(); else if (IsValidRowHandle(rowHandle)) Dgv.Rows.RemoveAt(rowHandle); }
        public void DeleteSelectedRows() { foreach (var r in GetSelectedRows().OrderByDescending(i => i)) DeleteRow(r); }
        public void AddNewRow()
        {
            var g = Dgv;
            var column = FocusedColumn;
            bool newItemRow = g != null && g.AllowUserToAddRows;
            if (newItemRow) g.AllowUserToAddRows = false;
            if (g?.DataSource is BindingSource bs) { bs.AddNew(); }
            else if (g?.DataSource is DataTable dt) { dt.Rows.Add(dt.NewRow()); }
            else if (g?.DataSource is DataView dv) { dv.AddNew(); }
            MoveLast();
            FocusedColumn = column;
            if (newItemRow) g.AllowUserToAddRows = true;
        }
        /// <summary>
        /// Column filters are not supported here: ClearColumnsFilter does nothing and
        /// ActiveFilterString is only stored. DevExpress applies or clears the filter on the rows.
        /// </summary>
        public void ClearColumnsFilter() { }
        public string ActiveFilterString { get; set; }
        public void PopulateColumns()
        {
            Columns.Clear();
            var g = Dgv;
            DataTable t = (g?.DataSource as DataTable) ?? (g?.DataSource as DataView)?.Table ?? ((g?.DataSource as BindingSource)?.DataSource as DataTable);
            if (t == null) return;
            int i = 0;
            foreach (DataColumn dc in t.Columns) { var c = Columns.AddField(dc.ColumnName); c.Visible = true; c.VisibleIndex = i++; }
            BuildColumns();
        }
        public void BestFitColumns() { Dgv?.AutoResizeColumns(); }
        /// <summary>
        /// Grouping, sorting and the customization form do nothing in this stub, unlike DevExpress,
        /// which expands or collapses group rows, clears the sort and opens the customization form.
        /// </summary>
        public void ExpandAllGroups() { }
        public void CollapseAllGroups() { }
        public void SortInfoClear() { }
        public void ClearSorting() { }
        public void ShowCustomization() { }
        public void InvalidateRow(int rowHandle) { if (IsValidRowHandle(rowHandle)) Dgv.InvalidateRow(rowHandle); }
        public void RefreshRow(int rowHandle) { InvalidateRow(rowHandle); }
        public override void RefreshData() { GridControl?.Grid.Refresh(); }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    // A check box column's cell stores the column's checked or unchecked value (Mono's stores the Boolean).
    class CheckCell : DataGridViewCheckBoxCell
    {
        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
        {
            var v = formattedValue is bool b ? (b ? TrueValue : FalseValue) : null;
            return v ?? base.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter);
        }

        // The box shows the stored value ticked when it is the checked value (Mono ticks Booleans only).
        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex, DataGridViewElementStates elementState, object value, object formattedValue, string errorText, DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            base.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts & ~DataGridViewPaintParts.ContentForeground);
            if ((paintParts & DataGridViewPaintParts.ContentForeground) == 0) return;
            bool on = IsInEditMode ? Convert.ToBoolean(EditingCellFormattedValue) : value is bool b ? b : TrueValue != null && string.Equals(Convert.ToString(value), Convert.ToString(TrueValue));
            CheckBoxRenderer.DrawCheckBox(graphics, new Point(cellBounds.X + (cellBounds.Width - 13) / 2, cellBounds.Y + (cellBounds.Height - 13) / 2), on ? System.Windows.Forms.VisualStyles.CheckBoxState.CheckedNormal : System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal);
        }
    }

    // A look-up column's cell: it shows the text (DisplayMember) of its value and stores the value
    // (ValueMember) of the item whose text was chosen.
    class LookUpCell : DataGridViewComboBoxCell
    {
        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
        {
            if (!Find(DataSource, DisplayMember, ValueMember, formattedValue, out object v)) return base.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter);
            var type = Nullable.GetUnderlyingType(ValueType ?? typeof(object)) ?? ValueType;
            return v == null || v is DBNull || type == null || type.IsInstanceOfType(v) ? v : Convert.ChangeType(v, type);
        }

        // The item of the list whose column "from" holds key: its column "to".
        internal static bool Find(object list, string from, string to, object key, out object result)
        {
            result = null;
            var t = list as DataTable ?? (list as DataView)?.Table;
            if (t == null || string.IsNullOrEmpty(from) || string.IsNullOrEmpty(to) || key == null || key is DBNull) return false;
            foreach (DataRow r in t.Rows)
                if (r.RowState != DataRowState.Deleted && string.Equals(Convert.ToString(r[from]), Convert.ToString(key))) { result = r[to]; return true; }
            return false;
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum NewItemRowPosition { None, Top, Bottom }
    public enum GroupFooterShowMode { Hidden, VisibleIfExpanded, VisibleAlways }

    public class GridOptionsView
    {
        public bool ColumnAutoWidth { get; set; } = true;
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
        public NewItemRowPosition NewItemRowPosition { get; set; }
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ShowAutoFilterRow { get; set; }
        public bool ShowFooter { get; set; }
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        public bool RowAutoHeight { get; set; }
        public bool ShowGroupedColumns { get; set; }
        public bool AllowCellMerge { get; set; }
    }

    public class GridOptionsBehavior
    {
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool AllowIncrementalSearch { get; set; }
        public bool AutoPopulateColumns { get; set; } = true;
        public bool AutoSelectAllInEditor { get; set; } = true;
        public DefaultBoolean AllowAddRows { get; set; }
        public DefaultBoolean AllowDeleteRows { get; set; }
    }

    public class GridOptionsCustomization
    {
        public bool AllowRowSizing { get; set; }
        public bool AllowFilter { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowColumnResizing { get; set; } = true;
    }

    public class GridOptionsFilter { public bool AllowFilterEditor { get; set; } = true; public bool AllowColumnMRUFilterList { get; set; } = true; public bool AllowMRUFilterList { get; set; } = true; }
    public class GridOptionsNavigation { public bool EnterMoveNextColumn { get; set; } public bool UseTabKey { get; set; } = true; public bool AutoMoveRowFocus { get; set; } }
    /// <summary>
    /// MultiSelect is only stored here, and the stub's DataGridView keeps MultiSelect off.
    /// DevExpress lets the user select several rows when it is set.
    /// </summary>
    public class GridOptionsSelection { public bool EnableAppearanceFocusedRow { get; set; } = true; public bool EnableAppearanceFocusedCell { get; set; } = true; public bool MultiSelect { get; set; } public bool InvertSelection { get; set; } }
    public class GridOptionsMenu { public bool EnableColumnMenu { get; set; } = true; public bool EnableFooterMenu { get; set; } = true; public bool EnableGroupPanelMenu { get; set; } = true; }

    public class GridViewAppearances
    {
        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedCell { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
        public AppearanceObject GroupPanel { get; } = new AppearanceObject();
        public AppearanceObject Empty { get; } = new AppearanceObject();
        public AppearanceObject FixedLine { get; } = new AppearanceObject();
        public AppearanceObject Preview { get; } = new AppearanceObject();
        public AppearanceObject FooterPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupRow { get; } = new AppearanceObject();
    }

    public class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column, AppearanceObject appearance) { RowHandle = rowHandle; Column = column; Appearance = appearance; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; }
        public object CellValue { get; internal set; }
    }
    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);

    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance) { RowHandle = rowHandle; Appearance = appearance; }
        public int RowHandle { get; }
        public AppearanceObject Appearance { get; }
    }
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);

    public class RowHeightEventArgs : EventArgs
    {
        public RowHeightEventArgs(int rowHandle, int height) { RowHandle = rowHandle; RowHeight = height; }
        public int RowHandle { get; }
        public int RowHeight { get; set; }
    }
    public delegate void RowHeightEventHandler(object sender, RowHeightEventArgs e);

    public class CustomRowCellEditEventArgs : EventArgs
    {
        public CustomRowCellEditEventArgs(int rowHandle, GridColumn column, RepositoryItem item) { RowHandle = rowHandle; Column = column; RepositoryItem = item; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public RepositoryItem RepositoryItem { get; set; }
    }
    public delegate void CustomRowCellEditEventHandler(object sender, CustomRowCellEditEventArgs e);

    public class GridView : ColumnView
    {
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsFilter OptionsFilter { get; } = new GridOptionsFilter();
        public GridOptionsNavigation OptionsNavigation { get; } = new GridOptionsNavigation();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        public string GroupPanelText { get; set; }
        public int MinRowHeight { get; set; }
        public int RowHeight { get; set; } = -1;
        public int TopRowIndex { get { return Dgv?.FirstDisplayedScrollingRowIndex ?? 0; } set { if (Dgv != null && value >= 0 && value < Dgv.Rows.Count) Dgv.FirstDisplayedScrollingRowIndex = value; } }
        public ScrollVisibility HorzScrollVisibility { get; set; }
        public ScrollVisibility VertScrollVisibility { get; set; }

        public event RowCellStyleEventHandler RowCellStyle;
        public event RowStyleEventHandler RowStyle;
        /// <summary>
        /// This stub never raises CalcRowHeight, CustomRowCellEdit, CustomRowCellEditForEditing or
        /// InitNewRow. DevExpress raises them while it lays out rows, chooses cell editors and adds
        /// a new row.
        /// </summary>
        public event RowHeightEventHandler CalcRowHeight;
        public event CustomRowCellEditEventHandler CustomRowCellEdit;
        public event CustomRowCellEditEventHandler CustomRowCellEditForEditing;
        public event EventHandler InitNewRow;

        public override bool Editable { get { return OptionsBehavior.Editable && !OptionsBehavior.ReadOnly; } }
        protected override bool AllowNewItemRow { get { return OptionsView.NewItemRowPosition != NewItemRowPosition.None && Editable; } }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            if (RowStyle != null)
            {
                var a = new AppearanceObject();
                RowStyle(this, new RowStyleEventArgs(e.RowIndex, a));
                Apply(a, e.CellStyle);
            }
            if (RowCellStyle != null)
            {
                var a = new AppearanceObject();
                RowCellStyle(this, new RowCellStyleEventArgs(e.RowIndex, ColumnOf(e.ColumnIndex), a) { CellValue = e.Value });
                Apply(a, e.CellStyle);
            }
        }

        static void Apply(AppearanceObject a, DataGridViewCellStyle s)
        {
            if (a.BackColor != Color.Empty) s.BackColor = a.BackColor;
            if (a.ForeColor != Color.Empty) s.ForeColor = a.ForeColor;
            if (a.Font != null) s.Font = a.Font;
        }

        /// <summary>
        /// This does nothing in this stub, unlike DevExpress, which opens the filter editor for the
        /// column.
        /// </summary>
        public void ShowFilterEditor(GridColumn column) { }
        public GridHitInfoProxy CalcHitInfo(Point pt)
        {
            var g = Dgv;
            var h = g?.HitTest(pt.X, pt.Y);
            return new GridHitInfoProxy(h == null ? InvalidRowHandle : h.RowIndex, h == null ? null : ColumnOf(h.ColumnIndex), h != null && h.Type == DataGridViewHitTestType.Cell, h != null && h.Type == DataGridViewHitTestType.ColumnHeader);
        }
        /// <summary>
        /// Master-detail is not supported here: expanding and collapsing a master row do nothing,
        /// whereas DevExpress opens or closes the row's detail view.
        /// </summary>
        public void ExpandMasterRow(int rowHandle) { }
        public void CollapseMasterRow(int rowHandle) { }
    }

    public class GridHitInfoProxy : DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
    {
        internal GridHitInfoProxy(int row, GridColumn col, bool inRowCell, bool inColumn) { RowHandle = row; Column = col; InRowCell = inRowCell; InRow = inRowCell; InColumn = inColumn; }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public class GridHitInfo
    {
        public int RowHandle { get; protected set; }
        public GridColumn Column { get; protected set; }
        public bool InRow { get; protected set; }
        public bool InRowCell { get; protected set; }
        public bool InColumn { get; protected set; }
        public bool InColumnPanel { get { return InColumn; } }
        /// <summary>
        /// Always false in this stub, which has no group rows, unlike DevExpress, which reports a
        /// hit on a group row.
        /// </summary>
        public bool InGroupRow { get { return false; } }
        public bool IsValid { get { return RowHandle >= 0; } }
    }
}

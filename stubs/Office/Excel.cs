// Stands in for Microsoft.Office.Interop.Excel (Excel driven through COM, not to be had here):
// the members the suite calls. Workbooks are really read and written, handed on to ClosedXML.
// Excel's 1-based row/column indexes and its Variant arguments (Type.Missing) are kept.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using ClosedXML.Excel;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlSaveAsAccessMode { xlExclusive = 3, xlNoChange = 1, xlShared = 2 }

    public enum XlReferenceStyle { xlA1 = 1, xlR1C1 = -4150 }

    public enum XlBordersIndex
    {
        xlDiagonalDown = 5, xlDiagonalUp = 6, xlEdgeLeft = 7, xlEdgeTop = 8, xlEdgeBottom = 9,
        xlEdgeRight = 10, xlInsideVertical = 11, xlInsideHorizontal = 12
    }

    public enum XlLineStyle
    {
        xlContinuous = 1, xlDash = -4115, xlDashDot = 4, xlDashDotDot = 5, xlDot = -4118,
        xlDouble = -4119, xlSlantDashDot = 13, xlLineStyleNone = -4142
    }

    public enum XlBorderWeight { xlHairline = 1, xlMedium = -4138, xlThick = 4, xlThin = 2 }

    public enum Constants
    {
        xlAutomatic = -4105, xlCenter = -4108, xlLeft = -4131, xlRight = -4152, xlGeneral = 1,
        xlJustify = -4130, xlNone = -4142
    }

    internal static class Variant
    {
        public static bool IsMissing(object o) { return o == null || o is System.Reflection.Missing; }

        // Excel's ColorIndex n is palette entry n + 7 of the file (the first eight are fixed).
        public static XLColor FromColorIndex(object index)
        {
            int i = Convert.ToInt32(index);
            return i > 0 ? XLColor.FromIndex(i + 7) : XLColor.NoColor;
        }

        public static int ToColorIndex(XLColor color)
        {
            // A colour not kept as a palette index, such as an RGB fill, reads as xlAutomatic,
            // where Excel reports the nearest palette entry.
            return color != null && color.ColorType == XLColorType.Indexed ? color.Indexed - 7 : (int)Constants.xlAutomatic;
        }
    }

    /// <summary>Excel itself: found by CreateObject("Excel.Application") or its class id.</summary>
    [ComVisible(true)]
    [ProgId("Excel.Application")]
    [Guid("00024500-0000-0000-C000-000000000046")]
    public class Application : _Application
    {
    }

    public class _Application
    {
        private bool visible;

        public _Application()
        {
            Workbooks = new Workbooks(this);
        }

        public Workbooks Workbooks { get; }

        public Workbook ActiveWorkbook { get; internal set; }

        public Sheets Worksheets { get { return ActiveWorkbook?.Worksheets; } }

        public object ActiveSheet { get { return ActiveWorkbook?.ActiveSheet; } }

        /// <summary>
        /// Both are only stored. This stub never prompts or redraws, so setting DisplayAlerts or
        /// ScreenUpdating changes nothing, whereas in Excel they silence alerts and pause screen
        /// drawing.
        /// </summary>
        public bool DisplayAlerts { get; set; }

        public bool ScreenUpdating { get; set; }

        /// <summary>Showing Excel opens each saved workbook in the program the system has for it.</summary>
        public bool Visible
        {
            get { return visible; }
            set
            {
                visible = value;
                if (!value) return;
                foreach (Workbook wb in Workbooks)
                    if (!string.IsNullOrEmpty(wb.FullName) && File.Exists(wb.FullName))
                        System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo(wb.FullName) { UseShellExecute = true });
            }
        }

        /// <summary>Closes every workbook without saving (as Excel does with its alerts off).</summary>
        public void Quit()
        {
            foreach (Workbook wb in Workbooks.ToArray())
                wb.Close(false);
        }
    }

    public class Workbooks : IEnumerable
    {
        private readonly _Application app;
        private readonly List<Workbook> list = new List<Workbook>();

        internal Workbooks(_Application app) { this.app = app; }

        public int Count { get { return list.Count; } }

        public Workbook this[object index]
        {
            // A name that matches no open workbook gives null here, and a number of 0 or past
            // Count throws ArgumentOutOfRangeException. Excel raises its subscript-out-of-range
            // error in both cases.
            get { return index is string name ? list.Find(w => string.Equals(w.Name, name, StringComparison.OrdinalIgnoreCase)) : list[Convert.ToInt32(index) - 1]; }
        }

        internal Workbook[] ToArray() { return list.ToArray(); }

        internal void Remove(Workbook wb)
        {
            list.Remove(wb);
            if (app.ActiveWorkbook == wb) app.ActiveWorkbook = list.Count > 0 ? list[list.Count - 1] : null;
        }

        private Workbook Track(Workbook wb)
        {
            list.Add(wb);
            app.ActiveWorkbook = wb;
            return wb;
        }

        /// <summary>A new workbook with one sheet, or a copy of the template file given.</summary>
        public Workbook Add(object Template = null)
        {
            XLWorkbook xl;
            if (Template is string path)
                xl = Workbook.Load(path, out _);
            else
            {
                xl = new XLWorkbook();
                xl.Worksheets.Add("Foglio1");
            }
            return Track(new Workbook(this, xl, null, false));
        }

        /// <summary>Opens a workbook; one that another program holds open is opened read-only.</summary>
        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null, object Format = null,
            object Password = null, object WriteResPassword = null, object IgnoreReadOnlyRecommended = null,
            object Origin = null, object Delimiter = null, object Editable = null, object Notify = null,
            object Converter = null, object AddToMru = null, object Local = null, object CorruptLoad = null)
        {
            // Of the optional arguments only ReadOnly is read. Password, Format, Delimiter,
            // UpdateLinks and the rest are ignored, where Excel applies them.
            string path = Path.GetFullPath(Filename);
            bool locked;
            XLWorkbook xl = Workbook.Load(path, out locked);
            bool readOnly = locked || (!Variant.IsMissing(ReadOnly) && Convert.ToBoolean(ReadOnly));
            return Track(new Workbook(this, xl, path, readOnly));
        }

        public IEnumerator GetEnumerator() { return list.ToArray().GetEnumerator(); }
    }

    public class Workbook : _Workbook
    {
        internal Workbook(Workbooks owner, XLWorkbook xl, string path, bool readOnly) : base(owner, xl, path, readOnly) { }
    }

    public class _Workbook
    {
        private readonly Workbooks owner;
        internal readonly XLWorkbook Xl;

        internal _Workbook(Workbooks owner, XLWorkbook xl, string path, bool readOnly)
        {
            this.owner = owner;
            Xl = xl;
            FullName = path;
            ReadOnly = readOnly;
            Worksheets = new Sheets(this);
        }

        internal static XLWorkbook Load(string path, out bool locked)
        {
            locked = false;
            try { using (new FileStream(path, FileMode.Open, FileAccess.ReadWrite, FileShare.None)) { } }
            catch (IOException) { locked = true; }
            catch (UnauthorizedAccessException) { locked = true; }
            // The file is copied into memory and its stream closed before the workbook is built,
            // so the file stays free while the workbook is open. Excel keeps an open workbook's
            // file locked.
            using (var fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite | FileShare.Delete))
            {
                var ms = new MemoryStream();
                fs.CopyTo(ms);
                ms.Position = 0;
                return new XLWorkbook(ms);
            }
        }

        public string FullName { get; private set; }

        /// <summary>
        /// Every workbook without a file is named Cartel1 here, so Workbooks["Cartel1"] finds the
        /// first of them, whereas Excel numbers each new workbook.
        /// </summary>
        public string Name { get { return FullName == null ? "Cartel1" : Path.GetFileName(FullName); } }

        public bool ReadOnly { get; private set; }

        /// <summary>
        /// Saved starts false and only Write sets it, to true. Nothing sets it back to false when
        /// cells change, whereas Excel clears it on each change.
        /// </summary>
        public bool Saved { get; set; }

        public Sheets Worksheets { get; }

        public Sheets Sheets { get { return Worksheets; } }

        public object ActiveSheet
        {
            get
            {
                foreach (IXLWorksheet ws in Xl.Worksheets)
                    if (ws.TabActive) return new Worksheet(ws);
                return Xl.Worksheets.Count > 0 ? new Worksheet(Xl.Worksheet(1)) : null;
            }
        }

        private void Write(string path)
        {
            var ms = new MemoryStream();
            Xl.SaveAs(ms);
            File.WriteAllBytes(path, ms.ToArray());
            Saved = true;
        }

        public void Save()
        {
            if (FullName == null) throw new COMException("The workbook has no file name: use SaveAs.");
            if (ReadOnly) throw new COMException("The workbook is read-only: " + FullName);
            Write(FullName);
        }

        /// <summary>Writes the workbook (Office Open XML) to Filename and makes it the workbook's file.</summary>
        public void SaveAs(object Filename = null, object FileFormat = null, object Password = null, object WriteResPassword = null,
            object ReadOnlyRecommended = null, object CreateBackup = null, XlSaveAsAccessMode AccessMode = XlSaveAsAccessMode.xlNoChange,
            object ConflictResolution = null, object AddToMru = null, object TextCodepage = null, object TextVisualLayout = null,
            object Local = null)
        {
            // FileFormat, Password, AccessMode and the other options are ignored, and the file is
            // always written as Office Open XML whatever its extension. Excel writes the format
            // asked for.
            string path = Path.GetFullPath(Variant.IsMissing(Filename) ? (FullName ?? Name + ".xlsx") : (string)Filename);
            Write(path);
            FullName = path;
            ReadOnly = false;
        }

        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null)
        {
            // A missing SaveChanges counts as false, so the workbook is closed unsaved, where
            // Excel asks the user whether to save the changes.
            if (!Variant.IsMissing(SaveChanges) && Convert.ToBoolean(SaveChanges))
            {
                if (!Variant.IsMissing(Filename)) SaveAs(Filename);
                else if (!Saved || FullName != null) Save();
            }
            owner.Remove((Workbook)this);
            Xl.Dispose();
        }
    }

    public class Sheets : IEnumerable
    {
        private readonly _Workbook wb;

        internal Sheets(_Workbook wb) { this.wb = wb; }

        public int Count { get { return wb.Xl.Worksheets.Count; } }

        /// <summary>A worksheet by 1-based position or by name.</summary>
        public object this[object Index]
        {
            get
            {
                IXLWorksheet ws;
                if (Index is string name)
                {
                    if (!wb.Xl.Worksheets.TryGetWorksheet(name, out ws)) throw new COMException("Invalid index: " + name);
                }
                else
                    ws = wb.Xl.Worksheet(Convert.ToInt32(Index));
                return new Worksheet(ws);
            }
        }

        public object Add(object Before = null, object After = null, object Count = null, object Type = null)
        {
            // Before, After, Count and Type are ignored: one sheet is always appended at the end,
            // named Foglio plus the first free number (three sheets with Foglio4 taken give
            // Foglio5). Excel inserts before the active sheet.
            int n = wb.Xl.Worksheets.Count + 1;
            string name = "Foglio" + n;
            while (wb.Xl.Worksheets.Contains(name)) name = "Foglio" + (++n);
            return new Worksheet(wb.Xl.Worksheets.Add(name));
        }

        public IEnumerator GetEnumerator()
        {
            var list = new List<Worksheet>();
            foreach (IXLWorksheet ws in wb.Xl.Worksheets) list.Add(new Worksheet(ws));
            return list.GetEnumerator();
        }
    }

    public class Worksheet : _Worksheet
    {
        internal Worksheet(IXLWorksheet ws) : base(ws) { }
    }

    public class _Worksheet
    {
        internal readonly IXLWorksheet Ws;

        internal _Worksheet(IXLWorksheet ws)
        {
            Ws = ws;
            Range = new RangeByAddress(ws);
        }

        public string Name { get { return Ws.Name; } set { Ws.Name = value; } }

        public int Index { get { return Ws.Position; } }

        /// <summary>Every cell of the sheet; Cells[row, column] is one cell (column as number or letters).</summary>
        public Range Cells { get { return new Range(Ws, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber, false); } }

        public Range Columns { get { return new Range(Ws, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber, true); } }

        public Range Rows { get { return new Range(Ws, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber, false); } }

        /// <summary>Range["A1"], Range["A1:B2"] or Range["A1", "B2"].</summary>
        public RangeByAddress Range { get; }

        public void Select(object Replace = null) { Ws.Select(); }

        public void Activate() { Ws.SetTabActive(); }
    }

    /// <summary>The parameterised Worksheet.Range property.</summary>
    public class RangeByAddress
    {
        private readonly IXLWorksheet ws;

        internal RangeByAddress(IXLWorksheet ws) { this.ws = ws; }

        public Range this[object Cell1, object Cell2 = null]
        {
            get
            {
                IXLRange r = Variant.IsMissing(Cell2)
                    ? ws.Range(Address(Cell1))
                    : ws.Range(Address(Cell1), Address(Cell2));
                return new Range(ws, r.FirstRow().RowNumber(), r.FirstColumn().ColumnNumber(),
                    r.LastRow().RowNumber(), r.LastColumn().ColumnNumber(), false);
            }
        }

        private static string Address(object cell)
        {
            if (cell is Range rg) return rg.get_Address(false, false);
            return ((string)cell).Replace("$", "");
        }
    }

    public class Range : IEnumerable
    {
        private readonly IXLWorksheet ws;
        private readonly int r1, c1, r2, c2;
        private readonly bool columns;

        internal Range(IXLWorksheet ws, int r1, int c1, int r2, int c2, bool columns)
        {
            this.ws = ws;
            this.r1 = r1; this.c1 = c1; this.r2 = r2; this.c2 = c2;
            this.columns = columns;
        }

        private IXLRange Xl { get { return ws.Range(r1, c1, r2, c2); } }

        private IXLCell First { get { return ws.Cell(r1, c1); } }

        private static int ColumnNumber(object column)
        {
            return column is string letters ? XLHelper.GetColumnNumberFromLetter(letters) : Convert.ToInt32(column);
        }

        /// <summary>Cells[row, column] relative to the range; on Columns, [n] or ["A:B"] are columns.</summary>
        public object this[object RowIndex, object ColumnIndex = null]
        {
            get
            {
                if (columns && Variant.IsMissing(ColumnIndex))
                {
                    if (RowIndex is string spec && spec.Contains(":"))
                    {
                        string[] parts = spec.Split(':');
                        return new Range(ws, 1, ColumnNumber(parts[0]), XLHelper.MaxRowNumber, ColumnNumber(parts[1]), true);
                    }
                    int c = c1 + ColumnNumber(RowIndex) - 1;
                    return new Range(ws, 1, c, XLHelper.MaxRowNumber, c, true);
                }
                if (Variant.IsMissing(ColumnIndex))
                {
                    int n = Convert.ToInt32(RowIndex) - 1, width = c2 - c1 + 1;
                    return new Range(ws, r1 + n / width, c1 + n % width, r1 + n / width, c1 + n % width, false);
                }
                int r = r1 + Convert.ToInt32(RowIndex) - 1, col = c1 + ColumnNumber(ColumnIndex) - 1;
                return new Range(ws, r, col, r, col, false);
            }
            set { ((Range)this[RowIndex, ColumnIndex]).Value = value is Range rg ? rg.Value : value; }
        }

        public int Row { get { return r1; } }

        public int Column { get { return c1; } }

        /// <summary>
        /// This counts cells even on a Columns or Rows range, where Excel's Count gives the number
        /// of columns or rows: Range["A1:C2"].Columns.Count is 6 here and 3 in Excel.
        /// </summary>
        public int Count { get { return (r2 - r1 + 1) * (c2 - c1 + 1); } }

        public Range Columns { get { return new Range(ws, r1, c1, r2, c2, true); } }

        public Range Rows { get { return new Range(ws, r1, c1, r2, c2, false); } }

        public Range Cells { get { return new Range(ws, r1, c1, r2, c2, false); } }

        public Range EntireColumn { get { return new Range(ws, 1, c1, XLHelper.MaxRowNumber, c2, true); } }

        public Range EntireRow { get { return new Range(ws, r1, 1, r2, XLHelper.MaxColumnNumber, false); } }

        /// <summary>The next cell to the right (the next column on a column range).</summary>
        public Range Next
        {
            get { return columns ? new Range(ws, r1, c2 + 1, r2, c2 + 1, true) : new Range(ws, r1, c1 + 1, r1, c1 + 1, false); }
        }

        public Worksheet Worksheet { get { return new Worksheet(ws); } }

        public object Value
        {
            // Reading gives the first cell's value alone, where Excel returns a 2-D array for a
            // range of several cells. Writing puts the one value in every cell, and an array is
            // stored as the text Convert.ToString makes of it rather than spread over the cells.
            get { return ToObject(First.Value, false); }
            set { Xl.Value = ToCellValue(value); }
        }

        public object Value2
        {
            get { return ToObject(First.Value, true); }
            set { Value = value; }
        }

        /// <summary>The cell's formula in R1C1 form ("=..."), or its constant as text ("" when empty).</summary>
        public object FormulaR1C1
        {
            get { return First.HasFormula ? "=" + First.FormulaR1C1 : ToText(First.Value); }
            set { SetFormula(value, true); }
        }

        public object Formula
        {
            get { return First.HasFormula ? "=" + First.FormulaA1 : ToText(First.Value); }
            set { SetFormula(value, false); }
        }

        /// <summary>The text as the cell shows it, with its number format.</summary>
        public object Text { get { return First.GetFormattedString(); } }

        public object NumberFormat
        {
            get { return First.Style.NumberFormat.Format; }
            set { Xl.Style.NumberFormat.Format = Convert.ToString(value, CultureInfo.InvariantCulture); }
        }

        public object HorizontalAlignment
        {
            // Reading gives ClosedXML's XLAlignmentHorizontalValues, not the Excel constant such
            // as xlCenter that the setter takes.
            get { return First.Style.Alignment.Horizontal; }
            set
            {
                switch (Convert.ToInt32(value))
                {
                    case (int)Constants.xlCenter: Xl.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center; break;
                    case (int)Constants.xlLeft: Xl.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left; break;
                    case (int)Constants.xlRight: Xl.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right; break;
                    case (int)Constants.xlJustify: Xl.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Justify; break;
                    default: Xl.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.General; break;
                }
            }
        }

        public object ColumnWidth
        {
            get { return ws.Column(c1).Width; }
            set { for (int c = c1; c <= c2; c++) ws.Column(c).Width = Convert.ToDouble(value); }
        }

        public Font Font { get { return new Font(Xl); } }

        public Interior Interior { get { return new Interior(Xl); } }

        public Borders Borders { get { return new Borders(Xl); } }

        public object Select() { Xl.Select(); return true; }

        public object Activate() { First.SetActive(); return true; }

        public object AutoFit()
        {
            if (columns) ws.Columns(c1, c2).AdjustToContents();
            else ws.Rows(r1, r2).AdjustToContents();
            return true;
        }

        public object Clear() { Xl.Clear(); return true; }

        public object ClearContents() { Xl.Clear(XLClearOptions.Contents); return true; }

        /// <summary>The range's address, absolute by default: "$A$1" or "$A$1:$B$2" (R1C1 on request).</summary>
        public string get_Address(object RowAbsolute = null, object ColumnAbsolute = null,
            XlReferenceStyle ReferenceStyle = XlReferenceStyle.xlA1, object External = null, object RelativeTo = null)
        {
            bool rowAbs = Variant.IsMissing(RowAbsolute) || Convert.ToBoolean(RowAbsolute);
            bool colAbs = Variant.IsMissing(ColumnAbsolute) || Convert.ToBoolean(ColumnAbsolute);
            // External and RelativeTo are ignored in both styles. In R1C1 style the absolute flags
            // are ignored too and the address is always absolute ("R2C3" for cell C2), where Excel
            // can give relative forms such as R[1]C[2].
            Func<int, int, string> one = (r, c) => ReferenceStyle == XlReferenceStyle.xlR1C1
                ? "R" + r + "C" + c
                : (colAbs ? "$" : "") + XLHelper.GetColumnLetterFromNumber(c) + (rowAbs ? "$" : "") + r;
            string a = one(r1, c1);
            return r1 == r2 && c1 == c2 ? a : a + ":" + one(r2, c2);
        }

        public string Address { get { return get_Address(); } }

        public IEnumerator GetEnumerator()
        {
            var cells = new List<Range>();
            // Enumeration stops at the sheet's last used row and column and yields single cells
            // even on a Columns range, where Excel goes through every cell or every column. For
            // example, Range["A1:C10"] on a sheet used up to B4 yields the 8 cells A1 to B4.
            int lastRow = Math.Min(r2, Math.Max(r1, ws.LastRowUsed()?.RowNumber() ?? r1));
            int lastCol = Math.Min(c2, Math.Max(c1, ws.LastColumnUsed()?.ColumnNumber() ?? c1));
            for (int r = r1; r <= lastRow; r++)
                for (int c = c1; c <= lastCol; c++)
                    cells.Add(new Range(ws, r, c, r, c, false));
            return cells.GetEnumerator();
        }

        private void SetFormula(object value, bool r1c1)
        {
            string s = value as string;
            if (s != null && s.StartsWith("=") && s.Length > 1)
            {
                foreach (IXLCell cell in Xl.Cells())
                    if (r1c1) cell.FormulaR1C1 = s.Substring(1); else cell.FormulaA1 = s.Substring(1);
            }
            else
                Value = value;
        }

        private static XLCellValue ToCellValue(object value)
        {
            switch (value)
            {
                case null: return Blank.Value;
                case System.Reflection.Missing _: return Blank.Value;
                case string s: return s;
                case bool b: return b;
                case DateTime d: return d;
                case TimeSpan t: return t;
                case double d: return d;
                case float f: return f;
                case decimal m: return (double)m;
                case int i: return i;
                case long l: return l;
                case short sh: return sh;
                case byte by: return by;
                default: return Convert.ToString(value, CultureInfo.CurrentCulture);
            }
        }

        private static object ToObject(XLCellValue v, bool value2)
        {
            switch (v.Type)
            {
                case XLDataType.Blank: return null;
                case XLDataType.Boolean: return v.GetBoolean();
                case XLDataType.Number: return v.GetNumber();
                case XLDataType.Text: return v.GetText();
                case XLDataType.DateTime: return value2 ? (object)v.GetUnifiedNumber() : v.GetDateTime();
                case XLDataType.TimeSpan: return value2 ? (object)v.GetUnifiedNumber() : v.GetTimeSpan();
                default: return v.ToString();
            }
        }

        private static string ToText(XLCellValue v)
        {
            return v.IsBlank ? "" : v.ToString(CultureInfo.CurrentCulture);
        }
    }

    public class Font
    {
        private readonly IXLRange r;

        internal Font(IXLRange r) { this.r = r; }

        public object Bold { get { return r.FirstCell().Style.Font.Bold; } set { r.Style.Font.Bold = Convert.ToBoolean(value); } }

        public object Italic { get { return r.FirstCell().Style.Font.Italic; } set { r.Style.Font.Italic = Convert.ToBoolean(value); } }

        public object Size { get { return r.FirstCell().Style.Font.FontSize; } set { r.Style.Font.FontSize = Convert.ToDouble(value); } }

        public object Name { get { return r.FirstCell().Style.Font.FontName; } set { r.Style.Font.FontName = (string)value; } }

        public object ColorIndex
        {
            get { return Variant.ToColorIndex(r.FirstCell().Style.Font.FontColor); }
            // Zero or a negative value, xlAutomatic included, sets black here, where Excel gives
            // the automatic font colour for xlAutomatic.
            set { r.Style.Font.FontColor = Convert.ToInt32(value) > 0 ? Variant.FromColorIndex(value) : XLColor.Black; }
        }
    }

    public class Interior
    {
        private readonly IXLRange r;

        internal Interior(IXLRange r) { this.r = r; }

        public object ColorIndex
        {
            get { return Variant.ToColorIndex(r.FirstCell().Style.Fill.BackgroundColor); }
            set { r.Style.Fill.BackgroundColor = Variant.FromColorIndex(value); }
        }

        /// <summary>An RGB value as Excel keeps it: red in the low byte.</summary>
        public object Color
        {
            get { var c = r.FirstCell().Style.Fill.BackgroundColor.Color; return (double)(c.R | c.G << 8 | c.B << 16); }
            set { int v = Convert.ToInt32(value); r.Style.Fill.BackgroundColor = XLColor.FromArgb(v & 0xFF, (v >> 8) & 0xFF, (v >> 16) & 0xFF); }
        }
    }

    public class Borders
    {
        private readonly IXLRange r;

        internal Borders(IXLRange r) { this.r = r; }

        public Border this[XlBordersIndex Index] { get { return new Border(r, Index); } }
    }

    /// <summary>One edge of a range: LineStyle and Weight together make the border's style.</summary>
    public class Border
    {
        private readonly IXLRange r;
        private readonly XlBordersIndex index;

        internal Border(IXLRange r, XlBordersIndex index) { this.r = r; this.index = index; }

        private IEnumerable<IXLCell> Cells
        {
            get
            {
                switch (index)
                {
                    case XlBordersIndex.xlEdgeLeft: return r.FirstColumn().Cells();
                    case XlBordersIndex.xlEdgeRight: return r.LastColumn().Cells();
                    case XlBordersIndex.xlEdgeTop: return r.FirstRow().Cells();
                    case XlBordersIndex.xlEdgeBottom: return r.LastRow().Cells();
                    default: return r.Cells();
                }
            }
        }

        private XLBorderStyleValues Current
        {
            get
            {
                IXLBorder b = r.FirstCell().Style.Border;
                switch (index)
                {
                    case XlBordersIndex.xlEdgeLeft: return b.LeftBorder;
                    case XlBordersIndex.xlEdgeRight: case XlBordersIndex.xlInsideVertical: return b.RightBorder;
                    case XlBordersIndex.xlEdgeTop: return b.TopBorder;
                    case XlBordersIndex.xlEdgeBottom: case XlBordersIndex.xlInsideHorizontal: return b.BottomBorder;
                    default: return b.DiagonalBorder;
                }
            }
        }

        private void Apply(XLBorderStyleValues style, XLColor color)
        {
            foreach (IXLCell cell in Cells)
            {
                IXLBorder b = cell.Style.Border;
                switch (index)
                {
                    case XlBordersIndex.xlEdgeLeft: if (color == null) b.LeftBorder = style; else b.LeftBorderColor = color; break;
                    case XlBordersIndex.xlEdgeRight: case XlBordersIndex.xlInsideVertical:
                        if (index == XlBordersIndex.xlInsideVertical && cell.Address.ColumnNumber == r.LastColumn().ColumnNumber()) break;
                        if (color == null) b.RightBorder = style; else b.RightBorderColor = color; break;
                    case XlBordersIndex.xlEdgeTop: if (color == null) b.TopBorder = style; else b.TopBorderColor = color; break;
                    case XlBordersIndex.xlEdgeBottom: case XlBordersIndex.xlInsideHorizontal:
                        if (index == XlBordersIndex.xlInsideHorizontal && cell.Address.RowNumber == r.LastRow().RowNumber()) break;
                        if (color == null) b.BottomBorder = style; else b.BottomBorderColor = color; break;
                    default:
                        if (color != null) { b.DiagonalBorderColor = color; break; }
                        b.DiagonalBorder = style;
                        if (index == XlBordersIndex.xlDiagonalDown) b.DiagonalDown = style != XLBorderStyleValues.None;
                        else b.DiagonalUp = style != XLBorderStyleValues.None;
                        break;
                }
            }
        }

        private static XLBorderStyleValues Style(int lineStyle, int weight)
        {
            switch (lineStyle)
            {
                case (int)XlLineStyle.xlLineStyleNone: return XLBorderStyleValues.None;
                case (int)XlLineStyle.xlDash: return weight == (int)XlBorderWeight.xlMedium ? XLBorderStyleValues.MediumDashed : XLBorderStyleValues.Dashed;
                case (int)XlLineStyle.xlDot: return XLBorderStyleValues.Dotted;
                case (int)XlLineStyle.xlDouble: return XLBorderStyleValues.Double;
                case (int)XlLineStyle.xlDashDot: return XLBorderStyleValues.DashDot;
                case (int)XlLineStyle.xlDashDotDot: return XLBorderStyleValues.DashDotDot;
                case (int)XlLineStyle.xlSlantDashDot: return XLBorderStyleValues.SlantDashDot;
            }
            switch (weight)
            {
                case (int)XlBorderWeight.xlHairline: return XLBorderStyleValues.Hair;
                case (int)XlBorderWeight.xlMedium: return XLBorderStyleValues.Medium;
                case (int)XlBorderWeight.xlThick: return XLBorderStyleValues.Thick;
                default: return XLBorderStyleValues.Thin;
            }
        }

        private static int WeightOf(XLBorderStyleValues s)
        {
            switch (s)
            {
                case XLBorderStyleValues.Hair: return (int)XlBorderWeight.xlHairline;
                case XLBorderStyleValues.Medium: case XLBorderStyleValues.MediumDashed: return (int)XlBorderWeight.xlMedium;
                case XLBorderStyleValues.Thick: return (int)XlBorderWeight.xlThick;
                default: return (int)XlBorderWeight.xlThin;
            }
        }

        public object LineStyle
        {
            get
            {
                switch (Current)
                {
                    case XLBorderStyleValues.None: return (int)XlLineStyle.xlLineStyleNone;
                    case XLBorderStyleValues.Dashed: case XLBorderStyleValues.MediumDashed: return (int)XlLineStyle.xlDash;
                    case XLBorderStyleValues.Dotted: return (int)XlLineStyle.xlDot;
                    case XLBorderStyleValues.Double: return (int)XlLineStyle.xlDouble;
                    // DashDot, DashDotDot and SlantDashDot borders fall through to here and read
                    // as xlContinuous, where Excel reports their own line style.
                    default: return (int)XlLineStyle.xlContinuous;
                }
            }
            set { Apply(Style(Convert.ToInt32(value), WeightOf(Current)), null); }
        }

        public object Weight
        {
            get { return WeightOf(Current); }
            set
            {
                XLBorderStyleValues cur = Current;
                int line = cur == XLBorderStyleValues.None ? (int)XlLineStyle.xlContinuous : Convert.ToInt32(LineStyle);
                Apply(Style(line, Convert.ToInt32(value)), null);
            }
        }

        public object ColorIndex
        {
            // This always reads as xlAutomatic whatever colour was set, where Excel returns the
            // border's colour index. The setter changes only the colour, and zero or less gives
            // black.
            get { return (int)Constants.xlAutomatic; }
            set { Apply(XLBorderStyleValues.None, Convert.ToInt32(value) > 0 ? Variant.FromColorIndex(value) : XLColor.Black); }
        }
    }
}

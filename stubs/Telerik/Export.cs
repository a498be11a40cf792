// Stand-in for Telerik UI for WinForms: grid export (Telerik.WinControls.UI.Export and Telerik.WinControls.Export),
// written from the grid's rows: CSV, HTML table, SpreadsheetML, PDF (through PdfSharpCore) and XLSX (through ClosedXML).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using ClosedXML.Excel;
using PdfSharpCore.Drawing;
using PdfSharpCore.Pdf;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Export;

namespace Telerik.WinControls.UI.Export
{
  public enum HiddenOption { DoNotExport, ExportAlways, ExportAsHidden }
  public enum SummariesOption { ExportAll, ExportOnlyTop, ExportOnlyBottom, DoNotExport }
  public enum ExcelMaxRows { _65536, _1048576 }

  /// <summary>Common part of the grid exports: the visible (or all) columns and the rows of the grid.</summary>
  public abstract class GridExportBase
  {
    protected readonly RadGridView Grid;
    protected GridExportBase(RadGridView grid) { Grid = grid; }
    /// <summary>
    /// ExportAsHidden is treated here as ExportAlways, so hidden columns and rows come out visible,
    /// while Telerik writes them to the file marked as hidden.
    /// </summary>
    public HiddenOption HiddenColumnOption { get; set; } = HiddenOption.DoNotExport;
    public HiddenOption HiddenRowOption { get; set; } = HiddenOption.DoNotExport;
    /// <summary>
    /// Neither SummariesExportOption nor ExportVisualSettings is read by any export in this stub,
    /// so no summary rows and no cell colors or fonts are written, unlike Telerik, which exports
    /// them as these values ask.
    /// </summary>
    public SummariesOption SummariesExportOption { get; set; }
    public bool ExportVisualSettings { get; set; }
    public string SheetName { get; set; } = "Sheet1";
    public ExcelMaxRows SheetMaxRows { get; set; }
    public Encoding Encoding { get; set; } = Encoding.UTF8;
    internal List<GridViewDataColumn> Columns { get { return Grid.Columns.Where(c => c.IsVisible || HiddenColumnOption != HiddenOption.DoNotExport).OrderBy(c => c.Native.DisplayIndex).ToList(); } }
    internal IEnumerable<GridViewRowInfo> Rows { get { return Grid.Rows.Where(r => r.IsVisible || HiddenRowOption != HiddenOption.DoNotExport); } }
    internal static string Text(GridViewRowInfo r, GridViewDataColumn c)
    {
      object v = r.Cells[c.Name].Value;
      if (v == null || v == DBNull.Value) return "";
      string f = c.Native.DefaultCellStyle.Format;
      return v is IFormattable x && !string.IsNullOrEmpty(f) ? x.ToString(f, null) : Convert.ToString(v);
    }
    public abstract void RunExport(string fileName);
  }
  public class ExportToCSV : GridExportBase
  {
    public ExportToCSV(RadGridView grid) : base(grid) { }
    const string Separator = ";";
    static string Quote(string s, string sep) { return s.Contains(sep) || s.Contains("\"") || s.Contains("\n") ? "\"" + s.Replace("\"", "\"\"") + "\"" : s; }
    public override void RunExport(string fileName)
    {
      List<GridViewDataColumn> cols = Columns;
      StringBuilder sb = new StringBuilder();
      sb.AppendLine(string.Join(Separator, cols.Select(c => Quote(c.HeaderText ?? "", Separator))));
      foreach (GridViewRowInfo r in Rows) sb.AppendLine(string.Join(Separator, cols.Select(c => Quote(Text(r, c), Separator))));
      File.WriteAllText(fileName, sb.ToString(), Encoding);
    }
  }
  public class ExportToHTML : GridExportBase
  {
    public ExportToHTML(RadGridView grid) : base(grid) { }
    static string H(string s) { return System.Net.WebUtility.HtmlEncode(s); }
    public override void RunExport(string fileName)
    {
      List<GridViewDataColumn> cols = Columns;
      StringBuilder sb = new StringBuilder("<html><head><meta charset=\"utf-8\"><title>" + H(SheetName) + "</title></head><body><table border=\"1\">\n<tr>");
      foreach (GridViewDataColumn c in cols) sb.Append("<th>" + H(c.HeaderText ?? "") + "</th>");
      sb.Append("</tr>\n");
      foreach (GridViewRowInfo r in Rows) { sb.Append("<tr>"); foreach (GridViewDataColumn c in cols) sb.Append("<td>" + H(Text(r, c)) + "</td>"); sb.Append("</tr>\n"); }
      sb.Append("</table></body></html>");
      File.WriteAllText(fileName, sb.ToString(), Encoding.UTF8);
    }
  }
  /// <summary>Excel 2003 XML (SpreadsheetML) workbook.</summary>
  public class ExportToExcelML : GridExportBase
  {
    public ExportToExcelML(RadGridView grid) : base(grid) { }
    static string X(string s) { return System.Security.SecurityElement.Escape(s); }
    public override void RunExport(string fileName)
    {
      List<GridViewDataColumn> cols = Columns;
      StringBuilder sb = new StringBuilder("<?xml version=\"1.0\"?>\n<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">\n");
      sb.Append("<Worksheet ss:Name=\"" + X(string.IsNullOrEmpty(SheetName) ? "Sheet1" : SheetName) + "\"><Table>\n<Row>");
      foreach (GridViewDataColumn c in cols) sb.Append("<Cell><Data ss:Type=\"String\">" + X(c.HeaderText ?? "") + "</Data></Cell>");
      sb.Append("</Row>\n");
      int max = SheetMaxRows == ExcelMaxRows._65536 ? 65535 : 1048575, n = 0;
      foreach (GridViewRowInfo r in Rows)
      {
        if (++n > max) break;
        sb.Append("<Row>");
        foreach (GridViewDataColumn c in cols)
        {
          object v = r.Cells[c.Name].Value;
          bool num = v is int || v is long || v is decimal || v is double || v is float || v is short;
          sb.Append("<Cell><Data ss:Type=\"" + (num ? "Number" : "String") + "\">" + X(num ? Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture) : Text(r, c)) + "</Data></Cell>");
        }
        sb.Append("</Row>\n");
      }
      sb.Append("</Table></Worksheet></Workbook>");
      File.WriteAllText(fileName, sb.ToString(), Encoding.UTF8);
    }
  }
  public class PdfExportSettings
  {
    public string Title { get; set; }
    public double PageWidth { get; set; } = 210;
    public double PageHeight { get; set; } = 297;
  }
  /// <summary>PDF: the grid as a text table, columns sized by their widths and fitted to the page width.</summary>
  public class ExportToPDF : GridExportBase
  {
    public ExportToPDF(RadGridView grid) : base(grid) { }
    public PdfExportSettings PdfExportSettings { get; } = new PdfExportSettings();
    public string PageTitle { get; set; }
    /// <summary>
    /// FitToPageWidth is never read: each column is always scaled to a share of the page width by
    /// its grid width, while Telerik fits the table to the page only when this is true.
    /// </summary>
    public bool FitToPageWidth { get; set; }
    public override void RunExport(string fileName)
    {
      List<GridViewDataColumn> cols = Columns;
      PdfDocument doc = new PdfDocument();
      doc.Info.Title = PdfExportSettings.Title ?? "";
      XFont font = new XFont("DejaVu Sans", 7), bold = new XFont("DejaVu Sans", 7, XFontStyle.Bold), head = new XFont("DejaVu Sans", 11, XFontStyle.Bold);
      double margin = XUnit.FromMillimeter(10).Point, lineH = 11;
      PdfPage page = null; XGraphics g = null; double y = 0, usable = 0;
      double total = Math.Max(1, cols.Sum(c => c.Width));
      Action newPage = () =>
      {
        g?.Dispose();
        page = doc.AddPage(); page.Width = XUnit.FromMillimeter(PdfExportSettings.PageWidth); page.Height = XUnit.FromMillimeter(PdfExportSettings.PageHeight);
        g = XGraphics.FromPdfPage(page); usable = page.Width.Point - 2 * margin; y = margin;
        if (!string.IsNullOrEmpty(PageTitle)) { g.DrawString(PageTitle, head, XBrushes.Black, new XPoint(margin, y + 11)); y += 20; }
      };
      Action<IList<string>, XFont> line = (cells, f) =>
      {
        if (page == null || y + lineH > page.Height.Point - margin) newPage();
        double x = margin;
        for (int i = 0; i < cols.Count; i++)
        {
          double w = cols[i].Width * usable / total;
          string t = cells[i]; while (t.Length > 0 && g.MeasureString(t, f).Width > w - 2) t = t.Substring(0, t.Length - 1);
          g.DrawString(t, f, XBrushes.Black, new XPoint(x + 1, y + 8)); x += w;
        }
        y += lineH;
      };
      line(cols.Select(c => c.HeaderText ?? "").ToList(), bold);
      foreach (GridViewRowInfo r in Rows) line(cols.Select(c => Text(r, c)).ToList(), font);
      if (page == null) newPage();
      g.Dispose();
      doc.Save(fileName);
    }
  }
}

namespace Telerik.WinControls.Export
{
  public interface ISpreadExportRenderer { }
  public class SpreadExportRenderer : ISpreadExportRenderer { }
  /// <summary>XLSX workbook of the grid, written with ClosedXML.</summary>
  public class GridViewSpreadExport : GridExportBase
  {
    public GridViewSpreadExport(RadGridView grid) : base(grid) { }
    /// <summary>
    /// The renderer argument is ignored and the workbook is written with ClosedXML, unlike Telerik,
    /// where the given renderer writes the spreadsheet.
    /// </summary>
    public void RunExport(string fileName, ISpreadExportRenderer renderer) { using (FileStream s = File.Create(fileName)) RunExport(s, renderer); }
    public override void RunExport(string fileName) { RunExport(fileName, new SpreadExportRenderer()); }
    public void RunExport(Stream stream, ISpreadExportRenderer renderer)
    {
      List<GridViewDataColumn> cols = Columns;
      using (XLWorkbook wb = new XLWorkbook())
      {
        IXLWorksheet ws = wb.Worksheets.Add(string.IsNullOrEmpty(SheetName) ? "Sheet1" : SheetName);
        for (int c = 0; c < cols.Count; c++) { ws.Cell(1, c + 1).Value = cols[c].HeaderText ?? ""; ws.Cell(1, c + 1).Style.Font.Bold = true; }
        int row = 2;
        foreach (GridViewRowInfo r in Rows)
        {
          for (int c = 0; c < cols.Count; c++)
          {
            object v = r.Cells[cols[c].Name].Value;
            IXLCell cell = ws.Cell(row, c + 1);
            if (v == null || v == DBNull.Value) continue;
            if (v is DateTime d) cell.Value = d;
            else if (v is bool b) cell.Value = b;
            else if (v is int || v is long || v is short || v is decimal || v is double || v is float) cell.Value = Convert.ToDouble(v);
            else cell.Value = Text(r, cols[c]);
          }
          row++;
        }
        ws.Columns().AdjustToContents();
        wb.SaveAs(stream);
      }
    }
  }
}

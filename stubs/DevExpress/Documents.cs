// Stands in for DevExpress.XtraRichEdit (RichEditDocumentServer), DevExpress.Spreadsheet (Workbook),
// DevExpress.XtraPrinting (PdfExportOptions), DevExpress.Office and the spreadsheet chart services:
// the members 055 calls for document previews. This is a plain stand-in: it renders the text of the
// document (Word/RTF/HTML/plain text, or the cells of the first sheet) into a PDF with PdfSharpCore,
// without the original layout, images or charts, and writes a footer on each page saying so.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;
using PdfSharpCore.Drawing;
using Sp = PdfSharpCore.Pdf;

namespace DevExpress.Office
{
    public enum DocumentUnit { Document, Inch, Millimeter, Centimeter, Point }
}

namespace DevExpress.XtraPrinting
{
    public enum PdfJpegImageQuality { Lowest, Low, Medium, High, Highest }

    public class PdfExportOptions
    {
        public bool Compressed { get; set; }
        public PdfJpegImageQuality ImageQuality { get; set; }
        public string PageRange { get; set; }
    }
}

namespace DevExpress.XtraRichEdit
{
    using DevExpress.XtraRichEdit.API.Native;

    public enum DocumentFormat { Undefined, PlainText, Rtf, Html, OpenXml, Doc, Mht, OpenDocument }
    public enum DocumentCapability { Default, Disabled, Enabled, Hidden }

    public class DocumentCapabilitiesOptions { public DocumentCapability Hyperlinks { get; set; } }
    /// <summary>
    /// Hyperlinks and the other capabilities set here are only stored; the stub's loading and
    /// export never read them, whereas DevExpress applies document capabilities when it loads a
    /// document.
    /// </summary>
    public class RichEditControlOptions { public DocumentCapabilitiesOptions DocumentCapabilities { get; } = new DocumentCapabilitiesOptions(); }

    public class RichEditDocumentServer : IDisposable
    {
        readonly TextDocument doc = new TextDocument();
        public RichEditControlOptions Options { get; } = new RichEditControlOptions();
        public Document Document { get { return doc; } }

        public void LoadDocument(Stream stream, DocumentFormat format)
        {
            byte[] data = Internal.TextPdf.ReadAll(stream);
            switch (format)
            {
                case DocumentFormat.OpenXml: doc.Text = Internal.TextPdf.DocxText(data); break;
                case DocumentFormat.Rtf: doc.Text = Internal.TextPdf.RtfText(Encoding.Default.GetString(data)); break;
                case DocumentFormat.Html: doc.Text = Internal.TextPdf.HtmlText(Internal.TextPdf.Decode(data)); break;
                case DocumentFormat.PlainText: doc.Text = Internal.TextPdf.Decode(data); break;
                // Doc, Mht, OpenDocument and Undefined throw NotSupportedException in this stub,
                // while the DevExpress server loads Doc, Mht and OpenDocument documents.
                default: throw new NotSupportedException("Document format not supported by the stand-in: " + format);
            }
        }

        public void LoadDocument(string path, DocumentFormat format)
        {
            using (var fs = File.OpenRead(path)) LoadDocument(fs, format);
        }

        public string Text { get { return doc.Text; } set { doc.Text = value; } }

        /// <summary>
        /// Only PageRange is read from the options; Compressed and ImageQuality are ignored. Only
        /// section 0's margins and the default font name are used, at a fixed 10-point size. Paper
        /// kinds other than A3 and Letter are sized as A4 (595 x 842 points), unlike DevExpress,
        /// which uses each section's own page settings.
        /// </summary>
        public void ExportToPdf(Stream stream, DevExpress.XtraPrinting.PdfExportOptions options)
        {
            var s = doc.Sections[0];
            double k = Internal.TextPdf.PointsPer(doc.Unit);
            double w = 595, h = 842;
            if (s.Page.PaperKind == System.Drawing.Printing.PaperKind.A3) { w = 842; h = 1191; }
            else if (s.Page.PaperKind == System.Drawing.Printing.PaperKind.Letter) { w = 612; h = 792; }
            var m = new XRect(s.Margins.Left * k, s.Margins.Top * k, w - (s.Margins.Left + s.Margins.Right) * k, h - (s.Margins.Top + s.Margins.Bottom) * k);
            Internal.TextPdf.Write(stream, Internal.TextPdf.Wrap(doc.Text), w, h, m, doc.DefaultCharacterProperties.FontName ?? "Arial", options?.PageRange);
        }

        public void ExportToPdf(string path)
        {
            using (var fs = File.Create(path)) ExportToPdf(fs, null);
        }

        /// <summary>
        /// Dispose does nothing in this stub, and the loaded text stays in the server; DevExpress
        /// releases the document here.
        /// </summary>
        public void Dispose() { }

        class TextDocument : Document
        {
            public string Text = "";
            public DevExpress.Office.DocumentUnit Unit { get; set; } = DevExpress.Office.DocumentUnit.Document;
            public SectionCollection Sections { get; } = new SectionCollection { new Section() };
            public CharacterPropertiesBase DefaultCharacterProperties { get; } = new CharacterPropertiesBase();
        }
    }
}

namespace DevExpress.XtraRichEdit.API.Native
{
    using DevExpress.Office;

    public interface Document
    {
        DocumentUnit Unit { get; set; }
        SectionCollection Sections { get; }
        CharacterPropertiesBase DefaultCharacterProperties { get; }
    }

    public class SectionCollection : List<Section> { }

    public class Section
    {
        public SectionPage Page { get; } = new SectionPage();
        // Default margins in document units (1/300 inch): one inch.
        public SectionMargins Margins { get; } = new SectionMargins { Left = 300, Right = 300, Top = 300, Bottom = 300 };
    }

    public class SectionPage { public System.Drawing.Printing.PaperKind PaperKind { get; set; } = System.Drawing.Printing.PaperKind.A4; }
    public class SectionMargins { public float Left { get; set; } public float Right { get; set; } public float Top { get; set; } public float Bottom { get; set; } }
    public class CharacterPropertiesBase { public string FontName { get; set; } public float? FontSize { get; set; } }
}

namespace DevExpress.Spreadsheet
{
    public enum DocumentFormat { Undefined, Xlsx, Xls, Csv, Text, Xlsm }

    public class Workbook : IDisposable
    {
        readonly Dictionary<Type, object> services = new Dictionary<Type, object>();
        DataTable sheet;

        /// <summary>
        /// Services are only kept in the dictionary, and nothing in the stub looks them up, so
        /// registered chart services have no effect; DevExpress uses them to render charts.
        /// </summary>
        public void AddService(Type serviceType, object serviceInstance) { services[serviceType] = serviceInstance; }

        /// <summary>
        /// Each cell is read as a string formatted with the current culture, so number formats and
        /// styles are lost, and only the first sheet is kept. DevExpress keeps typed cell values,
        /// their formatting and every worksheet.
        /// </summary>
        public void LoadDocument(Stream stream, DocumentFormat format)
        {
            var ms = new MemoryStream(Internal.TextPdf.ReadAll(stream));
            ExcelDataReader.IExcelDataReader r;
            switch (format)
            {
                case DocumentFormat.Xlsx:
                case DocumentFormat.Xlsm: r = ExcelDataReader.ExcelReaderFactory.CreateOpenXmlReader(ms); break;
                case DocumentFormat.Xls: r = ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(ms); break;
                case DocumentFormat.Csv:
                case DocumentFormat.Text: r = ExcelDataReader.ExcelReaderFactory.CreateCsvReader(ms); break;
                default: throw new NotSupportedException("Spreadsheet format not supported by the stand-in: " + format);
            }
            using (r)
            {
                var t = new DataTable();
                do
                {
                    while (r.Read())
                    {
                        while (t.Columns.Count < r.FieldCount) t.Columns.Add();
                        var row = t.NewRow();
                        for (int i = 0; i < r.FieldCount; i++) row[i] = Convert.ToString(r.GetValue(i), System.Globalization.CultureInfo.CurrentCulture);
                        t.Rows.Add(row);
                    }
                    break; // the first sheet only
                } while (r.NextResult());
                sheet = t;
            }
        }

        /// <summary>
        /// Prints the first sheet as fixed-width Courier text on a landscape A4 page with 28-point
        /// margins, instead of following the workbook's print settings as DevExpress does. Each
        /// column is clipped to 30 characters and padded two spaces wider: a 45-character value
        /// prints as its first 30 characters padded to 32. Compressed and ImageQuality are ignored.
        /// With nothing loaded, one page with only the footer is written.
        /// </summary>
        public void ExportToPdf(Stream stream, DevExpress.XtraPrinting.PdfExportOptions options)
        {
            var lines = new List<string>();
            if (sheet != null)
            {
                int n = sheet.Columns.Count;
                var width = new int[n];
                foreach (DataRow row in sheet.Rows)
                    for (int i = 0; i < n; i++) width[i] = Math.Min(30, Math.Max(width[i], row[i].ToString().Length));
                foreach (DataRow row in sheet.Rows)
                {
                    var sb = new StringBuilder();
                    for (int i = 0; i < n; i++)
                    {
                        string v = row[i].ToString();
                        if (v.Length > width[i]) v = v.Substring(0, width[i]);
                        sb.Append(v.PadRight(width[i] + 2));
                    }
                    lines.Add(sb.ToString().TrimEnd());
                }
            }
            Internal.TextPdf.Write(stream, lines, 842, 595, new XRect(28, 28, 786, 539), "Courier New", options?.PageRange);
        }

        public void Dispose() { sheet = null; services.Clear(); }
    }
}

namespace DevExpress.XtraSpreadsheet.Services
{
    public interface IChartControllerFactoryService { }
    public interface IChartImageService { }
}

namespace DevExpress.XtraSpreadsheet.Services.Implementation
{
    // Charts are not drawn by the stand-in preview.
    public class ChartImageService : DevExpress.XtraSpreadsheet.Services.IChartImageService { }
}

namespace DevExpress.Xpf.Spreadsheet.Services
{
    public class ChartControllerFactoryService : DevExpress.XtraSpreadsheet.Services.IChartControllerFactoryService { }
}

namespace DevExpress.Internal
{
    internal static class TextPdf
    {
        const string Footer = "Text preview: layout, images and charts are not rendered.";

        internal static byte[] ReadAll(Stream s)
        {
            var ms = new MemoryStream();
            s.CopyTo(ms);
            return ms.ToArray();
        }

        internal static string Decode(byte[] data)
        {
            using (var r = new StreamReader(new MemoryStream(data), Encoding.Default, true)) return r.ReadToEnd();
        }

        internal static double PointsPer(DevExpress.Office.DocumentUnit u)
        {
            switch (u)
            {
                case DevExpress.Office.DocumentUnit.Inch: return 72;
                case DevExpress.Office.DocumentUnit.Millimeter: return 72 / 25.4;
                case DevExpress.Office.DocumentUnit.Centimeter: return 72 / 2.54;
                case DevExpress.Office.DocumentUnit.Point: return 1;
                default: return 72.0 / 300;
            }
        }

        // Text of word/document.xml: paragraphs, tabs and breaks.
        internal static string DocxText(byte[] data)
        {
            using (var zip = new ZipArchive(new MemoryStream(data), ZipArchiveMode.Read))
            {
                var e = zip.GetEntry("word/document.xml") ?? throw new InvalidDataException("Not an OpenXml word document");
                var sb = new StringBuilder();
                using (var x = XmlReader.Create(e.Open()))
                    while (x.Read())
                    {
                        if (x.NodeType == XmlNodeType.Element && x.LocalName == "t") sb.Append(x.ReadElementContentAsString());
                        if (x.NodeType == XmlNodeType.Element && x.LocalName == "tab") sb.Append('\t');
                        if (x.NodeType == XmlNodeType.Element && (x.LocalName == "br" || x.LocalName == "cr")) sb.Append('\n');
                        if (x.NodeType == XmlNodeType.EndElement && x.LocalName == "p") sb.Append('\n');
                    }
                return sb.ToString();
            }
        }

        // Text of an RTF document: skips destinations, reads \par, \tab, \'hh and \uN.
        internal static string RtfText(string rtf)
        {
            var sb = new StringBuilder();
            var skip = new Stack<bool>();
            bool skipping = false;
            int uc = 1, pendingSkip = 0;
            for (int i = 0; i < rtf.Length; i++)
            {
                char c = rtf[i];
                if (c == '{') { skip.Push(skipping); continue; }
                if (c == '}') { skipping = skip.Count > 0 && skip.Pop(); continue; }
                if (c == '\r' || c == '\n') continue;
                if (c != '\\')
                {
                    if (pendingSkip > 0) { pendingSkip--; continue; }
                    if (!skipping) sb.Append(c);
                    continue;
                }
                if (++i >= rtf.Length) break;
                c = rtf[i];
                if (c == '\\' || c == '{' || c == '}') { if (!skipping) sb.Append(c); continue; }
                if (c == '*') { skipping = true; continue; }
                if (c == '\'')
                {
                    if (i + 2 < rtf.Length)
                    {
                        byte b = Convert.ToByte(rtf.Substring(i + 1, 2), 16);
                        i += 2;
                        if (pendingSkip > 0) { pendingSkip--; continue; }
                        if (!skipping) sb.Append(Encoding.GetEncoding(1252).GetString(new[] { b }));
                    }
                    continue;
                }
                int start = i;
                while (i < rtf.Length && char.IsLetter(rtf[i])) i++;
                string word = rtf.Substring(start, i - start);
                int numStart = i;
                if (i < rtf.Length && (rtf[i] == '-' || char.IsDigit(rtf[i]))) { i++; while (i < rtf.Length && char.IsDigit(rtf[i])) i++; }
                string num = rtf.Substring(numStart, i - numStart);
                if (i >= rtf.Length || rtf[i] != ' ') i--;
                if (word.Length == 0) { if (c == '~' && !skipping) sb.Append(' '); continue; }
                switch (word)
                {
                    case "par": case "line": case "row": if (!skipping) sb.Append('\n'); break;
                    case "tab": case "cell": if (!skipping) sb.Append('\t'); break;
                    case "uc": uc = int.Parse(num); break;
                    case "u":
                        if (!skipping) sb.Append((char)(short)int.Parse(num));
                        pendingSkip = uc; break;
                    case "fonttbl": case "colortbl": case "stylesheet": case "info": case "pict": case "object": case "header": case "footer":
                        skipping = true; break;
                }
            }
            return sb.ToString();
        }

        internal static string HtmlText(string html)
        {
            html = Regex.Replace(html, @"<(script|style|head)[^>]*>.*?</\1\s*>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
            html = Regex.Replace(html, @"\s+", " ");
            html = Regex.Replace(html, @"<(br|/p|/div|/tr|/h\d|/li|/table)[^>]*>", "\n", RegexOptions.IgnoreCase);
            html = Regex.Replace(html, @"</td[^>]*>", "\t", RegexOptions.IgnoreCase);
            html = Regex.Replace(html, @"<[^>]+>", "");
            return System.Net.WebUtility.HtmlDecode(html);
        }

        internal static List<string> Wrap(string text) { return text.Replace("\r\n", "\n").Replace('\r', '\n').Split('\n').Select(l => l.Replace("\t", "    ")).ToList(); }

        static HashSet<int> Range(string pageRange)
        {
            if (string.IsNullOrWhiteSpace(pageRange)) return null;
            var set = new HashSet<int>();
            foreach (var part in pageRange.Split(','))
            {
                var ab = part.Split('-');
                int a = int.Parse(ab[0].Trim()), b = ab.Length > 1 ? int.Parse(ab[1].Trim()) : a;
                for (int i = a; i <= b; i++) set.Add(i);
            }
            return set;
        }

        // Lays the lines out on pages (long lines wrapped to the width) and saves the pages in pageRange.
        internal static void Write(Stream output, IList<string> lines, double w, double h, XRect area, string fontName, string pageRange)
        {
            var pages = Range(pageRange);
            var font = new XFont(fontName, 10);
            var small = new XFont(fontName, 7);
            var pdf = new Sp.PdfDocument();
            var measure = XGraphics.CreateMeasureContext(new XSize(w, h), XGraphicsUnit.Point, XPageDirection.Downwards);
            double lh = font.GetHeight();
            var laid = new List<string>();
            foreach (var line in lines)
            {
                string rest = line;
                do
                {
                    int n = rest.Length;
                    while (n > 1 && measure.MeasureString(rest.Substring(0, n), font).Width > area.Width) n = Math.Max(1, n * 9 / 10);
                    laid.Add(rest.Substring(0, n));
                    rest = rest.Substring(n);
                } while (rest.Length > 0);
            }
            int perPage = Math.Max(1, (int)((area.Height - lh) / lh));
            int count = Math.Max(1, (laid.Count + perPage - 1) / perPage);
            for (int p = 1; p <= count; p++)
            {
                if (pages != null && !pages.Contains(p)) continue;
                var page = pdf.AddPage();
                page.Width = XUnit.FromPoint(w);
                page.Height = XUnit.FromPoint(h);
                using (var g = XGraphics.FromPdfPage(page))
                {
                    double y = area.Y;
                    foreach (var l in laid.Skip((p - 1) * perPage).Take(perPage))
                    {
                        g.DrawString(l, font, XBrushes.Black, area.X, y, XStringFormats.TopLeft);
                        y += lh;
                    }
                    g.DrawString(Footer, small, XBrushes.Gray, area.X, h - 14, XStringFormats.TopLeft);
                }
            }
            if (pdf.PageCount == 0) pdf.AddPage();
            pdf.Save(output, false);
        }
    }
}

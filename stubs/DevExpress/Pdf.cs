// Stands in for DevExpress.Pdf (PdfDocumentProcessor, PdfGraphics, PdfStringFormat...): the members
// 055 calls, doing the work with PdfSharpCore (load, draw text on pages, insert/delete pages, save).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using PdfSharpCore.Drawing;
using PdfSharpCore.Drawing.Layout;
using PdfSharpCore.Pdf.IO;
using Sp = PdfSharpCore.Pdf;

namespace DevExpress.Pdf
{
    public enum PdfStringAlignment { Near, Center, Far }

    public class PdfStringFormat
    {
        public PdfStringAlignment Alignment { get; set; }
        public PdfStringAlignment LineAlignment { get; set; }
        /// <summary>
        /// Both properties give the same new default format, Near on both axes; unlike DevExpress's
        /// formats, this stub's format has no format flags or trimming.
        /// </summary>
        public static PdfStringFormat GenericTypographic { get { return new PdfStringFormat(); } }
        public static PdfStringFormat GenericDefault { get { return new PdfStringFormat(); } }
    }

    public class PdfRectangle
    {
        public PdfRectangle(double left, double bottom, double right, double top) { Left = left; Bottom = bottom; Right = right; Top = top; }
        public double Left { get; private set; }
        public double Bottom { get; private set; }
        public double Right { get; private set; }
        public double Top { get; private set; }
        public double Width { get { return Right - Left; } }
        public double Height { get { return Top - Bottom; } }
    }

    public static class PdfPaperSize
    {
        public static PdfRectangle A4 { get { return new PdfRectangle(0, 0, 595, 842); } }
        public static PdfRectangle A3 { get { return new PdfRectangle(0, 0, 842, 1191); } }
        public static PdfRectangle Letter { get { return new PdfRectangle(0, 0, 612, 792); } }
    }

    public class PdfPage
    {
        internal readonly Sp.PdfPage Inner;
        internal PdfPage(Sp.PdfPage inner) { Inner = inner; }
        static PdfRectangle Rect(Sp.PdfRectangle r, Sp.PdfPage p)
        {
            if (r == null || r.IsEmpty) return new PdfRectangle(0, 0, p.Width.Point, p.Height.Point);
            return new PdfRectangle(r.X1, r.Y1, r.X2, r.Y2);
        }
        public PdfRectangle MediaBox { get { return Rect(Inner.MediaBox, Inner); } }
        public PdfRectangle CropBox { get { return Rect(Inner.CropBox, Inner); } }
    }

    public class PdfDocument
    {
        internal readonly Sp.PdfDocument Inner;
        internal PdfDocument(Sp.PdfDocument inner) { Inner = inner; }
        /// <summary>
        /// Each read builds a new list of new wrappers, so adding or removing items in it does not
        /// change the document, unlike DevExpress's live page list.
        /// </summary>
        public IList<PdfPage> Pages
        {
            get
            {
                var l = new List<PdfPage>();
                foreach (Sp.PdfPage p in Inner.Pages) l.Add(new PdfPage(p));
                return l;
            }
        }
    }

    public class PdfDocumentProcessor : IDisposable
    {
        PdfDocument doc;
        public PdfDocument Document { get { return doc; } }

        public void LoadDocument(Stream stream)
        {
            if (stream.CanSeek && stream.Position == stream.Length) stream.Position = 0;
            var ms = new MemoryStream();
            stream.CopyTo(ms);
            ms.Position = 0;
            doc = new PdfDocument(PdfReader.Open(ms, PdfDocumentOpenMode.Modify));
        }

        public void LoadDocument(string path)
        {
            using (var fs = File.OpenRead(path)) LoadDocument(fs);
        }

        public void CreateEmptyDocument() { doc = new PdfDocument(new Sp.PdfDocument()); }

        public PdfGraphics CreateGraphics() { return new PdfGraphics(); }

        // pageNumber is 1-based: the new page takes that position.
        public PdfPage InsertNewPage(int pageNumber, PdfRectangle pageSize)
        {
            var p = doc.Inner.Pages.Insert(pageNumber - 1);
            p.Width = XUnit.FromPoint(pageSize.Width);
            p.Height = XUnit.FromPoint(pageSize.Height);
            return new PdfPage(p);
        }

        public PdfPage AddNewPage(PdfRectangle pageSize) { return InsertNewPage(doc.Inner.Pages.Count + 1, pageSize); }

        public void DeletePage(int pageNumber) { doc.Inner.Pages.RemoveAt(pageNumber - 1); }

        public void SaveDocument(Stream stream) { doc.Inner.Save(stream, false); }

        public void SaveDocument(string path) { doc.Inner.Save(path); }

        public void CloseDocument() { doc = null; }

        public void Dispose() { doc = null; }
    }

    // Records the drawing calls and replays them on a page when it is added to the page.
    public class PdfGraphics : IDisposable
    {
        readonly List<Action<XGraphics>> ops = new List<Action<XGraphics>>();
        static readonly XGraphics measure = XGraphics.CreateMeasureContext(new XSize(2000, 2000), XGraphicsUnit.Point, XPageDirection.Downwards);

        internal static XFont ToXFont(Font f) { return new XFont(f.Name, f.SizeInPoints, (XFontStyle)(int)f.Style); }

        public SizeF MeasureString(string text, Font font)
        {
            var s = measure.MeasureString(text ?? "", ToXFont(font));
            return new SizeF((float)s.Width, (float)s.Height);
        }

        /// <summary>
        /// Only the width is clamped to the layout size, and the text is not wrapped, so the height
        /// stays that of one line. DevExpress measures the text wrapped to the layout width.
        /// </summary>
        public SizeF MeasureString(string text, Font font, SizeF layoutSize)
        {
            var s = MeasureString(text, font);
            return new SizeF(Math.Min(s.Width, layoutSize.Width), s.Height);
        }

        public void TranslateTransform(float dx, float dy) { ops.Add(g => g.TranslateTransform(dx, dy)); }
        public void RotateTransform(float degree) { ops.Add(g => g.RotateTransform(degree)); }
        public void ScaleTransform(float sx, float sy) { ops.Add(g => g.ScaleTransform(sx, sy)); }

        /// <summary>
        /// The rectangle only places and aligns the text: XGraphics.DrawString does not wrap it, so
        /// long text runs past the rectangle, unlike DevExpress.
        /// </summary>
        public void DrawString(string text, Font font, SolidBrush brush, RectangleF layout, PdfStringFormat format)
        {
            var xf = ToXFont(font);
            var c = brush.Color;
            var fmt = new XStringFormat
            {
                Alignment = (XStringAlignment)(int)format.Alignment,
                LineAlignment = (XLineAlignment)(int)format.LineAlignment
            };
            ops.Add(g => g.DrawString(text, xf, new XSolidBrush(XColor.FromArgb(c.A, c.R, c.G, c.B)),
                new XRect(layout.X, layout.Y, layout.Width, layout.Height), fmt));
        }

        public void DrawString(string text, Font font, SolidBrush brush, PointF point)
        {
            var xf = ToXFont(font);
            var c = brush.Color;
            ops.Add(g => g.DrawString(text, xf, new XSolidBrush(XColor.FromArgb(c.A, c.R, c.G, c.B)), point.X, point.Y, XStringFormats.TopLeft));
        }

        // World units are pixels at the given resolution (96 dpi by default); 72 dpi means PDF points.
        public void AddToPageForeground(PdfPage page, float dpiX, float dpiY)
        {
            using (var g = XGraphics.FromPdfPage(page.Inner, XGraphicsPdfPageOptions.Append))
            {
                g.ScaleTransform(72.0 / dpiX, 72.0 / dpiY);
                foreach (var op in ops) op(g);
            }
        }

        public void AddToPageForeground(PdfPage page) { AddToPageForeground(page, 96, 96); }

        public void Dispose() { ops.Clear(); }
    }
}

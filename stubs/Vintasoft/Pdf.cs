// Stands in for Vintasoft.Imaging.Pdf (PdfDocument, its pages and rendering settings). The document is
// read with PdfSharpCore (page count, page size, encryption). There is no PDF rasteriser here: a page
// renders as a white image of the page's size at the requested resolution, without its content.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using PdfSharpCore.Pdf.IO;
using Sp = PdfSharpCore.Pdf;
using Vintasoft.Imaging.Pdf.Tree;

namespace Vintasoft.Imaging.Pdf
{
    public enum PdfRenderingMode
    {
        Normal,
        HighSpeed,
        HighQuality
    }

    public class PdfRenderingSettings
    {
        public Resolution Resolution { get; set; } = new Resolution(96, 96);
        /// <summary>
        /// Render never reads this, so every mode gives the same blank page at Resolution; only
        /// Resolution changes the rendered size.
        /// </summary>
        public PdfRenderingMode RenderingMode { get; set; } = PdfRenderingMode.Normal;
    }

    public class PdfDocument : IDisposable
    {
        private readonly List<PdfPage> _pages = new List<PdfPage>();

        public PdfDocument(string fileName)
        {
            using (FileStream fs = new FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                Load(fs);
            }
        }

        public PdfDocument(Stream stream)
        {
            Load(stream);
        }

        public bool IsEncrypted { get; private set; }
        public IList<PdfPage> Pages { get { return _pages; } }
        public PdfRenderingSettings RenderingSettings { get; private set; } = new PdfRenderingSettings();

        private void Load(Stream stream)
        {
            if (stream.CanSeek)
                stream.Position = 0;
            MemoryStream ms = new MemoryStream();
            stream.CopyTo(ms);
            if (stream.CanSeek)
                stream.Position = 0;
            ms.Position = 0;
            Sp.PdfDocument doc;
            try
            {
                doc = PdfReader.Open(ms, PdfDocumentOpenMode.Import);
            }
            catch (PdfReaderException ex) when (ex.Message.IndexOf("password", StringComparison.OrdinalIgnoreCase) >= 0)
            {
                // A document that needs a password to be opened is encrypted; its pages are not readable.
                IsEncrypted = true;
                return;
            }
            IsEncrypted = doc.SecuritySettings.DocumentSecurityLevel != Sp.Security.PdfDocumentSecurityLevel.None;
            foreach (Sp.PdfPage p in doc.Pages)
                _pages.Add(new PdfPage(this, p.Width.Point, p.Height.Point));
        }

        public void Dispose()
        {
            _pages.Clear();
        }
    }
}

namespace Vintasoft.Imaging.Pdf.Tree
{
    public class PdfPage
    {
        private readonly PdfDocument _document;

        internal PdfPage(PdfDocument document, double widthPoints, double heightPoints)
        {
            _document = document;
            WidthPoints = widthPoints;
            HeightPoints = heightPoints;
        }

        /// <summary>Page size in points (1/72 inch).</summary>
        public double WidthPoints { get; private set; }
        public double HeightPoints { get; private set; }

        public VintasoftImage Render()
        {
            Resolution r = _document.RenderingSettings.Resolution;
            // Only the document's Resolution is used, and the page's content is not drawn, as the
            // SDK would draw it. For example, an A4 page of 595 by 842 points at 96 DPI gives 595
            // / 72 * 96 = 793.3, rounded to 793 pixels, by 842 / 72 * 96 = 1122.7, rounded to
            // 1123.
            int w = Math.Max(1, (int)Math.Round(WidthPoints / 72.0 * r.Horizontal));
            int h = Math.Max(1, (int)Math.Round(HeightPoints / 72.0 * r.Vertical));
            Bitmap bmp = new Bitmap(w, h);
            bmp.SetResolution(r.Horizontal, r.Vertical);
            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
            }
            return new VintasoftImage(bmp);
        }
    }

}

// Stands in for Vintasoft.Imaging.Codecs (encoders chosen by file extension, decoder rendering settings,
// TiffFileException). Raster formats are written with System.Drawing, TIFF with this stand-in's TiffFile,
// PDF with PdfSharpCore (an unchanged page read from a PDF is copied from it as it was).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using PdfSharpCore.Drawing;
using PdfSharpCore.Pdf.IO;
using Sp = PdfSharpCore.Pdf;
using Vintasoft.Imaging.Codecs.ImageFiles.Tiff;

namespace Vintasoft.Imaging.Codecs.ImageFiles.Tiff
{
    public class TiffFileException : Exception
    {
        public TiffFileException(string message, Exception inner) : base(message, inner) { }
    }
}

namespace Vintasoft.Imaging.Codecs.Decoders
{
    /// <summary>How vector pages (PDF) are rendered; the stand-in renders at Resolution.</summary>
    public class RenderingSettings
    {
        public Resolution Resolution { get; set; } = new Resolution(96, 96);
        /// <summary>
        /// IsEmpty is always false in this stub, whatever the settings hold; in Vintasoft.Imaging
        /// it is true for the empty settings, RenderingSettings.Empty.
        /// </summary>
        public bool IsEmpty { get { return false; } }
    }
}

namespace Vintasoft.Imaging.Codecs.Encoders
{
    public abstract class EncoderBase
    {
        public virtual AnnotationsFormat SupportedAnnotationsFormat { get { return AnnotationsFormat.None; } }
        public AnnotationsFormat AnnotationsFormat { get; set; }
        public abstract bool IsMultipage { get; }

        public void SaveImage(VintasoftImage image, Stream stream)
        {
            SaveImages(new[] { image }, stream);
        }

        public abstract void SaveImages(IList<VintasoftImage> images, Stream stream);
    }

    /// <summary>BMP, PNG, JPEG and GIF through System.Drawing: one image per file.</summary>
    public class GdiEncoder : EncoderBase
    {
        private readonly ImageFormat _format;

        public GdiEncoder(ImageFormat format) { _format = format; }

        public override bool IsMultipage { get { return false; } }

        public override void SaveImages(IList<VintasoftImage> images, Stream stream)
        {
            if (images.Count != 1)
                throw new NotSupportedException("This format holds one image: " + images.Count + " were given.");
            if (stream.CanSeek)
                stream.SetLength(0);
            images[0].Bitmap.Save(stream, _format);
        }
    }

    public class TiffEncoder : EncoderBase
    {
        public override bool IsMultipage { get { return true; } }

        public override void SaveImages(IList<VintasoftImage> images, Stream stream)
        {
            using (TiffFile tiff = new TiffFile(TiffFileFormat.LittleEndian, TiffFileVersion.StandardTIFF))
            {
                foreach (VintasoftImage img in images)
                    tiff.Pages.Add(img);
                tiff.SaveChanges(stream);
            }
        }
    }

    public class PdfEncoder : EncoderBase
    {
        public override bool IsMultipage { get { return true; } }

        public override void SaveImages(IList<VintasoftImage> images, Stream stream)
        {
            Dictionary<byte[], Sp.PdfDocument> sorgenti = new Dictionary<byte[], Sp.PdfDocument>();
            using (Sp.PdfDocument pdf = new Sp.PdfDocument())
            {
                foreach (VintasoftImage img in images)
                {
                    byte[] origine = img.SourceInfo.PdfBytes;
                    if (origine != null && !img.IsChanged)
                    {
                        if (!sorgenti.TryGetValue(origine, out Sp.PdfDocument src))
                            sorgenti[origine] = src = PdfReader.Open(new MemoryStream(origine), PdfDocumentOpenMode.Import);
                        pdf.AddPage(src.Pages[img.SourceInfo.PageIndex]);
                        continue;
                    }
                    // A page of the image's size at its resolution, the image filling it.
                    Sp.PdfPage page = pdf.AddPage();
                    page.Width = XUnit.FromPoint(img.Width * 72.0 / img.Resolution.Horizontal);
                    page.Height = XUnit.FromPoint(img.Height * 72.0 / img.Resolution.Vertical);
                    MemoryStream png = new MemoryStream();
                    img.Bitmap.Save(png, ImageFormat.Png);
                    png.Position = 0;
                    using (XGraphics gfx = XGraphics.FromPdfPage(page))
                    using (XImage ximg = XImage.FromStream(() => new MemoryStream(png.ToArray())))
                        gfx.DrawImage(ximg, 0, 0, page.Width.Point, page.Height.Point);
                }
                if (stream.CanSeek)
                    stream.SetLength(0);
                pdf.Save(stream, false);
            }
            foreach (Sp.PdfDocument src in sorgenti.Values)
                src.Dispose();
        }
    }

    public static class AvailableEncoders
    {
        /// <summary>The encoder for the file's extension, or null when there is none.</summary>
        public static EncoderBase CreateEncoder(string filename)
        {
            switch ((Path.GetExtension(filename) ?? "").ToLowerInvariant())
            {
                case ".bmp": return new GdiEncoder(ImageFormat.Bmp);
                case ".png": return new GdiEncoder(ImageFormat.Png);
                case ".jpg":
                case ".jpeg": return new GdiEncoder(ImageFormat.Jpeg);
                case ".gif": return new GdiEncoder(ImageFormat.Gif);
                default: return CreateMultipageEncoder(filename);
            }
        }

        /// <summary>The encoder for a file of many pages (TIFF, PDF), or null.</summary>
        public static EncoderBase CreateMultipageEncoder(string filename)
        {
            switch ((Path.GetExtension(filename) ?? "").ToLowerInvariant())
            {
                case ".tif":
                case ".tiff": return new TiffEncoder();
                case ".pdf": return new PdfEncoder();
                default: return null;
            }
        }
    }
}

// Stands in for Vintasoft.Barcode.PdfImageViewer: the images embedded in the pages of a PDF file, read with
// PdfSharpCore. JPEG (DCTDecode) images are handed to System.Drawing as they are; Flate-compressed
// images with 1 or 8 bits per component (gray or RGB) are rebuilt into a bitmap.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using PdfSharpCore.Pdf;
using PdfSharpCore.Pdf.Advanced;
using PdfSharpCore.Pdf.Filters;
using PdfSharpCore.Pdf.IO;

namespace Vintasoft.Barcode
{
    public class PdfImageViewer : IDisposable
    {
        private PdfDocument _document;

        public PdfImageViewer(string filename)
        {
            _document = PdfReader.Open(filename, PdfDocumentOpenMode.Import);
        }

        public int PageCount { get { return _document.PageCount; } }

        /// <summary>Names of the image resources of the page (0-based index).</summary>
        public string[] GetImageNames(int pageIndex)
        {
            return new List<string>(Images(pageIndex).Keys).ToArray();
        }

        public Image GetImage(int pageIndex, string name)
        {
            PdfDictionary image;
            if (!Images(pageIndex).TryGetValue(name, out image))
                throw new ArgumentException("Image " + name + " not found in page " + pageIndex);
            return Decode(image);
        }

        private Dictionary<string, PdfDictionary> Images(int pageIndex)
        {
            var result = new Dictionary<string, PdfDictionary>();
            PdfPage page = _document.Pages[pageIndex];
            PdfDictionary resources = page.Elements.GetDictionary("/Resources");
            PdfDictionary xObjects = resources == null ? null : resources.Elements.GetDictionary("/XObject");
            if (xObjects == null)
                return result;
            foreach (string key in xObjects.Elements.Keys)
            {
                PdfReference reference = xObjects.Elements[key] as PdfReference;
                PdfDictionary xObject = reference == null ? xObjects.Elements[key] as PdfDictionary : reference.Value as PdfDictionary;
                if (xObject != null && xObject.Elements.GetName("/Subtype") == "/Image")
                    result[key] = xObject;
            }
            return result;
        }

        private static Image Decode(PdfDictionary image)
        {
            string filter = image.Elements.GetName("/Filter");
            if (string.IsNullOrEmpty(filter))
            {
                PdfArray filters = image.Elements.GetArray("/Filter");
                if (filters != null && filters.Elements.Count > 0)
                    filter = filters.Elements.GetName(0);
            }
            byte[] raw = image.Stream.Value;
            if (filter == "/DCTDecode")
                return Image.FromStream(new MemoryStream(raw));
            if (filter == "/FlateDecode")
                raw = image.Stream.UnfilteredValue;
            else if (!string.IsNullOrEmpty(filter))
                throw new NotSupportedException("PDF image filter " + filter + " is not read.");

            int width = image.Elements.GetInteger("/Width");
            int height = image.Elements.GetInteger("/Height");
            int bpc = image.Elements.GetInteger("/BitsPerComponent");
            string colorSpace = image.Elements.GetName("/ColorSpace");
            int components = colorSpace == "/DeviceRGB" ? 3 : 1;

            var bitmap = new Bitmap(width, height, PixelFormat.Format24bppRgb);
            BitmapData data = bitmap.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb);
            try
            {
                byte[] row = new byte[data.Stride];
                int srcStride = (width * components * bpc + 7) / 8;
                for (int y = 0; y < height; y++)
                {
                    for (int x = 0; x < width; x++)
                    {
                        byte r, g, b;
                        if (bpc == 1)
                        {
                            int bit = (raw[y * srcStride + x / 8] >> (7 - x % 8)) & 1;
                            r = g = b = (byte)(bit == 1 ? 255 : 0);
                        }
                        else if (components == 3)
                        {
                            int o = y * srcStride + x * 3;
                            r = raw[o]; g = raw[o + 1]; b = raw[o + 2];
                        }
                        else
                        {
                            r = g = b = raw[y * srcStride + x];
                        }
                        row[x * 3] = b; row[x * 3 + 1] = g; row[x * 3 + 2] = r;
                    }
                    Marshal.Copy(row, 0, data.Scan0 + y * data.Stride, data.Stride);
                }
            }
            finally
            {
                bitmap.UnlockBits(data);
            }
            return bitmap;
        }

        public void Dispose()
        {
            if (_document != null)
            {
                _document.Dispose();
                _document = null;
            }
        }
    }
}

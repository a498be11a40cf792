// Stands in for Vintasoft.Imaging (VintasoftImage, Resolution): an image held as a System.Drawing bitmap.
using System;
using System.Drawing;
using System.Drawing.Imaging;

namespace Vintasoft.Imaging
{
    public struct Resolution
    {
        public Resolution(float horizontal, float vertical)
        {
            Horizontal = horizontal;
            Vertical = vertical;
        }

        public float Horizontal { get; set; }
        public float Vertical { get; set; }

        public override string ToString()
        {
            return string.Format("{0}x{1} DPI", Horizontal, Vertical);
        }
    }

    /// <summary>Where an image was read from: file (or null for a stream) and page.</summary>
    public class ImageSourceInfo
    {
        public ImageSourceInfo(string filename, int pageIndex)
        {
            Filename = filename;
            PageIndex = pageIndex;
        }

        public string Filename { get; private set; }
        public int PageIndex { get; private set; }
        /// <summary>Bytes of the source PDF, so an unchanged page is saved as the original page.</summary>
        internal byte[] PdfBytes { get; set; }
    }

    public class VintasoftImage : IDisposable, ICloneable
    {
        private Graphics _graphics;

        public VintasoftImage(Bitmap bitmap)
        {
            if (bitmap == null) throw new ArgumentNullException(nameof(bitmap));
            Bitmap = bitmap;
        }

        public Bitmap Bitmap { get; private set; }
        public int Width { get { return Bitmap.Width; } }
        public int Height { get { return Bitmap.Height; } }
        public PixelFormat PixelFormat { get { return Bitmap.PixelFormat; } }
        public int BitsPerPixel { get { return Image.GetPixelFormatSize(Bitmap.PixelFormat); } }
        /// <summary>The bitmap's resolution; 96 DPI where it has none.</summary>
        public Resolution Resolution
        {
            get
            {
                return Bitmap.HorizontalResolution > 0 && Bitmap.VerticalResolution > 0
                    ? new Resolution(Bitmap.HorizontalResolution, Bitmap.VerticalResolution) : new Resolution(96, 96);
            }
        }
        public ImageSourceInfo SourceInfo { get; internal set; } = new ImageSourceInfo(null, 0);
        /// <summary>True while a processing command changes the bitmap.</summary>
        public bool IsProcessing { get; internal set; }
        /// <summary>True once the bitmap was changed after loading.</summary>
        public bool IsChanged { get; internal set; }
        public bool LoadingError { get { return LoadingErrorString != null; } }
        public string LoadingErrorString { get; internal set; }
        public bool IsBad { get { return LoadingError; } }

        /// <summary>Raised after the bitmap was replaced or drawn on.</summary>
        public event EventHandler Changed;

        public Bitmap GetAsBitmap()
        {
            return new Bitmap(Bitmap);
        }

        /// <summary>Puts a new bitmap in place of the current one (the old one is disposed).</summary>
        internal void SetBitmap(Bitmap bitmap)
        {
            Bitmap old = Bitmap;
            if (old.HorizontalResolution > 0 && old.VerticalResolution > 0)
                bitmap.SetResolution(old.HorizontalResolution, old.VerticalResolution);
            Bitmap = bitmap;
            old.Dispose();
            IsChanged = true;
            Changed?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Indexed and 16-bit images become 32-bit ARGB, so a Graphics can draw on them.</summary>
        public void ConvertToRGB()
        {
            if (BitsPerPixel >= 24 && (PixelFormat & PixelFormat.Indexed) == 0)
                return;
            Bitmap rgb = new Bitmap(Width, Height, PixelFormat.Format32bppArgb);
            using (Graphics g = Graphics.FromImage(rgb))
                g.DrawImage(Bitmap, 0, 0, Width, Height);
            SetBitmap(rgb);
        }

        public Graphics OpenGraphics()
        {
            if (_graphics == null)
                _graphics = Graphics.FromImage(Bitmap);
            return _graphics;
        }

        public void CloseGraphics()
        {
            if (_graphics == null)
                return;
            _graphics.Dispose();
            _graphics = null;
            IsChanged = true;
            Changed?.Invoke(this, EventArgs.Empty);
        }

        public object Clone()
        {
            VintasoftImage copia = new VintasoftImage(GetAsBitmap());
            copia.SourceInfo = SourceInfo;
            copia.LoadingErrorString = LoadingErrorString;
            return copia;
        }

        public void Dispose()
        {
            CloseGraphics();
            if (Bitmap != null)
            {
                Bitmap.Dispose();
                Bitmap = null;
            }
        }
    }
}

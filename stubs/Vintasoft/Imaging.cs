// Stands in for Vintasoft.Imaging (VintasoftImage, Resolution): an image held as a System.Drawing bitmap.
using System;
using System.Drawing;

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
    }

    public class VintasoftImage : IDisposable
    {
        public VintasoftImage(Bitmap bitmap)
        {
            if (bitmap == null) throw new ArgumentNullException(nameof(bitmap));
            Bitmap = bitmap;
        }

        public Bitmap Bitmap { get; private set; }
        public int Width { get { return Bitmap.Width; } }
        public int Height { get { return Bitmap.Height; } }

        public Bitmap GetAsBitmap()
        {
            return new Bitmap(Bitmap);
        }

        public void Dispose()
        {
            if (Bitmap != null)
            {
                Bitmap.Dispose();
                Bitmap = null;
            }
        }
    }
}

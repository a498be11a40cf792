// Stands in for Vintasoft.Imaging.ImageProcessing (processing commands: rotate, resize canvas) working on
// the image's System.Drawing bitmap.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;

namespace Vintasoft.Imaging.ImageProcessing
{
    public class ImageProcessingException : Exception
    {
        public ImageProcessingException(string message, Exception inner) : base(message, inner) { }
    }

    public abstract class ProcessingCommandBase
    {
        /// <summary>Changes the image itself.</summary>
        public void ExecuteInPlace(VintasoftImage image)
        {
            image.IsProcessing = true;
            try
            {
                image.SetBitmap(Apply(image.Bitmap));
            }
            catch (Exception ex) when (!(ex is ImageProcessingException))
            {
                throw new ImageProcessingException(GetType().Name + ": " + ex.Message, ex);
            }
            finally
            {
                image.IsProcessing = false;
            }
        }

        /// <summary>Returns a processed copy; the image is left as it is.</summary>
        public VintasoftImage Execute(VintasoftImage image)
        {
            VintasoftImage copia = (VintasoftImage)image.Clone();
            ExecuteInPlace(copia);
            return copia;
        }

        /// <summary>The processed bitmap, a new one.</summary>
        protected abstract Bitmap Apply(Bitmap source);
    }

    /// <summary>Puts the image on a canvas of a new size, at ImagePosition, the rest in CanvasColor.</summary>
    public class ResizeCanvasCommand : ProcessingCommandBase
    {
        public ResizeCanvasCommand(int width, int height)
        {
            Width = width;
            Height = height;
        }

        public int Width { get; set; }
        public int Height { get; set; }
        public Color CanvasColor { get; set; } = Color.Black;
        public Point ImagePosition { get; set; }

        protected override Bitmap Apply(Bitmap source)
        {
            Bitmap tela = new Bitmap(Width, Height, PixelFormat.Format32bppArgb);
            using (Graphics g = Graphics.FromImage(tela))
            {
                g.Clear(CanvasColor);
                g.DrawImage(source, ImagePosition.X, ImagePosition.Y, source.Width, source.Height);
            }
            return tela;
        }
    }

    public static class ImageProcessingCommandFactory
    {
        /// <summary>A rotation of 0 degrees, with a black border, for the image.</summary>
        public static Transforms.RotateCommand CreateRotateCommand(VintasoftImage image)
        {
            return new Transforms.RotateCommand(0, Color.Black);
        }
    }
}

namespace Vintasoft.Imaging.ImageProcessing.Transforms
{
    /// <summary>Turns the image clockwise by Angle degrees; uncovered corners take BorderColor.</summary>
    public class RotateCommand : ProcessingCommandBase
    {
        public RotateCommand(double angle, Color borderColor)
        {
            Angle = angle;
            BorderColor = borderColor;
        }

        public double Angle { get; set; }
        public Color BorderColor { get; set; }

        protected override Bitmap Apply(Bitmap source)
        {
            double angolo = ((Angle % 360) + 360) % 360;
            Bitmap copia = new Bitmap(source);
            if (angolo % 90 == 0)
            {
                copia.RotateFlip(angolo == 90 ? RotateFlipType.Rotate90FlipNone
                               : angolo == 180 ? RotateFlipType.Rotate180FlipNone
                               : angolo == 270 ? RotateFlipType.Rotate270FlipNone : RotateFlipType.RotateNoneFlipNone);
                return copia;
            }
            double rad = angolo * Math.PI / 180;
            double cos = Math.Abs(Math.Cos(rad)), sin = Math.Abs(Math.Sin(rad));
            int w = (int)Math.Ceiling(source.Width * cos + source.Height * sin);
            int h = (int)Math.Ceiling(source.Width * sin + source.Height * cos);
            Bitmap ruotata = new Bitmap(w, h, PixelFormat.Format32bppArgb);
            using (copia)
            using (Graphics g = Graphics.FromImage(ruotata))
            {
                g.Clear(BorderColor);
                g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                g.TranslateTransform(w / 2f, h / 2f);
                g.RotateTransform((float)angolo);
                g.DrawImage(copia, -source.Width / 2f, -source.Height / 2f, source.Width, source.Height);
            }
            return ruotata;
        }
    }
}

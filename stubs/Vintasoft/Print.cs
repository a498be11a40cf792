// Stands in for Vintasoft.Imaging.Print (ImagePrintDocument): a System.Drawing.Printing.PrintDocument that
// prints one image per page, asking for each image through the PrintImage event.
using System;
using System.Drawing;
using System.Drawing.Printing;

namespace Vintasoft.Imaging.Print
{
    public enum PrintScaleMode
    {
        /// <summary>The image at its own size (by its resolution).</summary>
        None,
        /// <summary>Shrunk, never enlarged, to fit the margins.</summary>
        BestFit,
        /// <summary>Scaled to fill the margins, keeping its proportions.</summary>
        FitToPrinterMarginsSize,
        /// <summary>Scaled to fill the whole page, keeping its proportions.</summary>
        FitToPageParams
    }

    public class PrintImageEventArgs : EventArgs
    {
        public VintasoftImage Image { get; set; }
        public bool HasMoreImages { get; set; }
    }

    public class ImagePrintDocument : PrintDocument
    {
        private int _indice;

        public ImageCollection Images { get; set; } = new ImageCollection();
        public PrintScaleMode PrintScaleMode { get; set; } = PrintScaleMode.BestFit;
        public bool Center { get; set; } = true;
        /// <summary>Space between images on a page; each image has its own page here.</summary>
        public int DistanceBetweenImages { get; set; }
        /// <summary>Pages printed so far in this job.</summary>
        public int PrintedPageCount { get; private set; }

        /// <summary>Without handlers the images of Images print in turn.</summary>
        public event EventHandler<PrintImageEventArgs> PrintImage;

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            PrintedPageCount = 0;
            _indice = 0;
            base.OnBeginPrint(e);
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            PrintImageEventArgs args = new PrintImageEventArgs();
            if (PrintImage != null)
                PrintImage(this, args);
            else if (Images != null && _indice < Images.Count)
            {
                args.Image = Images[_indice++];
                args.HasMoreImages = _indice < Images.Count;
            }
            if (args.Image != null)
                e.Graphics.DrawImage(args.Image.Bitmap, Posto(args.Image, e));
            base.OnPrintPage(e);
            PrintedPageCount++;
            e.HasMorePages = args.HasMoreImages;
        }

        private RectangleF Posto(VintasoftImage img, PrintPageEventArgs e)
        {
            // Page units are 1/100 inch.
            RectangleF area = PrintScaleMode == PrintScaleMode.FitToPageParams ? e.PageBounds : e.MarginBounds;
            float w = img.Width * 100f / img.Resolution.Horizontal, h = img.Height * 100f / img.Resolution.Vertical;
            float scala = Math.Min(area.Width / w, area.Height / h);
            if (PrintScaleMode == PrintScaleMode.None || (PrintScaleMode == PrintScaleMode.BestFit && scala > 1))
                scala = 1;
            w *= scala;
            h *= scala;
            float x = Center ? area.X + (area.Width - w) / 2 : area.X;
            float y = Center ? area.Y + (area.Height - h) / 2 : area.Y;
            return new RectangleF(x, y, w, h);
        }
    }
}

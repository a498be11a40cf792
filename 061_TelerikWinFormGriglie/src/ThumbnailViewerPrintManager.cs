using System.Windows.Forms;

using Vintasoft.Imaging.Print;
using Vintasoft.Imaging.UI;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Prints the pages of a thumbnail viewer: the print dialog chooses printer and page range, then the
    /// image print document prints the viewer's images.
    /// </summary>
    public class ThumbnailViewerPrintManager
    {
        private readonly ThumbnailViewer thumbnailViewer;
        private readonly ImagePrintDocument printDocument;
        private readonly PrintDialog printDialog;

        public ThumbnailViewerPrintManager(ThumbnailViewer viewer, ImagePrintDocument document, PrintDialog dialog)
        {
            thumbnailViewer = viewer;
            printDocument = document;
            printDialog = dialog;
        }

        public void Print()
        {
            printDocument.Images = thumbnailViewer.Images;
            printDialog.Document = printDocument;
            printDialog.AllowSomePages = true;
            printDialog.PrinterSettings.MinimumPage = 1;
            printDialog.PrinterSettings.MaximumPage = thumbnailViewer.Images.Count;
            printDialog.PrinterSettings.FromPage = 1;
            printDialog.PrinterSettings.ToPage = thumbnailViewer.Images.Count;
            if (printDialog.ShowDialog() == DialogResult.OK)
                printDocument.Print();
        }
    }
}

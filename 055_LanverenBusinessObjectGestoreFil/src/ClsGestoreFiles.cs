/*
 * Provides static helpers for the archive's document files: reading, writing, copying, moving and
 * deleting files and folders, building new archive paths, making previews and thumbnails, stamping
 * watermarks and writing a text log. Most file helpers take an impersonation flag. When that flag
 * is set and ClsFramework.SicurezzaAbilitata is true, the work runs inside an Impersonator and is
 * skipped when its user is not valid. Files stored encrypted are recognised by an 'ENCR_' name
 * under the indexed or signed base path; LoadStreamFromfile, FileReadAllBytes and CopiaFile
 * decrypt them, while the NoDecript variants keep the stored bytes. SalvaFileByPathRelativo
 * encrypts when enabled, turns Word and Excel content into a one-page PDF and writes a '_thumb'
 * image beside the file, and DeleteFile and MoveFile remove that thumbnail together with the
 * document. The static log path, log writer and watermark font size are shared by all callers.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Text;
using System.Xml.Serialization;
using DevExpress.Pdf;
using DevExpress.Spreadsheet;
using DevExpress.XtraPrinting;
using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.API.Native;
using DevExpress.XtraSpreadsheet.Services;
using DevExpress.XtraSpreadsheet.Services.Implementation;
using Lanveren.Model.DB;
using Vintasoft.Imaging.Pdf;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Vintasoft.Imaging.Codecs.ImageFiles.Tiff;
using Vintasoft.Imaging;
using DevExpress.Office;
using System.Xml;
using System.Xml.Schema;
using System.Linq;

using tabelle = Lanveren.Model.DB;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
namespace Lanveren.BusinessObject.GestoreFiles
{
    /// <summary>
    /// Gestione dei file dei documenti archiviati
    /// </summary>
    public class ClsGestoreFiles : Cls_Base
    {
        public static object senderStatico = null;
        /// <summary>
        /// Base point size for watermark text. The simple watermark measures the text at this size
        /// and multiplies it by a fit factor; the advanced one draws at this size unchanged. It is
        /// static and writable, so a change affects every later watermark in the process.
        /// </summary>
        internal static int WATERMARK_FONTSIZE = 12;
        /// <summary>
        /// Writer reused by WriteErrorLog for each message. It is opened in append mode, written,
        /// flushed and closed on every call, so no log file stays open between calls.
        /// </summary>
        private static StreamWriter sw = null;
        /// <summary>
        /// Empty means CustomLog falls back to the default log under the application folder. A
        /// non-empty value set through LogFilePath sends all CustomLog output to that file instead.
        /// </summary>
        protected static string strLogFilePath = string.Empty;
        #region Propriet pubbliche
        /// <summary>
        /// Impostazione del path del file di log
        /// </summary>
        public static string LogFilePath
        {
            get
            {
                return strLogFilePath;
            }
            set
            {
                strLogFilePath = value;
            }
        }
        #endregion
        /// <summary>
        /// Writes a thumbnail next to the archived file at pathFile and returns true when it was
        /// saved. PDF, Word and Excel extensions go through a PDF render of the first page, so for
        /// those the stream must already hold PDF bytes; SalvaFileByPathRelativo prepares this with
        /// ElaboraAnteprimaDocumento. Image extensions are scaled directly. Other extensions write
        /// nothing and return false, and any exception is logged and also gives false.
        /// </summary>
        public static bool GeneraThumbnail(Stream file, string pathFile, bool bDocCrypt)
        {
            bool bReturn = false;
            try
            {
                System.IO.Stream streamOut = null;
                // Thumbnails fit a 400 x 400 box and keep their aspect ratio; PDF pages are
                // rendered at 72 DPI before scaling.
                int costWidth = 400;
                int costHeight = 400;
                int costDpi = 72;
                // The incoming flag is overwritten, so thumbnails are always written unencrypted.
                // ChekFileCriptato likewise treats names ending in '_thumb' as plain, so later
                // reads do not try to decrypt them.
                bDocCrypt = false;
                string extFile;
                // TrovaEstensione returns the last extension in lower case, e.g. '.pdf' for
                // 'Doc.PDF'. With no extension it logs an informational message and leaves extFile
                // empty, which matches no case below.
                ClsGestoreFiles.TrovaEstensione(pathFile, out extFile);
                string extnew = extFile.ToLower();
                switch (extnew)
                {
                    case ".pdf":
                    case ".docx":
                    case ".doc":
                    case ".txt":
                    case ".rtf":
                    case ".html":
                    case ".xlsx":
                    case ".xls":
                    case ".csv":

                        // Controllo se il pdf è criptato
                        using (Vintasoft.Imaging.Pdf.PdfDocument pdfDocument = new Vintasoft.Imaging.Pdf.PdfDocument(file))
                        {
                            // An encrypted PDF gets no thumbnail: the method returns false here,
                            // after the using block has disposed the probe document.
                            if (pdfDocument.IsEncrypted)
                                return bReturn;
                        }

                        // Renders only the first page into an in-memory single-page TIFF.
                        // System.Drawing then decodes that TIFF and ImageToByteArray re-encodes it
                        // as a scaled JPEG.
                        ClsGestoreFiles.ConvertTiffToPdf(file, out streamOut, costDpi);
                        streamOut = new MemoryStream(ImageToByteArray(Image.FromStream(streamOut), costWidth, costHeight));
                        // The thumbnail name swaps the original-case extension tail for
                        // '_thumb.jpg'. For 'D:\Cat\Doc.PDF', extFile is '.pdf', the Substring
                        // yields '.PDF', and the result is 'D:\Cat\Doc_thumb.jpg'. Replace acts on
                        // every occurrence of that text in the path. The file is saved with
                        // impersonation and without encryption.
                        bReturn = ClsGestoreFiles.SalvaFileByPathAssoluto(streamOut, pathFile.Replace(pathFile.Substring(pathFile.Length - extFile.Length), "_thumb.jpg"), true, bDocCrypt);
                        break;
                    
                    case ".jpg":
                    case ".jpeg":
                    case ".gif":
                    case ".png":
                    case ".bmp":
                    case ".tif":
                    case ".tiff":
                    case ".tga":
                        streamOut = new MemoryStream(ImageToByteArray(System.Drawing.Image.FromStream(file), costWidth, costHeight));
                        // Image thumbnails keep the source extension in their name, so 'scan.PNG'
                        // becomes 'scan_thumb.png'. ImageToByteArray always encodes JPEG bytes, so
                        // the content format need not match the name.
                        bReturn = ClsGestoreFiles.SalvaFileByPathAssoluto(streamOut, pathFile.Replace(pathFile.Substring(pathFile.Length - extFile.Length), String.Format("_thumb{0}", extFile)), true, bDocCrypt);
                        break;
                }
                // Only the generated stream is closed here; the caller's input stream stays open.
                if ( streamOut != null && streamOut.Length > 0)
                {
                    streamOut.Close();
                    streamOut.Dispose();
                }
                return bReturn;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "GeneraThumbnail");
                return bReturn;
            }
        }
        /// <summary>
        /// Builds a thumbnail in memory without saving it. maxWidth and maxHeight replace the 400 x
        /// 400 box only when both are non-zero. For '.pdf' the page at zero-based index numPagePdf
        /// is rendered and pages receives the document's page count; every other extension is
        /// decoded directly as an image. On error the output stream stays null and the error is
        /// logged.
        /// </summary>
        public static void GeneraThumbnail(Stream streamIn, out Stream streamOut, string extFile, short numPagePdf, int maxWidth, int maxHeight, out int pages)
        {
            int costWidth = 400;
            int costHeight = 400;
            int costDpi = 72;

            streamOut = null;
            pages = 0;

            try
            {
                if (maxWidth != 0 && maxHeight != 0)
                {
                    costWidth = maxWidth;
                    costHeight = maxHeight;
                }

                // Only '.pdf' is rendered. Any other extension has to be an image format
                // System.Drawing can decode; otherwise Image.FromStream throws and the catch logs
                // it.
                string extnew = extFile.ToLower();
                if (extnew == ".pdf")
                {
                    ClsGestoreFiles.ConvertTiffToPdfByNumPage(streamIn, out streamOut, costDpi, numPagePdf, out pages);
                    streamOut = new MemoryStream(ImageToByteArray(Image.FromStream(streamOut), costWidth, costHeight));
                }
                else
                {
                    streamOut = new MemoryStream(ImageToByteArray(Image.FromStream(streamIn), costWidth, costHeight));
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GeneraThumbnail");
            }
        }
        /// <summary>
        /// Produces a viewer preview. PDF, Word and Excel extensions become their first page
        /// rendered as a TIFF in memory, while image extensions pass the input through unchanged.
        /// Unknown extensions return false with a null stream. Word and Excel streams must already
        /// contain PDF bytes, as produced by ElaboraAnteprimaDocumento, because the render path
        /// opens them as a PDF.
        /// </summary>
        public static bool GeneraAnteprimaDocumento(Stream streamIn, out Stream streamOut, string extFile)
        {
            bool bReturn = false;
            streamOut = null;

            try
            {
                int costDpi = 72;
                string extnew = extFile.ToLower();
                switch (extnew)
                {
                    case ".pdf":
                    case ".docx":
                    case ".doc":
                    case ".txt":
                    case ".rtf":
                    case ".html":
                    case ".xlsx":
                    case ".xls":
                    case ".csv":
                        ClsGestoreFiles.ConvertTiffToPdf(streamIn, out streamOut, costDpi);
                        bReturn = true;
                        break;
                    case ".jpg":
                    case ".jpeg":
                    case ".gif":
                    case ".png":
                    case ".bmp":
                    case ".tif":
                    case ".tiff":
                    case ".tga":
                        // The same stream instance is returned, so disposing streamOut also
                        // disposes streamIn.
                        streamOut = streamIn;
                        bReturn = true;
                        break;
                }
                return bReturn;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GeneraAnteprimaDocumento");
                return bReturn;
            }


        }
        /// <summary>
        /// Deletes the thumbnail that belongs to pathFile, using the same naming rule as
        /// GeneraThumbnail; '.xml' is also covered here. Returns true whenever the delete step ran,
        /// including when no thumbnail existed, because DeleteFile treats a missing file as
        /// success. Unknown extensions return false.
        /// </summary>
        public static bool EliminaThumbnail(string pathFile, bool bImpersonator)
        {
            bool bReturn = false;
            try
            {   
                string extFile;
                TrovaEstensione(pathFile, out extFile);
                string extnew = extFile.ToLower();
                switch (extnew)
                {
                    case ".pdf":
                    case ".docx":
                    case ".doc":
                    case ".txt":
                    case ".xml":    
                    case ".rtf":
                    case ".html":
                    case ".xlsx":
                    case ".xls":
                    case ".csv":
                        try
                        {
                            // DeleteFile itself calls EliminaThumbnail on the thumbnail path, so
                            // 'doc_thumb.jpg' leads to a lookup of 'doc_thumb_thumb.jpg'. That
                            // file does not exist, so the chain ends after one extra existence
                            // check.
                            DeleteFile(pathFile.Replace(pathFile.Substring(pathFile.Length - extFile.Length), "_thumb.jpg"), bImpersonator);
                            bReturn = true;
                        }
                        catch
                        {
                            bReturn = false;
                        }

                        break;
                    case ".jpg":
                    case ".jpeg":
                    case ".gif":
                    case ".png":
                    case ".bmp":
                    case ".tiff":
                    case ".tif":
                    case ".tga":
                        try
                        {
                            ClsGestoreFiles.DeleteFile(pathFile.Replace(pathFile.Substring(pathFile.Length - extFile.Length), String.Format("_thumb{0}", extFile)), bImpersonator);
                            bReturn = true;
                        }
                        catch
                        {
                            bReturn = false;
                        }
                        break;
                }
                return bReturn;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "EliminaThumbnail");
                return bReturn;
            }
        }
        /// <summary>
        /// Moves the thumbnail of a moved document from the source folder to the destination,
        /// naming both with the '_thumb' rule. Among document types only '.pdf' is handled here.
        /// bReturn becomes true whenever MoveFile returns without throwing.
        /// </summary>
        private static bool SpostaThumbnail(string pathSorgente, string pathDest, TipoImpersonator _tipoImpersonator)
        {
            bool bReturn = false;
            try
            {
                string extFile;
                ClsGestoreFiles.TrovaEstensione(pathSorgente, out extFile);

                string extnew = extFile.ToLower();
                switch (extnew)
                {
                    case ".pdf":
                        try
                        {
                            MoveFile(pathSorgente.Replace(".pdf", "_thumb.jpg"), pathDest.Replace(".pdf", "_thumb.jpg"), _tipoImpersonator);
                            bReturn = true;
                        }
                        catch
                        {
                            bReturn = false;
                        }
                        break;
                    case ".jpg":
                    case ".jpeg":
                    case ".gif":
                    case ".png":
                    case ".bmp":
                    case ".tiff":
                    case ".tif":
                    case ".tga":
                        try
                        {
                            MoveFile(pathSorgente.Replace(extFile, String.Format("_thumb{0}", extFile)), pathDest.Replace(extFile, String.Format("_thumb{0}", extFile)), _tipoImpersonator);
                            bReturn = true;
                        }
                        catch
                        {
                            bReturn = false;
                        }
                        break;
                }
                return bReturn;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "SpostaThumbnail");
                return bReturn;
            }
        }
        /// <summary>
        /// Scales an image to fit inside maxWidth x maxHeight, keeping its aspect ratio, and
        /// returns JPEG bytes at quality 60; it never enlarges. Width is clamped first, then
        /// height. For example, 1200 x 800 into a 400 x 400 box gives 400 x 266 (aspect 1.5,
        /// 400/1.5 = 266.67), and 300 x 900 skips the width step and becomes 133 x 400. Errors are
        /// logged and return null; callers wrapping that in new MemoryStream then throw into their
        /// own catch.
        /// </summary>
        private static byte[] ImageToByteArray(Image imageIn, int maxWidth, int maxHeight)
        {
            using (MemoryStream ms = new MemoryStream())
            {
                try
                {
                    double width = imageIn.Width, height = imageIn.Height, initialWidth = width, initialHeight = height;
                    double aspectRatio = initialWidth / initialHeight;

                    if (width > maxWidth)
                    {
                        width = maxWidth;
                        height = width / aspectRatio;
                    }

                    if (height > maxHeight)
                    {
                        // The ratio is recomputed from the already clamped values, so the height
                        // step keeps the proportions left by the width step.
                        aspectRatio = width / height;
                        height = maxHeight;
                        width = height * aspectRatio;
                    }

                    // The Bitmap constructor redraws the source at the target size. The casts
                    // truncate fractions, so 266.67 becomes 266 pixels.
                    Bitmap resized = new Bitmap(imageIn, new Size((int)width, (int)height));
                    EncoderParameters eps = new EncoderParameters(1);
                    eps.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 60L);
                    // Saving with encoder parameters needs an ImageCodecInfo rather than an
                    // ImageFormat, so the JPEG encoder is looked up by MIME type.
                    ImageCodecInfo ici = GetEncoderInfo("image/jpeg");

                    resized.Save(ms, ici, eps);

                    return ms.ToArray();
                }
                catch (Exception ex)
                {
                    Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ImageToByteArray");
                    return null;
                }
            }
        }
        /// <summary>
        /// Returns the first installed GDI+ encoder whose MIME type matches, or null when none
        /// does.
        /// </summary>
        private static ImageCodecInfo GetEncoderInfo(String mimeType)
        {
            return ImageCodecInfo.GetImageEncoders().FirstOrDefault(t => t.MimeType == mimeType);
        }

        /// <summary>
        /// Convenience overload that fits the image into a 100 x 100 box.
        /// </summary>
        private static byte[] ImageToByteArray(Image imageIn)
        {
            return ImageToByteArray(imageIn, 100, 100);
        }

        /// <summary>
        /// Opens the input as a PDF with Vintasoft and renders page index 0 at the given DPI in
        /// high-quality mode. The result is stored as a single-page little-endian TIFF in a
        /// MemoryStream. If rendering fails, byteImage is null and the error is logged. Input that
        /// is not a PDF throws from the PdfDocument constructor, which sits outside the try, so
        /// that exception reaches the caller.
        /// </summary>
        private static void ConvertTiffToPdf(Stream pdf, out Stream byteImage, float dpi)
        {
            using (Vintasoft.Imaging.Pdf.PdfDocument doc = new Vintasoft.Imaging.Pdf.PdfDocument(pdf))
            {
                MemoryStream m = new MemoryStream();
                try
                {
                    doc.RenderingSettings.Resolution = new Resolution(dpi, dpi);
                    doc.RenderingSettings.RenderingMode = PdfRenderingMode.HighQuality;
                    using (TiffFile tiffFile = new TiffFile(TiffFileFormat.LittleEndian, TiffFileVersion.StandardTIFF))
                    {
                        // Auto lets the TIFF encoder choose the compression for the rendered
                        // bitmap.
                        tiffFile.Pages.EncoderSettings.Compression = TiffCompression.Auto;
                        for (int i = 0; i < 1; ++i)
                        {
                            tiffFile.Pages.Add(doc.Pages[i].Render());
                            tiffFile.SaveChanges(m);
                        }
                    }
                    byteImage = m;
                }
                catch (Exception ex)
                {
                    Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ConvertTiffToPdf");
                    byteImage = null;
                }
            }
        }
        /// <summary>
        /// Same rendering as ConvertTiffToPdf, but for the page at zero-based index numPage. pages
        /// receives the page count before rendering starts, so it is filled even when rendering
        /// fails. A negative numPage or one above the page count gives a null stream.
        /// </summary>
        private static void ConvertTiffToPdfByNumPage(Stream pdf, out Stream byteImage, float dpi, Int16 numPage, out int pages)
        {
            pages = 0;
            using (Vintasoft.Imaging.Pdf.PdfDocument doc = new Vintasoft.Imaging.Pdf.PdfDocument(pdf))
            {
                MemoryStream m = new MemoryStream();
                pages = doc.Pages.Count;

                try
                {
                    doc.RenderingSettings.Resolution = new Resolution(dpi, dpi);
                    doc.RenderingSettings.RenderingMode = PdfRenderingMode.HighQuality;
                    using (TiffFile tiffFile = new TiffFile(TiffFileFormat.LittleEndian, TiffFileVersion.StandardTIFF))
                    {
                        tiffFile.Pages.EncoderSettings.Compression = TiffCompression.Auto;
                        if (numPage > doc.Pages.Count || numPage < 0)
                        {
                            m = null;
                        }
                        else
                        {
                                tiffFile.Pages.Add(doc.Pages[numPage].Render());
                                tiffFile.SaveChanges(m);

                         }
                    }
                    byteImage = m;
                }
                catch (Exception ex)
                {
                    Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ConvertTiffToPdfByNumPage");
                    byteImage = null;
                }
            }
        }

        /// <summary>
        /// procedura di preparazione anteprime dei documenti inseriti nel visualizzatore
        /// </summary>
        /// <param name="streamFileContent"></param>
        /// <param name="estensioneFile"></param>
        /// <param name="isDocScaricabile"></param>
        /// <returns></returns>
        public static bool ElaboraAnteprimaDocumento(ref System.IO.Stream streamFileContent, string estensioneFile, out bool isDocScaricabile)
        {
            // Turns a Word or Excel stream into a PDF of its first page for the viewer, replacing
            // streamFileContent and setting isDocScaricabile. The export goes through the fixed
            // file ThumbnailPreview.pdf under the local user root, which is deleted first and then
            // read back into memory. Other extensions leave the stream unchanged and still return
            // true; only an exception returns false. The extension is compared exactly as given,
            // so '.PDF' or '.DOCX' match no case.
            MemoryStream mStreamFileElaborato = null;
            PdfExportOptions thumbPreviewOptions = null;
            // Scratch file for the export. Its content is copied into memory before returning, so
            // the caller never reads the file itself.
            string pathCompleto = Path.Combine(ClsFramework.PATH_LOCAL_USER_ROOT, "ThumbnailPreview.pdf");

            isDocScaricabile = false;

            // Nothing to convert: true means no error occurred, and isDocScaricabile stays false.
            if (streamFileContent == null || estensioneFile == null)
            {
                return true;
            }

            // Rewinds the input so every loader below reads from the start.
            // SalvaFileByPathRelativo relies on this after CopyStream has left the stream at its
            // end, including for image types that skip the conversion.
            streamFileContent.Position = 0;

            try
            {
                //elimino il file nella path di appoggio
                DeleteFile(pathCompleto, false);

                switch (estensioneFile)
                {
                    case ".docx":
                    case ".doc":
                    case ".txt":
                    case ".rtf":
                    case ".html": //WORD
                        {
                            using (RichEditDocumentServer docServer = new RichEditDocumentServer())
                            {
                                switch (estensioneFile)
                                {
                                    case ".docx":
                                    case ".doc":
                                        {
                                            docServer.LoadDocument(streamFileContent, DevExpress.XtraRichEdit.DocumentFormat.OpenXml);
                                        }
                                        break;
                                    case ".txt":
                                        {
                                            docServer.LoadDocument(streamFileContent, DevExpress.XtraRichEdit.DocumentFormat.PlainText);
                                        }
                                        break;
                                    case ".rtf":
                                        {
                                            docServer.LoadDocument(streamFileContent, DevExpress.XtraRichEdit.DocumentFormat.Rtf);
                                        }
                                        break;
                                    case ".html":
                                        {
                                            docServer.LoadDocument(streamFileContent, DevExpress.XtraRichEdit.DocumentFormat.Html);

                                            //disabilitazione hyperlink
                                            docServer.Options.DocumentCapabilities.Hyperlinks = DocumentCapability.Disabled;
                                            //Impostazioni pagina 
                                            docServer.Document.Unit = DocumentUnit.Millimeter;

                                            // For HTML the page is set to A3 with 5 mm margins and
                                            // Arial as the default font before export. Setting
                                            // Unit to millimetres first makes the margin values
                                            // mean millimetres, and hyperlinks are disabled.
                                            docServer.Document.Sections[0].Page.PaperKind = PaperKind.A3;
                                            docServer.Document.Sections[0].Margins.Left = 5;
                                            docServer.Document.Sections[0].Margins.Right = 5;
                                            docServer.Document.Sections[0].Margins.Top = 5;
                                            docServer.Document.Sections[0].Margins.Bottom = 5;
                                            docServer.Document.DefaultCharacterProperties.FontName = "Arial";
                                        }
                                        break;
                                }

                                // Only page '1' is exported, and images inside it are
                                // JPEG-compressed at medium quality; Compressed=false turns off
                                // the export's overall PDF compression.
                                thumbPreviewOptions = new PdfExportOptions();
                                thumbPreviewOptions.Compressed = false;
                                thumbPreviewOptions.ImageQuality = PdfJpegImageQuality.Medium;
                                thumbPreviewOptions.PageRange = "1";

                                // FileMode.Create truncates any leftover file. The FileStream is
                                // closed before ReadAllBytes, so the read sees the complete
                                // export.
                                using (System.IO.FileStream docStream = new FileStream(pathCompleto, System.IO.FileMode.Create))
                                {
                                    docServer.ExportToPdf(docStream, thumbPreviewOptions);
                                }

                                mStreamFileElaborato = new MemoryStream(System.IO.File.ReadAllBytes(pathCompleto));
                                mStreamFileElaborato.Position = 0;
                                // The ref parameter now points to a new MemoryStream at position
                                // 0. The caller's original stream is not closed here.
                                streamFileContent = mStreamFileElaborato;
                                isDocScaricabile = true;
                            }
                        }
                        break;
                    case ".xlsx":
                    case ".xls":
                    case ".csv": //EXCEL
                        {
                            using (DevExpress.Spreadsheet.Workbook wbServer = new DevExpress.Spreadsheet.Workbook())
                            {
                                // Chart controller and chart image services are added to the
                                // workbook before the document is loaded and exported.
                                wbServer.AddService(typeof(IChartControllerFactoryService), new DevExpress.Xpf.Spreadsheet.Services.ChartControllerFactoryService());
                                wbServer.AddService(typeof(IChartImageService), new ChartImageService());

                                switch (estensioneFile)
                                {
                                    case ".xlsx":
                                        {
                                            wbServer.LoadDocument(streamFileContent, DevExpress.Spreadsheet.DocumentFormat.Xlsx);
                                        }
                                        break;
                                    case ".xls":
                                        {
                                            wbServer.LoadDocument(streamFileContent, DevExpress.Spreadsheet.DocumentFormat.Xls);
                                        }
                                        break;
                                    case ".csv":
                                        {
                                            wbServer.LoadDocument(streamFileContent, DevExpress.Spreadsheet.DocumentFormat.Csv);
                                        }
                                        break;
                                }

                                thumbPreviewOptions = new PdfExportOptions();
                                thumbPreviewOptions.Compressed = false;
                                thumbPreviewOptions.ImageQuality = PdfJpegImageQuality.Medium;
                                // As for Word files, only the first page goes into the preview
                                // PDF.
                                thumbPreviewOptions.PageRange = "1";

                                using (System.IO.FileStream docStream = new FileStream(pathCompleto, System.IO.FileMode.Create))
                                {
                                    wbServer.ExportToPdf(docStream, thumbPreviewOptions);
                                }

                                mStreamFileElaborato = new MemoryStream(System.IO.File.ReadAllBytes(pathCompleto));
                                mStreamFileElaborato.Position = 0;
                                streamFileContent = mStreamFileElaborato;
                                isDocScaricabile = true;
                            }
                        }
                        break;
                }

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ElaboraAnteprimaDocumento");
            }

            return false;
        }

        /// <summary>
        /// caricamento thumb dei documenti inseriti nel visualizzatore
        /// </summary>
        /// <param name="dt"></param>
        /// <param name="isThumbAbilitato"></param>
        public static void LeggiThumbnail(DataTable dt, bool isThumbAbilitato)
        {
            // Adds a byte[] column 'thumb' with caption 'Anteprima Doc.' at position 0 of the
            // table. When thumbnails are enabled, it fills the column per row from the relative
            // path in 'PathFile' or 'File Collegato'. The column is added even when thumbnails are
            // disabled, leaving every cell null. Calling this twice on the same table throws on
            // the duplicate column name, and the catch only logs it.
            try
            {
                if (dt != null && dt.Rows.Count > 0)
                {
                    if (dt.Columns.Contains("PathFile") || dt.Columns.Contains("File Collegato"))
                    {
                        // creazione colonna di appoggio
                        DataColumn cellThumb = new DataColumn();
                        cellThumb.DataType = Type.GetType("System.Byte[]");
                        cellThumb.ColumnName = "thumb";
                        cellThumb.Caption = "Anteprima Doc.";

                        //permette valori null
                        cellThumb.AllowDBNull = true;

                        // inserimento in colonna nella coll
                        dt.Columns.Add(cellThumb);

                        //inserimento colonna in posizione 0
                        cellThumb.SetOrdinal(0);

                        if (isThumbAbilitato)   //Se ho i Thumb
                        {
                            foreach (DataRow riga in dt.Rows)
                            {
                                //aggiungo i thumbnails
                                if (riga.Table.Columns.Contains("PathFile") && riga["PathFile"] != null)
                                {
                                    // A DBNull cell passes the null check, but Convert.ToString
                                    // turns it into an empty string, which the IsNullOrEmpty test
                                    // then skips.
                                    var pathRelativo = Convert.ToString(riga["PathFile"]);
                                    if (!string.IsNullOrEmpty(pathRelativo))
                                    {
                                        // A thumbnail that cannot be read still yields bytes here,
                                        // because CaricaThumbnail substitutes the no-preview
                                        // image.
                                        riga["thumb"] = ClsGestoreFiles.CaricaThumbnail(pathRelativo,true);
                                    }
                                }

                                // When both columns exist and are filled, this second lookup
                                // overwrites the thumbnail taken from PathFile.
                                if (riga.Table.Columns.Contains("File Collegato") && riga["File Collegato"] != null)
                                {
                                    var pathRelativo = Convert.ToString(riga["File Collegato"]);
                                    if (!string.IsNullOrEmpty(pathRelativo))
                                    {
                                        riga["thumb"] = ClsGestoreFiles.CaricaThumbnail(pathRelativo, true);
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "LeggiThumbnail");
            }
        }

        /// <summary>
        /// Loads the stored thumbnail of a relative document path and returns it re-scaled into a
        /// 200 x 200 box as JPEG bytes. If the thumbnail cannot be read or the extension is
        /// unknown, the bundled no-preview image is returned as PNG bytes instead. An empty path
        /// returns null.
        /// </summary>
        public static byte[] CaricaThumbnail(string pathFile, bool bImpersonate)
        {
            try
            {
                string extFile;
                byte[] imageIn = null;
                int costWidth = 200;
                int costHeight = 200;

                // This local is passed as the bFirmato argument of GetStreamByPathRelativo, so
                // thumbnails are always resolved under the indexed-files base, never the signed
                // one.
                bool bCreaImpersonator = false;

                Image imageNoPreview = Resource.no_preview;

                if (string.IsNullOrEmpty(pathFile))
                    return imageIn;

                TrovaEstensione(pathFile, out extFile);
                string extnew = extFile.ToLower();
                switch (extnew)
                {
                    case ".pdf":
                    case ".docx":
                    case ".doc":
                    case ".txt":
                    case ".xml":
                    case ".rtf":
                    case ".html":
                    case ".xlsx":
                    case ".xls":
                    case ".csv":
                        try
                        {
                            // A missing thumbnail gives a null stream, and Image.FromStream throws
                            // on it; the empty catch turns that into the no-preview fallback
                            // below.
                            imageIn = ImageToByteArray(Image.FromStream(GetStreamByPathRelativo(pathFile.Replace(pathFile.Substring(pathFile.Length - extFile.Length), "_thumb.jpg"), bCreaImpersonator, bImpersonate)), costWidth, costHeight);
                        }
                        catch { }
                        break;
                    case ".jpg":
                    case ".jpeg":
                    case ".gif":
                    case ".png":
                    case ".bmp":
                    case ".tiff":
                    case ".tif":
                    case ".tga":
                        try
                        {
                            imageIn = ImageToByteArray(Image.FromStream(GetStreamByPathRelativo(pathFile.Replace(pathFile.Substring(pathFile.Length - extFile.Length), String.Format("_thumb{0}", extFile)), bCreaImpersonator, bImpersonate)), costWidth, costHeight);
                        }
                        catch { }
                        break;
                    default:
                        imageIn = null;
                        break;
                }

                // Fallback: the placeholder keeps its own size and is encoded as PNG, whereas real
                // thumbnails are JPEG.
                if (imageIn == null)
                {
                    MemoryStream ms = new MemoryStream();
                    imageNoPreview.Save(ms, ImageFormat.Png);
                    imageIn = ms.ToArray();
                }

                return imageIn;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "CaricaThumbnail");
                return null;
            }
        }

        /// <summary>
        /// Supplies a format icon as PNG bytes for documents that have no rendered preview. The
        /// extension is lower-cased, and unknown extensions get the no-preview image. maxWidth and
        /// maxHeight are not applied. After Save the stream sits at the end of the data, so a
        /// reader has to rewind it first.
        /// </summary>
        public static void GeneraThumbDocNonVisualizzabile(out Stream streamOut, string extFile, int maxWidth, int maxHeight)
        {
            streamOut = null;
            Image imageOut = null;
            try
            {
                switch (extFile.ToLower())
                {
                    case ".xls":
                    case ".xlsx":
                        imageOut = Resource.ricerca_excel_ico;
                        break;
                    case ".doc":
                    case ".docx":
                        imageOut = Resource.ricerca_word_ico;
                        break;
                    case ".eml":
                        imageOut = Resource.ricerca_outlook_ico;
                        break;
                    case ".rtf":
                        imageOut = Resource.ricerca_rtf_ico;
                        break;
                    case ".ppt":
                    case ".pps":
                        imageOut = Resource.ricerca_powerpoint_ico;
                        break;
                    case ".txt":
                        imageOut = Resource.ricerca_txt_ico;
                        break;
                    default:
                        imageOut = Resource.no_preview;
                        break;
                }

                if (imageOut != null)
                {
                    MemoryStream ms = new MemoryStream();
                    imageOut.Save(ms, ImageFormat.Png);

                    streamOut = ms;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GeneraThumbDocNonVisualizzabile");
            }
            finally
            {
                // The resource image is disposed once its PNG bytes are in the stream; the stream
                // does not depend on it afterwards.
                if (imageOut != null)
                    imageOut.Dispose();
            }
        }

        /// <summary>
        /// True for exactly the extensions ElaboraAnteprimaDocumento converts to a PDF preview. The
        /// comparison is case-sensitive, so callers have to pass lower-case extensions.
        /// </summary>
        public static bool IsDocTipoOffice(string extFile)
        {
            switch (extFile)
            {
                case ".doc":
                case ".docx":
                case ".txt":
                case ".rtf":
                case ".html":

                case ".xlsx":
                case ".xls":
                case ".csv":
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// procedura di preparazione watermark anteprime dei documenti inseriti nel visualizzatore
        /// </summary>
        /// <param name="testo"></param>
        /// <param name="fontName"></param>
        /// <param name="fontColorArgb"></param>
        /// <param name="streamFileContent"></param>
        /// <param name="estensioneFile"></param>
        /// <returns></returns>
        public static bool ElaboraAnteprimaWatermark(string testo, string fontName, int fontColorArgb, ref System.IO.Stream streamFileContent, string estensioneFile)
        {
            // Replaces the viewer stream with a watermarked copy when ElaboraWatermark produced
            // non-empty output; otherwise the original stream is kept. It returns true in both
            // cases, including unsupported extensions and failures inside ElaboraWatermark, which
            // logs its own errors.
            try
            {
                Stream outStream;

                ElaboraWatermark(testo, fontName, fontColorArgb, streamFileContent, out outStream, estensioneFile);

                if (outStream != null && outStream.Length > 0)
                {
                    streamFileContent = outStream;
                }

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "ElaboraAnteprimaWatermark");
            }

            return false;
        }
        /// <summary>
        /// Dispatches on the lower-cased extension: JPEG, BMP and PNG images are stamped by
        /// ElaboraWatermarkImage and re-encoded in their own format, and PDFs go to
        /// ElaboraWatermarkPdf. Any other extension leaves streamOut null. If the image step fails
        /// it hands back a null image; Save then throws, and the catch logs it with streamOut still
        /// null.
        /// </summary>
        private static void ElaboraWatermark(string testo, string fontName, int fontColorArgb, Stream streamIn, out Stream streamOut, string estensioneFile)
        {
            streamOut = null;
            Image outImage;
            MemoryStream ms = null;

            try
            {
                switch (estensioneFile.ToLower())
                {
                    case ".jpg":
                    case ".jpeg":

                        ElaboraWatermarkImage(testo, fontName, fontColorArgb, streamIn, out outImage);

                        ms = new MemoryStream();
                        // A new MemoryStream is already at position 0. After Save the position
                        // sits at the end of the data.
                        ms.Position = 0;
                        outImage.Save(ms, ImageFormat.Jpeg);

                        streamOut = ms;
                        break;
                    case ".bmp":

                        ElaboraWatermarkImage(testo, fontName, fontColorArgb, streamIn, out outImage);

                        ms = new MemoryStream();
                        ms.Position = 0;
                        outImage.Save(ms, ImageFormat.Bmp);

                        streamOut = ms;
                        break;
                    case ".png":

                        ElaboraWatermarkImage(testo, fontName, fontColorArgb, streamIn, out outImage);
                    
                        ms = new MemoryStream();
                        ms.Position = 0;
                        outImage.Save(ms, ImageFormat.Png);

                        streamOut = ms;
                        break;
                    case ".pdf":
                        ElaboraWatermarkPdf(testo, fontName, fontColorArgb, streamIn, out streamOut);
                        break;
                }
            }
            catch (Exception ex)
            { Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "ElaboraWatermark"); }
        }
        /// <summary>
        /// Draws testo once across the image centre, rotated 45 degrees upward and sized so the
        /// text box spans 75% of the image width. The text is first measured at WATERMARK_FONTSIZE;
        /// the ratio of the target width to that measurement scales both the font size and the box.
        /// Example: a 1000 px wide image and text measuring 200 px gives a factor of 750/200 =
        /// 3.75, a 45 pt font and a 750 px wide box. The input image is modified in place and
        /// returned.
        /// </summary>
        private static void ElaboraWatermarkImage(string testo, string fontName, int fontColorArgb, Stream streamIn, out Image imageOut)
        {
            imageOut = null;

            try
            {
                Image image = Image.FromStream(streamIn);

                // Centre alignment inside the layout box lets the translation below place the box
                // by its middle.
                StringFormat sf = StringFormat.GenericTypographic;
                sf.Alignment = StringAlignment.Center;
                sf.LineAlignment = StringAlignment.Center;

                using (SolidBrush sb = new SolidBrush(Color.FromArgb(fontColorArgb)))
                using (Font fOrig = new Font(fontName, WATERMARK_FONTSIZE))
                {
                    // Graphics.FromImage throws for images with an indexed pixel format, which
                    // some PNG and BMP files use. The catch then logs the error and imageOut stays
                    // null.
                    Graphics g = Graphics.FromImage(image);

                    double widthMax = image.Width * 0.75; // riduco a 75% la width massima per lasciare buoni margini

                    SizeF size = g.MeasureString(testo, fOrig);
                    float newFontSize = Convert.ToSingle(widthMax / size.Width);

                    // The transforms run in order. First the origin moves to the image centre,
                    // then it rotates by -45 degrees so the text rises to the right. Finally it
                    // shifts back by half the scaled box, so the box centre lands on the image
                    // centre.
                    g.TranslateTransform(Convert.ToSingle(image.Width * 0.5), Convert.ToSingle(image.Height * 0.5));
                    g.RotateTransform(-45);
                    g.TranslateTransform(Convert.ToSingle(-size.Width * newFontSize * 0.5), Convert.ToSingle(-size.Height * newFontSize * 0.5));

                    // Text size grows linearly with font size, so the scaled font roughly fills
                    // the box measured at the base size times the factor.
                    using (Font f = new Font(fontName, WATERMARK_FONTSIZE * newFontSize))
                    {
                        RectangleF rect = new RectangleF(0, 0, size.Width * newFontSize, size.Height * newFontSize);
                        g.DrawString(testo, f, sb, rect, sf);
                    }

                    g.Dispose();
                }

                imageOut = image;
            }
            catch (Exception ex)
            { Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "ElaboraWatermarkImage"); }
        }
        /// <summary>
        /// Applies the same centred, rotated, 75%-width watermark to every page of a PDF with the
        /// DevExpress processor, and returns the saved document in a new MemoryStream. Measurements
        /// use each page's CropBox, so pages of different sizes get differently scaled text. Errors
        /// are logged and leave streamOut null.
        /// </summary>
        private static void ElaboraWatermarkPdf(string testo, string fontName, int fontColorArgb, Stream streamIn, out Stream streamOut)
        {
            streamOut = null;

            try
            {
                using (PdfDocumentProcessor pdfProc = new PdfDocumentProcessor())
                {
                    PdfStringFormat pdfSf = PdfStringFormat.GenericTypographic;
                    pdfSf.Alignment = PdfStringAlignment.Center;
                    pdfSf.LineAlignment = PdfStringAlignment.Center;

                    pdfProc.LoadDocument(streamIn);

                    using (SolidBrush sb = new SolidBrush(Color.FromArgb(fontColorArgb)))
                    using (Font fOrig = new Font(fontName, WATERMARK_FONTSIZE))
                    {
                        foreach (PdfPage page in pdfProc.Document.Pages)
                        {
                            double widthMax = page.CropBox.Width * 0.75; // riduco a 75% la width massima per lasciare buoni margini

                            // Each page gets its own PdfGraphics, so the transforms applied for
                            // one page do not carry over to the next.
                            using (PdfGraphics g = pdfProc.CreateGraphics())
                            {
                                SizeF size = g.MeasureString(testo, fOrig);
                                float newFontSize = Convert.ToSingle(widthMax / size.Width);

                                g.TranslateTransform(Convert.ToSingle(page.CropBox.Width * 0.5), Convert.ToSingle(page.CropBox.Height * 0.5));
                                g.RotateTransform(-45);
                                g.TranslateTransform(Convert.ToSingle(-size.Width * newFontSize * 0.5), Convert.ToSingle(-size.Height * newFontSize * 0.5));

                                using (Font f = new Font(fontName, WATERMARK_FONTSIZE * newFontSize))
                                {
                                    RectangleF rect = new RectangleF(0, 0, size.Width * newFontSize, size.Height * newFontSize);
                                    g.DrawString(testo, f, sb, rect, pdfSf);
                                }

                                // Adding at 72 DPI makes one graphics unit equal one PDF point,
                                // matching the CropBox coordinates used above.
                                g.AddToPageForeground(page, 72, 72);
                            }
                        }
                    }

                    System.IO.MemoryStream ms = new MemoryStream();
                    ms.Position = 0;
                    pdfProc.SaveDocument(ms);
                    streamOut = ms;
                }
            }
            catch (Exception ex)
            { Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "ElaboraWatermarkPdf"); }
        }

        /// <summary>
        /// procedura di preparazione watermark anteprime avanzato dei documenti inseriti nel visualizzatore
        /// </summary>
        /// <param name="lParametriWatermarkAvanzato"></param>
        /// <param name="bInsPrimaPaginaPdf"></param>
        /// <param name="streamFileContent"></param>
        /// <param name="estensioneFile"></param>
        /// <returns></returns>
        public static bool ElaboraAnteprimaWatermark(List<string> lParametriWatermarkAvanzato, bool bInsPrimaPaginaPdf, ref System.IO.Stream streamFileContent, string estensioneFile)
        {
            // Advanced counterpart: each list entry describes one text placement, and the stream
            // is replaced only when the output is non-empty. bInsPrimaPaginaPdf adds a blank first
            // page to PDFs before stamping. Returns true unless an exception escapes
            // ElaboraWatermarkAdvanced, which already catches its own.
            try
            {
                Stream outStream;

                ElaboraWatermarkAdvanced(lParametriWatermarkAvanzato, bInsPrimaPaginaPdf, streamFileContent, out outStream, estensioneFile);

                if (outStream != null && outStream.Length > 0)
                {
                    streamFileContent = outStream;
                }

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "ElaboraAnteprimaWatermark");
            }

            return false;
        }
        /// <summary>
        /// Same dispatch as ElaboraWatermark. Images are stamped and re-encoded in their own
        /// format, PDFs are handed to ElaboraWatermarkPdfAdvanced, and other extensions give a null
        /// stream.
        /// </summary>
        private static void ElaboraWatermarkAdvanced(List<string> lParametriWatermarkAvanzato, bool bInsPrimaPaginaPdf, Stream streamIn, out Stream streamOut, string estensioneFile)
        {
            streamOut = null;
            Image outImage;
            MemoryStream ms = null;

            try
            {
                switch (estensioneFile.ToLower())
                {
                    case ".jpg":
                    case ".jpeg":

                        ElaboraWatermarkImageAdvanced(lParametriWatermarkAvanzato, streamIn, out outImage);

                        ms = new MemoryStream();
                        ms.Position = 0;
                        outImage.Save(ms, ImageFormat.Jpeg);

                        streamOut = ms;
                        break;
                    case ".bmp":

                        ElaboraWatermarkImageAdvanced(lParametriWatermarkAvanzato, streamIn, out outImage);

                        ms = new MemoryStream();
                        ms.Position = 0;
                        outImage.Save(ms, ImageFormat.Bmp);

                        streamOut = ms;
                        break;
                    case ".png":

                        ElaboraWatermarkImageAdvanced(lParametriWatermarkAvanzato, streamIn, out outImage);

                        ms = new MemoryStream();
                        ms.Position = 0;
                        outImage.Save(ms, ImageFormat.Png);

                        streamOut = ms;
                        break;
                    case ".pdf":

                        ElaboraWatermarkPdfAdvanced(lParametriWatermarkAvanzato, bInsPrimaPaginaPdf, streamIn, out streamOut);
                        break;
                }
            }
            catch (Exception ex)
            { Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "ElaboraWatermarkAdvanced"); }
        }
        /// <summary>
        /// Draws each parsed entry at its own top-left point, with posx and posy in pixels, at the
        /// base font size and without rotation. Every entry that parses is drawn, and the page
        /// fields do not affect images. Entries that fail to parse are skipped.
        /// </summary>
        private static void ElaboraWatermarkImageAdvanced(List<string> lParametriWatermarkAvanzato, Stream streamIn, out Image imageOut)
        {
            imageOut = null;
            
            try
            {
                Image image = Image.FromStream(streamIn);

                StringFormat sf = StringFormat.GenericTypographic;

                // Near alignment anchors the text at the rectangle's top-left corner, so posx and
                // posy give exactly where it starts.
                sf.Alignment = StringAlignment.Near;
                sf.LineAlignment = StringAlignment.Near;

                foreach (string param in lParametriWatermarkAvanzato)
                {
                    //Getting values
                    string testo;
                    string fontName;
                    int fontColorArgb;
                    int pagina;
                    int posx;
                    int posy;
                    bool allPage;

                    // Each entry has seven fields separated by '|': text, font name, ARGB colour
                    // as a signed int, page number, x, y and the all-pages flag. For example,
                    // 'DRAFT|Arial|-65536|1|50|100|false' draws opaque red 'DRAFT' at (50,100) on
                    // page 1.
                    if (GetValuesAdvancedParam(param, out testo, out fontName, out fontColorArgb, out pagina, out posx, out posy, out allPage))
                    {
                        System.Drawing.Point p = new System.Drawing.Point(posx, posy);

                        using (SolidBrush sb = new SolidBrush(Color.FromArgb(fontColorArgb)))
                        using (Font f = new Font(fontName, WATERMARK_FONTSIZE))
                        {
                            Graphics g = Graphics.FromImage(image);
                            //Drawing text in the point p
                            SizeF layoutSize = new SizeF(image.Width - 80, image.Height - 80);
                            // With a layout size, MeasureString returns the wrapped size inside an
                            // area 80 pixels smaller than the image in each dimension; that size
                            // becomes the drawing rectangle.
                            SizeF size = g.MeasureString(testo, f, layoutSize);

                            using (Font fOrig = new Font(fontName, WATERMARK_FONTSIZE))
                            {
                                RectangleF rect = new RectangleF(p.X, p.Y, size.Width, size.Height );
                                g.DrawString(testo, fOrig, sb, rect, sf);
                            }

                            g.Dispose();
                        }
                    }
                }

                imageOut = image;
            }
            catch (Exception ex)
            { Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "ElaboraWatermarkImageAdvanced"); }
        }
        /// <summary>
        /// Stamps each PDF page with the entries whose page number equals the 1-based page counter,
        /// plus every entry flagged for all pages. Entries are parsed again for every page. With
        /// bInsPrimaPaginaPdf a blank A4 page is inserted as page 1 first, so entries for page 1
        /// land on that new page and the original pages shift up by one.
        /// </summary>
        private static void ElaboraWatermarkPdfAdvanced(List<string> lParametriWatermarkAvanzato, bool bInsPrimaPaginaPdf, Stream streamIn, out Stream streamOut)
        {
            streamOut = null;

            try
            {
                using (PdfDocumentProcessor pdfProc = new PdfDocumentProcessor())
                {
                    PdfStringFormat pdfSf = PdfStringFormat.GenericTypographic;
                    pdfSf.Alignment = PdfStringAlignment.Near;
                    pdfSf.LineAlignment = PdfStringAlignment.Near;

                    pdfProc.LoadDocument(streamIn);

                    if (bInsPrimaPaginaPdf)
                    {
                        // InsertNewPage takes a 1-based page number, so 1 puts the new page before
                        // the current first page.
                        pdfProc.InsertNewPage(1, PdfPaperSize.A4);
                    }

                    // Counter kept alongside the foreach to compare with the 1-based pagina field
                    // of each entry.
                    int NumPagina = 1;

                    foreach (PdfPage page in pdfProc.Document.Pages)
                    {
                        foreach (string param in lParametriWatermarkAvanzato)
                        {
                            //Getting values
                            string testo;
                            string fontName;
                            int fontColorArgb;
                            int pagina;
                            int posx;
                            int posy;
                            bool allPage;

                            if (GetValuesAdvancedParam(param, out testo, out fontName, out fontColorArgb, out pagina, out posx, out posy, out allPage) && (pagina == NumPagina || allPage))
                            {
                                System.Drawing.Point p = new System.Drawing.Point(posx, posy);
                                 
                                using (SolidBrush sb = new SolidBrush(Color.FromArgb(fontColorArgb)))
                                using (Font fOrig = new Font(fontName, WATERMARK_FONTSIZE))
                                {
                                    using (PdfGraphics g = pdfProc.CreateGraphics())
                                    {
                                        //Drawing text in the point p
                                        SizeF layoutSize = new SizeF((float)page.MediaBox.Width, (float)page.MediaBox.Height);
                                        // The layout size is the page MediaBox, so long text wraps
                                        // at the page size, and the measured size becomes the
                                        // drawing rectangle.
                                        SizeF size = g.MeasureString(testo, fOrig, layoutSize);

                                        using (Font f = new Font(fontName, WATERMARK_FONTSIZE))
                                        {
                                            RectangleF rect = new RectangleF(p.X, p.Y, size.Width, size.Height);
                                            g.DrawString(testo, f, sb, rect, pdfSf);
                                        }

                                        // Each entry gets its own graphics object, which is added
                                        // to the page foreground immediately.
                                        g.AddToPageForeground(page);
                                    }
                                }
                            }

                        }

                        NumPagina++;

                    }

                    System.IO.MemoryStream ms = new MemoryStream();
                    ms.Position = 0;
                    pdfProc.SaveDocument(ms);
                    streamOut = ms;
                }
            }
            catch (Exception ex)
            { Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "ElaboraWatermarkPdfAdvanced"); }
        }
        /// <summary>
        /// Permette di filtrare il tipo di file corrispondente ai formati possibili per il watermark
        /// </summary>
        /// <param name="estensioneFile"></param>
        /// <returns></returns>
        public static bool FiltraFormatiWatermak(string estensioneFile)
        {
            // True exactly for the extensions the watermark routines handle (jpg, jpeg, bmp, png,
            // pdf), compared case-insensitively. TIFF is rejected explicitly, and null, empty or
            // any other extension gives false.
            try
            {
                if (!string.IsNullOrEmpty(estensioneFile))
                {
                    switch (estensioneFile.ToLower())
                    {
                        case ".jpg":
                        case ".jpeg":
                            return true;

                        case ".tiff":
                        case ".tif":
                            return false;

                        case ".bmp":
                            return true;

                        case ".png":
                            return true;

                        case ".pdf":
                            return true;

                        default:
                            return false;
                    }
                }
            }
            catch (Exception ex)
            { Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "FiltraFormatiWatermak"); }

            return false;
        }
        /// <summary>
        /// Parses one pipe-separated watermark entry into its seven fields; extra fields are
        /// ignored. Fewer than seven fields, non-numeric numbers, or a flag other than 'true' or
        /// 'false' in any case throw inside the try. The error is logged and false is returned,
        /// with the outputs possibly partly filled. Text that contains '|' shifts every later
        /// field.
        /// </summary>
        private static bool GetValuesAdvancedParam(string parametriWatermarkAvanzato, out string testo, out string fontName, out int fontColorArgb, out int pagina, out int posx, out int posy, out bool allPage)
        {
            testo = null;
            fontName = null;
            fontColorArgb = 0;
            pagina = 0;
            posx = 0;
            posy = 0;
            allPage = false;

            try
            {
                string[] lValori = parametriWatermarkAvanzato.Split('|');

                testo = lValori[0];
                fontName = lValori[1];
                fontColorArgb = Convert.ToInt32(lValori[2]);
                pagina = Convert.ToInt32(lValori[3]);
                posx = Convert.ToInt32(lValori[4]);
                posy = Convert.ToInt32(lValori[5]);
                allPage = Convert.ToBoolean(lValori[6]);

                return true;
            }
            catch (Exception ex)
            { Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "GetValuesAdvancedParam"); }

            return false;
        }


        /// <summary>
        /// Scrive il messaggio passato nel file di log
        /// </summary>
        /// <returns></returns>
        public static bool CustomLog(string Msg, bool bReset = false)
        {
            // Appends Msg as one line to the log. With no LogFilePath set, the default file from
            // GetLogFilePath is used. Otherwise the configured file is used, and its folder and an
            // empty file are created if needed. bReset deletes the file before writing, so the log
            // restarts with this message. Returns false when the folder cannot be created or the
            // write fails.
            string strLogFilePath2 = string.Empty;

            // Inizializzazione variabili
            if (strLogFilePath.Equals(string.Empty))
            {
                // GetLogFilePath creates the file if missing, so with bReset the fresh file is
                // deleted again at once; the append below recreates it.
                strLogFilePath2 = GetLogFilePath();

                if (bReset && File.Exists(strLogFilePath2))
                {
                    // File.Delete is outside any try here, so an I/O error such as a locked log
                    // file throws to the caller.
                    File.Delete(strLogFilePath2);
                }
            }
            else
            {
                if (bReset && File.Exists(strLogFilePath))
                {
                    File.Delete(strLogFilePath);
                }

                if (!File.Exists(strLogFilePath))
                {
                    if (!ClsGestoreFiles.CheckDirectory(strLogFilePath))
                        return false;
                    FileStream fs;
                    fs = new FileStream(strLogFilePath, FileMode.OpenOrCreate, FileAccess.ReadWrite);
                    fs.Close();
                }

                strLogFilePath2 = strLogFilePath;
            }

            bool bRet = true;
            if (!WriteErrorLog(strLogFilePath2, Msg)) //MESSAGGI DI ERRORE SEMPRE IN LOG
                bRet = false;
            return bRet;
        }

        /// <summary>
        /// Scrive la stringa specificata all'interno del file di log
        /// </summary>
        /// <param name="strPathName"></param>
        /// <param name="Msg"></param>
        /// <returns></returns>
        private static bool WriteErrorLog(string strPathName, string Msg)
        {
            // Appends one line using the static writer; StreamWriter in append mode creates a
            // missing file. Any failure, including an empty path, returns false without logging.
            bool bRet = false;

            try
            {
                // Apro il solo file in scrittura
                sw = new StreamWriter(strPathName, true);
                sw.WriteLine(Msg);
                sw.Flush();
                sw.Close();
                bRet = true;
            }
            catch (Exception)
            {
                //Not used
                bRet = false;
            }
            return bRet;
        }

        /// <summary>
        ///  Restituisce la posizione del file di log.
        ///  Se non esiste lo crea e restituisce il path completo.
        /// </summary>
        /// <returns></returns>
        public static string GetLogFilePath()
        {
            // Returns the default log path, creating the folder and an empty file on first use.
            // PATH_APPLICAZIONE is joined directly to 'Log', so it has to end with a backslash:
            // 'C:\Prog\' gives 'C:\Prog\Log\LogFile.txt'. Any error returns an empty string.
            try
            {
                string strLogPath = ClsFramework.PATH_APPLICAZIONE + "Log" + @"\LogFile.txt";
                if (File.Exists(strLogPath))
                {
                    return strLogPath;
                }
                else
                {
                    if (!ClsGestoreFiles.CheckDirectory(strLogPath))
                        return string.Empty;
                    FileStream fs;
                    // OpenOrCreate followed by an immediate Close creates an empty file without
                    // truncating one that appeared in the meantime.
                    fs = new FileStream(strLogPath, FileMode.OpenOrCreate, FileAccess.ReadWrite);
                    fs.Close();
                    return strLogPath;
                }
            }
            catch (Exception)
            {
                //Eccezione non tracciabile....
                return string.Empty;
            }
        }

        /// <summary>
        /// Check See if Directory Exists
        /// </summary>
        /// <param name="strLogPath"></param>
        /// <returns></returns>
        private static bool CheckDirectory(string strLogPath)
        {
            // Creates the folder part of a file path, taken up to the last backslash:
            // 'C:\Prog\Log\LogFile.txt' gives 'C:\Prog\Log'. A path without a backslash makes
            // Substring throw, which returns false.
            try
            {
                int i = strLogPath.Trim().LastIndexOf("\\");
                string path = strLogPath.Trim().Substring(0, i);
                if (!Directory.Exists(path))
                {
                    Directory.CreateDirectory(path);
                }
                return true;
            }
            catch (Exception)
            {
                //Eccezione non tracciabile....
                return false;
            }
        }

        /// <summary>
        /// Scrive qualsiasi oggetto serializzabile
        /// </summary>
        /// <param name="pathfile"></param>
        /// <param name="objSerializie"></param>
        /// <param name="serializer"></param>
        public static void SerializileStreamWriteWithAddProcessessing(string pathfile, object objSerializie, XmlSerializer serializer, bool bImpersonator)
        {
            // Serializes an object to XML with an explicit declaration and an xml-stylesheet
            // instruction pointing at 'fileindice2.xslt', so a viewer that honours that
            // instruction applies the stylesheet. The file is overwritten. When impersonation is
            // requested and security is enabled, the write runs under an Impersonator; if its user
            // is not valid, nothing is written and no error is raised.
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                using (System.IO.StreamWriter sw1 = new StreamWriter(pathfile))
                {
                    XmlTextWriter xmlWriter = new XmlTextWriter(sw1);
                    xmlWriter.WriteProcessingInstruction("xml", "version=\"1.0\" encoding=\"utf-8\"");
                    xmlWriter.WriteProcessingInstruction("xml-stylesheet", "type=\"text/xsl\" href=\"fileindice2.xslt\"");

                    serializer.Serialize(xmlWriter, objSerializie);
                }
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    using (System.IO.StreamWriter sw = new StreamWriter(pathfile))
                    {
                        XmlTextWriter xmlWriter = new XmlTextWriter(sw);
                        xmlWriter.WriteProcessingInstruction("xml", "version=\"1.0\" encoding=\"utf-8\"");
                        xmlWriter.WriteProcessingInstruction("xml-stylesheet", "type=\"text/xsl\" href=\"fileindice2.xslt\"");

                        serializer.Serialize(xmlWriter, objSerializie);
                    }
                }
                imp.Dispose();
            }
        }

        /// <summary>
        /// Serializes with ISO-8859-1 encoding, overwriting the file. XmlSerializer takes the
        /// declared encoding from the writer, so the XML header names that encoding. The
        /// impersonation rule is the same as in the method above.
        /// </summary>
        public static void SerializeStreamWrite(string pathFile, object objSerializie, XmlSerializer ser, bool bImpersonator)
        {
            Encoding enc = Encoding.GetEncoding("ISO-8859-1");
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                using (StreamWriter sw = new StreamWriter(pathFile, false, enc))
                {
                    ser.Serialize(sw, objSerializie);
                }   
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    using (StreamWriter sw = new StreamWriter(pathFile, false, enc))
                    {
                        ser.Serialize(sw, objSerializie);
                    }
                }
                imp.Dispose();
            }
        }

        /// <summary>
        /// Counts pages by opening the stream as a PDF with Vintasoft; anything that is not a
        /// readable PDF gives 0. SalvaFileByPathRelativo calls this for every saved file, so
        /// non-PDF documents report 0 pages.
        /// </summary>
        public static int GetPagesCount(Stream pdfFileName)
        {
            int pagesCount = 0;
            try
            {
                using (Vintasoft.Imaging.Pdf.PdfDocument pdfDocumentInput = new Vintasoft.Imaging.Pdf.PdfDocument(pdfFileName))
                {
                    pagesCount = pdfDocumentInput.Pages.Count;
                }
            }
            catch
            {
                pagesCount = 0;
            }
            return pagesCount;
        }


        /// <summary>
        /// Overwrites the file with the given encoding, under the usual conditional impersonation;
        /// an invalid impersonated user writes nothing.
        /// </summary>
        public static void FileWriteAllTextEncoding(string path, string contents, Encoding encoding, bool bImpersonator)
        {
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                System.IO.File.WriteAllText(path, contents, encoding);
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    System.IO.File.WriteAllText(path, contents, encoding);
                }
                imp.Dispose();
            }
        }

        /// <summary>
        /// ASCII encoding replaces every non-ASCII character with '?', so accented text does not
        /// survive; FileWriteAllTextEncoding takes an explicit encoding instead.
        /// </summary>
        public static void FileWriteAllText(string path, string contents, bool bImpersonator = false)
        {
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                System.IO.File.WriteAllText(path, contents, Encoding.ASCII);
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    System.IO.File.WriteAllText(path, contents, Encoding.ASCII);
                }
                imp.Dispose();
            }
        }

        /// <summary>
        /// Appends UTF-8 text and creates the file when it does not exist.
        /// </summary>
        public static void FileAppendAllText(string path, string contents, bool bImpersonator)
        {
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                System.IO.File.AppendAllText(path, contents, Encoding.UTF8);
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    System.IO.File.AppendAllText(path, contents, Encoding.UTF8);
                }
                imp.Dispose();
            }
        }

        /// <summary>
        /// Adds the ReadOnly flag while keeping the other attributes; any error, including a
        /// missing file, is ignored.
        /// </summary>
        public static void SetFileReadonly(string pathNomeFile)
        {
            try
            {
                FileAttributes attributes = File.GetAttributes(pathNomeFile);
                attributes = attributes | FileAttributes.ReadOnly;
                File.SetAttributes(pathNomeFile, attributes);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Clears only the ReadOnly bit and leaves the other attributes; missing files and errors
        /// are ignored.
        /// </summary>
        public static void UnsetFileReadonly(string pathNomeFile)
        {
            try
            {
                if (File.Exists(pathNomeFile))
                {
                    FileAttributes attributes = File.GetAttributes(pathNomeFile);
                    attributes = attributes & ~FileAttributes.ReadOnly;
                    File.SetAttributes(pathNomeFile, attributes);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Copies without overwriting existing destination files.
        /// </summary>
        public static bool CopiaDirectory(string sourceDirName, string destDirName, bool bCopiaSottodirectory, ref string error, bool bImpersonator)
        {
            return CopiaDirectory(sourceDirName, destDirName, bCopiaSottodirectory, ref error, bImpersonator, false);
        }

        /// <summary>
        /// Copies a directory tree, optionally recursive and overwriting, under conditional
        /// impersonation. error receives a message only on failure. With an invalid impersonated
        /// user nothing is copied and false comes back with error untouched.
        /// </summary>
        public static bool CopiaDirectory(string sourceDirName, string destDirName, bool bCopiaSottodirectory, ref string error, bool bImpersonator, bool overwrite)
        {
            bool bResult = false;

            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                return baseCopiaDirectory(sourceDirName, destDirName, bCopiaSottodirectory, overwrite, ref error);
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    bResult = baseCopiaDirectory(sourceDirName, destDirName, bCopiaSottodirectory, overwrite, ref error);
                }
                imp.Dispose();
            }

            return bResult;
        }
        /// <summary>
        /// Copies the files of one folder, then recurses into subfolders when asked. The first
        /// failure stops the walk and returns false with error set; files already copied stay in
        /// place. A missing source folder also ends in false with error set.
        /// </summary>
        private static bool baseCopiaDirectory(string sourceDirName, string destDirName, bool bCopiaSottodirectory, bool overwrite, ref string error)
        {
            try
            {
                DirectoryInfo directory = new DirectoryInfo(sourceDirName);
                DirectoryInfo[] dirs = directory.GetDirectories();
                if (!(directory.Exists))
                {
                    error = "Cartella di origine non trovata o non raggiungibile. Path: " + sourceDirName;
                    return false;
                }

                baseDirectoryCreateDirectory(destDirName);

                // Get the file contents of the directory to copy.
                FileInfo[] files = directory.GetFiles();

                foreach (FileInfo file in files)
                {
                    // Create the path to the new copy of the file.
                    string temppath = Path.Combine(destDirName, file.Name);

                    // Copy the file.
                    if (overwrite)
                    {
                        try
                        {
                            // With overwrite, a read-only destination file would make CopyTo fail,
                            // so its ReadOnly bit is cleared first. GetAttributes throws for a
                            // destination that does not exist yet, and the empty catch skips that
                            // case.
                            FileAttributes attributes = File.GetAttributes(temppath);

                            // Remove the ReadOnly attribute if it is set
                            if ((attributes & FileAttributes.ReadOnly) == FileAttributes.ReadOnly)
                            {
                                attributes = RemoveAttribute(attributes, FileAttributes.ReadOnly);
                                File.SetAttributes(temppath, attributes);
                            }
                        }
                        catch { }
                    }

                    // Without overwrite, an existing destination file throws, which ends the whole
                    // copy with false.
                    file.CopyTo(temppath, overwrite);
                }

                // If copySubDirs is true, copy the subdirectories.
                if (bCopiaSottodirectory)
                {
                    foreach (DirectoryInfo subdir in dirs)
                    {
                        // Create the subdirectory.
                        string temppath = Path.Combine(destDirName, subdir.Name);

                        // Copy the subdirectories.
                        if (!baseCopiaDirectory(subdir.FullName, temppath, bCopiaSottodirectory, overwrite, ref error))
                            return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                error = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Masks out the given flags; for example, ReadOnly|Archive with ReadOnly removed leaves
        /// Archive.
        /// </summary>
        static FileAttributes RemoveAttribute(FileAttributes attributes, FileAttributes attributesToRemove)
        {
            return attributes & ~attributesToRemove;
        }

        /// <summary>
        /// Resets every attribute of an existing file to Normal, clearing ReadOnly, Hidden and the
        /// rest, so later delete or overwrite calls do not fail on them. All errors are ignored.
        /// </summary>
        public static void SetAttributesNormal(string pathFile, bool bImpersonator = false)
        {
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    if (File.Exists(pathFile))
                    {
                        File.SetAttributes(pathFile, System.IO.FileAttributes.Normal);
                    }
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            if (File.Exists(pathFile))
                            {
                                File.SetAttributes(pathFile, System.IO.FileAttributes.Normal);
                            }
                        }
                    }
                }
            }
            catch { }
        }

        /// <summary>
        /// Directory.CreateDirectory also builds every missing parent folder.
        /// </summary>
        private static void baseDirectoryCreateDirectory(string destDirName)
        {
            // If the destination directory doesn't exist, create it.
            if (!Directory.Exists(destDirName))
            {
                Directory.CreateDirectory(destDirName);
            }
        }


        /// <summary>
        /// Looks up the stored relative file path of one document. It filters the category on
        /// company code and document id, checks the current user's permission to decide whether
        /// radio/check fields are visible, and returns the first row's 'PathFile'. A zero document
        /// id, no row, an empty path or a query error all give an empty string; a query error is
        /// also logged.
        /// </summary>
        public static string GetPathRelativo(int codCategoria, int codDocumento, string codiceDitta)
        {
            try
            {
                string results = string.Empty;

                if (codDocumento != 0)
                {
                    List<ClsFiltroGenerico> lFiltriGen = new List<ClsFiltroGenerico>();

                    ClsFiltroGenerico filtroDitta = new ClsFiltroGenerico();
                    filtroDitta.NomeFiltro = "CodiceDitta";
                    filtroDitta.Operatore = "=";
                    filtroDitta.Valore = codiceDitta;
                    filtroDitta.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");

                    ClsFiltroGenerico filtroisam = new ClsFiltroGenerico();
                    filtroisam.NomeFiltro = "IdCampo";
                    filtroisam.Operatore = "=";
                    filtroisam.Valore = codDocumento.ToString();
                    filtroisam.Tipo = Utility.Tipo.GetTipoGenericByLettera("N");

                    lFiltriGen.Add(filtroDitta);
                    lFiltriGen.Add(filtroisam);

                    string errore = string.Empty;

                    // A read-only permission hides radio/check fields in the query; the path
                    // column is read either way.
                    Utility.ClsStrutture.enumPermessi enumMovo = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, Utility.ClsStrutture.enumTipoDiOggetto.Documento, codCategoria);
                    bool bRadiocheckVisibili = true;
                    if (enumMovo == Utility.ClsStrutture.enumPermessi.LETTURA)
                    {
                        bRadiocheckVisibili = false;
                    }

                    DataTable dtDocs = Model.DB.EntityDinamica.GetCategoria(true, codCategoria, lFiltriGen, string.Empty, string.Empty, " AND ", bRadiocheckVisibili, ClsFramework.Login, codCategoria, out errore);

                    if (!errore.Equals(string.Empty))
                    {
                        Utility.ClsException.GestException(errore, Utility.enumErrorType.ERRORE, "GetPathRelativo");
                        return string.Empty;
                    }

                    if (dtDocs.Rows.Count > 0)
                    {
                        if (!dtDocs.Rows[0]["PathFile"].ToString().Equals(string.Empty))
                        {
                            results = dtDocs.Rows[0]["PathFile"].ToString();
                        }
                    }
                }
                return results;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetPathRelativo");
                return string.Empty;
            }
        }

        /// <summary>
        /// Joins a relative archive path to the configured base. The signed-files base is used when
        /// bFirmato is set, falling back to the indexed-files base when that is empty. A trailing
        /// backslash on the base is removed and exactly one separator is kept, so 'D:\Arch\' with
        /// '\Cartella Indicizzati\x.pdf' or 'Cartella Indicizzati\x.pdf' gives 'D:\Arch\Cartella
        /// Indicizzati\x.pdf'. A missing base is reported and returns null, as does a null relative
        /// path, through the catch.
        /// </summary>
        public static string GetPathAssoluto(string pathrelativo, bool bFirmato = false)
        {
            try
            {
                string pathBaseFile;

                if (bFirmato)
                {
                    pathBaseFile = Model.DB.ASFD_Parametri.GetPathBaseFileFirmati();

                    if (string.IsNullOrEmpty(pathBaseFile))
                        pathBaseFile = Model.DB.Parametri.GetPathBaseFileIndicizzati();
                }
                else
                {
                    pathBaseFile = Model.DB.Parametri.GetPathBaseFileIndicizzati();
                }

                if (pathBaseFile != null && !pathBaseFile.Equals(string.Empty))
                {
                    if (pathBaseFile.EndsWith("\\"))
                    {
                        pathBaseFile = pathBaseFile.Substring(0, pathBaseFile.Length - 1);
                    }

                    if (pathrelativo.StartsWith("\\"))
                    {
                        pathBaseFile += pathrelativo;
                    }
                    else
                    {
                        pathBaseFile = pathBaseFile + "\\" + pathrelativo;
                    }
                }
                else
                {
                    Utility.ClsException.GestException(Utility.enumErrore.PathBaseFileIndicizzatiMancante, Utility.enumErrorType.ERRORE);
                    return null;
                }

                return pathBaseFile;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetPathAssoluto");
                return null;
            }
        }

        /// <summary>
        /// Clears the folder and removes its subfolders.
        /// </summary>
        public static void clearFolder(string FolderName)
        {
            clearFolder(FolderName, true);
        }
        /// <summary>
        /// Deletes every file, recursing into subfolders first, and removes each emptied subfolder
        /// when bDelsubDirectory is set; the root folder is always kept. The first error stops the
        /// walk silently, so a locked file leaves the remaining entries untouched.
        /// </summary>
        public static void clearFolder(string FolderName, bool bDelsubDirectory)
        {
            try
            {
                DirectoryInfo dir = new DirectoryInfo(FolderName);

                foreach (System.IO.FileInfo fi in dir.GetFiles())
                {
                    fi.Delete();
                }

                foreach (System.IO.DirectoryInfo di in dir.GetDirectories())
                {
                    // The recursion empties the subfolder before the non-recursive Delete below,
                    // which would throw on a non-empty folder.
                    clearFolder(di.FullName,bDelsubDirectory);

                    if (bDelsubDirectory)
                        di.Delete();
                }
            }
            catch { }
        }

        /// <summary>
        /// Resolves the relative path and loads the file into memory, decrypting it when its name
        /// marks it as encrypted. A null absolute path fails the existence check, so the result is
        /// null and no message is shown.
        /// </summary>
        public static Stream GetStreamByPathRelativo(string pathrelativo, bool bFirmato, bool bImpersonator)
        {
            try
            {
                return GetStreamDaPathAbs(GetPathAssoluto(pathrelativo, bFirmato), false, bImpersonator);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetStreamByPathRelativo");
                return null;
            }
        }

        /// <summary>
        /// procedura di lettura stream di un documento 
        /// </summary>
        /// <param name="pathassoluto"></param>
        /// <param name="bViewMsg"></param>
        /// <param name="bImpersonator"></param>
        /// <returns></returns>
        public static Stream GetStreamDaPathAbs(string pathassoluto, bool bViewMsg, bool bImpersonator)
        {
            // Reads the whole file into a new MemoryStream at position 0, using the instance
            // LoadStreamFromfile, which decrypts 'ENCR_' files under the archive bases. Returns
            // null when the file is missing (with a message only if bViewMsg is set), when an
            // invalid impersonated user yields no bytes, or when decryption fails.
            try
            {
                if (!EsistenzaFile(pathassoluto, bImpersonator))
                {
                    if(bViewMsg)
                        Utility.ClsException.GestException(Utility.enumErrore.FilePresenteMaVuoto, Utility.enumErrorType.ERRORE);
                   
                    return null;
                }

                ClsGestoreFiles mf = new ClsGestoreFiles();
                
                byte[] file = mf.LoadStreamFromfile(pathassoluto, bImpersonator);

                if (file != null)
                {
                    return new MemoryStream(file);
                }
               
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetStreamDaPathAbs");
                return null;
            }
        }

        /// <summary>
        /// Returns the application's 'App' scratch folder, creating it if needed. An exception
        /// appends its text to Err and gives an empty string; a creation failure reported by
        /// CreaCartellaSeInesistente still returns the path.
        /// </summary>
        public static string GetPath_Appoggio(ref string Err)
        {
            try
            {
                string strPath_Appoggio = ClsFramework.PATH_APPLICAZIONE + @"\App";
                if (!EsistenzaCartella(strPath_Appoggio, false))
                {
                    ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, @"App", false);
                }

                return strPath_Appoggio;
            }
            catch (Exception ex)
            {
                Err = Err + " Attenzione errore nella creazione cartella di appoggio. Err: " + ex.Message;
                return string.Empty;
            }
        }
        
        /// <summary>
        /// controlla l'esistenza del file 
        /// </summary>
        /// <param name="path"></param>
        /// <param name="bImpersonator"></param>
        /// <returns>True/False</returns>
        public static bool EsistenzaFile(string path, bool bImpersonator = false)
        {
            // File.Exists under the usual conditional impersonation; an invalid impersonated user
            // counts as not found. File.Exists already returns false for null or malformed paths,
            // so the catch covers failures of the impersonation itself.
            bool bEsiste;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    bEsiste = File.Exists(path);
                }
                else
                {
                    Impersonator imp = new Impersonator();
                    bool bResult = false;
                    if (imp.bUtenteValido)
                    {
                        bResult = File.Exists(path);
                    }
                    imp.Dispose();
                    bEsiste = bResult;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "EsistenzaFile");
                bEsiste = false;
            }

            return bEsiste;
        }

        /// <summary>
        /// Restituisce una string con alcune informazioni sul file in input
        /// </summary>
        /// <param name="pathCompletoFile">Path completo del file</param>
        /// <returns></returns>
        public static string GetInfoFileSystem(string pathCompletoFile, bool bImpersonator)
        {
            // Builds a multi-line text with creation, last-write and last-access times and the
            // size in megabytes, all formatted with the current culture. The size has two
            // decimals: 5,242,880 bytes gives '5.00', or '5,00' under an Italian culture.
            // FileInfo.Length throws for a missing file and nothing here catches it. An invalid
            // impersonated user gives an empty string.
            string strInfo="";

            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                FileInfo _informazioniFile = new FileInfo(pathCompletoFile);
                strInfo += "Data creazione: " + _informazioniFile.CreationTime.ToString() + System.Environment.NewLine;
                strInfo += "Ultima modifica: " + _informazioniFile.LastWriteTime.ToString() + System.Environment.NewLine;
                strInfo += "Ultimo accesso: " + _informazioniFile.LastAccessTime.ToString() + System.Environment.NewLine;
                strInfo += "Dimensione: " + (_informazioniFile.Length / 1024f / 1024f).ToString("0.00") + " MB" + System.Environment.NewLine;
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    FileInfo _informazioniFile = new FileInfo(pathCompletoFile);
                    strInfo += "Data creazione: " + _informazioniFile.CreationTime.ToString() + System.Environment.NewLine;
                    strInfo += "Ultima modifica: " + _informazioniFile.LastWriteTime.ToString() + System.Environment.NewLine;
                    strInfo += "Ultimo accesso: " + _informazioniFile.LastAccessTime.ToString() + System.Environment.NewLine;
                    strInfo += "Dimensione: " + (_informazioniFile.Length / 1024f / 1024f).ToString("0.00") + " MB" + System.Environment.NewLine;
                }
                imp.Dispose();
            }
            return strInfo;
        }

        /// <summary>
        /// Salva streamFile nel percorso relativo indicato
        /// </summary>
        /// <param name="streamFile"></param>
        /// <param name="bcriptato"></param>
        /// <param name="pathrelativo"></param>
        /// <param name="firmato"></param>
        /// <param name="creaThumb"></param>
        /// <param name="bArchiviatofileCriptato"></param>
        /// <param name="numPagFile"></param>
        /// <returns></returns>
        public static bool SalvaFileByPathRelativo(Stream streamFile, bool bcriptato, ref string pathrelativo, bool firmato, bool creaThumb, ref bool bArchiviatofileCriptato, ref int numPagFile)
        {
            // Saves an uploaded document under its relative archive path and can also build its
            // thumbnail. numPagFile is set first from the stream. Encryption happens only when
            // requested and the GDPR module is both licensed and switched on; the name then gets
            // the 'ENCR_' prefix and the encrypted bytes are saved. Otherwise any 'ENCR_' prefix
            // is removed and the plain stream is saved. pathrelativo is updated through ref, so
            // the caller receives the final name; thumbnail errors are logged and do not change
            // the result.
            try
            {
                bool bReturn = false;
                if (streamFile != null)
                {
                    string pathassoluto = "";
                    bool GdprModuloAttivo = false;

                    // CopyStream seeks back to 0 before saving, so reading the stream here for the
                    // page count does not affect the saved content.
                    numPagFile = GetPagesCount(streamFile);

                    if (bcriptato)
                    {
                        using (ClsSecurity security = new ClsSecurity(null))
                        {
                            if (security.IsModuloPresenteSuLic(Utility.ClsStrutture.enumModuli.GestDocAlmeniGDPR))
                            {
                                if (ClsEncryptionSecurity.GDPR_Modulo.Value)
                                {
                                    GdprModuloAttivo = true;
                                }
                            }
                        }
                    }

                    if (bcriptato && GdprModuloAttivo)
                    {
                        Stream criptedStream = null;
                        string strErrore = "";

                        if (!ClsEncryptionSecurity.EncryptFile(streamFile, ref criptedStream, ref bArchiviatofileCriptato, ref strErrore))
                        {
                            Utility.ClsException.GestException(strErrore, Utility.enumErrorType.ERRORE, "SalvaFileByPathRelativo");
                            return false;
                        }

                        // For example, '\Cartella Indicizzati\Categoria_3\1\doc.pdf' becomes
                        // '\Cartella Indicizzati\Categoria_3\1\ENCR_doc.pdf'; a name that already
                        // contains 'ENCR_' is left as it is. ChekFileCriptato later recognises the
                        // file as encrypted from this marker.
                        if (!System.IO.Path.GetFileName(pathrelativo).Contains("ENCR_"))
                        {
                            string newName = "ENCR_" + System.IO.Path.GetFileName(pathrelativo);
                            pathrelativo = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(pathrelativo), newName);
                        }
                        
                        //salvo il file criptato nel classico file del path con nome originale o firmato criptato
                        pathassoluto = GetPathAssoluto(pathrelativo, firmato);
                        // bCripta is false because the stream is already encrypted; passing true
                        // would encrypt it a second time.
                        bReturn = SalvaFileByPathAssoluto(criptedStream, pathassoluto, true, false);

                    }
                    else //Salvataggio normale del file
                    {
                        if (System.IO.Path.GetFileName(pathrelativo).Contains("ENCR_"))
                        {
                            // A plain save drops the marker, so 'ENCR_doc.pdf' becomes 'doc.pdf'
                            // and reads do not try to decrypt it.
                            string newName = System.IO.Path.GetFileName(pathrelativo).Replace("ENCR_", "");
                            pathrelativo = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(pathrelativo), newName);
                        }

                        pathassoluto = GetPathAssoluto(pathrelativo, firmato);
                        bReturn = SalvaFileByPathAssoluto(streamFile, pathassoluto, true, false);
                    }
                    try
                    {
                        if (bReturn)
                        {
                            string strErrore;
                            // Thumbnails need the Vintasoft registration. When registration fails,
                            // no thumbnail is made and the save still counts as successful.
                            if (creaThumb && Utility.ClsUtilityVisualizzatore.RegistrazioneVintaSoft(out strErrore))
                            {
                                Utility.ClsUtilityVisualizzatore.bRegistrato = true;

                                string extFile;
                                TrovaEstensione(pathassoluto, out extFile);

                                bool docScaricabile;

                                //ricavo lo stream del file scritto e lo elaboro per l'anteprima
                                ElaboraAnteprimaDocumento(ref streamFile, extFile, out docScaricabile);

                                // The thumbnail comes from streamFile, the unencrypted input, even
                                // for encrypted documents. ElaboraAnteprimaDocumento has already
                                // rewound it and, for Word or Excel types, replaced it with a
                                // one-page PDF, which the PDF render in GeneraThumbnail requires.
                                // The thumbnail is written beside the saved file, e.g.
                                // 'ENCR_doc_thumb.jpg'.
                                ClsGestoreFiles.GeneraThumbnail(streamFile, pathassoluto, bcriptato);

                                // Forces full garbage collections after rendering, so the memory
                                // held by bitmaps and render objects from the thumbnail step is
                                // reclaimed before the method returns.
                                GC.Collect();
                                GC.WaitForFullGCApproach();
                                GC.WaitForFullGCComplete();
                                GC.WaitForPendingFinalizers();
                                GC.Collect();
                            }
                        }
                    }


                    catch (Exception ex)
                    {
                        Utility.ClsException.GestException("Non è stato possibile generare le anteprime. Err:" + ex.ToString(), Utility.enumErrorType.ERRORE, "SalvaFileByPathRelativo");
                    }
                }

                return bReturn;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "SalvaFileByPathRelativo");
            }

            return false;
        }

        /// <summary>
        /// Copies the whole input from its start in 8 KB chunks, so the input must be seekable. The
        /// output position is not reset, and the output is not flushed or closed here.
        /// </summary>
        public static void CopyStream(Stream input, Stream output)
        {
            byte[] buffer = new byte[8192];
            input.Seek(0, SeekOrigin.Begin);
            int len;
            while ((len = input.Read(buffer, 0, buffer.Length)) > 0)
            {
                output.Write(buffer, 0, len);
            }
        }

        /// <summary>
        /// procedura per la stampa del file XSD
        /// </summary>
        /// <param name="_Path"></param>
        /// <param name="customerSchema"></param>
        /// <returns></returns>
        public static bool ScriviXsd(string _Path, string nomeSchema, XmlSchema customerSchema, bool bImpersonator, ref string Errore)
        {
            // Writes the schema to nomeSchema inside _Path, overwriting any existing file, with
            // conditional impersonation. Errors put the full exception text into Errore and return
            // false. An invalid impersonated user writes nothing and still returns true.
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    System.IO.TextWriter wr1 = new StreamWriter(System.IO.Path.Combine(_Path, nomeSchema));
                    customerSchema.Write(wr1);
                   wr1.Close();
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            System.IO.TextWriter wr1 = new StreamWriter(System.IO.Path.Combine(_Path, nomeSchema));
                            customerSchema.Write(wr1);
                            wr1.Close();
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }
        
        /// <summary>
        /// Procedura di cancellazione file
        /// </summary>
        /// <returns></returns>

        public static bool CancellaFileByid(int codCategoria, int codDocumento, string codiceDitta, bool bFirmato, bool bImpersonator)
        {
            // Deletes by document id: the id is resolved to a relative path, then to an absolute
            // path, and the file is then unlinked (copied to the user's unlinked folder and
            // deleted). An unknown id gives an empty relative path, so the absolute path is the
            // base folder itself; that fails the file existence check and returns false.
            if (CancellaFileByPathRelativo(GetPathRelativo(codCategoria, codDocumento, codiceDitta),bFirmato, bImpersonator))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Resolves the relative path against the indexed or signed base, then unlinks the file.
        /// </summary>
        public static bool CancellaFileByPathRelativo(string pathrelativo, bool bFirmato, bool bImpersonator)
        {
            if (CancellaFileByPathAssoluto(GetPathAssoluto(pathrelativo, bFirmato),bImpersonator))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Deletion here is a move into the current user's unlinked-files folder. If that folder is
        /// not configured or does not exist, nothing is deleted and false is returned.
        /// </summary>
        public static bool CancellaFileByPathAssoluto(string pathassoluto, bool bImpersonator)
        {
            string pathFileDeassociati = string.Empty;
            bool bCartellaScollegatiInesistente = false;
            if (!TrovaCartellaFileDeassociati(out pathFileDeassociati, Utility.ClsStrutture.enumTipoScollegamento.Cancellazione))
            {
                return false;
            }
            if (ScollegaFile(pathassoluto, pathFileDeassociati, bCartellaScollegatiInesistente, bImpersonator))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Looks only at files directly inside the folder; subfolders are ignored, so a folder
        /// holding only subfolders counts as empty. A blank name counts as empty. A missing folder
        /// throws inside the try, is logged and gives false.
        /// </summary>
        public static bool IsCartellaVuota(string cartellaDaControllare)
        {
            try
            {
                if (cartellaDaControllare.Trim() == "")
                    return true;

                if (Directory.GetFiles(cartellaDaControllare, "*.*", SearchOption.TopDirectoryOnly).Length == 0)
                    return true;

                return false;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "IsCartellaVuota");
                return false;
            }
        }

        /// <summary>
        /// Counts files and subfolders alike and stops at the first entry found; a missing folder
        /// throws to the caller.
        /// </summary>
        public static bool IsDirectoryEmpty(string path)
        {
            return !Directory.EnumerateFileSystemEntries(path).Any();
        }
        
        /// <summary>
        /// Copies the file into the unlinked folder under its own name, overwriting any file of
        /// that name there, then resets its attributes and deletes the original. The copy is raw,
        /// so an encrypted file stays encrypted in the unlinked folder. A missing or unset unlinked
        /// folder is logged but does not stop the method; the copy step then decides the result. A
        /// missing source file returns false.
        /// </summary>
        public static bool ScollegaFile(string pathassoluto, string pathFileDeassociati, bool bCartellaScollegatiInesistente, bool bImpersonator)
        {
            /// ---------------------------------------------------
            /// Deassociazione file
            ///       
            /// Procedura di deassociazione dei file: il file viene copiato nella cartella
            /// dei file deassociati e poi cancellato dalla posizione originale.
            /// Procedura utilizzata anche per cancellazione.
            /// ------------------------------------------------


            try
            {
                //Controllo esistenza file
                if (!EsistenzaFile(pathassoluto, bImpersonator))
                {
                    return false;
                }

                if (pathFileDeassociati.Equals(string.Empty))
                {
                    Utility.ClsException.GestException(Utility.enumErrore.NomeFileDeassociatiNonTrov, Utility.enumErrorType.ERRORE);
                    bCartellaScollegatiInesistente = true;
                }

                //Verifica esistenza directory.
                if (!EsistenzaCartella(pathFileDeassociati, false))
                {
                    Utility.ClsException.GestException(Utility.enumErrore.PathCartellaFileScoleganonTrovata, Utility.enumErrorType.ERRORE);
                    bCartellaScollegatiInesistente = true;
                }


                string nomefindice;
                if (!TrovaNomeFileInPath(pathassoluto, out nomefindice))
                {
                    return false;
                }

                // TipoImpersonator.Origine reads the source with impersonation and writes the copy
                // as the process user; the false flag skips decryption.
                if (!CopiaFile(pathassoluto, pathFileDeassociati + "\\" + nomefindice, TipoImpersonator.Origine, false))
                {
                    return false;
                }

                SetAttributesNormal(pathassoluto, bImpersonator);

                //Cancellazione file
                if (!CancellaFile(pathassoluto, bImpersonator))
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ScollegaFile");
                return false;
            }
            return true;
        }


        /// <summary>
        /// Procedura di cancellazione file
        /// </summary>
        /// <param name="file"></param>
        /// <param name="bImpersonator"></param> :true in caso di impersonificazione (utilizzato con le chiavi GestDoc) solo per la lettura del file
        /// <returns></returns>
        public static bool CancellaFile(string file, bool bImpersonator = false)
        {
            // Resets attributes and deletes the file under conditional impersonation. A file that
            // does not exist counts as deleted and returns true. Unlike DeleteFile, this leaves
            // the thumbnail in place.
            try
            {
                SetAttributesNormal(file, bImpersonator);

                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    if (File.Exists(file))
                    {
                        File.Delete(file);
                    }
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            if (File.Exists(file))
                            {
                                File.Delete(file);
                            }
                        }
                    }
                }

                return true;
            }
            catch (System.Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "CancellaFile");
                return false;
            }
        }

        /// <summary>
        /// The other CancellaFile overload catches its own errors and returns false, so msgErrore
        /// is set only by failures that escape it.
        /// </summary>
        public static bool CancellaFile(string file, ref string msgErrore)
        {
            try
            {
                return CancellaFile(file, false);
            }
            catch (System.Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Restituisce il path assoluto del file firmato da salvare (se si vuole salvare su file system).
        /// Restituisce string.Empty se non è stato indicizzato alcun file o la categoria non esiste.
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="chiaveRecord"></param>
        /// <param name="pathFileFirmato_Assoluto"></param>
        /// <returns></returns>
        public static bool TrovaPathAssolutoFileFirmato(int codCategoria, string chiaveRecord, bool bPathRelativoFileIndicizzatoPassato, string pathFileIndicizzato_Relativo, bool bCreaPathFirmatiSeInesistente, out string pathFileFirmato_Assoluto, out bool bFileGiaMarcatoTemporalmente, bool bImpersonator)
        {
            // Finds where the signed version of an indexed file lives. Returns true with an empty
            // path when there is nothing to sign: a blank indexed path or, when called by
            // category, an unknown category. Otherwise the indexed file name gets '.p7m.tsd' if
            // that file already exists, which sets bFileGiaMarcatoTemporalmente, and '.p7m' if
            // not. For example, 'doc.pdf' is checked as 'doc.pdf.p7m.tsd' first and falls back to
            // 'doc.pdf.p7m'.
            pathFileFirmato_Assoluto = string.Empty;
            bFileGiaMarcatoTemporalmente = false;

            try
            {
                string pathDef = string.Empty;
                string nomeFile = string.Empty;
                string percorsoBase = string.Empty;

                if (bPathRelativoFileIndicizzatoPassato) //gli passo il path relativo del file indicizzato
                {
                    if (pathFileIndicizzato_Relativo.Trim().Equals(string.Empty))  //prima verifico se nell'indice è stato indicizzato un file
                    {
                        pathFileFirmato_Assoluto = string.Empty;
                        return true;
                    }
                }
                else //gli passo il codice della categoria e la chiave del documento
                {
                    //controllo se codCategoria è valido
                    if (Model.DB.EntityDinamica.TrovaNomeCategoria(codCategoria).Equals(string.Empty)) //codice categoria non esiste
                    {
                        pathFileFirmato_Assoluto = string.Empty;
                        return true;
                    }

                    //prima verifico se nell'indice è stato indicizzato un file
                    if (pathFileIndicizzato_Relativo.Trim().Equals(string.Empty)) //non c'è nessun file da firmare
                    {
                        pathFileFirmato_Assoluto = string.Empty;
                        return true;
                    }
                }

                //Trovo nome file e path di destinazione
                if (!TrovaPathDestinazioneCategoria_Firmati(codCategoria, pathFileIndicizzato_Relativo, out pathDef, bCreaPathFirmatiSeInesistente))
                {
                    return false;
                }
                
                pathDef = ClsGestoreFiles.QualifyPath(pathDef) + percorsoBase;

                if (!TrovaNomeFileInPath(pathFileIndicizzato_Relativo, out nomeFile))
                {
                    return false;
                }

                // Concatenazione nome completo file 
                pathFileFirmato_Assoluto = QualifyPath(pathDef) + nomeFile+GetEstensioneFileFirmato()+GetEstensioneFileMarcatoTemporalmente();

                if (!EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator)) //Non esiste
                {
                    pathFileFirmato_Assoluto= QualifyPath(pathDef) + nomeFile+GetEstensioneFileFirmato();
                    bFileGiaMarcatoTemporalmente = false;
                }
                else	//Esiste
                {
                    bFileGiaMarcatoTemporalmente = true;
                }

                return true;
            }
            catch (System.Exception ex)
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di ricerca path assoluto file firmato:" + ex.ToString(), Utility.enumErrorType.ERRORE, "TrovaPathAssolutoFileFirmato");
                return false;
            }
        }

        /// <summary>
        /// Suffix of a time-stamped signed file; it follows '.p7m', as in 'doc.pdf.p7m.tsd'.
        /// </summary>
        private static string GetEstensioneFileMarcatoTemporalmente()
        {
            return ".tsd";
        }
        /// <summary>
        /// Suffix of a signed file, as in 'doc.pdf.p7m'. GetNewPathRelativo strips its four
        /// characters to find the inner extension.
        /// </summary>
        private static string GetEstensioneFileFirmato()
        {
            return ".p7m";
        }
        /// <summary>
        /// Trova il path di destinazione del file firmato in base alla categoria.
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="pathFileIndicizzato_Relativo"></param>
        /// <param name="pathDest"></param>
        /// <param name="bcreaSeInesistente"></param>
        /// <returns></returns>
        private static bool TrovaPathDestinazioneCategoria_Firmati(int codCategoria, string pathFileIndicizzato_Relativo, out string pathDest, bool bcreaSeInesistente)
        {
            string path = string.Empty;
            pathDest = string.Empty;

            try
            {
                pathDest = path;
                return true;
            }
            catch (System.Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "TrovaPathDestinazioneCategoria_Firmati");
                return false;
            }
        }
        /// <summary>
        /// Restituisce il percorso dei file scollegati per la categoria indicata,
        /// creando la cartella della categoria se non esiste.
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="pathUtenteScollegati"></param>
        /// <returns></returns>
        public static string GetPathFileScollegati(int codCategoria, string pathUtenteScollegati, string PathFileOriginale, bool bImpersonete = false)
        {
            

            // Builds '<base>\Categoria_<code>\' under the unlinked folder, creating it when
            // absent, and appends the original file name only if that file exists. For example,
            // base 'D:\Scollegati', category 7 and an existing 'X:\a\doc.pdf' give
            // 'D:\Scollegati\Categoria_7\doc.pdf'. If the original is gone, the folder path with
            // its trailing backslash is returned; a failed creation returns an empty string.
            string pathfilescollegati = string.Empty;

            pathfilescollegati = pathUtenteScollegati + "\\Categoria_" + codCategoria.ToString() + "\\";
            if (!EsistenzaCartella(pathfilescollegati, false))
            {
                if (!CreaCartella(pathUtenteScollegati, "\\Categoria_" + codCategoria.ToString() + "\\", false))
                {
                    return "";
                }
            }

            if (EsistenzaFile(PathFileOriginale, bImpersonete))
                pathfilescollegati += GetNomeFilesFromPath(PathFileOriginale);

            return pathfilescollegati;
        }

        /// <summary>
        /// Returns the folder of an existing file, or an empty string when the file does not exist
        /// or the impersonated user is invalid.
        /// </summary>
        public static string GetPathFromFile(string PathFile, bool bImpersonator = false)
        {
            string PathFolder = "";

            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                if (File.Exists(PathFile))
                {
                    PathFolder = System.IO.Path.GetDirectoryName(PathFile);
                }
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    if (File.Exists(PathFile))
                    {
                        PathFolder = System.IO.Path.GetDirectoryName(PathFile);
                    }
                }
                imp.Dispose();
            }

            return PathFolder;
        }

        /// <summary>
        /// Restituisce il percorso dei file modificati per la categoria indicata,
        /// creando la cartella della categoria se non esiste.
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="pathUtenteModificati"></param>
        /// <returns></returns>
        public static string GetPathFileModificati(int codCategoria, string pathUtenteModificati, string PathFileOriginalie, bool bImpersonator)
        {
            // Same layout as GetPathFileScollegati, but for the modified-files base. An empty base
            // is reported and returns an empty string, and the existence check on the original
            // file uses bImpersonator.
            if (string.IsNullOrEmpty(pathUtenteModificati))
            {
                Utility.ClsException.GestException("Il path Base File Modificati non esiste per l'utente corrente.", Utility.enumErrorType.ERRORE, "GetPathFileModificati");
                return "";
            }

            string pathfilecollegatemodificati = string.Empty;
            pathfilecollegatemodificati = pathUtenteModificati + "\\Categoria_" + codCategoria.ToString() + "\\";
            if (!EsistenzaCartella(pathfilecollegatemodificati, false))
            {
                if (!CreaCartella(pathUtenteModificati, "\\Categoria_" + codCategoria.ToString() + "\\", false))
                {
                    return "";
                }
            }

            if (EsistenzaFile(PathFileOriginalie, bImpersonator))
                pathfilecollegatemodificati += GetNomeFilesFromPath(PathFileOriginalie);

            return pathfilecollegatemodificati;
        }

        /// <summary>
        /// Makes sure the parent folder of a file path exists, creating every missing level. A bare
        /// file name has an empty parent, so CreateDirectory throws and false is returned. An
        /// invalid impersonated user returns true without creating anything.
        /// </summary>
        public static bool CreaCartelle(string filename, bool bImpersonator)
        {
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    string tmpPath = System.IO.Path.GetDirectoryName(filename);
                    if (!Directory.Exists(tmpPath))
                    {
                        Directory.CreateDirectory(tmpPath);
                    }
                }
                else
                {
                    Impersonator imp = new Impersonator();
                    if (imp.bUtenteValido)
                    {
                        string tmpPath = System.IO.Path.GetDirectoryName(filename);
                        if (!Directory.Exists(tmpPath))
                        {
                            Directory.CreateDirectory(tmpPath);
                        }
                    }
                    imp.Dispose();
                }
                return true;
            }

            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Computes a new relative storage path for a document being indexed, plus its signed
        /// counterpart when bFirmato is set, creating the needed folders on the way. The layout is
        /// '\Cartella Indicizzati\Categoria_&lt;code&gt;\&lt;current subfolder&gt;\&lt;new
        /// name&gt;&lt;extension&gt;', and the same under 'Cartella Firmati' on the signed base.
        /// The current subfolder number is stored on the category header, and a full subfolder
        /// moves the document to the next number. The new name comes from
        /// ClsFramework.GetDataSistemaFormattata, so only the extension of nomeFile is kept. Any
        /// failure returns false with both outputs empty.
        /// </summary>
        public static bool GetNewPathRelativo(int codCategoria, string nomeFile, bool bFirmato, bool bModuloAttivo, out string pathRelativoFinale, out string pathRelativoFinaleFirmato)
        {
            pathRelativoFinaleFirmato = string.Empty;
            pathRelativoFinale = string.Empty;

            try
            {
                string pathBaseFile = string.Empty;
                string pathRelativoIndice = string.Empty;
                string pathRelativoFirmati = string.Empty;
                string estensioneFile = string.Empty;
                string estensioneFileFirmatoML = string.Empty;
                string pathBaseFileFirmati = string.Empty;
                string path = string.Empty;
                string pathCompall = string.Empty;
                string pathCompall_Firmati = string.Empty;
                string pathCategoria = string.Empty;
                string pathCattotall = string.Empty;
                string nomenuovo = string.Empty;

                #region Path base file indicizzati
                pathBaseFile = Model.DB.Parametri.GetPathBaseFileIndicizzati();
               
                if (pathBaseFile != null && pathBaseFile.Equals(string.Empty))
                {
                    Utility.ClsException.GestException(Utility.enumErrore.PathBaseFileIndicizzatiMancante, Utility.enumErrorType.ERRORE);
                    //errore path
                    return false;
                }

                path = pathBaseFile;


                if (bFirmato)
                {
                    // The signed base falls back to the indexed base, so signed files can share
                    // the same root.
                    pathBaseFileFirmati = Model.DB.ASFD_Parametri.GetPathBaseFileFirmati();
                    if (string.IsNullOrEmpty(pathBaseFileFirmati))
                        pathBaseFileFirmati = path;

                    if (pathBaseFileFirmati != null && pathBaseFileFirmati.Equals(string.Empty))
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.PathBaseFileFirmatiMancante, Utility.enumErrorType.ERRORE);
                        //errore path
                        return false;
                    }
                }

                pathCompall = path + @"\Cartella Indicizzati";
                // Folder checks and creations in this method pass true for impersonation, so they
                // run as the impersonated user whenever security is enabled.
                if (!EsistenzaCartella(pathCompall, true))
                {
                    if (!CreaCartella(path, "Cartella Indicizzati", true))
                    {
                        return false;
                    }
                }

                // Relative paths start with a backslash; GetPathAssoluto appends such paths to the
                // base without adding another one.
                pathRelativoIndice += @"\Cartella Indicizzati";

                if (bFirmato)
                {
                    pathCompall_Firmati = pathBaseFileFirmati + @"\Cartella Firmati";
                    if (!EsistenzaCartella(pathCompall_Firmati, true))
                    {
                        if (!CreaCartella(pathBaseFileFirmati, "Cartella Firmati", true))
                        {
                            return false;
                        }
                    }

                    pathRelativoFirmati += @"\Cartella Firmati";
                }
                #endregion

                #region Path categoria
                pathCategoria = pathCompall + @"\Categoria_" + codCategoria.ToString();
                if (!EsistenzaCartella(pathCategoria, true))
                {
                    if (!CreaCartella(pathCompall, "Categoria_" + codCategoria.ToString(), true))
                    {
                        return false;
                    }
                }

                pathRelativoIndice = pathRelativoIndice + @"\Categoria_" + codCategoria.ToString();

                if (bFirmato)
                {
                    pathCattotall = pathCompall_Firmati + @"\Categoria_" + codCategoria.ToString();
                    if (!EsistenzaCartella(pathCattotall, true))
                    {
                        if (!CreaCartella(pathCompall_Firmati, "Categoria_" + codCategoria.ToString(), true))
                        {
                            return false;
                        }
                    }
                    pathRelativoFirmati = pathRelativoFirmati + @"\Categoria_" + codCategoria.ToString();
                }

                string cartellaCorrente = string.Empty;

                // The category header holds the current subfolder number; with no header the
                // subfolder part is empty.
                TestataProspettiva t = TestataProspettiva.GetByPk(codCategoria);

                if (t!=null)
                {
                    cartellaCorrente = t.CartellaCorrente.ToString();
                }

                string pathCategoria_Cartella = pathCategoria + @"\" + cartellaCorrente;
                if (!EsistenzaCartella(pathCategoria_Cartella, true))
                {
                    if (!CreaCartella(pathCategoria, cartellaCorrente, true))
                    {
                        return false;
                    }
                }

                #region gestione sovrascrittura documenti parametrizzata

                string tmpPathRelativoCategoria = "";

                tmpPathRelativoCategoria = pathRelativoIndice;
                // The category part is kept in tmpPathRelativoCategoria so the path can be rebuilt
                // if the subfolder changes below.
                pathRelativoIndice = pathRelativoIndice + @"\" + cartellaCorrente;

                #region Path firmati
                string tmp_pathRelativoFirmati = "";
                if (bFirmato)
                {
                    if (!EsistenzaCartella(pathCattotall + @"\" + cartellaCorrente, true))
                    {
                        if (!CreaCartella(pathCattotall, cartellaCorrente, true))
                        {
                            return false;
                        }
                    }
                    tmp_pathRelativoFirmati = pathRelativoFirmati;
                    pathRelativoFirmati = pathRelativoFirmati + @"\" + cartellaCorrente;
                }
                #endregion

                #region controllo se superata dimensione cartella
                // Files in the current subfolder are counted only when a limit is configured; a
                // null limit makes the lifted comparison false, so no rollover happens. For
                // example, with a limit of 500 and subfolder 3 already holding 500 files, the
                // document moves to subfolder 4. That number is saved on the header and both
                // relative paths are rebuilt ending in '\4'.
                int? maxFileCart = Model.DB.Parametri.GetMaxFileIndicizzatiSuCartella();

                int numFile = 0;

                if (maxFileCart.HasValue && maxFileCart != 0)
                {
                    numFile = GetNumFile(pathCategoria_Cartella, true);
                }

                if (numFile >= maxFileCart)
                {
                    t.CartellaCorrente = t.CartellaCorrente + 1;
                    t.Update();
                    cartellaCorrente = t.CartellaCorrente.ToString();
                    
                    pathCategoria_Cartella = pathCategoria + @"\" + cartellaCorrente;
                    if (!EsistenzaCartella(pathCategoria_Cartella, true))
                    {
                        if (!CreaCartella(pathCategoria, cartellaCorrente, true))
                        {
                            return false;
                        }
                    }

                    //correggo le path se ho cambiato cartella
                    pathRelativoIndice = tmpPathRelativoCategoria + @"\" + cartellaCorrente;

                    if (bFirmato)
                    {
                        if (!EsistenzaCartella(pathCattotall + @"\" + cartellaCorrente, true))
                        {
                            if (!CreaCartella(pathCattotall, cartellaCorrente, true))
                            {
                                return false;
                            }
                        }

                        pathRelativoFirmati = tmp_pathRelativoFirmati + @"\" + cartellaCorrente;
                    }
                }
                #endregion

                #endregion

                #endregion

                #region Path file
                // TrovaEstensione returns the last extension in lower case, so the comparisons
                // below are case-insensitive.
                if (!TrovaEstensione(nomeFile, out estensioneFile))
                {
                    return false;
                }

                if (bFirmato)
                {
                    #region controllo estensioni es .pdf.p7m, .pdf.p7m.tsd
                    if (!TrovaEstensione(nomeFile, out estensioneFileFirmatoML))
                    {
                        return false;
                    }

                    // Signed names need their inner extension. 'doc.pdf.p7m' drops its last four
                    // characters to give 'doc.pdf', so estensioneFile is '.pdf' and '.p7m' is kept
                    // as the signed suffix.
                    if (estensioneFileFirmatoML.Equals(GetEstensioneFileFirmato()))
                    {
                        if (!TrovaEstensione(nomeFile.Substring(0, nomeFile.Length - 4), out estensioneFile))
                        {
                            return false;
                        }
                    }

                    // A time-stamped name 'doc.pdf.p7m.tsd' drops four characters ('.tsd') and
                    // then eight ('.p7m.tsd'). That leaves estensioneFile '.pdf' and the combined
                    // suffix '.p7m.tsd'.
                    if (estensioneFileFirmatoML.Equals(GetEstensioneFileMarcatoTemporalmente()))
                    {
                        if (!TrovaEstensione(nomeFile.Substring(0, nomeFile.Length - 4), out estensioneFile))
                        {
                            return false;
                        }

                        if (!TrovaEstensione(nomeFile.Substring(0, nomeFile.Length - 8), out estensioneFile))
                        {
                            return false;
                        }

                        estensioneFileFirmatoML = GetEstensioneFileFirmato() + GetEstensioneFileMarcatoTemporalmente();

                    }
                    #endregion
                }

                nomenuovo = ClsFramework.GetDataSistemaFormattata();

                pathRelativoFinale = pathRelativoIndice + @"\" + nomenuovo + estensioneFile;

                // Without the signature module active, the indexed path keeps the signed suffix
                // too, e.g. '<new name>.pdf.p7m'; an XML name is the exception.
                if (!bModuloAttivo && bFirmato && estensioneFileFirmatoML.ToLower() != ".xml")
                {
                    pathRelativoFinale += estensioneFileFirmatoML;
                }

                if (bFirmato)
                {

                    // A plain XML file in signed mode keeps a single '.xml' on the signed path
                    // instead of '.xml.xml'.
                    if (estensioneFile.ToLower().Equals(".xml") && estensioneFileFirmatoML.ToLower().Equals(".xml"))
                    {
                        pathRelativoFinaleFirmato = pathRelativoFirmati + @"\" + nomenuovo + estensioneFile;
                    }
                    else
                    {
                        pathRelativoFinaleFirmato = pathRelativoFirmati + @"\" + nomenuovo + estensioneFile + estensioneFileFirmatoML;
                    }

                }
                #endregion
                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetNewPathRelativo");
                return false;
            }
        }

        /// <summary>
        /// Counts only the files directly in the folder, under conditional impersonation. An
        /// invalid impersonated user gives 0, and a missing folder throws to the caller.
        /// </summary>
        private static int GetNumFile(string pathCartellaCorrente, bool bImpersonator)
        {
            int iNumeroFile = 0;
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                DirectoryInfo tempDir1 = new DirectoryInfo(pathCartellaCorrente);
                iNumeroFile = tempDir1.GetFiles().Length;
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    DirectoryInfo tempDir1 = new DirectoryInfo(pathCartellaCorrente);
                    iNumeroFile = tempDir1.GetFiles().Length;
                }
                imp.Dispose();
            }
            return iNumeroFile;
        }

        /// <summary>
        /// Returns the last segment of the path, e.g. 'Categoria_3' for 'D:\Arch\Categoria_3'; the
        /// folder does not have to exist.
        /// </summary>
        public static string GetNomeDirectory(string path, bool bImpersonator = false)
        {
            string NomeDirectory = "";
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                NomeDirectory = new System.IO.DirectoryInfo(path).Name;
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    NomeDirectory = new System.IO.DirectoryInfo(path).Name;
                }
                imp.Dispose();
            }

            return NomeDirectory;
        }

        /// <summary>
        /// Lists files matching '*' + estensione, optionally recursively; an empty extension
        /// matches everything. As with Directory.GetFiles in general, a three-letter pattern such
        /// as '*.htm' also matches longer extensions like '.html'. Any error returns null.
        /// </summary>
        public static List<string> GetFilesFromPath(string pathCartellaCorrente, string estensione, bool bSottocartelle)
        {
            string[] array = null;
            try
            {
                if (bSottocartelle)
                {
                    array = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, SearchOption.AllDirectories);
                }
                else
                {
                    array = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, SearchOption.TopDirectoryOnly);
                }
            }
            catch (Exception)
            {
                return null;
            }

            if (array != null)
                return  array.ToList();
            else
            return null;
        }

        /// <summary>
        /// Same listing, but whether impersonation is used depends only on
        /// ClsFramework.SicurezzaAbilitata. An empty extension becomes '.*', giving the pattern
        /// '*.*'. Returns null on error or with an invalid impersonated user.
        /// </summary>
        public static List<string> GetFilesFromPathImpersonate(string pathCartellaCorrente, string estensione, bool bSottocartelle)
        {
            string[] array = null;
            try
            {
                if (!ClsFramework.SicurezzaAbilitata)
                {
                    if (string.IsNullOrEmpty(estensione))
                        estensione = ".*";
                  
                    if (bSottocartelle)
                    {
                        array = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, SearchOption.AllDirectories);
                    }
                    else
                    {
                        array = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, SearchOption.TopDirectoryOnly);
                    }
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            if (string.IsNullOrEmpty(estensione))
                                estensione = ".*";

                            if (bSottocartelle)
                            {
                                array = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, SearchOption.AllDirectories);
                            }
                            else
                            {
                                array = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, SearchOption.TopDirectoryOnly);
                            }
                        }
                    }
                }
               
            }
            catch (Exception)
            {
                return null;
            }

            if (array != null)
                return array.ToList();
            else
                return null;
        }

        /// <summary>
        /// Top-level files of the folder, or null on any error.
        /// </summary>
        public static string[] GetFilesFromPath(string pathCartellaCorrente)
        {
            string[] array = null;
            try
            {
                array = Directory.GetFiles(pathCartellaCorrente);
            }
            catch (Exception)
            {
            }
            return array;
        }

        /// <summary>
        /// Text after the last directory separator; a path ending in a separator gives an empty
        /// string.
        /// </summary>
        public static string GetNomeFilesFromPath(string pathfile)
        {
            return System.IO.Path.GetFileName(pathfile);
        }

        /// <summary>
        /// Name without its last extension, so 'doc.pdf.p7m' gives 'doc.pdf'; errors give an empty
        /// string.
        /// </summary>
        public static string GetNomeFilesFromPathWithoutEst(string pathfile)
        {
            try
            {
                return System.IO.Path.GetFileNameWithoutExtension(pathfile);
            }
            catch (Exception)
            {
                return "";
            }
        }

        /// <summary>
        /// Deletes a folder with all its contents under conditional impersonation; every error,
        /// including a missing folder, is ignored.
        /// </summary>
        public static void DeletePath(string pathfile, bool bImpersonator)
        {
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    System.IO.Directory.Delete(pathfile, true);
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            System.IO.Directory.Delete(pathfile, true);
                        }
                    }
                }   
            }
            catch (Exception)
            {
                //not used
            }
        }

        /// <summary>
        /// Deletes the files of a folder and then its subfolders, keeping the folder itself.
        /// Subfolders are deleted without recursion, so a non-empty one throws; the catch then ends
        /// the method silently and later entries stay in place.
        /// </summary>
        public static void GetDeleteAllFilesInPath(string pathfile, bool bImpersonator)
        {
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    DirectoryInfo di = new DirectoryInfo(pathfile);
                    foreach (FileInfo file in di.GetFiles())
                    {
                        file.Delete();
                    }
                    foreach (DirectoryInfo subDirectory in di.GetDirectories())
                    {
                        subDirectory.Delete();
                    }
                }
                else
                {
                    Impersonator imp = new Impersonator();
                    if (imp.bUtenteValido)
                    {
                        DirectoryInfo di = new DirectoryInfo(pathfile);
                        foreach (FileInfo file in di.GetFiles())
                        {
                            file.Delete();
                        }
                        foreach (DirectoryInfo subDirectory in di.GetDirectories())
                        {
                            subDirectory.Delete();
                        }
                    }
                    imp.Dispose();
                }              
            }
            catch
            {
                //not used
            }
        }

        /// <summary>
        /// Ensures the path ends with a backslash so a file name can be appended directly:
        /// 'D:\Arch' becomes 'D:\Arch\', and an empty string becomes '\'.
        /// </summary>
        public static string QualifyPath(string sPath)
        {
            if (sPath.EndsWith(@"\"))
            {
                return sPath;
            }

            return sPath + @"\";
        }

        /// <summary>
        /// Tests write access by creating a randomly named file with DeleteOnClose, which the
        /// system removes when the handle closes; any failure means the folder is not writable.
        /// </summary>
        public static bool IsDirectoryWritable(string dirPath)
        {
            try
            {
                using (FileStream fs = System.IO.File.Create(Path.Combine(dirPath, Path.GetRandomFileName()), 1, FileOptions.DeleteOnClose))
                { 
                }

                return true;
            }
            catch
            {
            }

            return false;
        }

        /// <summary>
        /// Directory.Exists under conditional impersonation. With impersonation active, ExistsPath
        /// opens a second Impersonator inside this one. Errors are logged and give false.
        /// </summary>
        public static bool EsistenzaCartella(string path, bool bImpersonator = false)
        {
            bool bOK = false;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    bOK = ExistsPath(path, bImpersonator);
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {            
                        if (imp.bUtenteValido)
                        {
                            bOK = ExistsPath(path, bImpersonator);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "EsistenzaCartella");
                return false;
            }
            return bOK;
        }

        /// <summary>
        /// Directory.Exists, run under its own Impersonator when asked.
        /// </summary>
        private static bool ExistsPath(string path, bool bImpersonator)
        {
            bool bOK = false;

            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                bOK = System.IO.Directory.Exists(path);
            }
            else
            {
                using (Impersonator imp = new Impersonator())
                {
                    if (imp.bUtenteValido)
                    {
                        bOK = System.IO.Directory.Exists(path);
                    }
                }
            }
            
            return bOK;
        }

        /// <summary>
        /// Elimina la cartella indicata se esistente e la ricrea vuota.
        /// </summary>
        public static bool CreaCartellaEliminaSeEsistente(string percorsoBase, string cartellaDaCreare, bool bImpersonator)
        {
            // Recreates a folder empty: an existing one is deleted recursively and then created
            // again through CreaCartellaSeInesistente. The delete does not run under
            // impersonation, and its errors reach the caller.
            string pathCompleto = percorsoBase + @"\" + cartellaDaCreare;

            if (EsistenzaCartella(pathCompleto, bImpersonator))
            {
                DirectoryInfo dir = new DirectoryInfo(pathCompleto);
                dir.Delete(true);
                dir.Refresh();
            }

            return CreaCartellaSeInesistente(percorsoBase, cartellaDaCreare, bImpersonator);
        }

        /// <summary>
        /// Crea la cartella indicata nel percorso base se non esiste.
        /// </summary>
        public static bool CreaCartellaSeInesistente(string percorsoBase, string cartellaDaCreare, bool bImpersonator = false)
        {
            // Creates 'percorsoBase\cartellaDaCreare' when it does not exist. The base folder must
            // already exist; otherwise an error naming it is logged and false is returned. A final
            // existence check decides success, so an invalid impersonated user, which silently
            // skips the creation, is reported as a failed creation.
            try
            {
                string pathCompleto = percorsoBase + @"\" + cartellaDaCreare;

                if (!EsistenzaCartella(percorsoBase, bImpersonator))
                {
                    Utility.ClsException.GestException(Utility.enumErrore.PathBaseNonTrovato, Utility.enumErrorType.ERRORE, new string[] { percorsoBase });
                    return false;
                }

                if (!EsistenzaCartella(pathCompleto, bImpersonator))
                {
                    SetAttributesNormal(percorsoBase, bImpersonator);

                    if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                    {
                        baseDirectoryCreateDirectory(pathCompleto);
                    }
                    else
                    {
                        using (Impersonator imp = new Impersonator())
                        {
                            if (imp.bUtenteValido)
                            {
                                baseDirectoryCreateDirectory(pathCompleto);
                            }
                        }
                    }
                }

                if (!EsistenzaCartella(pathCompleto, bImpersonator))
                {
                    Utility.ClsException.GestException(Utility.enumErrore.CreazioneCartellaFallita, Utility.enumErrorType.ERRORE, new string[] { pathCompleto });
                    return false;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di creazione della cartella " + cartellaDaCreare + " nel percorso " + percorsoBase + ":" + ex.ToString(), Utility.enumErrorType.ERRORE, "CreaCartellaSeInesistente");
                return false;
            }

            return true;
        }

        /// <summary>
        /// Returns 'pathRelCat\&lt;subfolder number&gt;' once TrovaSottocartellaCategoria has
        /// chosen or created the subfolder and updated the counters; returns null on failure.
        /// </summary>
        private static string TrovaPathDestinazionecategoria_Indicizzazione(string percorsoBase, string pathRelCat, long codCategoria, bool bImpersonator)
        {
            try
            {
                long codiceSottocartellaCategoria = -1;
                string pathCartellaCorrente = string.Empty;

                pathCartellaCorrente = percorsoBase + @"\" + pathRelCat;

                if (!TrovaSottocartellaCategoria(codCategoria, pathCartellaCorrente, out codiceSottocartellaCategoria, bImpersonator))
                {
                    return null;
                }

                return pathRelCat + @"\" + codiceSottocartellaCategoria.ToString();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "TrovaPathDestinazionecategoria_Indicizzazione");
                return null;
            }
        }


        /// <summary>
        /// Ritorna la sottocartella della categoria specificata.
        /// Se la sottocartella corrente è piena ne crea una nuova ed aggiorna i dati della categoria.
        /// </summary>
        private static bool TrovaSottocartellaCategoria(long codCategoria, string pathBaseCategoria, out long codiceSottocartellaCategoria, bool bImpersonator)
        {
            // Picks the category subfolder for the next file from the counters on the category
            // header. While ProgressivoFile is below the configured limit, the current subfolder
            // is used and the counter goes up by one. Otherwise the next subfolder number is
            // created and the counter restarts at 1; either way the header is saved. With a limit
            // of 1000, counter 999 in subfolder 5 stays in 5 with counter 1000, and the next call
            // moves to 6 with counter 1.
            codiceSottocartellaCategoria = -1;

            try
            {
                int? progressivoFile = new int?(-1);
                int? maxFileSuCartInd;
                TestataProspettiva t = null;

                maxFileSuCartInd = Model.DB.Parametri.GetMaxFileIndicizzatiSuCartella();
                // A missing or zero limit is treated as a configuration error, because without it
                // there is no point at which to roll over.
                if (!maxFileSuCartInd.HasValue || (maxFileSuCartInd.HasValue && maxFileSuCartInd == 0))
                {
                    Utility.ClsException.GestException(Utility.enumErrore.ModificareMaxFileIndic, Utility.enumErrorType.ERRORE);
                    return false;
                }

                t = TestataProspettiva.GetByPk(codCategoria);

                if (t == null)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.CatNonTrovata, Utility.enumErrorType.ERRORE, new string[] { ClsFramework.TipoProgramma.ToString() });
                    return false;
                }

                progressivoFile = t.ProgressivoFile;
                codiceSottocartellaCategoria = Convert.ToInt64(t.CartellaCorrente);

                //Gestione cartella
                if (progressivoFile < maxFileSuCartInd)
                {
                    if (!CreaCartellaSeInesistente(pathBaseCategoria, codiceSottocartellaCategoria.ToString(), bImpersonator))
                    {
                        return false;
                    }

                    progressivoFile = progressivoFile + 1;
                    t.ProgressivoFile = progressivoFile;

                    t.Update();
                }
                else
                {
                    codiceSottocartellaCategoria = codiceSottocartellaCategoria + 1;
                    if (!CreaCartellaSeInesistente(pathBaseCategoria, codiceSottocartellaCategoria.ToString(), bImpersonator))
                    {
                        return false;
                    }

                    progressivoFile = 1;
                    t.ProgressivoFile = progressivoFile;
                    t.CartellaCorrente = Convert.ToInt32(codiceSottocartellaCategoria);

                    t.Update();
                }

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di ricerca sottocartella categoria:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "TrovaSottocartellaCategoria");
                return false;
            }
        }
        

        /// <summary>
        /// Thin wrapper that adds its own exception logging around CreaCartellaSeInesistente.
        /// </summary>
        private static bool CreaCartella(string percorsoBase, string cartellaDaCreare, bool bImpersonator)
        {
            try
            {
                //tento di creare la sottocartella categoria
                if (!CreaCartellaSeInesistente(percorsoBase, cartellaDaCreare, bImpersonator))
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di creazione cartella destinazione file:" + ex.ToString(), Utility.enumErrorType.ERRORE, "CreaCartella");
                return false;
            }
        }

        /// <summary>
        /// Creates the category folder and puts the relative destination, including its subfolder,
        /// into pathFinale. pathFinale can be null while the method still returns true, because the
        /// subfolder lookup reports failure as null.
        /// </summary>
        private static bool CreaCartellaDestinazione(string percorsoBase, string cartellaDaCreare, long codCategoria, out string pathFinale, bool bImpersonator)
        {
            pathFinale = string.Empty;

            try
            {
                //tento di creare la sottocartella categoria
                if (!CreaCartellaSeInesistente(percorsoBase, cartellaDaCreare, bImpersonator))
                {
                    return false;
                }

                pathFinale = TrovaPathDestinazionecategoria_Indicizzazione(percorsoBase, cartellaDaCreare, codCategoria, bImpersonator);
                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di creazione cartella destinazione file:" + ex.ToString(), Utility.enumErrorType.ERRORE, "CreaCartellaDestinazione");
                return false;
            }
        }

        /// <summary>
        /// Metodo utilizzato nella deassociazione di file: trova la cartella dei file scollegati dell'utente corrente.
        /// </summary>
        /// <param name="path"></param>
        /// <returns></returns>
        public static bool TrovaCartellaFileDeassociati(out string path, Utility.ClsStrutture.enumTipoScollegamento tipoScollegamento)
        {
            // Reads the current user's unlinked-files folder and checks that it exists. A true
            // result from GetCartellaScollegatiByUtenteCorrente is handled as the error case: err
            // is logged and path stays empty. Empty or missing folders get messages chosen by the
            // unlinking type; other enum values return false without a message.
            path = string.Empty;

            try
            {
                string err = string.Empty;
                string cartella = string.Empty;

                if (Model.DB.EntityDinamica.GetCartellaScollegatiByUtenteCorrente(ClsFramework.Login, out cartella, out err))
                {
                    Utility.ClsException.GestException(err, Utility.enumErrorType.ERRORE, "TrovaCartellaFileDeassociati");
                }
                else
                {
                    path = cartella;
                }

                if (path.Equals(string.Empty))
                {
                    if (tipoScollegamento == Utility.ClsStrutture.enumTipoScollegamento.Cancellazione)
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.PathFileScollegatiNonSpecificato, Utility.enumErrorType.ERRORE);
                    }
                    else if (tipoScollegamento == Utility.ClsStrutture.enumTipoScollegamento.Deassociazione)
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.PathFileDeassociatiNonSpecificato, Utility.enumErrorType.ERRORE);
                    }
                    return false;
                }

                if (!EsistenzaCartella(path, false))
                {
                    if (tipoScollegamento == Utility.ClsStrutture.enumTipoScollegamento.Cancellazione)
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.PathCartellaFileScollegatonEsiste, Utility.enumErrorType.ERRORE);
                    }
                    else if (tipoScollegamento == Utility.ClsStrutture.enumTipoScollegamento.Deassociazione)
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.PathCartellaFileDeassociatinEsiste, Utility.enumErrorType.ERRORE);
                    }
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "TrovaCartellaFileDeassociati");
                return false;
            }
        }


        /// <summary>
        /// Returns the indexed-files base from the first parameter row. An empty collection or an
        /// empty value is an error. A folder that does not exist is logged, but the method still
        /// returns true with the path set.
        /// </summary>
        public static bool TrovaCartellaBaseFileIndicizzati(out string path)
        {
            path = string.Empty;

            try
            {  
                 Parametri_Collection coll = Model.DB.Parametri.GetAllCollection();

                if (coll.Count == 0)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.PathBaseFileIndicizzatiNonImpostato, Utility.enumErrorType.ERRORE);
                    return false;
                }

                path = coll[0].PathBaseFileIndicizzati;

                if (path.Equals(string.Empty))
                {
                    Utility.ClsException.GestException(Utility.enumErrore.PathBaseFileIndicizzatiNonImpostato, Utility.enumErrorType.ERRORE);
                    return false;
                }

                if (!EsistenzaCartella(path, true))
                {
                    Utility.ClsException.GestException(Utility.enumErrore.PathBaseFileIndicizzatiNonTrovata, Utility.enumErrorType.ERRORE);
                }

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "TrovaCartellaBaseFileIndicizzati");
                return false;
            }
            
        }


        /// <summary>
        /// Makes sure the application's 'Log' folder exists. When bOpenInAppend is set, it also
        /// makes sure '&lt;app&gt;\Log\&lt;name&gt;.txt' exists, creating it if needed, and returns
        /// true only in that case. With bOpenInAppend false nothing is created and false is
        /// returned. An empty relative name leaves logFile empty, so File.Open throws and the catch
        /// returns false.
        /// </summary>
        public static bool Log_ApriFileDiLog(string nomeFile_Relativo, long ideFile, bool bOpenInAppend, string nomeFile_Assoluto, bool bVisMsg)
        {
            bool bDone = false;

            try
            {
                string logFile = string.Empty;

                if (!ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "Log", false))
                {
                    if (bVisMsg)
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.PathCartellaLogInesistente, Utility.enumErrorType.ERRORE);
                    }
                }

                if (!nomeFile_Relativo.Equals(string.Empty))
                {
                    // QualifyPath on both parts gives, for example, 'C:\Prog\Log\import.txt' from
                    // 'C:\Prog' and 'import'.
                    logFile = QualifyPath(ClsFramework.PATH_APPLICAZIONE) + QualifyPath("Log") + nomeFile_Relativo + ".txt";
                }

                //La modalità utilizzata abilita sia la scrittura che lettura
                if (bOpenInAppend)
                {
                    if (!System.IO.File.Exists(logFile))
                    {
                        bOpenInAppend = false;
                    }
                    else
                    {
                        // The FileStreams opened here are closed at once, so the file is not kept
                        // locked. nomeFile_Assoluto is a value parameter and
                        // does not reach the caller.
                        System.IO.File.Open(logFile, System.IO.FileMode.Append).Close();
                    }

                    if (!bOpenInAppend)
                    {
                        System.IO.File.Open(logFile, System.IO.FileMode.OpenOrCreate).Close();
                    }

                    nomeFile_Assoluto = logFile;

                    bDone = true;
                }
            }
            catch (Exception ex)
            {
                if (bVisMsg)
                {
                    Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di apertura file di log:" + ex.ToString(), Utility.enumErrorType.ERRORE, "Log_ApriFileDiLog");
                }
            }

            return bDone;
        }


        /// <summary>
        /// Restituisce l'estensione file presente nella stringa di input.
        /// </summary>
        /// <param name="file"></param>
        /// <param name="estensione"></param>
        /// <returns></returns>
        public static bool TrovaEstensione(string file, out string estensione)
        {
           // This overload logs an informational message when the name has no extension.
           return TrovaEstensione(file, out estensione, true);
        }

        /// <summary>
        /// Returns the text after the last dot, lower-cased and including the dot: 'Doc.PDF' gives
        /// '.pdf' and 'a.pdf.p7m' gives '.p7m'. A name without a dot, or ending with a dot, returns
        /// false with an empty extension and logs only when stampaMessaggio is set. Null returns
        /// false silently.
        /// </summary>
        public static bool TrovaEstensione(string file, out string estensione, bool stampaMessaggio)
        {
            estensione = string.Empty;
            try
            {
                if (file == null)
                {
                    return false;
                }

                if (file.Contains(".") && !file.EndsWith("."))
                {
                    string[] splittedPath = file.Split('.');
                    estensione = "." + splittedPath[(splittedPath.Count() - 1)];
                    estensione = estensione.ToLower();
                    return true;
                }
                else
                {
                    if (stampaMessaggio)
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.ErroreFlussoEstensioneDocumento, Utility.enumErrorType.INFORMAZIONE);
                    }
                    return false;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "TrovaEstensione");
                estensione = string.Empty;

                return false;
            }
        }
        
        /// <summary>
        /// Sposta il file a destinazione gestendo il caso di file già esistente a destinazione.
        /// </summary>
        /// <param name="fileDaCopiare"></param>
        /// <param name="pathFileDestinazione"></param>
        /// <returns></returns>
        public static bool DeleteCopiaFile(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator)
        {
             // Replaces the destination with the source and decrypts encrypted sources.
             return DeleteCopiaFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator, true);
        }
        /// <summary>
        /// Same replacement, but the copied file is not decrypted.
        /// </summary>
        public static bool DeleteCopiaFileNochekCripato(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator)
        {
            return DeleteCopiaFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator, false);
        }

        /// <summary>
        /// Moves fileDaCopiare onto pathFileDestinazione, keeping a backup. An existing destination
        /// is first moved to '&lt;dest&gt;.old', then the source is moved in and the backup is
        /// deleted. If moving the source throws, the backup is copied back and removed. MoveFile
        /// deletes through DeleteFile, so thumbnails of the moved files are removed along the way.
        /// Returns false when an exception occurs.
        /// </summary>
        private static bool DeleteCopiaFile(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator,bool CheckCriptafile)
        {
            bool bResult = false;

            // bImpDest is true for Origine or Tutto, and bImpOrig for Destinazione or Tutto. The
            // existence check uses bImpOrig; deleting the backup uses bImpDest.
            bool bImpDest = (_tipoImpersonator == TipoImpersonator.Origine || _tipoImpersonator == TipoImpersonator.Tutto);
            bool bImpOrig = (_tipoImpersonator == TipoImpersonator.Destinazione || _tipoImpersonator == TipoImpersonator.Tutto);

            bool bFileOld = false;

            try
            {
                string tempOld = string.Empty;

                if (EsistenzaFile(pathFileDestinazione, bImpOrig))
                {
                    bFileOld = true;
                    // For example, 'X\doc.pdf' is parked as 'X\doc.pdf.old' while the new file is
                    // moved in.
                    tempOld = pathFileDestinazione + ".old";
                    MoveFile(pathFileDestinazione, tempOld, _tipoImpersonator, CheckCriptafile);
                }

                try
                {
                    MoveFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator, CheckCriptafile);

                    EliminaThumbnail(fileDaCopiare, bImpDest);
                }
                catch (Exception)
                {
                    //rollback
                    if (bFileOld)
                    {
                        ClsGestoreFiles.CopiaFile(tempOld, pathFileDestinazione, _tipoImpersonator, CheckCriptafile);
                        ClsGestoreFiles.DeleteFile(tempOld, bImpDest);
                        EliminaThumbnail(tempOld, bImpDest);
                    }

                    return false;
                }

                if (bFileOld)
                {
                    DeleteFile(tempOld, bImpDest);
                    EliminaThumbnail(tempOld, bImpDest);

                }

                bResult = true;
            }
            catch (Exception)
            {
                bResult = false;
            }

            return bResult;
        }

        /// <summary>
        /// Full path of the folder that contains path; the file does not have to exist. Errors give
        /// an empty string.
        /// </summary>
        public static string FileInfoDirectoryFullName(string path,bool bImpersonator)
        {
            string result;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    FileInfo fileInfo = new System.IO.FileInfo(path);
                    result = fileInfo.Directory.FullName;
                }
                else
                {
                    string strResult = "";
                    Impersonator imp = new Impersonator();
                    if (imp.bUtenteValido)
                    {
                        try
                        {
                            FileInfo fileInfo = new System.IO.FileInfo(path);
                            strResult =  fileInfo.Directory.FullName;
                        }
                        catch (Exception)
                        {
                            //not used
                        }
                    }
                    imp.Dispose();
                    result  = strResult;
                }
            }
            catch (Exception ex)
            {
                // Messaggio di avvertimento
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "FileInfoDirectoryFullName");
                result = "";
            }

            return result;
        }

        /// <summary>
        /// Extension as FileInfo reports it, with the dot and original case, e.g. '.PDF' for
        /// 'a.PDF'. It is empty when there is none or on error.
        /// </summary>
        public static string FileInfoExtension(string path, bool bImpersonator)
        {
            string result;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    FileInfo fileInfo = new System.IO.FileInfo(path);
                    result = fileInfo.Extension;
                }
                else
                {
                    string strResult = "";
                    Impersonator imp = new Impersonator();

                    if (imp.bUtenteValido)
                    {
                        try
                        {
                            FileInfo fileInfo = new System.IO.FileInfo(path);
                            strResult = fileInfo.Extension;
                        }
                        catch (Exception)
                        {
                            //not used
                        }
                    }
                    imp.Dispose();
                    result = strResult;
                }
            }
            catch (Exception ex)
            {
                // Messaggio di avvertimento
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "FileInfoExtension");
                result = "";
            }

            return result;
        }

        /// <summary>
        /// Folder part of the path, computed from the string alone; the impersonation branch only
        /// wraps the call. Errors give an empty string.
        /// </summary>
        public static string PathGetDirectoryName(string path, bool bImpersonator)
        {
            string result;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    result = System.IO.Path.GetDirectoryName(path);
                }
                else
                {
                    string strResult = "";
                    Impersonator imp = new Impersonator();
                    if (imp.bUtenteValido)
                    {
                        try
                        {
                            strResult = System.IO.Path.GetDirectoryName(path);
                        }
                        catch (Exception)
                        {
                            //not used
                        }
                    }
                    imp.Dispose();
                    result = strResult;
                }
            }
            catch (Exception ex)
            {
                // Messaggio di avvertimento
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "PathGetDirectoryName");
                result = "";
            }

            return result;
        }

        /// <summary>
        /// Upper-case extension with the dot, e.g. '.PDF' for 'doc.pdf', unlike TrovaEstensione,
        /// which lower-cases.
        /// </summary>
        public static string GetExtensionFile(string path, bool bImpersonator)
        {
            string result;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    result = System.IO.Path.GetExtension(path).ToUpper();
                }
                else
                {
                    string strResult = "";
                    Impersonator imp = new Impersonator();
                    if (imp.bUtenteValido)
                    {
                        try
                        {
                            strResult = System.IO.Path.GetExtension(path).ToUpper();
                        }
                        catch (Exception)
                        {
                            //not used
                        }
                    }
                    imp.Dispose();
                    result = strResult;
                }
            }
            catch (Exception ex)
            {
                // Messaggio di avvertimento
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "GetExtensionFile");
                result = "";
            }

            return result;
        }

        /// <summary>
        /// Top-level files of path. Listing errors are swallowed and give null, as does an invalid
        /// impersonated user.
        /// </summary>
        public static string[] GetFilesDirectories(string path, bool bImpersonator = false)
        {
            string[] result = null;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    try
                    {
                        result = System.IO.Directory.GetFiles(path);
                    }
                    catch (Exception) { }
                }
                else
                {
                    Impersonator imp = new Impersonator();
                    if (imp.bUtenteValido)
                    {
                        try
                        {
                            result = System.IO.Directory.GetFiles(path);
                        }
                        catch (Exception) { }
                    }
                    imp.Dispose();
                }
            }
            catch (Exception ex)
            {
                // Messaggio di avvertimento
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "GetFilesDirectories");
            }

            return result;
        }

        /// <summary>
        /// Pattern-based listing with the caller's search option; returns null on error or with an
        /// invalid impersonated user.
        /// </summary>
        public static string[] GetFilesDirectories(string path, string searchPattern, System.IO.SearchOption searchOption, bool bImpersonator = false)
        {
            string[] result = null;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    try
                    {
                        result = System.IO.Directory.GetFiles(path, searchPattern, searchOption);
                    }
                    catch (Exception) { }
                }
                else
                {
                    Impersonator imp = new Impersonator();
                    if (imp.bUtenteValido)
                    {
                        try
                        {
                            result = System.IO.Directory.GetFiles(path, searchPattern, searchOption);
                        }
                        catch (Exception) { }
                    }
                    imp.Dispose();
                }
            }
            catch (Exception ex)
            {
                // Messaggio di avvertimento
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "GetFilesDirectories");
            }

            return result;
        }

        /// <summary>
        /// Immediate subfolders. An error is logged in the non-impersonated branch and ignored in
        /// the impersonated one; both give null.
        /// </summary>
        public static string[] GetSubDirectories(string path, bool bImpersonator = false)
        {
            string[] result = null;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    result = System.IO.Directory.GetDirectories(path);
                }
                else
                {
                    Impersonator imp = new Impersonator();
                    if (imp.bUtenteValido)
                    {
                        try
                        {
                            result = System.IO.Directory.GetDirectories(path);
                        }
                        catch (Exception) { }
                    }
                    imp.Dispose();
                }
            }
            catch (Exception ex)
            {
                // Messaggio di avvertimento
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "GetSubDirectories");
            }

            return result;
        }


        /// <summary>
        /// Renames within the same folder, because newname is combined with the source folder. A
        /// missing source does nothing. An existing target is deleted first, so the rename
        /// overwrites it.
        /// </summary>
        private static void RenameFile(string pathFile, string newname)
        {
            string file2 = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(pathFile), newname);
            if (!System.IO.File.Exists(pathFile))
            {
                return;
            }
            if (System.IO.File.Exists(file2))
            {
                System.IO.File.Delete(file2);
            }
            System.IO.File.Move(pathFile, file2);
        }

        /// <summary>
        /// Conditional-impersonation wrapper. Any exception yields false, and an invalid
        /// impersonated user does nothing and returns true.
        /// </summary>
        public static bool RenameFile(string pathFile, string newname, bool bImpersonator)
        {
            try
            {
                bool bReturn = true;
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    RenameFile(pathFile, newname);
                }
                else
                {
                    Impersonator impersonatore = new Impersonator();

                    if (impersonatore.bUtenteValido)
                    {
                        try
                        {
                            RenameFile(pathFile, newname);
                        }
                        catch (Exception)
                        {
                            bReturn = false;
                        }
                    }
                    impersonatore.Dispose();
                }
                return bReturn;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Recursive delete. Errors are logged when not impersonating and ignored silently when
        /// impersonating.
        /// </summary>
        public static void DeleteDirectory(string path, bool bImpersonator)
        {
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    System.IO.Directory.Delete(path, true);
                }
                else
                {
                    using(Impersonator imp = new Impersonator())
                    {            
                        if (imp.bUtenteValido)
                        {
                            try
                            {
                                System.IO.Directory.Delete(path, true);
                            }
                            catch { }
                        }
                    }
                }   
            }
            catch (Exception ex)
            {
                // Messaggio di avvertimento
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "DeleteDirectory");
            }
        }
        /// <summary>
        /// Sets every file in the tree to Normal, handling subfolders first; folder attributes are
        /// not changed. The first error stops the walk silently.
        /// </summary>
        public static void CancellaAttributiFile(string percorsoCartella)
        {
            try
            {
                if (Directory.Exists(percorsoCartella))
                {
                    string[] directories = Directory.GetDirectories(percorsoCartella);

                    foreach (string directory in directories)
                    {
                        CancellaAttributiFile(directory);
                    }
                    string[] files = Directory.GetFiles(percorsoCartella);

                    foreach (string file in files)
                    {
                        File.SetAttributes(file, FileAttributes.Normal);
                    }
                }   
            }
            catch
            {
                //Not used
            }
        }

        /// <summary>
        /// Procedura di cancellazione file
        /// </summary>
        /// <param name="file"></param>
        /// <param name="bImpersonator"></param> :true in caso di impersonificazione (utilizzato con le chiavi GestDoc) solo per la lettura del file
        /// <returns></returns>
        public static bool DeleteFile(string file, bool bImpersonator = false)
        {
            // Deletes a file together with its thumbnail. A missing file returns true without
            // doing anything, so callers can delete unconditionally. Attributes are reset first so
            // read-only files can be removed. Errors are logged and give false. Called on a
            // thumbnail path, it looks for a '_thumb_thumb' file, finds none and stops, which
            // bounds the recursion through EliminaThumbnail.
            try
            {
                if (EsistenzaFile(file, bImpersonator))
                {
                    SetAttributesNormal(file, bImpersonator);

                    if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                    {
                        File.Delete(file);
                    }
                    else
                    {
                        Impersonator imp = new Impersonator();
                        if (imp.bUtenteValido)
                        {
                            File.Delete(file);
                        }
                        imp.Dispose();
                    }

                    // Keeps the thumbnail in step with the document: deleting 'doc.pdf' also
                    // removes 'doc_thumb.jpg'.
                    EliminaThumbnail(file, bImpersonator);
                }

                return true;
            }
            catch (System.Exception ex)
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "DeleteFile");
                return false;
            }
        }
        
        /// <summary>
        /// Restituisce nel nomeFile il nome del file in funzione del path in input
        /// </summary>
        /// <param name="path">Path da esaminare</param>
        /// <returns></returns>
        public static bool TrovaNomeFileInPath(string path, out string nomeFile)
        {
            // Takes the last backslash-separated segment, so 'D:\Arch\doc.pdf' gives 'doc.pdf'.
            // Forward slashes are not split, and a trailing backslash gives an empty name. A null
            // path is logged and returns false.
            try
            {
                string[] seg = path.Split('\\');
                nomeFile = seg[seg.Count() - 1];
                return true;
            }
            catch (System.Exception ex)
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di ricerca nome file in path:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "TrovaNomeFileInPath");
                nomeFile = string.Empty;
                return false;
            }
        }

        /// <summary>
        /// Elimina la cartella indicata con tutto il suo contenuto
        /// </summary>
        /// <param name="path"></param>
        public static void DeleteDirectory(string path)
        {
            // Recursive delete without impersonation; errors are logged.
            try
            {
                System.IO.Directory.Delete(path, true);
            }
            catch (System.Exception ex)
            {
                // Messaggio di avvertimento
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "DeleteDirectory");
            }
        }

        /// <summary>
        /// Returns true if the file is not accessible
        /// </summary>
        /// <param name="fileName"></param>
        /// <returns></returns>
        public static bool IsFileInUso(string fileName)
        {
            // Tries an exclusive read open; an IOException such as a sharing violation means the
            // file is in use. A missing file also returns true, because FileNotFoundException
            // derives from IOException. Access-denied errors are not caught and reach the caller.
            Stream s = null;

            try
            {
                s = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.None);
                return false;
            }
            catch (IOException)
            {
                return true;
            }
            finally
            {
                if (s != null)
                {
                    s.Close();
                    s.Dispose();
                }
            }
        }

        /// <summary>
        /// True when the lower-cased path contains the indexed base, the signed-files base or the
        /// signed-batches base, by plain substring match.
        /// </summary>
        public static bool UseImpersonate(string path)
        {
            string lower = path.ToLower();

            string strpathBaseFileIndicizzati = Model.DB.Parametri.GetPathBaseFileIndicizzati().ToLower();
            if (lower.Contains(strpathBaseFileIndicizzati))
            {
                return true;
            }
            string strpathBaseFileFirmati = Model.DB.ASFD_Parametri.GetPathBaseFileFirmati().ToLower();
            if (lower.Contains(strpathBaseFileFirmati))
            {
                return true;
            }
            string strpathBaseLottiFirmati = Model.DB.ASFD_Parametri.GetPathBaseLottiFirmati().ToLower();
            if (lower.Contains(strpathBaseLottiFirmati))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Reads all lines under conditional impersonation; the content is not decrypted.
        /// </summary>
        public static List<string> ReadAllLinesFromfile(string pathFile, bool bImpersonator)
        {
            string[] temp = null;
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                temp = System.IO.File.ReadAllLines(pathFile);
                return temp.ToList();
            }
            Impersonator imp = new Impersonator();
            if (imp.bUtenteValido)
            {
                temp = System.IO.File.ReadAllLines(pathFile);
            }
            imp.Dispose();
            return temp.ToList();
        }

        /// <summary>
        /// Sposta il file nel percorso indicato
        /// </summary>
        /// <param name="file">Path del file da spostare</param>
        /// <param name="cartellaDestinazione">Cartella di destinazione del file</param>
        /// <returns></returns>
        public static bool SpostaFile(string file, string cartellaDestinazione, ref string msgErrore)
        {
            // Moves the file into cartellaDestinazione, keeping its name. File.Move fails when
            // that name already exists there, and the exception text goes to msgErrore.
            try
            {
                System.IO.File.Move(file, System.IO.Path.Combine(cartellaDestinazione, System.IO.Path.GetFileName(file)));
                return true;
            }
            catch (System.Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Scrive il file di testo nella path indicata
        /// </summary>
        /// <param name="cartella">Directory di destinazione</param>
        /// <param name="nomeFile">Nome del file da creare</param>
        /// <param name="text">Testo da scrivere nel file</param>
        /// <param name="bApriFile">True se si vuole aprire automaticamente il file creato</param>
        /// <param name="msgErrore">Messaggio di eccezione in caso di errore di scrittura</param>
        /// <returns></returns>
        public static bool ScriviFile(string cartella, string nomeFile, string text, bool bApriFile, ref string msgErrore)
        {
            // Overwrites the file with UTF-8 text, including a byte order mark, and opens it with
            // the program associated with its type when asked.
            try
            {
                System.IO.File.WriteAllText(System.IO.Path.Combine(cartella, nomeFile), text, Encoding.UTF8);
                if (bApriFile)
                    System.Diagnostics.Process.Start(System.IO.Path.Combine(cartella, nomeFile));
                return true;
            }
            catch (System.Exception ex)
            {
               msgErrore = ex.ToString();
               return false;
            }
        }

        /// <summary>
        /// Scrive il file di testo nella path indicata
        /// </summary>
        /// <param name="cartella">Directory di destinazione</param>
        /// <param name="nomeFile">Nome del file da creare</param>
        /// <param name="text">Testo da scrivere nel file</param>
        /// <param name="bApriFile">True se si vuole aprire automaticamente il file creato</param>
        /// <param name="msgErrore">Messaggio di eccezione in caso di errore di scrittura</param>
        /// <param name="bCreaFile">Crea o crea in append nel caso il file sia presente</param>
        /// <returns></returns>
        public static bool ScriviFile(string cartella, string nomeFile, string text, bool bApriFile, bool bCreaFile, ref string msgErrore)
        {
            // Appends when the file exists and bCreaFile is false; a missing file is always
            // created.
            try
            {
                string nomeCompleto = System.IO.Path.Combine(cartella, nomeFile);

                if (!System.IO.File.Exists(nomeCompleto))
                    bCreaFile = true;

                if (bCreaFile)
                    System.IO.File.WriteAllText(nomeCompleto, text, Encoding.UTF8);
                else
                    System.IO.File.AppendAllText(nomeCompleto, text, Encoding.UTF8);

                if (bApriFile)
                    System.Diagnostics.Process.Start(System.IO.Path.Combine(cartella, nomeFile));
                return true;
            }
            catch (System.Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Move that also decrypts encrypted sources at the destination.
        /// </summary>
        public static bool MoveFile(string fileOrigine, string pathFileDestinazione, TipoImpersonator _tipoImpersonator)
        {
            return MoveFile(fileOrigine, pathFileDestinazione, _tipoImpersonator, true);
        }

        /// <summary>
        /// A move is a copy followed by a delete. The source is removed only after CopiaFile
        /// succeeds, so a failed copy leaves it in place. The delete goes through DeleteFile, which
        /// also removes the source thumbnail, and it is impersonated for Origine or Tutto.
        /// </summary>
        private static bool MoveFile(string fileOrigine, string pathFileDestinazione, TipoImpersonator _tipoImpersonator, bool bChekCriptato)
        {
            bool bReturn = CopiaFile(fileOrigine, pathFileDestinazione, _tipoImpersonator,bChekCriptato);

            if (bReturn)
            {
                bool bImpUtil = _tipoImpersonator == TipoImpersonator.Origine || _tipoImpersonator == TipoImpersonator.Tutto;
                DeleteFile(fileOrigine, bImpUtil);
            }

            return bReturn;
        }

        /// <summary>
        /// Reads the whole file, with no minimum buffer size.
        /// </summary>
        public byte[] LoadStreamFromfile(string pathFile, bool bImpersonator = false)
        {
            return LoadStreamFromfile(pathFile, bImpersonator, 0);
        }

        /// <summary>
        /// Deletes an existing destination and its thumbnail before copying, then copies and
        /// decrypts encrypted sources; any failure gives false.
        /// </summary>
        public static bool CopiaFileDeleteDest(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator = TipoImpersonator.Nessuno)
        {

            try
            {
                bool bImpersonator = _tipoImpersonator == TipoImpersonator.Destinazione || _tipoImpersonator == TipoImpersonator.Tutto;

                if (EsistenzaFile(pathFileDestinazione, bImpersonator))
                {

                    DeleteFile(pathFileDestinazione, bImpersonator);
                }

                try
                {
                    if (!CopiaFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator))
                    {
                        return false;
                    }
                }
                catch
                {
                  return false;
                }
                
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Overwrites the file with the given bytes under conditional impersonation. It returns
        /// true even when an invalid impersonated user skipped the write.
        /// </summary>
        public static bool FileWriteAllBytes(byte[] _file, string pathNomeFile, bool bImpersonator, ref string strErrore)
        {
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    System.IO.File.WriteAllBytes(pathNomeFile, _file);
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            System.IO.File.WriteAllBytes(pathNomeFile, _file);
                        }
                    }
                }

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Decrypts a file in place: it reads the file, decrypts the bytes with
        /// ClsEncryptionSecurity.DecryptByte, deletes the file and writes the plain bytes to the
        /// same path. Impersonation applies when the type covers the destination and security is
        /// enabled. Errors go to strErrore.
        /// </summary>
        private static bool DecriptaFile(string Pathfile, TipoImpersonator _tipoImpersonator, ref string strErrore)
        {
            try
            {
                bool bImpersonator = false;

                if (_tipoImpersonator == TipoImpersonator.Destinazione || _tipoImpersonator == TipoImpersonator.Tutto)
                {
                    if (ClsFramework.SicurezzaAbilitata)
                    {
                        bImpersonator = true;
                    }
                }

                ClsGestoreFiles mf = new ClsGestoreFiles();
                byte[] criptedByte = mf.LoadStreamFromfile(Pathfile, bImpersonator);

                byte[] decriptedByte = null;

                if (!ClsEncryptionSecurity.DecryptByte(criptedByte, ref decriptedByte, ref strErrore))
                {
                    return false;
                }

                // The file is deleted before the plain bytes are written back to the same path.
                // DeleteFile also resets attributes and removes the file's thumbnail.
                if (!DeleteFile(Pathfile, bImpersonator))
                {
                    strErrore = "Errore nella cancellazione del file: " + Pathfile;
                    return false;
                }

                if (!FileWriteAllBytes(decriptedByte, Pathfile, bImpersonator, ref strErrore))
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
            
        }

        /// <summary>
        /// Copia file senza decriptarlo, sovrascrivendo l'eventuale file esistente a destinazione.
        /// </summary>
        /// <param name="fileDaCopiare"></param>
        /// <param name="pathFileDestinazione"></param>
        /// <returns></returns>
        public static bool CopiaFileNoDecript(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator)
        {
            // Copies the bytes exactly as stored, overwriting the destination, with impersonation
            // on the side named by the type. Nessuno, or security off, uses a plain File.Copy, and
            // Tutto copies inside one Impersonator. Origine reads impersonated and writes as the
            // process user; Destinazione reads as the process user and writes impersonated. Any
            // error is logged as 'not found or unreachable' and returns false.
            try
            {
                bool bImpersonator = false;
                byte[] leggi = null;

                if (_tipoImpersonator == TipoImpersonator.Origine || _tipoImpersonator == TipoImpersonator.Tutto)
                {
                    bImpersonator = true;
                }

                if (!ClsFramework.SicurezzaAbilitata)
                {
                    bImpersonator = false;
                }

                // Source attributes are reset first. File.Copy carries attributes to the copy, so
                // a read-only source would give a read-only destination that later overwrites fail
                // on.
                SetAttributesNormal(fileDaCopiare, bImpersonator);

                if (_tipoImpersonator == TipoImpersonator.Nessuno || !ClsFramework.SicurezzaAbilitata)
                {
                    System.IO.File.Copy(fileDaCopiare, pathFileDestinazione, true);
                }
                else
                {
                    if (_tipoImpersonator == TipoImpersonator.Tutto)
                    {
                        //verifica esistenza Impersonator
                        using(Impersonator imp = new Impersonator())
                        {            
                            if (imp.bUtenteValido)
                            {
                                System.IO.File.Copy(fileDaCopiare, pathFileDestinazione, true);
                            }
                        }
                        
                    }
                    else if (_tipoImpersonator == TipoImpersonator.Origine)
                    {
                        // FileReadAllBytesNoDecript returns null when the impersonated read fails,
                        // which ends the copy with false.
                        leggi = FileReadAllBytesNoDecript(fileDaCopiare, true);
                        if (leggi != null)
                        {
                            System.IO.File.WriteAllBytes(pathFileDestinazione, leggi);
                        }
                        else
                        {
                            return false;
                        }
                    }
                    else if (_tipoImpersonator == TipoImpersonator.Destinazione)
                    {
                        leggi = FileReadAllBytesNoDecript(fileDaCopiare, false);

                        using (Impersonator imp = new Impersonator())
                        {
                            if (imp.bUtenteValido)
                            {
                                System.IO.File.WriteAllBytes(pathFileDestinazione, leggi);
                            }
                        }
                    }
                }
                return true;
            }
            catch
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + " File non trovato o non raggiungibile" + Environment.NewLine + " File da copiare: '" + fileDaCopiare + "' File destinazione: '" + pathFileDestinazione + "'", Utility.enumErrorType.ERRORE, "CopiaFileNoDecript");
                return false;
            }
        }

        /// <summary>
        /// Reads a file into a byte array and decrypts it when ChekFileCriptato marks it as
        /// encrypted. The buffer is the larger of the file length and a non-zero MaxLeght: a
        /// 1,000-byte file with MaxLeght 4,096 gives 4,096 bytes, the last 3,096 of them zero.
        /// Returns null when decryption fails. A missing file throws to the caller.
        /// </summary>
        public byte[] LoadStreamFromfile(string pathFile, bool bImpersonator, Int32 MaxLeght)
        {
            byte[] result = null;

            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                FileStream fs1 = new FileStream(pathFile, FileMode.Open, FileAccess.Read);

                long fs1Len = fs1.Length;
                if (MaxLeght != 0 && MaxLeght > fs1Len)
                {
                    fs1Len = MaxLeght;
                }

                result = new byte[fs1Len]; //creo un buffer che ha la dimensione del mio file
                fs1.Read(result, 0, (int)fs1.Length); //leggi il file
                fs1.Dispose();
                fs1.Close();
            }    
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    FileStream fs = new FileStream(pathFile, FileMode.Open, FileAccess.Read);

                    long fsLen = fs.Length;
                    if (MaxLeght != 0 && MaxLeght > fsLen)
                    {
                        fsLen = MaxLeght;
                    }

                    result = new byte[fsLen]; //creo un buffer che ha la dimensione del mio file
                    fs.Read(result, 0, (int)fs.Length); //leggi il file
                    fs.Dispose();
                    fs.Close();
                }
                imp.Dispose();
            }

            // Decryption is decided by path and name, not by content: an 'ENCR_' name under an
            // archive base.
            if (ChekFileCriptato(pathFile))
            {
                //decritto il file letto
                byte[] decripted = null;
                string strErrore = "";
                if (!ClsEncryptionSecurity.DecryptByte(result, ref decripted, ref strErrore))
                {
                    return null;
                }

                result = decripted;
            }
            return result;
        }
        /// <summary>
        /// Copia file gestendo l'errore nel caso di file esistente a destinazione.
        /// </summary>
        /// <param name="NomefileDaCopiare"></param>
        /// <param name="CartellaFileDestinazione"></param>
        /// <param name="NomeFileNew"></param>
        /// <returns></returns>
        public static bool CopiaFile(string NomefileDaCopiare, string CartellaFileDestinazione, out string NomeFileNew, TipoImpersonator _tipoImpersonator)
        {
            // Copies into a folder keeping the file name, and decrypts encrypted sources.
            return CopiaFile(NomefileDaCopiare, CartellaFileDestinazione, out NomeFileNew, _tipoImpersonator, true);
        }
        /// <summary>
        /// Copia file gestendo l'errore nel caso di file esistente a destinazione.
        /// </summary>
        /// <param name="NomefileDaCopiare"></param>
        /// <param name="CartellaFileDestinazione"></param>
        /// <param name="NomeFileNew"></param>
        /// <returns></returns>
        public static bool CopiaFile(string NomefileDaCopiare, string CartellaFileDestinazione, out string NomeFileNew, TipoImpersonator _tipoImpersonator, bool bchekCriptato)
        {
            // NomeFileNew returns the full destination path, e.g. 'D:\Out\doc.pdf' for
            // 'X:\a\doc.pdf' copied into 'D:\Out'.
            NomeFileNew = "";

            try
            {
                NomeFileNew = System.IO.Path.Combine(CartellaFileDestinazione, System.IO.Path.GetFileName(NomefileDaCopiare));
                return CopiaFile(NomefileDaCopiare, NomeFileNew, _tipoImpersonator, bchekCriptato);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "CopiaFile");
                return false;
            }
        }
        /// <summary>
        /// Copia file con un nuovo nome nella cartella di destinazione.
        /// </summary>
        /// <param name="NomefileDaCopiare"></param>
        /// <param name="CartellaFileDestinazione"></param>
        /// <param name="NomeFileNew"></param>
        /// <returns></returns>
        public static bool CopiaFileASNewName(string NomefileDaCopiare, string CartellaFileDestinazione, string NomeFileNew, TipoImpersonator _tipoImpersonator,bool bchekCriptato)
        {
            // Copies into a folder under a new name; the parameter is turned into the full
            // destination path only inside this method.
            try
            {
                NomeFileNew = System.IO.Path.Combine(CartellaFileDestinazione, NomeFileNew);
                return CopiaFile(NomefileDaCopiare, NomeFileNew, _tipoImpersonator, bchekCriptato);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + ex.ToString(), Utility.enumErrorType.ERRORE, "CopiaFileASNewName");
                return false;
            }
        }
        /// <summary>
        /// Copia file a destinazione senza visualizzare messaggi.
        /// </summary>
        /// <param name="file"></param>
        /// <param name="pathDestinazione"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public static bool CopiaFileNoMsgVideo(string file, string pathDestinazione, ref string msgErrore)
        {
            // Plain File.Copy without overwrite or impersonation. An existing destination makes it
            // fail, and the exception text goes to msgErrore instead of being logged.
            try
            {
                System.IO.File.Copy(file, pathDestinazione);

                return true;
            }
            catch (FileNotFoundException ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
            catch (System.Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Copia file gestendo l'errore nel caso di file esistente a destinazione.
        /// </summary>
        /// <param name="fileDaCopiare"></param>
        /// <param name="pathFileDestinazione"></param>
        /// <returns></returns>
        public static bool CopiaFile(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator = TipoImpersonator.Nessuno)
        {
            // Defaults to no impersonation and decrypts encrypted sources.
            return CopiaFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator, true);
        }
        /// <summary>
        /// Copia file gestendo l'errore nel caso di file esistente a destinazione.
        /// </summary>
        /// <param name="fileDaCopiare"></param>
        /// <param name="pathFileDestinazione"></param>
        /// <returns></returns>
        public static bool CopiaFile(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator,bool bChekCriptato)
        {
            // Copies the raw bytes with CopiaFileNoDecript. When decryption is requested and the
            // source is an encrypted archive file, the destination is then decrypted in place,
            // whatever its name. For example, copying 'D:\Arch\Cartella
            // Indicizzati\Categoria_3\1\ENCR_doc.pdf' to 'C:\Tmp\doc.pdf' leaves a readable plain
            // file.
            try
            {
                bool bRet = CopiaFileNoDecript(fileDaCopiare, pathFileDestinazione, _tipoImpersonator);
                
                //verifico se il file è stato criptato, in tal caso lo decritto.
                if (!bChekCriptato || ! bRet)
                {
                    return bRet;
                }

                if (!ChekFileCriptato(fileDaCopiare))
                {
                   return bRet;
                }

                string strErrore="";

                if (!DecriptaFile(pathFileDestinazione, _tipoImpersonator, ref strErrore))
                {
                    Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + " File non trovato o non raggiungibileFile da copiare: '" + fileDaCopiare + "' File destinazione: '" + pathFileDestinazione + "'  Errore: "+strErrore, Utility.enumErrorType.ERRORE, "CopiaFile");
                    return false;
                }

                return true;
            }
            catch
            {
                Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + " File non trovato o non raggiungibileFile da copiare: '" + fileDaCopiare + "' File destinazione: '" + pathFileDestinazione + "'", Utility.enumErrorType.ERRORE, "CopiaFile");
                return false;
            }
        }

        /// <summary>
        /// Canonical form for prefix checks: resolves the path through Uri and GetFullPath, drops
        /// trailing separators and upper-cases it, so 'd:\arch\' and 'D:\Arch' both become
        /// 'D:\ARCH'. The input must be absolute (drive or UNC), since a relative string makes the
        /// Uri constructor throw.
        /// </summary>
        public static string NormalizePath(string path)
        {
            return Path.GetFullPath(new Uri(path).LocalPath)
                       .TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
                       .ToUpperInvariant();
        }

        /// <summary>
        /// Decides from location and name whether a file is stored encrypted. Its folder must
        /// contain the signed or indexed base (substring match after NormalizePath), its name must
        /// not end in '_thumb' before the extension, and the name must contain 'ENCR_'. With base
        /// 'D:\Arch', 'D:\Arch\Cartella Indicizzati\Categoria_3\1\ENCR_doc.pdf' counts as
        /// encrypted, while 'ENCR_doc_thumb.jpg' in the same folder does not.
        /// </summary>
        public static bool ChekFileCriptato(string filePath)
        {
            // Normalizza le path prima del confronto
            string strpathBaseFileIndicizzati = Model.DB.Parametri.GetPathBaseFileIndicizzati();
            if (!string.IsNullOrEmpty(strpathBaseFileIndicizzati))
                strpathBaseFileIndicizzati = ClsGestoreFiles.NormalizePath(strpathBaseFileIndicizzati);

            string strpathBaseFileFirmati = Model.DB.ASFD_Parametri.GetPathBaseFileFirmati();
            if (!string.IsNullOrEmpty(strpathBaseFileFirmati))
                strpathBaseFileFirmati = ClsGestoreFiles.NormalizePath(strpathBaseFileFirmati);

            // Ottieni la directory del filePath e normalizzala
            string fileDirectory = Path.GetDirectoryName(filePath);
            if (!string.IsNullOrEmpty(fileDirectory))
                fileDirectory = ClsGestoreFiles.NormalizePath(fileDirectory);

            // Verifica se il filePath contiene una delle path di base
            bool isInsideBasePaths = false;
            if (!string.IsNullOrEmpty(strpathBaseFileFirmati) && fileDirectory.Contains(strpathBaseFileFirmati))
                isInsideBasePaths = true;
            if (!string.IsNullOrEmpty(strpathBaseFileIndicizzati) && fileDirectory.Contains(strpathBaseFileIndicizzati))
                isInsideBasePaths = true;

            // Se filePath è al di fuori delle path specificate, restituisci false
            if (!isInsideBasePaths)
                return false;

            // Le anteprime (nome che termina con "_thumb") non sono criptate
            string fileName = Path.GetFileName(filePath);
            string fileNameWoutExt = Path.GetFileNameWithoutExtension(fileName);
            // The length test requires more than six characters, so a name that is exactly
            // '_thumb' is not treated as a thumbnail.
            if (!String.IsNullOrEmpty(fileNameWoutExt) && fileNameWoutExt.Length > 6)
            {
                string ultim6Char = fileNameWoutExt.Substring(fileNameWoutExt.Length - 6, 6);
                if (ultim6Char == "_thumb")
                    return false;
            }

            // Controlla il nome del file e decide se è criptato
            return fileName.Contains("ENCR_");
        }

        /// <summary>
        /// Applies only the location test of ChekFileCriptato: true when the file's folder lies
        /// under the signed or indexed base.
        /// </summary>
        public static bool ChekFileImpersonate(string filePath)
        {
            // Normalizza le path prima del confronto
            string strpathBaseFileIndicizzati = Model.DB.Parametri.GetPathBaseFileIndicizzati();
            if (!string.IsNullOrEmpty(strpathBaseFileIndicizzati))
                strpathBaseFileIndicizzati = ClsGestoreFiles.NormalizePath(strpathBaseFileIndicizzati);

            string strpathBaseFileFirmati = Model.DB.ASFD_Parametri.GetPathBaseFileFirmati();
            if (!string.IsNullOrEmpty(strpathBaseFileFirmati))
                strpathBaseFileFirmati = ClsGestoreFiles.NormalizePath(strpathBaseFileFirmati);

            // Ottieni la directory del filePath e normalizzala
            string fileDirectory = Path.GetDirectoryName(filePath);
            if (!string.IsNullOrEmpty(fileDirectory))
                fileDirectory = ClsGestoreFiles.NormalizePath(fileDirectory);

            // Verifica se il filePath contiene una delle path di base
            bool rValue = false;
            if (!string.IsNullOrEmpty(strpathBaseFileFirmati) && fileDirectory.Contains(strpathBaseFileFirmati))
                rValue = true;
            if (!string.IsNullOrEmpty(strpathBaseFileIndicizzati) && fileDirectory.Contains(strpathBaseFileIndicizzati))
                rValue = true;

            return rValue;
        }

        /// <summary>
        /// Legge da file e restituisce l'array di byte, decriptandolo se necessario.
        /// </summary>
        /// <param name="pathNomeFile"></param>
        /// <param name="bImpersonator"></param> :true in caso di impersonificazione (utilizzato con le chiavi GestDoc)
        /// <returns></returns>
        public static byte[] FileReadAllBytes(string pathNomeFile, bool bImpersonator)
        {
            // Reads a whole file under conditional impersonation and decrypts it when
            // ChekFileCriptato marks it; a decryption failure returns null. Without impersonation
            // a missing file throws. With impersonation, read errors are swallowed and leave the
            // result null.
            byte[] result = null;

            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                result = System.IO.File.ReadAllBytes(pathNomeFile);
            }
            else
            {
                using (Impersonator imp = new Impersonator())
                {
                    if (imp.bUtenteValido)
                    {
                      try
                      {
                        result = System.IO.File.ReadAllBytes(pathNomeFile);
                      }
                      catch {}
                    }
                }
            }

            if (ChekFileCriptato(pathNomeFile))
            {
                //decritto il file letto
                byte[] decripted = null;
                string strErrore = "";
                if (!ClsEncryptionSecurity.DecryptByte(result, ref decripted, ref strErrore))
                {
                    return null;
                }

                result = decripted;

            }
            return result;
        }
        /// <summary>
        /// Legge da file e restituisce l'array di byte senza decriptarlo.
        /// </summary>
        /// <param name="pathNomeFile"></param>
        /// <param name="bImpersonator"></param> :true in caso di impersonificazione (utilizzato con le chiavi GestDoc)
        /// <returns></returns>
        public static byte[] FileReadAllBytesNoDecript(string pathNomeFile, bool bImpersonator)
        {
            // Returns the raw bytes, for copies that must keep the stored encryption. Error
            // handling matches FileReadAllBytes.
            byte[] result = null;

            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                result = System.IO.File.ReadAllBytes(pathNomeFile);
            }
            else
            {
                using (Impersonator imp = new Impersonator())
                {
                    if (imp.bUtenteValido)
                    {
                        try
                        {
                            result = System.IO.File.ReadAllBytes(pathNomeFile);
                        }
                        catch { }
                    }
                }
            }

           return result;
        }
        /// <summary>
        /// Salva stream secondo path assoluto.
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="pathassoluto"></param>
        /// <returns></returns>
        public static bool SalvaFileByPathAssoluto(Stream stream, string pathassoluto, bool bImpersonator, bool bCripta = false)
        {
            // Writes a stream to an absolute path, creating or truncating the file and copying
            // from the start of the stream. With bCripta the content is encrypted first. Under
            // impersonation an invalid user is reported and gives false, whereas most helpers here
            // skip silently. The input stream is not closed.
            try
            {
                if (bCripta)
                {
                    Stream criptedStream = null;
                    string strErrore = "";

                    bool gdrPmoduloAttivo = false;

                    if (!ClsEncryptionSecurity.EncryptFile(stream, ref criptedStream, ref gdrPmoduloAttivo, ref strErrore))
                    {
                        Utility.ClsException.GestException(strErrore, Utility.enumErrorType.ERRORE, "SalvaFileByPathAssoluto");
                        return false;
                    }

                    stream = criptedStream;
                }

                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    using (Stream uploadHandle = System.IO.File.Create(pathassoluto))
                    {
                        CopyStream(stream, uploadHandle);
                    }
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            using (Stream uploadHandle = System.IO.File.Create(pathassoluto))
                            {
                                CopyStream(stream, uploadHandle);
                            }
                        }
                        else
                        {
                            Utility.ClsException.GestException("Utente senza diritti di accesso", Utility.enumErrorType.ERRORE, "SalvaFileByPathAssoluto");
                            return false;
                        }
                    }
                }
                
                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "SalvaFileByPathAssoluto");
            }

            return false;
        }


        /// <summary>
        /// Empties the 'App' scratch folder under the application path; its subfolders are emptied
        /// but kept, and errors are ignored.
        /// </summary>
        public static void ClearApp()
        {
            try
            {
                string folder = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
                if (System.IO.Directory.Exists(folder))
                {
                    clearFolder(folder, false);
                }
            }
            catch
            { }
        }

        /// <summary>
        /// Depth-first: each subfolder's files are set to Normal before the folder itself, ending
        /// with the root folder.
        /// </summary>
        private static void RemoveReadOnlyFlag(System.IO.DirectoryInfo di)
        {
            foreach (System.IO.DirectoryInfo subdir in di.GetDirectories())
            {
                RemoveReadOnlyFlag(subdir);
            }
            foreach (System.IO.FileInfo file in di.GetFiles())
            {
                file.Attributes = System.IO.FileAttributes.Normal;
            }
            di.Attributes = System.IO.FileAttributes.Normal;
        }
        /// <summary>
        /// Clears attributes on the whole tree. The first error stops the walk, and its text is
        /// returned in strErrore.
        /// </summary>
        public static bool RemoveDirectoryReadOnly(string path, ref string strErrore)
        {
            try
            {
                System.IO.DirectoryInfo dir = new System.IO.DirectoryInfo(path);
                RemoveReadOnlyFlag(dir);

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Hashes the file content as read by LoadStreamFromfile, so encrypted archive files are
        /// hashed after decryption and dimensioneByte is the decrypted length. The 16-byte MD5
        /// becomes 32 lower-case hex digits: BitConverter gives 'A1-B2-...', then the dashes are
        /// removed and the letters lower-cased. Failures, including a null read, are logged and
        /// give false.
        /// </summary>
        public static bool GetMD5Checksum(string pathFile, bool impersonator, out string md5checksum, out long dimensioneByte, out string errore)
        {
            errore = string.Empty;
            md5checksum = string.Empty;
            dimensioneByte = 0;
            try
            {
                using (ClsGestoreFiles gestore = new ClsGestoreFiles())
                {
                    byte[] rawBytes = gestore.LoadStreamFromfile(pathFile, impersonator);
                    System.Security.Cryptography.MD5 md5 = System.Security.Cryptography.MD5.Create();
                    md5checksum = BitConverter.ToString(md5.ComputeHash(rawBytes)).Replace("-", string.Empty).ToLower();

                    dimensioneByte = rawBytes.Length;
                }
                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetMD5Checksum");
            }
            return false;
        }

        /// <summary>
        /// Reads the file as text; StreamReader detects a byte order mark and otherwise decodes
        /// UTF-8. A missing or empty file gives an empty string.
        /// </summary>
        public static string GetContentFromFile(string pathFile)
        {
            string contentFotmailFile = "";
            if (System.IO.File.Exists(pathFile))
            {
                byte[] _fileStream = System.IO.File.ReadAllBytes(pathFile);
                if (_fileStream != null && _fileStream.Length > 0)
                {
                    System.IO.StreamReader objSR = new System.IO.StreamReader(new System.IO.MemoryStream(_fileStream));
                    contentFotmailFile = objSR.ReadToEnd();
                }
            }
            return contentFotmailFile;
        }

        /// <summary>
        /// Saves a copy of the PDF without its first page to pathFile. A document with fewer than
        /// two pages returns true without writing anything, so pathFile is left as it was.
        /// Vintasoft reads the page count, and the DevExpress processor deletes the page and saves,
        /// both from the same input stream.
        /// </summary>
        public static bool EliminaPrimaPagina(Stream streamIn, string pathFile)
        {
            try
            {
                using (Vintasoft.Imaging.Pdf.PdfDocument doc = new Vintasoft.Imaging.Pdf.PdfDocument(streamIn))
                {
                    if (doc.Pages.Count < 2)
                        return true;
                }

                using (PdfDocumentProcessor pdfProc = new PdfDocumentProcessor())
                {
                    PdfStringFormat pdfSf = PdfStringFormat.GenericTypographic;
                    pdfSf.Alignment = PdfStringAlignment.Near;
                    pdfSf.LineAlignment = PdfStringAlignment.Near;

                    pdfProc.LoadDocument(streamIn);

                    //Eliminazione pagine
                    pdfProc.DeletePage(1);

                    // DeletePage numbers pages from 1, so the call above removes the first page
                    // before the result is written to pathFile.
                    pdfProc.SaveDocument(pathFile);

                    return true;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "EliminaPrimaPagina");
                return false;
            }
        }

    }
}

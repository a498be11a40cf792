/*
 * Copies a page range from one PDF into a new file with PdfSharpCore, optionally dropping blank
 * pages. CreaPdf checks the target and the range, copies the pages one at a time, and saves only
 * when at least one page is kept. Failures are reported through msgErrore and a false result
 * rather than through exceptions. Blank detection first scans the page content for text operators,
 * then measures how white each image is by sampling pixels.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using PdfSharpCore.Pdf;
using PdfSharpCore.Pdf.Advanced;
using PdfSharpCore.Pdf.IO;

namespace Lanveren.BusinessObject.GestoreFiles
{
    /// <summary>
    /// Cuts a page range out of a PDF into a new PDF (used by the XML-driven mass archiving of 056 and by
    /// the SDK's SDKCreaPdf). Pages are numbered from 1, both ends included. A blank page is one that
    /// draws no text and whose images are all, for at least the tolerance percentage of their pixels,
    /// white; when asked, blank pages are left out.
    /// </summary>
    public class ClsGestorePdf
    {
        public bool CreaPdf(string fileDaCopiare, int daPagina, int aPagina, string pathFinale, bool bSaltaPaginaBianca, decimal percTolleranzaPaginaBianca, ref string msgErrore)
        {
            // Overwrite is on here, so an existing target file is replaced.
            return CreaPdf(fileDaCopiare, daPagina, aPagina, true, pathFinale, bSaltaPaginaBianca, percTolleranzaPaginaBianca, ref msgErrore);
        }

        public bool CreaPdf(string fileDaCopiare, int daPagina, int aPagina, bool bSovrascrivi, string pathFinale, bool bSaltaPaginaBianca, decimal percTolleranzaPaginaBianca, ref string msgErrore)
        {
            try
            {
                // This check runs before the source is opened, so an existing target fails without
                // reading the source.
                if (!bSovrascrivi && File.Exists(pathFinale))
                {
                    msgErrore = "Il file " + pathFinale + " esiste già";
                    return false;
                }
                // Import mode is required for PdfSharp to add the source pages to another
                // document.
                using (PdfDocument origine = PdfReader.Open(fileDaCopiare, PdfDocumentOpenMode.Import))
                {
                    // Example: with a 10 page source, 3 to 12 fails because 12 is past the end,
                    // and 5 to 4 fails because the end comes before the start.
                    if (daPagina < 1 || aPagina < daPagina || aPagina > origine.PageCount)
                    {
                        msgErrore = "Intervallo di pagine " + daPagina + "-" + aPagina + " non valido per " + fileDaCopiare + " (" + origine.PageCount + " pagine)";
                        return false;
                    }
                    using (PdfDocument nuovo = new PdfDocument())
                    {
                        for (int p = daPagina; p <= aPagina; p++)
                        {
                            // Pages is zero-based, while p counts from 1.
                            PdfPage pagina = origine.Pages[p - 1];
                            if (bSaltaPaginaBianca && PaginaBianca(pagina, percTolleranzaPaginaBianca))
                                continue;
                            nuovo.AddPage(pagina);
                        }
                        // If every page in the range was skipped as blank, nothing is saved and
                        // the call fails.
                        if (nuovo.PageCount == 0)
                        {
                            msgErrore = "Nessuna pagina da copiare da " + fileDaCopiare + " (pagine " + daPagina + "-" + aPagina + ")";
                            return false;
                        }
                        nuovo.Save(pathFinale);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // The full exception text, including the stack trace, is returned.
                msgErrore = ex.ToString();
                return false;
            }
        }

        private static bool PaginaBianca(PdfPage pagina, decimal percTolleranza)
        {
            var contenuto = new StringBuilder();
            // A page can have several content streams, given either directly or by reference, so
            // each one is resolved and its decoded bytes are appended.
            foreach (PdfItem item in pagina.Contents.Elements)
            {
                PdfDictionary stream = (item is PdfReference r ? r.Value : item) as PdfDictionary;
                if (stream?.Stream != null)
                    contenuto.Append(Encoding.ASCII.GetString(stream.Stream.UnfilteredValue));
            }
            // Any text-showing operator followed by whitespace counts as text, so the page is not
            // blank.
            if (Regex.IsMatch(contenuto.ToString(), @"(\bTj|\bTJ|'|"")\s"))
                return false;

            PdfDictionary risorse = pagina.Elements.GetDictionary("/Resources");
            PdfDictionary xObjects = risorse?.Elements.GetDictionary("/XObject");
            // With no XObject resources there are no images, and no text was found above, so the
            // page is blank.
            if (xObjects == null)
                return true;
            foreach (string nome in xObjects.Elements.Keys)
            {
                PdfItem item = xObjects.Elements[nome];
                PdfDictionary immagine = (item is PdfReference r ? r.Value : item) as PdfDictionary;
                // XObjects that are not images, such as forms, are ignored.
                if (immagine == null || immagine.Elements.GetName("/Subtype") != "/Image")
                    continue;
                // Only JPEG images are measured; any other image counts as content.
                if (immagine.Elements.GetName("/Filter") != "/DCTDecode")
                    return false;
                // For DCT-encoded images the raw stream bytes are JPEG data that Bitmap can decode
                // directly.
                using (var bmp = new Bitmap(new MemoryStream(immagine.Stream.Value)))
                {
                    // Every image must reach the tolerance. Example: with a tolerance of 95, an
                    // image that is 93 percent white makes the page non-blank.
                    if (PercentualeBianco(bmp) < (double)percTolleranza)
                        return false;
                }
            }
            return true;
        }

        private static double PercentualeBianco(Bitmap bmp)
        {
            // Sampling step: for a 3000 by 2000 image the step is 10, giving about 300 by 200
            // samples; images under 600 pixels on their longest side use a step of 1.
            int passo = Math.Max(1, Math.Max(bmp.Width, bmp.Height) / 300);
            long bianchi = 0, totale = 0;
            for (int y = 0; y < bmp.Height; y += passo)
                for (int x = 0; x < bmp.Width; x += passo)
                {
                    totale++;
                    // A pixel counts as white when its HSL brightness is above 0.85.
                    if (bmp.GetPixel(x, y).GetBrightness() > 0.85f)
                        bianchi++;
                }
            // Returns a percentage from 0 to 100; an image with no pixels counts as fully white.
            return totale == 0 ? 100 : bianchi * 100.0 / totale;
        }
    }
}

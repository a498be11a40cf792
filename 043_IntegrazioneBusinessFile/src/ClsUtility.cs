// The add-in's PDF of a mail: the text of the mail's HTML laid out on A4 pages (PdfSharpCore).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text.RegularExpressions;
using PdfSharpCore.Drawing;
using PdfSharpCore.Pdf;

namespace IntegrazioneBusinessFile
{
    internal static class ClsUtility
    {
        /// <summary>
        /// GeneraPdFromHtml converts the HTML file into a PDF of its plain text. It returns true on
        /// success. Any failure while reading, laying out or saving returns false and puts the
        /// exception message in err, and err is left as it was on success.
        /// </summary>
        public static bool GeneraPdFromHtml(string pathHtml, string pathPdf, ref string err)
        {
            try
            {
                string html = File.ReadAllText(pathHtml);
                // Script, style and head elements are removed with their content so their text
                // never reaches the page. Singleline lets .*? cross lines, and \1 requires the
                // closing tag to match the opening one.
                html = Regex.Replace(html, @"<(script|style|head)[^>]*>.*?</\1>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
                // Line-ending tags become newlines before the other tags are stripped, which keeps
                // the paragraph breaks for Wrap.
                html = Regex.Replace(html, @"<(br|/p|/div|/tr|/h\d|/li)[^>]*>", "\n", RegexOptions.IgnoreCase);
                // Tags are stripped before entities are decoded, so a decoded "<" is not removed
                // as a tag.
                string text = WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", ""));

                XFont font = new XFont("DejaVu Sans", 10);
                using (PdfDocument pdf = new PdfDocument())
                {
                    PdfPage page = null;
                    XGraphics gfx = null;
                    // With 40-point margins on a page 595 points wide, each line can be up to 515
                    // points wide.
                    double y = 0, margin = 40, lineHeight = font.GetHeight();
                    foreach (string line in Wrap(text, font, 595 - 2 * margin))
                    {
                        // A new page starts for the first line and whenever the next line would
                        // pass the bottom margin. On an 842-point page, a line fits while y +
                        // lineHeight <= 802.
                        if (page == null || y + lineHeight > page.Height.Point - margin)
                        {
                            gfx?.Dispose();
                            page = pdf.AddPage();
                            gfx = XGraphics.FromPdfPage(page);
                            y = margin;
                        }
                        // The line is drawn at y + lineHeight, so the first line sits below the
                        // top margin rather than on it.
                        gfx.DrawString(line, font, XBrushes.Black, new XPoint(margin, y + lineHeight));
                        y += lineHeight;
                    }
                    // Empty text yields no lines, so a blank page is added to give the saved PDF a
                    // page.
                    if (page == null) pdf.AddPage();
                    gfx?.Dispose();
                    pdf.Save(pathPdf);
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Wrap breaks the text greedily: each paragraph keeps gaining words while its measured
        /// width stays within width.
        /// </summary>
        private static IEnumerable<string> Wrap(string text, XFont font, double width)
        {
            XGraphics measure = XGraphics.CreateMeasureContext(new XSize(595, 842), XGraphicsUnit.Point, XPageDirection.Downwards);
            foreach (string raw in text.Replace("\r", "").Split('\n'))
            {
                string line = "";
                foreach (string word in raw.Split(' '))
                {
                    string next = line.Length == 0 ? word : line + " " + word;
                    // Because of the line.Length > 0 check, a word wider than width still starts a
                    // line by itself instead of producing an empty line.
                    if (line.Length > 0 && measure.MeasureString(next, font).Width > width)
                    {
                        yield return line;
                        line = word;
                    }
                    else
                        line = next;
                }
                // The last line of each paragraph is yielded even when empty, so blank lines in
                // the text stay blank in the PDF.
                yield return line;
            }
        }
    }
}

// Stands in for NTSConvPdf (PdfConvert, PdfDocument, PdfOutput): an HTML page or file turned into a PDF by
// the wkhtmltopdf program (Debian package wkhtmltopdf; WKHTMLTOPDF names another executable).
using System;
using System.Diagnostics;
using System.IO;

namespace NTSConvPdf
{
    public class PdfDocument
    {
        /// <summary>Address or path of the page to convert.</summary>
        public string Url { get; set; }
        /// <summary>HTML text to convert when Url is empty.</summary>
        public string Html { get; set; }
    }

    public class PdfOutput
    {
        public string OutputFilePath { get; set; }
        public Stream OutputStream { get; set; }
    }

    public static class PdfConvert
    {
        public static int TimeoutMilliseconds = 60000;

        public static void ConvertHtmlToPdf(PdfDocument document, PdfOutput output)
        {
            string exe = Environment.GetEnvironmentVariable("WKHTMLTOPDF");
            if (string.IsNullOrEmpty(exe))
                exe = "wkhtmltopdf";
            string source = document.Url;
            string tmpHtml = null;
            if (string.IsNullOrEmpty(source))
            {
                tmpHtml = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".html");
                File.WriteAllText(tmpHtml, document.Html ?? "");
                source = tmpHtml;
            }
            string target = output.OutputFilePath ?? Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".pdf");
            try
            {
                var psi = new ProcessStartInfo(exe, "--quiet \"" + source + "\" \"" + target + "\"")
                {
                    UseShellExecute = false,
                    CreateNoWindow = true,
                    RedirectStandardError = true
                };
                using (Process p = Process.Start(psi))
                {
                    string stderr = p.StandardError.ReadToEnd();
                    if (!p.WaitForExit(TimeoutMilliseconds))
                    {
                        p.Kill();
                        throw new Exception("wkhtmltopdf did not end within " + TimeoutMilliseconds + " ms");
                    }
                    if (p.ExitCode != 0 || !File.Exists(target))
                        throw new Exception("wkhtmltopdf failed (" + p.ExitCode + "): " + stderr);
                }
                if (output.OutputStream != null)
                {
                    byte[] pdf = File.ReadAllBytes(target);
                    output.OutputStream.Write(pdf, 0, pdf.Length);
                    if (output.OutputFilePath == null)
                        File.Delete(target);
                }
            }
            finally
            {
                if (tmpHtml != null)
                    File.Delete(tmpHtml);
            }
        }
    }
}

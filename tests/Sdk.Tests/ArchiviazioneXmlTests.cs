/*
 * Tests the bulk archiving call that splits one scanned PDF by the page ranges listed in a
 * ListaDocumenti file. Each test writes a small PDF and a list built with Documento into its own
 * temp folder. It then calls
 * IntegrazioneXML.SDKXML_ArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf with the work
 * subfolder as output. The database and user are set before the call and cleared in finally, so
 * the next test does not inherit them.
 */
using System;
using System.IO;
using System.Xml.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Sdk.IntegrazioneSdk;
using PdfSharpCore.Pdf;
using PdfSharpCore.Pdf.IO;
using Xunit;

namespace Sdk.Tests
{
    // 058 IntegrazioneXML over 056 PelvoVia ClsXml: one scanned PDF and its descriptor (ListaDocumenti, a page
    // range per document) split into one PDF + descriptor per document, then archived in bulk from the work folder.
    public class ArchiviazioneXmlTests : IDisposable
    {
        /// <summary>
        /// A new folder for each test instance, since xUnit builds one instance per test, so tests
        /// running side by side do not share files.
        /// </summary>
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "sdkxml_" + Guid.NewGuid().ToString("N"));

        public ArchiviazioneXmlTests() { Directory.CreateDirectory(Path.Combine(_dir, "lavoro")); }

        public void Dispose()
        {
            try { Directory.Delete(_dir, true); } catch { }
            File.Delete(_dir + "\\archiviazione.log");
        }

        /// <summary>
        /// Builds one list entry with an inclusive, 1-based page range and a Files entry that the
        /// written descriptor drops. It also carries object ORDINI of type O, a principal key
        /// holding the given order number, and one attribute.
        /// </summary>
        private static XElement Documento(string ordine, int da, int a)
        {
            return new XElement("Documento", new XElement("DaPagina", da), new XElement("APagina", a),
                new XElement("Files", new XElement("Path", "ignorato.pdf")),
                new XElement("Oggetto", "ORDINI"), new XElement("TipoDoc", "O"),
                new XElement("DocKey", new XElement("Chiave", new XAttribute("Principale", "S"), new XElement("numero", ordine))),
                new XElement("Attributi", new XElement("Cliente", "Rossi")));
        }

        [Fact]
        public void PdfDivisoPerDocumento_EArchiviazioneMassivaFermataDallaMappatura()
        {
            SdkDatabase.Crea("SdkXml");
            SdkDatabase.Utente("Admin", "DEFAULT");
            ClsException.SetMessaggiArray(true);
            try
            {
                string pdf = Path.Combine(_dir, "scansione.pdf");
                using (PdfDocument doc = new PdfDocument())
                {
                    // Three pages, covered exactly by the ranges 1-2 and 3-3 below.
                    for (int i = 0; i < 3; i++)
                        doc.AddPage();
                    doc.Save(pdf);
                }
                string xml = Path.Combine(_dir, "scansione.xml");
                // The list order gives the output sequence: order 101 becomes 000001 and order 102
                // becomes 000002.
                new XDocument(new XElement("ListaDocumenti", Documento("101", 1, 2), Documento("102", 3, 3))).Save(xml);
                // The log's folder is found by its last backslash (a Windows path, as the callers pass it).
                string log = _dir + "\\archiviazione.log";
                string lavoro = Path.Combine(_dir, "lavoro");

                // The run goes through every document and logs each outcome; no ERP object is linked to an
                // archive category in a new database, so each document stops there.
                Assert.True(IntegrazioneXML.SDKXML_ArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf(xml, pdf, lavoro, false, false, false, false, false, ref log));

                // Output names are the source name plus a six-digit sequence; range 1-2 yields two
                // pages and range 3-3 yields one.
                using (PdfDocument primo = PdfReader.Open(Path.Combine(lavoro, "scansione_000001.pdf"), PdfDocumentOpenMode.Import))
                    Assert.Equal(2, primo.PageCount);
                using (PdfDocument secondo = PdfReader.Open(Path.Combine(lavoro, "scansione_000002.pdf"), PdfDocumentOpenMode.Import))
                    Assert.Equal(1, secondo.PageCount);
                // Each descriptor is its document, without the Files section (its PDF is the one beside it).
                XElement descrittore = XDocument.Load(Path.Combine(lavoro, "scansione_000002.xml")).Root;
                // The descriptor's root is the Documento itself, with no ListaDocumenti around it.
                Assert.Equal("Documento", descrittore.Name.LocalName);
                Assert.Null(descrittore.Element("Files"));
                Assert.Equal("102", (string)descrittore.Element("DocKey").Element("Chiave").Element("numero"));

                // Both documents are in the log, so the first one's failure did not end the run
                // before the second.
                string testo = File.ReadAllText(log);
                Assert.Contains("scansione_000001.xml non correttamente archiviato", testo);
                Assert.Contains("scansione_000002.xml non correttamente archiviato", testo);
                Assert.Contains("(ORDINI - O) in esame non è stata impostata nessuna categoria", testo);
            }
            finally
            {
                ClsException.GetListaMessaggiErrore(true);
                SdkDatabase.Utente(string.Empty, null);
            }
        }

        [Fact]
        public void DocumentoSenzaDaPagina_FermaLaDivisioneConErrore()
        {
            SdkDatabase.Crea("SdkXml");
            SdkDatabase.Utente("Admin", "DEFAULT");
            ClsException.SetMessaggiArray(true);
            try
            {
                string pdf = Path.Combine(_dir, "scansione.pdf");
                using (PdfDocument doc = new PdfDocument())
                {
                    // One page only: the first entry's range 1-1 fits it, so the false result
                    // points at the second entry.
                    doc.AddPage();
                    doc.Save(pdf);
                }
                XElement senzaPagina = Documento("102", 1, 1);
                // Only the start of the range is removed; APagina stays.
                senzaPagina.Element("DaPagina").Remove();
                string xml = Path.Combine(_dir, "scansione.xml");
                new XDocument(new XElement("ListaDocumenti", Documento("101", 1, 1), senzaPagina)).Save(xml);
                string log = _dir + "\\archiviazione.log";

                // The whole run returns false; the test does not check which files were written
                // before the error.
                Assert.False(IntegrazioneXML.SDKXML_ArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf(xml, pdf, Path.Combine(_dir, "lavoro"), false, false, false, false, false, ref log));
            }
            finally
            {
                ClsException.GetListaMessaggiErrore(true);
                SdkDatabase.Utente(string.Empty, null);
            }
        }
    }
}

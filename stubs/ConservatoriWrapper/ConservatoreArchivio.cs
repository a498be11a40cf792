// Stands in for the conservators' services behind VELTADEX_AranciaWrapper / VELTADEX_FenberiaWrapper: a
// local archive folder (VELTADEX_CONSERVATORE_DIR, else Conservatore beside the program) where each
// deposit package (PdV) is kept as a zip of the documents' files with its index, and its deposit
// report (RdV) as the index text.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Text;
using System.Xml.Linq;
using Lanveren.BusinessObject.Utilities.Utility;

namespace VELTADEX_ConservatoreLocale
{
    internal static class ConservatoreArchivio
    {
        internal static string Cartella(string conservatore)
        {
            string dir = Environment.GetEnvironmentVariable("VELTADEX_CONSERVATORE_DIR");
            if (string.IsNullOrEmpty(dir))
                dir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Conservatore");
            dir = Path.Combine(dir, conservatore);
            Directory.CreateDirectory(dir);
            return dir;
        }

        /// <summary>
        /// Writes the package: every document's file in a zip with indice.xml; the index, with an
        /// outcome per document, is also kept as the deposit report. Returns the number of files stored.
        /// </summary>
        internal static int Versa(string conservatore, string idPacchetto, List<Documento> documenti, string tipoDocumento, out string pathZip, out string errore)
        {
            errore = "";
            string dir = Cartella(conservatore);
            pathZip = Path.Combine(dir, idPacchetto + ".zip");
            int versati = 0;
            var indice = new XElement("PacchettoVersamento", new XAttribute("Id", idPacchetto), new XAttribute("TipoDocumento", tipoDocumento ?? ""));
            using (ZipArchive zip = ZipFile.Open(pathZip, ZipArchiveMode.Create))
            {
                foreach (Documento doc in documenti ?? new List<Documento>())
                {
                    string file = doc.PathFile;
                    bool presente = !string.IsNullOrEmpty(file) && File.Exists(file);
                    if (presente)
                    {
                        zip.CreateEntryFromFile(file, doc.idCategoria + "_" + doc.idDocumento + "_" + Path.GetFileName(file));
                        versati++;
                    }
                    else
                    {
                        errore += "File del documento " + doc.idDocumento + " non trovato: " + file + Environment.NewLine;
                    }
                    indice.Add(new XElement("Documento",
                        new XAttribute("IdCategoria", doc.idCategoria), new XAttribute("IdDocumento", doc.idDocumento),
                        new XElement("NomeFile", doc.nomeFile ?? Path.GetFileName(file ?? "")),
                        new XElement("Esito", presente ? "OK" : "KO")));
                }
                ZipArchiveEntry entry = zip.CreateEntry("indice.xml");
                using (var w = new StreamWriter(entry.Open(), Encoding.UTF8))
                    w.Write(indice.ToString());
            }
            File.WriteAllText(Path.Combine(dir, idPacchetto + ".rdv.xml"), indice.ToString(), Encoding.UTF8);
            return versati;
        }

        /// <summary>The deposit report of the package, or null when the package is unknown.</summary>
        internal static string Rapporto(string conservatore, string idPacchetto)
        {
            string path = Path.Combine(Cartella(conservatore), idPacchetto + ".rdv.xml");
            return File.Exists(path) ? File.ReadAllText(path, Encoding.UTF8) : null;
        }

        internal static bool RapportoHaErrori(string rapporto)
        {
            return rapporto == null || rapporto.Contains("<Esito>KO</Esito>");
        }
    }
}

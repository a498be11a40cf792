/*
 * Imports signed electronic invoice files in two passes that share a staging folder under
 * PathAppoggio. PreElaborazione scans a source folder for .xml.p7m files and extracts each one to
 * read its transmission header. It copies the signed file into the XML subfolder under a name
 * built from that header and moves the source into Elaborati. ElaborazioneFile then saves each
 * file in XML as a document, registers it in the FE console and moves it into ElaboratiFE. Both
 * methods report progress through Elaborazione, build a text log and turn exceptions into false.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class clsImportUtility
    {
        /// <summary>
        /// Returns the fixed subfolder "Cartella Firmati" under the base path read from the
        /// parameters table; nothing here checks that the folder exists.
        /// </summary>
        public static string GetPathFileFirmati()
        {
            return Path.Combine(Model.DB.ASFD_Parametri.GetPathBaseFileFirmati(), "Cartella Firmati");
         
        }
        /// <summary>
        /// Both paths are made absolute and the folder gets exactly one trailing separator. So
        /// C:\App\XML matches C:\App\XML\a.p7m, but not C:\App\XML2\a.p7m or C:\App\XML\..\a.p7m,
        /// which resolves to C:\App\a.p7m. Case is ignored.
        /// </summary>
        private static bool IsPathNellaCartella(string cartella, string path)
        {
            string cartellaCompleta = Path.GetFullPath(cartella).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            string pathCompleto = Path.GetFullPath(path);
            return pathCompleto.StartsWith(cartellaCompleta, StringComparison.OrdinalIgnoreCase);
        }
        /// <summary>
        /// True when GetListaDocumenti returns at least one document id in the category for this
        /// single filter; a null or empty list counts as not archived.
        /// </summary>
        private bool chekFileArchiviato(string nomefile,int idcategoria)
        {
            List<ClsFiltroGenerico> listaFiltri = new List<ClsFiltroGenerico>() ;
            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
            filtro.NomeFiltro = "PathFile";
            filtro.Operatore = "like";
            // The wildcard is only at the start, so for nomefile a.xml the pattern %a.xml accepts
            // any folder prefix but needs the name at the end of the stored path.
            filtro.Valore = "%"+nomefile;
            filtro.Tipo = Tipo.GetTipoGenericByLettera("A");
            listaFiltri.Add(filtro);
            List<int> listInt =ClsDocumento.GetListaDocumenti(idcategoria, listaFiltri);
            if(listInt!=null && listInt.Count>0)
            {
                return true;
            }
            return false;
        }
        // PER LO STATO AVANZAMENTO
        public event EventHandler Elaborazione;
        /// <summary>
        /// The event is typed as plain EventHandler, so subscribers receive EventArgsElaborazione
        /// as EventArgs and must cast it to read the counters.
        /// </summary>
        protected virtual void OnElaborazione(EventArgsElaborazione e)
        {
            Elaborazione?.Invoke(this, e);
        }
        /// <summary>
        /// Controlli elaborazione:
        /// 1 cartelle esistenti
        /// 2 conrrolli elaborazione file
        /// </summary>
        /// <param name="pathFirmati"></param>
        /// <param name="PathAppoggio"></param>
        /// <param name="errore"></param>
        /// <param name="logElaborazione"></param>
        /// <returns></returns>
        public bool PreElaborazione(string pathFirmati, string PathAppoggio, int idcategoria, ref string errore, ref string logElaborazione)
        {
            // Both staging folders must be absent and are created here, so a new run is refused
            // while earlier ones remain. A rejected or skipped file only adds a log line, and the
            // method still returns true.
            try
            {
                
                OnElaborazione(new EventArgsElaborazione(0, 0, "Controlli"));
                // SICUREZZA
                var lSicurezza = new ClsSecurity(null);
                // determino la presenza delle cartelle
                string pathappoggioXML = Path.Combine(PathAppoggio, "XML");
                // controllo :ELABORAZIONE FILE PRECEDENTE SOSPESA PROBLEMA
                if (Directory.Exists(pathappoggioXML) == true)
                {
                    // No method here deletes the XML folder, and ElaborazioneFile needs it to
                    // exist, so after a full two-pass run this check blocks the next
                    // PreElaborazione until the folder is removed.
                    errore = "Path: " + pathappoggioXML + " esistente, elaborazione sospesa";
                    return false;
                }
                Directory.CreateDirectory(pathappoggioXML);
                string pathelaborati = Path.Combine(PathAppoggio, "Elaborati");
                if (Directory.Exists(pathelaborati) == true)
                {
                    errore = "Path: " + pathelaborati + " esistente, elaborazione sospesa";
                    return false;
                }
                Directory.CreateDirectory(pathelaborati);
                // ELABORAZIONE DEI FILE
                string[] filespath = Directory.GetFiles(pathFirmati, "*.*", SearchOption.AllDirectories);
                // The total is announced once before the loop, then each file raises the event
                // again with the total and its 1-based position k.
                OnElaborazione(new EventArgsElaborazione(0, filespath.Length, "Elaborazione File"));
                // Assignment, not append: any text the caller passed in logElaborazione is
                // discarded here.
                logElaborazione = "Numero file da elaborare: " + filespath.Length.ToString() + System.Environment.NewLine;
               
                int k = 0;
                foreach (string temp in filespath)
                {
                    k++;
                    OnElaborazione(new EventArgsElaborazione(filespath.Length, k, "Elaborazione File"));

                    string estenzioneok = "";
                    // Only the last 8 characters are compared, ignoring case: C:\in\a.XML.P7M
                    // passes, a.p7m or a.xml is rejected, and a path of 8 characters or fewer
                    // gives an empty suffix and is rejected.
                    if (temp.Length > 8)
                    {
                        estenzioneok = temp.Substring(temp.Length-8);
                    }

                    if (estenzioneok.Trim().ToLower() != ".xml.p7m".Trim().ToLower())
                    {
                        logElaborazione += "Elaborazione nome file: " + temp + " uniche estenzioni ammesse .xml.p7m ." + System.Environment.NewLine;
                    }
                    else
                    {
                        //verifica prensenza file in database 
                        string nomefile = Path.GetFileNameWithoutExtension(temp);
                        // GetFileNameWithoutExtension drops only the last extension, so a.xml.p7m
                        // is looked up as a.xml; an archived match leaves the file in the source
                        // folder.
                        if (chekFileArchiviato(nomefile, idcategoria))
                        {
                            logElaborazione += "Elaborazione nome file: " + temp + " File presente nel database." + System.Environment.NewLine;
                            continue;
                        }
                        logElaborazione += "Elaborazione nome file: " + temp + ". ";
                        string pathassolutofile = "";
                        string rinomina = System.IO.Path.GetExtension(nomefile);
                        // Extraction bypasses module checks and runs without impersonation; on
                        // false the loop moves on and the source file stays where it is.
                        if (ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(temp, out pathassolutofile, rinomina, true, false))
                        {
                            if (string.IsNullOrEmpty(pathassolutofile))
                            {
                                logElaborazione += "Errore nell'estrazione del file in chiaro. " + System.Environment.NewLine;
                                continue;
                            }
                            //apertura file mi interesso solo del file xml
                            XmlTextReader reader = new XmlTextReader(pathassolutofile);
                            // With no resolver, the reader fetches no external DTDs or entities
                            // referenced by the extracted XML.
                            reader.XmlResolver = null;
                            XmlDocument xmldoc = new XmlDocument();
                            xmldoc.Load(reader);
                            reader.Close();
                            XmlElement root = xmldoc.DocumentElement;
                            // The paths are relative to the document element; if any of the three
                            // nodes is missing, InnerText on null throws and the catch ends the
                            // whole run with false.
                            XmlNode nodecodice = root.SelectSingleNode("FatturaElettronicaHeader/DatiTrasmissione/IdTrasmittente/IdCodice");
                            XmlNode nodepaese = root.SelectSingleNode("FatturaElettronicaHeader/DatiTrasmissione/IdTrasmittente/IdPaese");
                            XmlNode nodeprog = root.SelectSingleNode("FatturaElettronicaHeader/DatiTrasmissione/ProgressivoInvio");
                            // IdPaese IT, IdCodice 01234567890 and ProgressivoInvio 00001 give
                            // IT01234567890_00001.xml.p7m inside the XML folder.
                            string nomefiletemp = nodepaese.InnerText.ToString() + nodecodice.InnerText.ToString() + "_" + nodeprog.InnerText.ToString() + ".xml.p7m";
                            nomefiletemp = Path.Combine(pathappoggioXML, nomefiletemp);
                            // Header text becomes part of a path, so values with separators or ..
                            // could resolve outside XML; such names are logged and the file is
                            // skipped.
                            if (!IsPathNellaCartella(pathappoggioXML, nomefiletemp))
                            {
                                logElaborazione += "ATTENZIONE nome file non valido: '" + nomefiletemp + "'. Il file non è stato importato" + System.Environment.NewLine;
                                continue;
                            }
                            // Two sources with the same country, code and progressive number map
                            // to one name; the later one is logged and left in the source folder.
                            if (File.Exists(nomefiletemp) == true)
                            {
                                logElaborazione += "ATTENZIONE esiste già un file con lo stesso nome file: '" + nomefiletemp + "'. Il file non è stato importato" + System.Environment.NewLine;
                                continue;
                            }
                            // The signed file, not the extracted XML, is copied; the source is
                            // moved out of pathFirmati only after the copy succeeds.
                            File.Copy(temp, nomefiletemp);
                            // Subfolders are flattened by file name alone; File.Move throws if
                            // that name is already in Elaborati, and the catch then fails the run
                            // after earlier files were already moved.
                            string pathelaboratitemp = Path.Combine(pathelaborati, System.IO.Path.GetFileName(temp));
                            File.Move(temp, pathelaboratitemp);
                            logElaborazione += " File elaborato correttamente ('" + nomefiletemp + "'." + System.Environment.NewLine;
                        }
                    }
                }
                return true;
            }
            catch (Exception lException)
            {
                // Appends rather than assigns, and logElaborazione keeps the partial log, so the
                // caller can see how far the run got.
                errore += System.Environment.NewLine + "ERRORE:" + lException.ToString();
                return false;
            }
        }
        /// <summary>
        /// Second pass over the XML folder filled by PreElaborazione. It requires the BF module, an
        /// existing XML folder and no ElaboratiFE folder, and passes bRinominafileParametro through
        /// to the invoice reader.
        /// </summary>
        public bool ElaborazioneFile(string PathAppoggio, int idcategoria, ref string errore, ref string logElaborazione, bool bRinominafileParametro)
        {

            try
            {
                OnElaborazione(new EventArgsElaborazione(0, 0, "Controlli"));
                // SICUREZZA
                var lSicurezza = new ClsSecurity(null);
                if (!lSicurezza.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.BF, false))
                {
                    errore = "Modulo bf non abilitato";
                    return false;
                }
                // determino la presenza delle cartelle
                string pathappoggioXML = Path.Combine(PathAppoggio, "XML");
                // controllo :ELABORAZIONE FILE PRECEDENTE SOSPESA PROBLEMA
                if (Directory.Exists(pathappoggioXML) == false)
                {
                    errore = "Path: " + pathappoggioXML + "non  esistente, elaborazione sospesa";
                    return false;
                }
                // ElaboratiFE is separate from the first pass's Elaborati folder; it too must not
                // exist yet and is created here.
                string pathelaborati = Path.Combine(PathAppoggio, "ElaboratiFE");
                if (Directory.Exists(pathelaborati) == true)
                {
                    errore = "Path: " + pathelaborati + " esistente, elaborazione sospesa";
                    return false;
                }
                Directory.CreateDirectory(pathelaborati);
                // ELABORAZIONE DEI FILE
                string[] filespath = Directory.GetFiles(pathappoggioXML, "*.*", SearchOption.AllDirectories);
                OnElaborazione(new EventArgsElaborazione(0, filespath.Length, "Elaborazione File"));
                logElaborazione = "Numero file da elaborare: " + filespath.Length.ToString() + System.Environment.NewLine;
                // preparo le variabili
                string errori = "";
                ClsDocumento doctemp = new ClsDocumento(null);
                string partitaiva = "";
                bool types = false;
                ClsFE_TipoDocumento tipo = new ClsFE_TipoDocumento();
                DateTime dataorafile = new DateTime();
                string pathfiledata = "";
                string terzoIntermediario = "";
                string SoggettoEmittente = "";
                string causale = "";
                string art73 = "";
                string partitaivacessionario = "";
                int idConsolle = 0;
                int i = 0;
                foreach (string temp in filespath)
                {
                    i++;
                    OnElaborazione(new EventArgsElaborazione(filespath.Length, i, "Elaborazione File"));
                    string estenzioneok = "";
                    if (temp.Length > 8)
                    {
                        estenzioneok = temp.Substring(temp.Length-8);
                    }
                    if (estenzioneok.Trim().ToLower() != ".xml.p7m".Trim().ToLower())
                    {
                        logElaborazione += "Elaborazione nome file: " + temp + " uniche estenzioni ammesse .xml.p7m ." + System.Environment.NewLine;
                    }
                    else
                    {
                        // variabili di ritorno
                        errori = "";
                        // Every reader output is reset per file so that values left by the
                        // previous invoice cannot carry over into this one.
                        doctemp = new ClsDocumento(null);
                        partitaiva = "";
                        types = false;
                        tipo = new ClsFE_TipoDocumento();
                        dataorafile = new DateTime();
                        pathfiledata = "";
                        terzoIntermediario = "";
                        SoggettoEmittente = "";
                        causale = "";
                        art73 = "";
                        partitaivacessionario = "";
                        //apertura file
                        if (ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(temp, true, true, ref partitaiva, ref types, ref tipo, ref errori, ref doctemp, ref dataorafile, ref pathfiledata, ref terzoIntermediario, ref SoggettoEmittente, ref causale, ref art73, ref partitaivacessionario, bRinominafileParametro) == false)
                        {
                            // A false result from the invoice reader logs the same message as the
                            // suffix check and leaves the file in XML.
                            logElaborazione += "Elaborazione nome file: " + temp + " uniche estenzioni ammesse .xml.p7m ." + System.Environment.NewLine;
                            continue;
                        }
                        //caricamento file nel database pregeneral
                        doctemp.LoadStreamFromfile(temp, false);
                        // The document is filled with the file's stream, full path and name, and
                        // MantieniFileOriginale is set; a failed save skips the console step.
                        doctemp.PathCompletoFile = temp;
                        string nomefile= ClsGestoreFiles.GetNomeFilesFromPath(temp);
                        doctemp.SetNomeFile(nomefile);
                        doctemp.MantieniFileOriginale = true;
                        string err = string.Empty;
                        if (!doctemp.SalvaDocumento())
                        {
                            logElaborazione += "Elaborazione nome file: " + temp + " Errore nel salvataggio del file ." + System.Environment.NewLine;
                            continue;
                        }
                        // When the reader found a cessionario VAT number and the company registry
                        // has a matching record, its Codice replaces partitaiva for the console
                        // update.
                        if (partitaivacessionario != string.Empty)
                        {
                            ClsASZalveNixAnagrafiDitte impinfo= ClsASZalveNixAnagrafiDitte.GetByTitContab_CodFiscale(partitaivacessionario);
                            if(impinfo!=null)
                            {
                                partitaiva = impinfo.Codice;
                            }
                        }
                        logElaborazione += "Elaborazione nome file: " + temp + " salvataggio del file effettuato. ";
                        //aggiornamento consolle
                        if (ClsFE_Consolle.AggiornaConsollePostImport(false, partitaiva, types, tipo, doctemp, ref idConsolle, ref errori) == false)
                        {
                            // The document is already saved at this point, but the file stays in
                            // XML instead of moving to ElaboratiFE.
                            logElaborazione += " Errore nellinserimento in consolle FE. Err:" + errori + System.Environment.NewLine;
                        }
                        else
                        {
                            // The new console row is reloaded through the id returned by
                            // AggiornaConsollePostImport and marked with DocTipo RECUPERATO.
                            ClsFE_Consolle consolle = new ClsFE_Consolle(null);
                            ClsFE_Consolle consolle1 = consolle.GetByPk(idConsolle);
                            consolle1.DocTipo = "RECUPERATO";
                            consolle1.Update(ref err);
                            // spostamento file in elaborato
                           
                            string pathelaboratitemp = Path.Combine(pathelaborati, System.IO.Path.GetFileName(temp));
                            File.Move(temp, pathelaboratitemp);
                            logElaborazione += " Inserimento in consolle FE effettuato." + System.Environment.NewLine;
                        }
                    }
                }
                // True means the folder checks passed and the loop finished; failures on single
                // files appear only in logElaborazione.
                return true;
            }
            catch (Exception lException)
            {
                errore += System.Environment.NewLine + "ERRORE:" + lException.ToString();
                return false;
            }
        }
    }
}

/*
 * Builds a zip of emitted DDT documents for the customers listed in HH_Clienti_GetDoc, limited to
 * a date range. Elabora first checks the indexed-files setting and creates a log folder, a per-run
 * folder named by the formatted system date, and a download subfolder inside it, all under the
 * working folder. It then reads the single HH_Parametri_GetDoc row for column names and the
 * category code, and queries that category with AND-joined filters on customer, date, an optional
 * non-zero field, the latest revision and the company. The matching ids go to ClsZip as Documento
 * objects. Documents that could not be fetched are logged, and the per-run folder is deleted
 * afterwards.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.GestoreFiles;
using System.IO;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Holds one customer code that mirrors a HH_Clienti_GetDoc row; Elabora reads the customer
    /// table directly and does not use instances of this class.
    /// </summary>
    public class Cls_Pers_HH_Clienti_GetDoc : Cls_Base
    {

        #region Variabili Private

        /// <summary>
        /// Backing field for CodCliente; a null value is copied as is to and from the record.
        /// </summary>
        private int? _CodCliente;
        private const string NomeClasse = "Cls_Pers_HH_Clienti_GetDoc";

        #endregion

        #region Proprietà Publiche

        /// <summary>
        /// Proprietà per il campo CodCliente
        /// </summary>   
        public int? CodCliente
        {
            get
            {
                return _CodCliente;
            }
            set
            {
                _CodCliente = value;
            }
        }

        #endregion

        #region Costruttori

        /// <summary>
        /// Costruttore
        /// </summary>        
        public Cls_Pers_HH_Clienti_GetDoc()
        {
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="senderPerGestore">parametro passato alla classe base</param>
        public Cls_Pers_HH_Clienti_GetDoc(object senderPerGestore)
            : base(senderPerGestore)
        {

        }

        #endregion

        #region Metodi privati

        /// <summary>
        /// Metodo che valorizza un record dalla classe corrente
        /// </summary>        
        /// <returns>Record valorizzato</returns>        
        private HH_Clienti_GetDoc ValorizzaRecord()
        {

            //istanzio il record
            HH_Clienti_GetDoc r = new HH_Clienti_GetDoc
            {
                CodCliente = this.CodCliente,
            };

            //restituisco il record
            return r;

        }

        /// <summary>
        /// Metodo per valorizzare una classe partendo da un record
        /// </summary>
        /// <param name="objDb">Record del quale leggere i valori</param>
        /// <returns>Classe valorizzata</returns>
        private static Cls_Pers_HH_Clienti_GetDoc ValorizzaClasseByDB(HH_Clienti_GetDoc objDb)
        {

            //istanzio la classe
            Cls_Pers_HH_Clienti_GetDoc obj = new Cls_Pers_HH_Clienti_GetDoc
            {
                CodCliente = objDb.CodCliente,
            };

            //restituisco l'oggetto
            return obj;

        }
        #endregion

        #region Public Method

        /// <summary>
        /// Returns false with a message in errore as soon as any setup or query check fails, and
        /// returns the full exception text on any exception; otherwise it returns the result of the
        /// compression call.
        /// </summary>
        public static bool Elabora(DateTime daData, DateTime aData, string pathCartellaLavoro, string cartellaDownloadZip,
            out string errore)
        {


            // errore starts empty, so on the success path it holds only what the zip step or the
            // cleanup writes into it.
            errore = "";

            try
            {

                // The working folder must exist first, because the log, per-run and download
                // folders are all created inside it.
                if (!ClsGestoreFiles.EsistenzaCartella(pathCartellaLavoro, false))
                    ClsGestoreFiles.CreaCartelle(pathCartellaLavoro, true);

                var par = ClsParametri.GetRecordParametri();


                // Only the indexed-files base path is checked from the general parameters; par is
                // not used again in this method.
                if (String.IsNullOrEmpty(par.PathBaseFileIndicizzati))
                {
                    errore = "ATTENZIONE: non è stata impostata la cartella base per i file indicizzati e, " +
                           "quindi, non sarà possibile indicizzare, ricercare o effettuare altre operazioni con le categorie. " +
                           "Contattare l'amministratore!";
                    return false;
                }

                // The log folder sits directly under the working folder, and pathLog below points
                // to a file inside it.
                if (!ClsGestoreFiles.CreaCartellaSeInesistente(pathCartellaLavoro, ClsFramework.GetCartellaLog, false))
                {
                    errore = "Non è stata creata la cartella dei log.";
                    return false;
                }

                var pathCartellaLog = Path.Combine(pathCartellaLavoro, ClsFramework.GetCartellaLog);

                // The formatted system date names a per-run subfolder; the same call also names
                // the log file further down.
                var destCartellaDocumenti = ClsFramework.GetDataSistemaFormattata();

                if (!ClsGestoreFiles.CreaCartellaSeInesistente(pathCartellaLavoro, destCartellaDocumenti, false))
                {
                    errore = "Non è stata creata la cartella di lavoro.";
                    return false;
                }

                // From here on destCartellaDocumenti holds the full path, which the final cleanup
                // deletes together with the download subfolder.
                destCartellaDocumenti = Path.Combine(pathCartellaLavoro, destCartellaDocumenti);

                if (!ClsGestoreFiles.CreaCartellaSeInesistente(destCartellaDocumenti, "CARTELLA_SCARICATI", false))
                {
                    errore = "Non è stata creata la cartella di lavoro scaricati.";
                    return false;
                }

                var pathCrtellaScaricati = Path.Combine(destCartellaDocumenti, "CARTELLA_SCARICATI"); // la cartella dove devo scaricare tutti i file da zippare


                // Day and month are written without padding, so day 5 of month 3 becomes "5_3";
                // the name has the shape DDTEmessi_Da_day_month_year_A_day_month_year.zip.
                var nomeFileZip = "DDTEmessi_Da_" + daData.Day.ToString() + "_" + daData.Month.ToString() + "_" + 
                    daData.Year.ToString() + "_A_" + aData.Day.ToString() + "_" + aData.Month.ToString() + "_" + aData.Year.ToString() + ".zip";
                // The archive path is the download folder, a literal backslash and the file name,
                // with no Path.Combine handling of separators.
                var pathCompressedFile = cartellaDownloadZip + "\\" + nomeFileZip;

                var pathLog = pathCartellaLog + "\\" + ClsFramework.GetDataSistemaFormattata() + ".txt";

                // Every row of HH_Clienti_GetDoc supplies one code to the IN filter; an empty
                // table stops the run, because the filter would have no values.
                var DDTEmessiClienti = HH_Clienti_GetDoc.GetAllCollection();
                if (DDTEmessiClienti == null || DDTEmessiClienti.Count == 0)
                {
                    errore = "Lista Clienti vuota nella tabella HH_Clienti_GetDoc";
                    return false;
                }

                var DDTEmessiParametri = HH_Parametri_GetDoc.GetAllCollection();

                if (DDTEmessiParametri == null || DDTEmessiParametri.Count == 0)
                {
                    errore = "Parametri non valorizzati, verificare la tabella HH_Parametri_GetDoc.";
                    return false;
                }
                // Exactly one parameter row is required, because every column name and the
                // category code are read from index 0.
                if (DDTEmessiParametri.Count != 1)
                {
                    errore = "Parametri non valorizzati correttamente, verificare la tabella HH_Parametri_GetDoc.";
                    return false;
                }

                // CodiceCategoria names both the category to query and the category of each
                // Documento to zip, so a null value stops the run.
                if (DDTEmessiParametri[0].CodiceCategoria==null)
                {
                    errore = "Parametri non valorizzati correttamente, verificare la tabella HH_Parametri_GetDoc, valorizzare il campo Codice Categoria.";
                    return false;
                }

                // la categoria da interrogare
                var cat = new ClsCategoria(null);


                int codCategoria = DDTEmessiParametri[0].CodiceCategoria.Value;

                // Loading the category by code fills its definition, including CorpoCAT, which is
                // searched later for the revision field; the failure message reports the
                // configured table name and the code.
                if (!cat.ValorizzaClasseCategoriaByCodice(codCategoria))
                {
                    errore = "Errore nella valorizzazione della categoria: " + DDTEmessiParametri[0].NomeTabDDTEmessi + " codice categoria: " + codCategoria.ToString();
                    return false;
                }

                //preparo i filtri per passarlia all'interrogazione, compreso il codice del clienti
                var filtri = new List<ClsFiltroGenerico>();

                var lstCodCliente = new List<string>();

                foreach (var el in DDTEmessiClienti)
                {
                    lstCodCliente.Add(el.CodCliente.ToString());
                }

                // The codes are joined into a parenthesised list, so codes 12 and 40 give "(12 ,
                // 40)"; a null CodCliente adds an empty entry, because a null int? prints as an
                // empty string.
                string codClientiString = "(" + String.Join(" , ",lstCodCliente.ToArray()) + ")";

                ClsFiltroGenerico filtroCodCliente = new ClsFiltroGenerico();
                // The column name comes from the parameters; with operator " IN " and type "N",
                // the whole parenthesised list is passed as a single value.
                filtroCodCliente.NomeFiltro = DDTEmessiParametri[0].CampoCodClienteDDTEm;
                filtroCodCliente.Operatore = " IN ";
                filtroCodCliente.Valore = codClientiString;
                filtroCodCliente.Tipo = Tipo.GetTipoGenericByLettera("N");
                filtri.Add(filtroCodCliente);

                ClsFiltroGenerico filtroDataDa = new ClsFiltroGenerico();
                filtroDataDa.NomeFiltro = DDTEmessiParametri[0].CampoDataDDTEm;
                // Operator "da" expresses a range: Valore is the start and Valore2 the end, both
                // short date strings in the current culture's format.
                filtroDataDa.Operatore = "da";        
                filtroDataDa.Tipo = Tipo.GetTipoGenericByLettera("D");
                filtroDataDa.Valore = daData.ToShortDateString();
                filtroDataDa.Valore2 = aData.ToShortDateString();
                filtri.Add(filtroDataDa);

                // This filter is optional: when a column name is configured, rows whose value in
                // that column is 0 are excluded.
                if (!String.IsNullOrEmpty(DDTEmessiParametri[0].CampoNonNulloDDTEm))
                {
                    ClsFiltroGenerico filtroNonNullo = new ClsFiltroGenerico();
                    filtroNonNullo.NomeFiltro = DDTEmessiParametri[0].CampoNonNulloDDTEm;
                    filtroNonNullo.Operatore = "<>";
                    filtroNonNullo.Tipo = Tipo.GetTipoGenericByLettera("N");
                    filtroNonNullo.Valore = "0";
                    filtri.Add(filtroNonNullo);
                }

                //SE LA CATEGORIA GESTISCE LE REVISIONI, AGGIUNGO IL FILTRO SU REVISIONE = ultima revisione
                var doc = ClsDocumento.GetDocumentoById(codCategoria, 0, false);
            
                // The document read with id 0 serves only to tell whether the category keeps
                // revisions; if it does and the category has a field named "Ultima Revisione",
                // only rows marked "S" there are kept, otherwise no revision filter is added.
                if (doc.GestisciRevisioni)
                {
                    ClsFiltroGenerico filtroRevisione = new ClsFiltroGenerico();

                    CorpoCategoria cc =cat.CorpoCAT.Find(c=> c.Nome == "Ultima Revisione");

                    if (cc != null)
                    {
                        filtroRevisione.NomeFiltro = cc.Nome;
                        filtroRevisione.Tipo = Tipo.GetTipoGenericByLettera(cc.Tipo);
                        filtroRevisione.Operatore = "=";
                        filtroRevisione.Valore = "S";
                        filtri.Add(filtroRevisione);
                    }
                }

                //aggiungo il filtro sulla ditta
                ClsFiltroGenerico filtroDitta = new ClsFiltroGenerico();
                // Results are limited to the current company code from ClsFramework, compared as
                // an alphanumeric "A" field.
                filtroDitta.NomeFiltro = "CodiceDitta";
                filtroDitta.Operatore = "=";
                filtroDitta.Valore = ClsFramework.CodiceDitta;
                filtroDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtri.Add(filtroDitta);
                
                
                //interrogo la categoria
                var dt = cat.GetRecordCategoria(false, 0, filtri, " AND ", null, "");

                // With no matching rows the run ends before anything is downloaded or zipped; the
                // working folders created above are left in place.
                if (dt == null || dt.Rows.Count == 0)
                {
                    errore = "Nessun Documento trovato.";
                    return false;
                }

                //la lista da zippare
                var indici = dt.AsEnumerable().Select(x => Convert.ToInt32(x["IdCampo"])).ToList();

                // Each IdCampo from the result becomes a Documento in the configured category;
                // Convert.ToInt32 throws on a DBNull value, and the outer catch turns that into
                // the error text.
                List<Documento> lstDocumenti = new List<Documento>();
                foreach (var el in indici)
                {
                    
                    lstDocumenti.Add(new Documento(codCategoria,el));
                }

                List<Documento> lstDocInesistenti = new List<Documento>();
                // ClsZip downloads into pathCrtellaScaricati and writes the archive at
                // pathCompressedFile; its out parameters overwrite the download path, errore and
                // lstDocInesistenti, so the empty list created above is replaced.
                var ret = ClsZip.ComprimiCartella(lstDocumenti,
                    pathCompressedFile, false,
                    false, "", false, "", false, pathCrtellaScaricati,
                    out pathCrtellaScaricati, out errore, out lstDocInesistenti);

                // Documents the zip step could not fetch are appended to the run's log file; the
                // method still returns ret whatever this list holds.
                if (lstDocInesistenti != null && lstDocInesistenti.Count > 0)
                {
                   
                    var txt = "LISTA FILE CHE IL SISTEMA NON E' RIUSCITO A SCARICARE";

                    var separatore = "------------------------------------------------------";
                    foreach (var doc1 in lstDocInesistenti)
                    {
                        // Each missing document is reloaded so its DDT number, year and series can
                        // be read by the field names set in the parameters; a field that is not
                        // found is simply left out of its line.
                        var documento = ClsDocumento.GetDocumentoById(doc1.idCategoria, doc1.idDocumento,false);
                        txt += Environment.NewLine + separatore + Environment.NewLine +                        
                          "File per il DDT ";

                        var ncc = documento.ValoriCorpo.Find(x => x.CorpoCat.Nome == DDTEmessiParametri[0].CampoNumeroDDTEm);

                        if (ncc != null)
                        {
                            txt += " Numero " + ncc.Valore;
                        }

                        var acc = documento.ValoriCorpo.Find(x => x.CorpoCat.Nome == DDTEmessiParametri[0].CampoAnnoDDTEm);

                        if (acc != null)
                        {
                            txt += " - anno  " + acc.Valore;
                        }

                        var scc = documento.ValoriCorpo.Find(x => x.CorpoCat.Nome == DDTEmessiParametri[0].CampoSerieDDTEm);

                        if (scc != null)
                        {
                            txt += " - serie " + scc.Valore;
                        }
                    }

                    // Opening with OpenOrCreate and closing at once creates the log file if it is
                    // absent without truncating an existing one; the StreamWriter then appends to
                    // it.
                    var fi = new FileStream(pathLog, FileMode.OpenOrCreate, FileAccess.ReadWrite);
                    fi.Close();

                    //mi preparo lo StreamWriter che mi permette di scrivere del testo nel file e lo apro
                    var txtFile = new StreamWriter(pathLog, true);

                    txtFile.WriteLine(txt);
                                
                   
                    txtFile.Flush();
                    //chiudo il file
                    txtFile.Close();
                }

                //cancello la cartella creata
                if (ClsGestoreFiles.EsistenzaCartella(destCartellaDocumenti, false))
                {
                    // A failed deletion does not change the result; its message is appended
                    // straight after any text errore already holds from the zip step, with no
                    // separator.
                    try
                    {
                        ClsGestoreFiles.DeleteDirectory(destCartellaDocumenti, false);
                    }
                    catch
                    {
                        errore = errore + "Attenzione non è stato possibile cancellare la cartella di lavoro.";
                    }

                }



                // The returned value comes from the compression call, even when some documents
                // were missing or the cleanup failed.
                return ret;
            }
            catch (Exception Errore)
            {
                // Exception.ToString gives the type, the message and the stack trace; folders
                // created before the exception are not removed.
                errore = Errore.ToString();
                return false;
            }
        }



        #endregion
    }
}

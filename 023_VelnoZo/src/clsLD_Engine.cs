/*
 * Links documents in the business management tables with documents archived in BF categories, and
 * can run in either direction. CD_Engine starts from business rows and looks for matching archived
 * BF rows. CD_EngineBFToBus starts from the BF documents of each linked category and fetches the
 * business rows that match them. Both hand the matched rows to ElaboraDocBus, which builds a BF
 * query from the configured field pairs. For each BF match it then either creates save keys and
 * runs a deferred archiving through the SDK, or attaches the archive number to saved fields that
 * already exist. A single log object is opened on first use, appended to at every step and
 * committed in finally, while ref counters feed getDocElaborati and getDocCollegati.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Text.RegularExpressions;
using Lanveren.Sdk.IntegrazioneSdk;
using System.Data.SqlClient;
using System.Data.OleDb;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace VelnoZo
{
    /// <summary>
    /// Callers set assMultipla and tipoElaborazione before calling an engine method and read the
    /// result counters afterwards. One instance keeps one log object across all of its calls.
    /// </summary>
    public class clsLD_Engine : Cls_Base
    {
        const string NomeClasse = "clsLD_Engine";
        /// <summary>
        /// Passed to TabellaEsistente on every ClsIntegrazioneSdk that ElaboraDocBus creates,
        /// before any other call on that SDK object.
        /// </summary>
        const string CRC = "YOUR_SDK_CRC_KEY";
        /// <summary>
        /// Created lazily by whichever engine method runs first, and begin is called only at that
        /// moment. Later calls on the same instance keep appending to this same object and commit
        /// it again.
        /// </summary>
        private clsGestione_Diff_Log oclsGestDiffLog;
        /// <summary>
        /// When true, a business row that matches several BF archive rows gets warning W26 and
        /// every match is processed. When false, it gets E26 and that category is skipped for the
        /// row.
        /// </summary>
        public bool assMultipla { get; set; }
        /// <summary>
        /// Passed unchanged to every log call; the shown code reads it nowhere else.
        /// </summary>
        public string tipoElaborazione { get; set; }
        /// <summary>
        /// This and getDocCollegati are written only when an engine method finishes without
        /// returning false. After a failure or an exception they keep their previous values.
        /// </summary>
        public int getDocElaborati { get; set; }
        public int getDocCollegati { get; set; }
        public static object senderStatico;

        public clsLD_Engine()
        {

        }

        /// <summary>
        /// Ricerca i documenti Business, e per ciascuno cerca tra gli archiviati del Bf,
        /// quelli confrontabili tramite univocità.
        /// Successivamente matcha i campi utente del Bf con i campi scelti e avvia l'archiviazione
        /// nella tabella dell'Organizzatore indicata (in base al flusso e pagina). Inoltre, controlla che
        /// se per quel documento ci sono associazioni sdoppiate, li va ad associare ai documenti che si andranno 
        /// ad archiviare ora.
        /// </summary>
        /// <param name="lstDitte">Lista di ditte business</param>
        /// <param name="oOggetti">Codice oggetto Business</param>
        /// <param name="lstTipiDoc">Lista di tipi documento o codici di codifica interna(TipologiaOggetto)</param>
        /// <param name="Value1">Eventuale valore convenzione per ricerca documenti Business</param>
        /// <param name="Value2">Eventuale valore convenzione 2 per ricerca documenti Business</param>
        /// <param name="bBatch">Se a false gli errori vengono anche segnalati tramite la gestione eccezioni</param>
        /// <returns>True se ok, False se ci sono errori</returns>
        public bool CD_Engine(List<ClsDitte> lstDitte, ClsBusOggetti oOggetti, List<object> lstTipiDoc, object Value1, object Value2, bool bBatch)
        {

            // Overwritten by CD_Esegui on every management table before it is read, so this
            // initial empty table is never examined.
            DataTable dtOggettiTipDoc = new DataTable();
            ClsTabcauc oClsTabcauc;
            ClsBus_CodificaInternaOggetti oClsBus_CodificaInternaOggetto;
            ClsBusDitte oClsBusDittaBus;

            // These counters go by ref into ElaboraDocBus across every company, document type and
            // table, so they accumulate for the whole call. Elaborated counts each business row;
            // positive counts only successful SDK archivings.
            int ndocElaborati = 0;
            int nDocEsitoNegativo = 0;
            int nDocEsitoPositivo = 0;

            // Opens the shared log only when no earlier call on this instance has created it.
            if (oclsGestDiffLog == null)
            {
                oclsGestDiffLog = new clsGestione_Diff_Log();
                oclsGestDiffLog.begin(ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
            }

            try
            {
                // A company with no ClsBusDitte mapping is logged as E10 and skipped. A failed
                // validate instead ends the whole call with false, leaving later companies
                // unprocessed, although finally still commits the log.
                foreach (ClsDitte dit in lstDitte)
                {
                    oClsBusDittaBus = ClsBusDitte.GetByDittaBed(dit.Codice);
                    if (oClsBusDittaBus == null)
                    {
                        oclsGestDiffLog.appendE("E10", ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                        continue;
                    }

                    if (!validate(lstTipiDoc, oClsBusDittaBus.DittaBusiness, oOggetti.AmmetteTipoDoc))
                    {
                        return false;
                    }

                    if (!oOggetti.AmmetteTipoDoc && lstTipiDoc.Count == 0)
                    {
                        // An object that takes no document types still needs one entry to drive
                        // the loop, so a placeholder carrying only CodOggetto is added. It goes
                        // into the caller's list, so the next company sees Count 1 and reuses it,
                        // and the caller's list still holds it after return.
                        ClsBus_CodificaInternaOggetti obj = new ClsBus_CodificaInternaOggetti();
                        obj.CodOggetto = oOggetti.Codice;
                        lstTipiDoc.Add(obj);
                    }
                    // Each entry is either a ClsTabcauc, whose tb_Codcauc is the type code, or
                    // anything else, which is cast to ClsBus_CodificaInternaOggetti and uses
                    // TipologiaOggetto. The check compares exact runtime types.
                    foreach (object obj in lstTipiDoc)
                    {
                        string sTipoDoc = "";
                        if (obj.GetType().Equals(typeof(ClsTabcauc)))
                        {
                            oClsTabcauc = (ClsTabcauc)obj;
                            sTipoDoc = oClsTabcauc.tb_Codcauc;
                        }
                        else
                        {
                            oClsBus_CodificaInternaOggetto = (ClsBus_CodificaInternaOggetti)obj;
                            sTipoDoc = oClsBus_CodificaInternaOggetto.TipologiaOggetto;
                        }

                        // One object and type code can map to several management tables or views.
                        // Each one is queried separately, and its rows are processed with category
                        // 0, which makes ElaboraDocBus look up the categories itself.
                        foreach (string TabellaVista in DIFF_LinkOggettiCategorie.GetTabelleGestionale(oClsBusDittaBus.AziendaBusiness, oOggetti.Codice, sTipoDoc))
                        {
                            // Both branches pass the same obj to CD_Esegui, which repeats the type
                            // test itself to pick the type code.
                            if (obj.GetType().Equals(typeof(ClsTabcauc)))
                            {
                                oClsTabcauc = (ClsTabcauc)obj;
                                dtOggettiTipDoc = CD_Esegui(oClsBusDittaBus.DittaBusiness, oOggetti, TabellaVista, oClsTabcauc, Value1, Value2);
                            }
                            else
                            {
                                oClsBus_CodificaInternaOggetto = (ClsBus_CodificaInternaOggetti)obj;
                                dtOggettiTipDoc = CD_Esegui(oClsBusDittaBus.DittaBusiness, oOggetti, TabellaVista, oClsBus_CodificaInternaOggetto, Value1, Value2);
                            }


                            // Null comes from CD_Esegui, which has already logged E9A when the
                            // table does not exist. The table is then skipped with no further log
                            // entry.
                            if (dtOggettiTipDoc == null)
                            {
                                continue;
                            }

                            // An empty result logs W20 and, unlike CD_EngineBFToBus, does not add
                            // to the elaborated count.
                            if (dtOggettiTipDoc.Rows.Count == 0)
                            {
                                oclsGestDiffLog.appendW("W20", oClsBusDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                                continue;
                            }
                            else
                            {
                                // ElaboraDocBus returns false only when the PRIMA_NOTA register
                                // lookup through the SDK fails. That aborts the remaining
                                // companies, types and tables.
                                if (!ElaboraDocBus(dtOggettiTipDoc, oClsBusDittaBus, oOggetti, obj, dit, TabellaVista, 0, ref ndocElaborati, ref nDocEsitoNegativo, ref nDocEsitoPositivo))
                                {
                                    return false;
                                }
                            }
                        }
                    }
                }
                // Positive results become getDocCollegati. The negative total is not exposed
                // through any property.
                getDocCollegati = nDocEsitoPositivo;
                getDocElaborati = ndocElaborati;
                return true;
            }
            catch (Exception ex)
            {
                // Any exception from the loop ends the call, including the one thrown for an
                // unhandled set_NAssocSuArchivioBF result or a failed cast in the generic save-key
                // branch. Its message is logged with a single empty parameter and, outside batch
                // mode, it is also reported as fatal.
                oclsGestDiffLog.appendE(ex.Message, ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione, new string[] { "" });
                if (!bBatch)
                {
                    Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Fatal, "CD_Engine");
                }
                return false;
            }
            finally
            {
                // The log is committed whether the call succeeded, returned false early or threw.
                // A commit failure is reported only outside batch mode and never changes the value
                // already being returned.
                try
                {
                    oclsGestDiffLog.commit(ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                }
                catch (Exception ex)
                {
                    if (!bBatch)
                    {
                        Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Fatal, "CD_Engine");
                    }
                }
            }
        }

        /// <summary>
        /// Ricerca i documenti acquisiti nelle categorie del Bf, e per ciascuno cerca tra i documenti del Business,
        /// quelli confrontabili tramite univocità.
        /// Successivamente matcha i campi utente del Bf con i campi scelti e avvia l'archiviazione nella tabella Business
        /// che ci ha collagato.
        /// </summary>
        /// <param name="lstDitte">Lista di ditte business</param>
        /// <param name="oOggetti">Codice oggetto Business</param>
        /// <param name="lstTipiDoc">Lista di tipi documento o codici di codifica interna(TipologiaOggetto)</param>
        /// <param name="Value1">Eventuale valore convenzione per ricerca documenti Business</param>
        /// <param name="Value2">Eventuale valore convenzione 2 per ricerca documenti Business</param>
        /// <param name="bBatch">Se a false gli errori vengono anche segnalati tramite la gestione eccezioni</param>
        /// <returns>True se ok, False se ci sono errori</returns>
        public bool CD_EngineBFToBus(List<ClsDitte> lstDitte, ClsBusOggetti oOggetti, List<object> lstTipiDoc, object Value1, object Value2, bool bBatch, int dayBefore)
        {

            DataTable dtOggettiTipDoc = new DataTable();
            ClsBusDitte oClsBusDittaBus;

            // Same counters as in CD_Engine, except that here ndocElaborati also grows for each BF
            // document whose business query returns no rows.
            int ndocElaborati = 0;
            int nDocEsitoNegativo = 0;
            int nDocEsitoPositivo = 0;

            // Same lazy start as in CD_Engine; if CD_Engine already ran on this instance, its log
            // object is reused here.
            if (oclsGestDiffLog == null)
            {
                oclsGestDiffLog = new clsGestione_Diff_Log();
                oclsGestDiffLog.begin(ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
            }

            try
            {
                //1. ciclo sia per oggetto lettura tabella gestionale che tipologia del documento
                if (!oOggetti.AmmetteTipoDoc && lstTipiDoc.Count == 0)
                {
                    // Unlike CD_Engine, the placeholder is added once before the company loop, so
                    // every company works from the same list.
                    ClsBus_CodificaInternaOggetti obj = new ClsBus_CodificaInternaOggetti();
                    obj.CodOggetto = oOggetti.Codice;
                    lstTipiDoc.Add(obj);
                }
                // Collects every type code up front, so the link table can be queried for all of
                // them in one call per company.
                List<string> TipDocs = new List<string>();
                foreach (object obj in lstTipiDoc)
                {
                    if (obj.GetType().Equals(typeof(ClsTabcauc)))
                    {
                        ClsTabcauc ct = (ClsTabcauc)obj;
                        TipDocs.Add(ct.tb_Codcauc);
                    }
                    else
                    {
                        ClsBus_CodificaInternaOggetti ct = (ClsBus_CodificaInternaOggetti)obj;
                        TipDocs.Add(ct.TipologiaOggetto);
                    }
                }




                // Companies without a mapping are logged as E10 and skipped. A failed validate
                // returns false for the whole call, as in CD_Engine.
                foreach (ClsDitte dit in lstDitte)
                {
                    oClsBusDittaBus = ClsBusDitte.GetByDittaBed(dit.Codice);
                    if (oClsBusDittaBus == null)
                    {
                        oclsGestDiffLog.appendE("E10", ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                        continue;
                    }

                    if (!validate(lstTipiDoc, oClsBusDittaBus.DittaBusiness, oOggetti.AmmetteTipoDoc))
                    {
                        return false;
                    }


                    //2. estraggo, dalla classifica, i record in base al codice oggetto business, tipo documento (anche tutti)
                    DIFF_LinkOggettiCategorie_Collection applyLinkOggetti = DIFF_LinkOggettiCategorie.GetByAziendaOggettoTipodocumento(oClsBusDittaBus.AziendaBusiness, oOggetti.Codice, TipDocs);
                    // No link records logs E10 for this company. The else branch keeps the
                    // remaining steps from running, and the loop moves on to the next company.
                    if (applyLinkOggetti == null || applyLinkOggetti.Count == 0)
                    {
                        oclsGestDiffLog.appendE("E10", oClsBusDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                    }
                    else
                    {
                        //passo tutti le Categorie di studio archiviazione e ne escludo i doppioni
                        List<int> categorieDistinte = new List<int>();
                        // Categories are deduplicated in first-seen order: links in categories 5,
                        // 7, 5 give [5, 7], so each category is scanned once even when several
                        // document types share it. CodCategoria.Value throws if a link has no
                        // category, which ends the call through the catch.
                        foreach (var cat in applyLinkOggetti)
                        {
                            if (!categorieDistinte.Contains(cat.CodCategoria.Value))
                            {
                                categorieDistinte.Add((int)cat.CodCategoria);
                            }
                        }


                        foreach (int codCat in categorieDistinte)
                        {
                            // dtDocumentiBusiness and whereregister are created once per category.
                            // They are passed by ref to every GetAllDocInCategoria call for that
                            // category, across all its document types and links, so they carry
                            // state between those calls.
                            DataTable dtDocumentiBusiness = new DataTable();
                            string whereregister = "";
                            foreach (object obj in lstTipiDoc)
                            {
                                string sTipoDoc = "";
                                if (obj.GetType().Equals(typeof(ClsTabcauc)))
                                {
                                    sTipoDoc = ((ClsTabcauc)obj).tb_Codcauc;
                                }
                                else
                                {
                                    sTipoDoc = ((ClsBus_CodificaInternaOggetti)obj).TipologiaOggetto;
                                }

                                // Only the links of the current category and document type are
                                // taken; a null collection skips the type.
                                DIFF_LinkOggettiCategorie_Collection linkOggetti = DIFF_LinkOggettiCategorie.GetByAziendaCodOggettoTipoOggettoCategoria(oClsBusDittaBus.AziendaBusiness, oOggetti.Codice, sTipoDoc, codCat);
                                if (linkOggetti != null)
                                {
                                    //3. in base al record in classifica categoria, estraggo i record in coppia dalla tabella link coppia (classifica fra campi)
                                    foreach (DIFF_LinkOggettiCategorie linkCategoria in linkOggetti)
                                    {
                                        // dtArchiviazionie holds the field pairs for this link's
                                        // company, object, category, type, series and register. It
                                        // goes to GetAllDocInCategoria together with dayBefore,
                                        // which is passed through unchanged.
                                        DataTable dtArchiviazionie = DIFF_Link_CampiOggetto_CampiCategoria.GetByAziendaBusCodOggetto_GETCAMPIBUSBED(linkCategoria.AziendaBusiness, linkCategoria.CodOggetto, codCat, linkCategoria.TipologiaOggetto, linkCategoria.Serie, linkCategoria.Registro);
                                        //4. cerco tutti i documenti acquisiti nella cartella in questione
                                        if (EntityDinamica.GetAllDocInCategoria(codCat, dayBefore, dtArchiviazionie, ref dtDocumentiBusiness, ref whereregister))
                                        {
                                            //5.
                                            foreach (DataRow rowDocumento in dtDocumentiBusiness.Rows)
                                            {
                                                // Each BF document row becomes a query on the link's
                                                // TabellaGestionale. CD_EseguiBF_To_BUS returns
                                                // null, already logged, when that table does not
                                                // exist.
                                                DataTable dtOggettiTipDocBus = new DataTable();
                                                dtOggettiTipDocBus = CD_EseguiBF_To_BUS(oClsBusDittaBus.DittaBusiness, oOggetti, linkCategoria.TabellaGestionale, sTipoDoc, Value1, Value2, rowDocumento);
                                                if (dtOggettiTipDocBus == null)
                                                {
                                                    continue;
                                                }
                                                // No business match logs W20 and still counts the BF
                                                // document as elaborated.
                                                if (dtOggettiTipDocBus.Rows.Count == 0)
                                                {
                                                    oclsGestDiffLog.appendW("W20", oClsBusDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                                                    ndocElaborati = ndocElaborati + 1;
                                                    continue;
                                                }
                                                else
                                                {
                                                    // The category is passed explicitly, so
                                                    // ElaboraDocBus skips its own category lookup. The
                                                    // current obj, not the whole list, supplies the type
                                                    // for the default save-key branch. A false return
                                                    // ends the whole call.
                                                    if (!ElaboraDocBus(dtOggettiTipDocBus, oClsBusDittaBus, oOggetti, obj, dit, linkCategoria.TabellaGestionale, codCat, ref ndocElaborati, ref nDocEsitoNegativo, ref nDocEsitoPositivo))
                                                    {
                                                        return false;
                                                    }
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }

                // Reached only when every company finished; the properties are left untouched on
                // any earlier return.
                getDocCollegati = nDocEsitoPositivo;
                getDocElaborati = ndocElaborati;
                return true;
            }
            catch (Exception ex)
            {
                // Same handling as CD_Engine: the exception message is logged, it is reported as
                // fatal outside batch mode, and the result is false.
                oclsGestDiffLog.appendE(ex.Message, ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione, new string[] { "" });
                if (!bBatch)
                {
                    Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Fatal, "CD_EngineBFToBus");
                }
                return false;
            }
            finally
            {
                try
                {
                    // Commits the log on every exit path; a commit error does not alter the
                    // result.
                    oclsGestDiffLog.commit(ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                }
                catch (Exception ex)
                {
                    if (!bBatch)
                    {
                        Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Fatal, "CD_EngineBFToBus");
                    }
                }
            }
        }



        /// <summary>
        /// For each business row, resolves the BF categories, builds a BF query from the linked
        /// field pairs and, for every matching archived BF document, either archives through the
        /// SDK or attaches the archive number to existing saved fields. The counters are updated by
        /// ref and shared with the caller for the whole run. Most failures are logged and skip to
        /// the next category or BF row. It returns false only when the PRIMA_NOTA register lookup
        /// fails, and throws for an unexpected set_NAssocSuArchivioBF result.
        /// </summary>
        private bool ElaboraDocBus(DataTable OggettiTipDoc, ClsBusDitte oDittaBus, ClsBusOggetti oOggetti, object obj, ClsDitte oDitta, string TabellaVista, int codcategoria, ref int ndocElaborati, ref int nDocEsitoNegativo, ref int nDocEsitoPositivo)
        {
            //lettura dei documenti BF da trasferire in BED
            foreach (DataRow drRecordDocumento in OggettiTipDoc.Rows)
            {
                // When the object defines CampoSerie, the row's value in that column becomes
                // nmroReg. It drives the link lookups and later the SDK series. Otherwise nmroReg
                // stays empty, and chiave's initial value is never used as a column.
                string chiave = "N";
                string nmroReg = string.Empty;
                if (oOggetti.CampoSerie != null && oOggetti.CampoSerie.ToString().Trim().Length > 0)
                {
                    chiave = oOggetti.CampoSerie.ToString();
                    nmroReg = drRecordDocumento[chiave].ToString();
                }

                string sTipoDoc = "";
                // The type is read from the row only when CampoTipoDoc is set, so rows of an
                // object without a type field look up links with an empty type.
                if (oOggetti.CampoTipoDoc != null && oOggetti.CampoTipoDoc != "")
                {
                    sTipoDoc = drRecordDocumento[oOggetti.CampoTipoDoc].ToString();
                }

                List<int> lstCategorieRicercate = new List<int>();
                bool bEsiste = true;
                // A category of 0 or less, as CD_Engine passes, means the categories come from the
                // link table, and bEsiste records whether that lookup succeeded. A positive
                // category, from CD_EngineBFToBus, is used directly and bEsiste stays true.
                if (codcategoria <= 0)
                {
                    bEsiste = AccessoDB.LinkDiff.clsLD_Engine.get_LinkOggettiCategorie(oDittaBus.AziendaBusiness, oOggetti.Codice, sTipoDoc, nmroReg, TabellaVista, out lstCategorieRicercate);
                }
                else
                {
                    lstCategorieRicercate.Add(codcategoria);
                }

                // Each business row counts once as elaborated, before any category is tried and
                // whatever its outcome.
                ndocElaborati = ndocElaborati + 1;

                foreach (int codCatBF in lstCategorieRicercate)
                {
                    // When the lookup failed, each returned category is logged as E21 and counted
                    // negative. Category -1 gets extra parameters: the company, the object code,
                    // the save fields and the quoted series, with '*' written for an empty series.
                    // If the failed lookup returned no categories, nothing is logged or counted.
                    if (!bEsiste)
                    {
                        if (codCatBF != -1)
                        {
                            oclsGestDiffLog.appendE("E21", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione);
                        }
                        else
                        {
                            oclsGestDiffLog.appendE("E21", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, new string[] { oDittaBus.DittaBusiness, oOggetti.Codice, oOggetti.CampiSalvataggioDoc, "'" + (nmroReg == string.Empty ? "*" : nmroReg).ToString() + "'" });
                        }
                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                        continue;
                    }

                    string _BusCampiRicercati = "";
                    string _BfCampiCercati = "";
                    string _TipiAssociazione = "";
                    // Loads three comma-separated lists for this category: business column names,
                    // BF field names and one type letter per pair. A failure logs E21 with the
                    // company, the object and the quoted series.
                    if (!AccessoDB.LinkDiff.clsLD_Engine.get_LinkCampiOggetto_CampiCategorie(oDittaBus.AziendaBusiness, oOggetti.Codice, sTipoDoc, nmroReg, codCatBF, TabellaVista, out _BusCampiRicercati, out _BfCampiCercati, out _TipiAssociazione))
                    {
                        oclsGestDiffLog.appendE("E21", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, new string[] { oDittaBus.DittaBusiness, oOggetti.Codice, "'" + (nmroReg == string.Empty ? "" : nmroReg).ToString() + "'" });
                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                        continue;
                    }

                    //Find tabella documenti BF
                    string DittaDoc = "", TabellaDocBF = "";
                    string strErrore = "";
                    // Finds the BF company and document table for the category. Error text "23"
                    // maps to E23; any other failure maps to E24.
                    if (!AccessoDB.LinkDiff.clsLD_Engine.Get_TabellaDocBF(oDittaBus.DittaBusiness, codCatBF, out DittaDoc, out TabellaDocBF, out strErrore))
                    {
                        if (strErrore.Equals("23"))
                        {
                            oclsGestDiffLog.appendE("E23", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione);
                        }
                        else
                        {
                            oclsGestDiffLog.appendE("E24", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione);
                        }
                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                        continue;
                    }

                    // The three lists are paired by position, so BfCampiCercati and
                    // TipiAssociazione need at least as many entries as BusCampiRicercati.
                    // Otherwise indexing them in the loop below throws IndexOutOfRangeException.
                    string[] BusCampiRicercati = _BusCampiRicercati.Split(',');
                    string[] BfCampiCercati = _BfCampiCercati.Split(',');
                    string[] TipiAssociazione = _TipiAssociazione.Split(',');

                    string strRichiestaDoc = "";
                    string AND = "";
                    string Where = "";
                    // arr is sized by the pair count and collects the quoted values of row columns
                    // whose names appear as whole words in the business field list. It is the
                    // parameter array of most later log entries, and slots that are never filled
                    // stay null.
                    string[] arr = new string[_BusCampiRicercati.Split(',').Length];
                    int i = 0;
                    //Prima di tutto esamino i campi usati per la ricerca specifica del documento
                    foreach (DataColumn dc in drRecordDocumento.Table.Columns)
                    {
                        // The column name is used as the regex pattern between word boundaries.
                        // With the list "an_conto,an_tipo", column an_conto matches but a column
                        // named conto does not, because the underscore before it counts as a word
                        // character.
                        if (Regex.IsMatch(_BusCampiRicercati, @"\b" + dc.ColumnName + @"\b"))
                        {
                            arr[i] = " :='" + drRecordDocumento[dc.ColumnName].ToString() + "'";
                            // Where is only log text for W25, W26 and E26, and its entries are
                            // concatenated without separators.
                            Where += dc.ColumnName + "= " + arr[i];
                            i++;
                        }
                    }

                    // Builds the BF clause pair by pair. With business fields
                    // an_conto,tm_totale,an_descr1, BF fields Conto,Totale,Nome, types N,V,A and
                    // row values 15, 12,50 and Rossi, the result is [Conto] = 15 AND [Totale] =
                    // 12.50 AND [Nome] = 'Rossi'.
                    for (int j = 0; j < BusCampiRicercati.Length; j++)
                    {
                        switch (TipiAssociazione[j])
                        {
                            // N inserts the value as it is and unquoted, so the value must already
                            // read as an SQL number.
                            case "N":
                                strRichiestaDoc += AND + " [" + BfCampiCercati[j] + "] = " + drRecordDocumento[BusCampiRicercati[j]].ToString();
                                break;

                            // V swaps commas for dots, so a value written with a comma decimal
                            // separator, such as 12,50, becomes 12.50.
                            case "V":
                                strRichiestaDoc += AND + " [" + BfCampiCercati[j] + "] = " + drRecordDocumento[BusCampiRicercati[j]].ToString().Replace(",", ".");
                                break;

                            case "A":
                                strRichiestaDoc += AND + " [" + BfCampiCercati[j] + "] = '" + drRecordDocumento[BusCampiRicercati[j]].ToString().ToDoppiApici() + "'";// nell'interrogazione sql ci vogliono due doppi apici
                                break;

                            case "D":
                                // D parses the text with Convert.ToDateTime under the current
                                // culture and writes it as yyyy-MM-dd. An empty value, such as a
                                // DBNull, is compared with 1900-01-01 instead.
                                if (drRecordDocumento[BusCampiRicercati[j]].ToString().Length != 0)
                                    strRichiestaDoc += AND + " [" + BfCampiCercati[j] + "] = '" + Convert.ToDateTime(drRecordDocumento[BusCampiRicercati[j]].ToString()).ToString("yyyy-MM-dd") + "'"; //formato data ISO
                                else
                                    strRichiestaDoc += AND + " [" + BfCampiCercati[j] + "] = '1900-01-01'";
                                break;

                            default:
                                // An unknown type letter logs this message and counts the row
                                // negative. Because continue acts on the for loop, the pair is
                                // simply left out of the clause, the row is still processed, and
                                // one row can be counted negative several times this way.
                                string err = "Tipologia campo business file: '" + TipiAssociazione[j] + "' dichiarata per nome campo business file: '" + BfCampiCercati[j] + "', della categoria: '" + codCatBF + "' è fuori il range ('N', 'V', 'A', D')";
                                oclsGestDiffLog.appendE(err, oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione);
                                nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                continue;
                        }


                        // AND is set only once a clause exists, so the first condition carries no
                        // leading AND.
                        if (strRichiestaDoc.Trim().Length > 0)
                            AND = " AND ";
                    }

                    //negli archiviati devono andare solo quelli dell'ultima revisione e solo per la ditta legata
                    strRichiestaDoc += " AND CodiceDitta='" + (oDitta.Codice ?? "").ToString().ToDoppiApici() + "'";
                    strRichiestaDoc += " AND [Ultima Revisione] = 'S'";
                    // Get_DocBF runs the clause against the BF table found above. No rows logs W25
                    // with the Where text and counts the row negative.
                    DataTable Documenti_BF = AccessoDB.LinkDiff.clsLD_Engine.Get_DocBF(TabellaDocBF, strRichiestaDoc);
                    if (Documenti_BF.Rows.Count == 0)
                    {
                        oclsGestDiffLog.appendW("W25", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, new string[] { Where });
                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                        continue;
                    }
                    // For several matching BF rows, see assMultipla. In the E26 branch the
                    // category is skipped without changing any counter.
                    if (Documenti_BF.Rows.Count > 1)
                    {
                        if (assMultipla)
                        {
                            oclsGestDiffLog.appendW("W26", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, new string[] { Where });
                        }
                        else
                        {
                            oclsGestDiffLog.appendE("E26", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, new string[] { Where });
                            continue;
                        }
                    }

                    // Each matched BF row is an archived document. Its idCampo is the archive
                    // number NAssoc, used both to load the document and for the association.
                    foreach (DataRow drRecordDocumento_BF in Documenti_BF.Rows)
                    {
                        //numero archiviazione BF
                        long NAssoc = Convert.ToInt32(drRecordDocumento_BF["idCampo"]);

                        // A document that cannot be loaded is logged as W25 and counted negative,
                        // and the next BF row is tried.
                        ClsDocumento Doc_BF = ClsDocumento.GetDocumentoById(codCatBF, (int)NAssoc, false);
                        if (Doc_BF == null)
                        {
                            oclsGestDiffLog.appendW("W25", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione);
                            nDocEsitoNegativo = nDocEsitoNegativo + 1;
                            continue;
                        }
                        DataTable Campi_BF = Doc_BF.BusSalvataggioDt;// va in select


                        //filtro ditta e sottofiltro tipo documento e numero documento
                        string filtro = UtilityBF.get_ListFildsOggettiBus(oOggetti, UtilityBF.TypeSep.TSAnd, UtilityBF.TypeOperat.Equals, drRecordDocumento, ClsFramework.AziendaBusiness, "codditt");
                        if (Campi_BF.Select(filtro).Length == 0)//entra se i campi di salvataggio sono vuoti, riprovo con il filtro degli uguali
                        {
                            // The case that runs fills lstInfoSalvataggio by ref, and the list is
                            // written back into infoSalvataggio just before archiving.
                            Utility.ClsBusSalvataggio infoSalvataggio = new Utility.ClsBusSalvataggio();
                            List<Utility.ClsInfoSalvataggio> lstInfoSalvataggio = new List<Utility.ClsInfoSalvataggio>();

                            DataTable dtArticoli = null;

                            /* chiavi di salvataggio da chiamare in un metodo dell'sdk*/
                            string Flusso = "*";
                            // Flusso and Pagina start as "*" and only the PRIMA_NOTA case replaces
                            // them with the register's values. Flusso becomes the save Registro
                            // and Pagina the fallback Serie.
                            string Pagina = "*";
                            string TipoOggetto = "";
                            int conto = 0;
                            ClsLeads objLeads = new ClsLeads();
                            List<int> LstLeads = new List<int>();
                            // A new SDK object is created for each BF row and receives
                            // TabellaEsistente with CRC before any other use.
                            ClsIntegrazioneSdk oCreazioneChiaviSalvataggio = new ClsIntegrazioneSdk();
                            oCreazioneChiaviSalvataggio.TabellaEsistente(CRC);
                            // The object code selects how the save keys are built. Every error
                            // path inside a case uses continue, which from inside the switch moves
                            // to the next BF row of the foreach and skips archiving for this one.
                            switch (oOggetti.Codice)
                            {
                                // For clients, the leads of account an_conto with destination 0
                                // are found, then keys are built from the company, the account and
                                // that lead list. lstInfoSalvataggio is still the new list created
                                // above, and an_conto must be stored as int for the casts.
                                case "ANAGRAFE_CLIENTI":
                                    TipoOggetto = drRecordDocumento["an_tipo"].ToString();

                                    if (!(objLeads.GetLeadsFromClieForn(drRecordDocumento["codditt"].ToString(), (int)drRecordDocumento["an_conto"], 0, ref conto, ref strErrore)))
                                    {
                                        oclsGestDiffLog.appendE("E39", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }

                                    LstLeads.Add(conto);
                                    SytaVan.CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(ClsFramework.AziendaBusiness, drRecordDocumento["codditt"].ToString(), (int)drRecordDocumento["an_conto"], LstLeads, ref lstInfoSalvataggio);
                                    break;

                                case "DOC_MAG":
                                    // Warehouse documents are identified by company, tm_tipork,
                                    // year, series and number. Distinct articles, jobs and cost
                                    // centres are read in turn, each failure logging its own code:
                                    // E35 for articles, E36 for the others.
                                    TipoOggetto = drRecordDocumento["tm_tipork"].ToString();

                                    ClsMovmag objMovmag = new ClsMovmag();
                                    // Each lookup returns its table through out and its error text
                                    // through strErrore. That text is not logged; only the code
                                    // and arr are.
                                    if (!objMovmag.DocMag_DistinctArticoli_movmag(drRecordDocumento["codditt"].ToString(),
                                                                            drRecordDocumento["tm_tipork"].ToString(),
                                                                            Convert.ToInt16(drRecordDocumento["tm_anno"]),
                                                                            drRecordDocumento["tm_serie"].ToString(),
                                                                            (int)drRecordDocumento["tm_numdoc"],
                                                                            out dtArticoli,
                                                                            out strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E35", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    DataTable dtCommesse = null;
                                    if (!objMovmag.DocMag_DistinctCommesse_movmag(drRecordDocumento["codditt"].ToString(),
                                                                    drRecordDocumento["tm_tipork"].ToString(),
                                                                    Convert.ToInt16(drRecordDocumento["tm_anno"]),
                                                                    drRecordDocumento["tm_serie"].ToString(),
                                                                    (int)drRecordDocumento["tm_numdoc"],
                                                                    out dtCommesse,
                                                                    out strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E36", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    DataTable dtCentri = null;
                                    if (!objMovmag.DocMag_DistinctCentri_movmag(drRecordDocumento["codditt"].ToString(),
                                                                drRecordDocumento["tm_tipork"].ToString(),
                                                                Convert.ToInt16(drRecordDocumento["tm_anno"]),
                                                                drRecordDocumento["tm_serie"].ToString(),
                                                                (int)drRecordDocumento["tm_numdoc"],
                                                                out dtCentri,
                                                                out strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E36", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    // Leads come from account tm_conto and destination tm_coddest.
                                    if (!objLeads.GetLeadsFromClieForn(drRecordDocumento["codditt"].ToString(),
                                                                        Convert.ToInt32(drRecordDocumento["tm_conto"]),
                                                                        Convert.ToInt32(drRecordDocumento["tm_coddest"]),
                                                                        ref conto,
                                                                        ref strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E36", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    lstInfoSalvataggio = infoSalvataggio.ListaInfoSalvataggio;//deve stare qua

                                    LstLeads.Add(conto);
                                    // Besides the tables read above, the key builder receives
                                    // tm_numregef and tm_datregef. An empty date, such as a
                                    // DBNull, becomes 01/01/1900 as parsed by Convert.ToDateTime.
                                    if (SytaVan.CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio(ClsFramework.AziendaBusiness,
                                                                                                        drRecordDocumento["codditt"].ToString(),
                                                                                                        drRecordDocumento["tm_tipork"].ToString(),
                                                                                                        Convert.ToInt16(drRecordDocumento["tm_anno"]),
                                                                                                        drRecordDocumento["tm_serie"].ToString(),
                                                                                                        (int)drRecordDocumento["tm_numdoc"],
                                                                                                        (int)drRecordDocumento["tm_conto"],
                                                                                                        LstLeads,
                                                                                                        dtArticoli,
                                                                                                        dtCommesse,
                                                                                                        dtCentri,
                                                                                                        (int)drRecordDocumento["tm_numregef"],
                                                                                                        drRecordDocumento["tm_datregef"].ToString().Length == 0 ? Convert.ToDateTime("01/01/1900") : (DateTime)drRecordDocumento["tm_datregef"],
                                                                                                        false,
                                                                                                        false,
                                                                                                        false,
                                                                                                        false,
                                                                                                        false,
                                                                                                        ref lstInfoSalvataggio))
                                    { }
                                    else
                                    {
                                        oclsGestDiffLog.appendE("Errore creazione chiave di di salvataggio DOC MAG", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }
                                    break;

                                case "DOC_MAG_RIGHE":
                                    // Warehouse rows first read the customer account and
                                    // destination of the parent document, then the leads, then the
                                    // alphanumeric lot code for mm_codart and mm_lotto. Keys are
                                    // built for row mm_riga with its job, cost centre and lot.
                                    TipoOggetto = drRecordDocumento["mm_tipork"].ToString();
                                    int contoCliente = 0;
                                    int contoDestinazione = 0;
                                    string Lotto = "";
                                    string Lotto_alfanum = "";
                                    // Here the list is taken from infoSalvataggio before any
                                    // lookup, while the other cases take it just before their key
                                    // builder.
                                    lstInfoSalvataggio = infoSalvataggio.ListaInfoSalvataggio;

                                    ClsMovmag objMovmag2 = new ClsMovmag();
                                    if (!objMovmag2.DocMag_GetContoClienteCodDest(System.Convert.ToString(drRecordDocumento["codditt"]),
                                                                            System.Convert.ToString(drRecordDocumento["mm_tipork"]),
                                                                            System.Convert.ToInt16(drRecordDocumento["mm_anno"]),
                                                                            System.Convert.ToString(drRecordDocumento["mm_serie"]),
                                                                            System.Convert.ToInt32(drRecordDocumento["mm_numdoc"]),
                                                                            out contoCliente,
                                                                            out contoDestinazione,
                                                                            out Lotto))
                                    {
                                        oclsGestDiffLog.appendE("E35", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    if (!objLeads.GetLeadsFromClieForn(drRecordDocumento["codditt"].ToString(),
                                                                        contoCliente,
                                                                        contoDestinazione,
                                                                        ref conto,
                                                                        ref strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E36", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    LstLeads.Add(conto);

                                    if (!objMovmag2.DocMag_Lotto_GetCodiceAlfanumerico(drRecordDocumento["codditt"].ToString(),
                                                                                    drRecordDocumento["mm_codart"].ToString(),
                                                                                    Convert.ToInt32(drRecordDocumento["mm_lotto"]),
                                                                                    out Lotto_alfanum,
                                                                                    out strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E36", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    if (SytaVan.CLEHHCRAR.DocMagRiga_CreazioneChiaviSalvataggio(ClsFramework.AziendaBusiness,
                                                                                                        Convert.ToString(drRecordDocumento["codditt"]),
                                                                                                        Convert.ToString(drRecordDocumento["mm_tipork"]),
                                                                                                        Convert.ToInt16(drRecordDocumento["mm_anno"]),
                                                                                                        Convert.ToString(drRecordDocumento["mm_serie"]),
                                                                                                        Convert.ToInt32(drRecordDocumento["mm_numdoc"]),
                                                                                                        Convert.ToInt32(drRecordDocumento["mm_riga"]),
                                                                                                        contoCliente,
                                                                                                        LstLeads,
                                                                                                        drRecordDocumento["mm_codart"].ToString(),
                                                                                                        Convert.ToInt32(drRecordDocumento["mm_commeca"]),
                                                                                                        Convert.ToInt32(drRecordDocumento["mm_codcena"]),
                                                                                                        Convert.ToInt32(drRecordDocumento["mm_lotto"]),
                                                                                                        Lotto_alfanum,
                                                                                                        false,
                                                                                                        false,
                                                                                                        false,
                                                                                                        false,
                                                                                                        ref lstInfoSalvataggio))
                                    { }
                                    else
                                    {
                                        oclsGestDiffLog.appendE("Errore creazione chiave di di salvataggio DOC MAG RIGHE", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }
                                    break;

                                case "ORDINI":
                                    // Orders follow DOC_MAG with td_ columns and number td_numOrd,
                                    // reusing dtCommesse and dtCentri, which are declared in that
                                    // case and assigned here through out. This key builder takes
                                    // no registration number or date.
                                    TipoOggetto = drRecordDocumento["td_tipork"].ToString();

                                    ClsMovord objMovord = new ClsMovord();
                                    if (!objMovord.Ordini_DistinctArticoli(drRecordDocumento["codditt"].ToString(),
                                                                            drRecordDocumento["td_tipork"].ToString(),
                                                                            Convert.ToInt16(drRecordDocumento["td_anno"]),
                                                                            drRecordDocumento["td_serie"].ToString(),
                                                                            (int)drRecordDocumento["td_numOrd"],
                                                                            out dtArticoli,
                                                                            out strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E35", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    if (!objMovord.Ordini_DistinctCommesse(drRecordDocumento["codditt"].ToString(),
                                                                    drRecordDocumento["td_tipork"].ToString(),
                                                                    Convert.ToInt16(drRecordDocumento["td_anno"]),
                                                                    drRecordDocumento["td_serie"].ToString(),
                                                                    (int)drRecordDocumento["td_numOrd"],
                                                                    out dtCommesse,
                                                                    out strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E36", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    if (!objMovord.Ordini_DistinctCentri(drRecordDocumento["codditt"].ToString(),
                                                                drRecordDocumento["td_tipork"].ToString(),
                                                                Convert.ToInt16(drRecordDocumento["td_anno"]),
                                                                drRecordDocumento["td_serie"].ToString(),
                                                                (int)drRecordDocumento["td_numOrd"],
                                                                out dtCentri,
                                                                out strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E36", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    if (!objLeads.GetLeadsFromClieForn(drRecordDocumento["codditt"].ToString(),
                                                                        Convert.ToInt32(drRecordDocumento["td_conto"]),
                                                                        Convert.ToInt32(drRecordDocumento["td_coddest"]),
                                                                        ref conto,
                                                                        ref strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E36", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    lstInfoSalvataggio = infoSalvataggio.ListaInfoSalvataggio;//deve stare qua

                                    LstLeads.Add(conto);
                                    if (SytaVan.CLEHHCRAR.Ordini_CreazioneChiaviSalvataggio(ClsFramework.AziendaBusiness,
                                                                                                        drRecordDocumento["codditt"].ToString(),
                                                                                                        drRecordDocumento["td_tipork"].ToString(),
                                                                                                        Convert.ToInt16(drRecordDocumento["td_anno"]),
                                                                                                        drRecordDocumento["td_serie"].ToString(),
                                                                                                        (int)drRecordDocumento["td_numOrd"],
                                                                                                        (int)drRecordDocumento["td_conto"],
                                                                                                        LstLeads,
                                                                                                        false,
                                                                                                        false,
                                                                                                        false,
                                                                                                        false,
                                                                                                        false,
                                                                                                        dtArticoli,
                                                                                                        dtCommesse,
                                                                                                        dtCentri,
                                                                                                        ref lstInfoSalvataggio))
                                    { }
                                    else
                                    {
                                        oclsGestDiffLog.appendE("Errore creazione chiave di di salvataggio DOC MAG", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }
                                    break;

                                case "PRIMA_NOTA":
                                    // Prima nota entries are identified by company, pn_datreg and
                                    // pn_numReg. The SDK first returns the register
                                    // classification, and a failure there returns false, ending
                                    // the whole engine run instead of skipping the row.
                                    DataTable dtCliFor = null;
                                    TipoOggetto = drRecordDocumento["pn_Causale"].ToString();
                                    DataTable dtClass = new DataTable();
                                    ClsPrinot objPrinot = new ClsPrinot();
                                    ClsTestmag objTestmag = new ClsTestmag();

                                    if (!oCreazioneChiaviSalvataggio.SDK_BAR_SerieRegistroPrimaNota(drRecordDocumento["codditt"].ToString(),
                                                                                                (DateTime)drRecordDocumento["pn_datreg"],
                                                                                                (int)drRecordDocumento["pn_numReg"],
                                                                                                ref dtClass,
                                                                                                ref strErrore))
                                    {
                                        return false;
                                    }

                                    // Sets Flusso and Pagina from that classification; they then
                                    // drive Registro and the choice of Serie below.
                                    if (!SytaVan.CLEHHCRAR.PrimaNota_CercaInfoRegistro(dtClass,
                                                                                                ref Flusso,
                                                                                                ref Pagina,
                                                                                                ref strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E38", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }

                                    // The customers and suppliers of the entry fill dtCliFor. A
                                    // failure logs E37, as does a failure of the warehouse lookup
                                    // that follows.
                                    if (!objPrinot.PrimaNota_GetClientiFornitori(drRecordDocumento["codditt"].ToString(),
                                        (DateTime)drRecordDocumento["pn_datreg"],
                                        (int)drRecordDocumento["pn_numReg"],
                                        ref dtCliFor,
                                        ref strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E37", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }

                                    // The warehouse documents linked to the entry are read into
                                    // dtCommesse, and that table is what the key builder receives
                                    // in that position.
                                    if (!objTestmag.PrimaNota_GetDocumentiDiMagazzino(drRecordDocumento["codditt"].ToString(),
                                                                                    (DateTime)drRecordDocumento["pn_datreg"],
                                                                                    (int)drRecordDocumento["pn_numReg"],
                                                                                    out dtCommesse,
                                                                                    out strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E37", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }

                                    // GetLeadsPrimaNota replaces LstLeads with its own list
                                    // instead of adding a single account.
                                    if (!objPrinot.GetLeadsPrimaNota(drRecordDocumento["codditt"].ToString(),
                                                                    (DateTime)drRecordDocumento["pn_datreg"],
                                                                    (int)drRecordDocumento["pn_numreg"],
                                                                    out LstLeads,
                                                                    ref strErrore))
                                    {
                                        oclsGestDiffLog.appendE("E36", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    };

                                    lstInfoSalvataggio = infoSalvataggio.ListaInfoSalvataggio;//deve stare qua

                                    if (SytaVan.CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio(ClsFramework.AziendaBusiness,
                                                                                                        drRecordDocumento["codditt"].ToString(),
                                                                                                        (int)(drRecordDocumento["pn_numreg"]),
                                                                                                        (DateTime)drRecordDocumento["pn_datreg"],
                                                                                                        false,
                                                                                                        false,
                                                                                                        dtCliFor,
                                                                                                        LstLeads,
                                                                                                        dtCommesse,
                                                                                                        ref lstInfoSalvataggio))
                                    { }
                                    else
                                    {
                                        oclsGestDiffLog.appendE("Errore creazione chiave di di salvataggio PRINOT", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }

                                    break;

                                default:
                                    // Any other object code uses the generic builder. obj must be
                                    // a ClsBus_CodificaInternaOggetti here: a ClsTabcauc makes the
                                    // cast throw, and the engine's catch turns that into a false
                                    // result.
                                    TipoOggetto = ((ClsBus_CodificaInternaOggetti)obj).TipologiaOggetto;

                                    List<string> lstFieldsFiltro = new List<string>();
                                    clsGeneric businessGeneric = new clsGeneric();
                                    // getListFileds supplies the filter columns of the management
                                    // table. When it yields none, the object's comma-separated
                                    // CampiSalvataggioDoc is used instead.
                                    if (!businessGeneric.getListFileds(oOggetti.TabellaGestionale, oDittaBus.AziendaBusiness, out lstFieldsFiltro))
                                    {
                                        oclsGestDiffLog.appendE("Errore lettura dettglio generico", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }


                                    if (lstFieldsFiltro == null || lstFieldsFiltro.Count == 0)
                                    {
                                        lstFieldsFiltro = oOggetti.CampiSalvataggioDoc.Split(',').ToList<string>();
                                    }
                                    Dictionary<string, string> campiFiltro = new Dictionary<string, string>();
                                    // Each filter column must exist in the business row, and the
                                    // names must be unique, since a duplicate makes Dictionary.Add
                                    // throw.
                                    foreach (string nomeCampo in lstFieldsFiltro)
                                    {
                                        campiFiltro.Add(nomeCampo, drRecordDocumento[nomeCampo].ToString());
                                    }

                                    lstInfoSalvataggio = infoSalvataggio.ListaInfoSalvataggio;//deve stare qua

                                    // The generic builder receives the table name and the map of
                                    // column names to values.
                                    if (SytaVan.CLEHHCRAR.generic_CreazioneChiaviSalvataggio
                                        (oOggetti.TabellaGestionale,
                                        campiFiltro,
                                        ref lstInfoSalvataggio)
                                        )
                                    { }
                                    else
                                    {
                                        oclsGestDiffLog.appendE("Errore creazione chiave salvataggio generico", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                        nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                        continue;
                                    }

                                    break;
                            }

                            //esegue l'archiviazine vera e propria
                            bool Ok = false;
                            // All save data is gathered into infoSalvataggio. Provenienza is
                            // always DBInstext, and Registro comes from Flusso.
                            infoSalvataggio.ListaInfoSalvataggio = lstInfoSalvataggio;
                            infoSalvataggio.UtenteBUS = ClsFramework.UtenteBusiness;
                            infoSalvataggio.AziendaBus = oDittaBus.AziendaBusiness;
                            infoSalvataggio.DittaBUS = oDittaBus.DittaBusiness;
                            infoSalvataggio.CodiceOggetto = oOggetti.Codice;
                            infoSalvataggio.TipoOggetto = TipoOggetto;
                            infoSalvataggio.Registro = Flusso;
                            infoSalvataggio.Provenienza = Utility.enumTipoProvenienza.DBInstext;
                            // A non-empty series that differs from Pagina is tried first, with
                            // Pagina as the fallback. With nmroReg "A" and Pagina "*", archiving
                            // is attempted with Serie "A" and, if that fails, again with "*". An
                            // empty series, or one equal to Pagina, goes straight to Pagina.
                            if (nmroReg != Pagina && !string.IsNullOrEmpty(nmroReg))
                            {
                                infoSalvataggio.Serie = nmroReg;
                                Ok = oCreazioneChiaviSalvataggio.SDKArchiviazioneDifferita(infoSalvataggio, codCatBF, (int)NAssoc, true, false, out strErrore);
                                if (!Ok)
                                {
                                    infoSalvataggio.Serie = Pagina;
                                    Ok = oCreazioneChiaviSalvataggio.SDKArchiviazioneDifferita(infoSalvataggio, codCatBF, (int)NAssoc, true, false, out strErrore);
                                }
                            }
                            else
                            {
                                infoSalvataggio.Serie = Pagina;
                                Ok = oCreazioneChiaviSalvataggio.SDKArchiviazioneDifferita(infoSalvataggio, codCatBF, (int)NAssoc, true, false, out strErrore);
                            }


                            // A failure logs the SDK's error text when there is any, otherwise
                            // E27A for PRIMA_NOTA and E27 for other objects. Only a successful
                            // archiving counts as positive.
                            if (!Ok)
                            {
                                if (strErrore.Length > 0)
                                {
                                    oclsGestDiffLog.appendE(strErrore, oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                }
                                else
                                {
                                    if (oOggetti.Codice == "PRIMA_NOTA")
                                    {
                                        oclsGestDiffLog.appendE("E27A", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                    }
                                    else
                                    {
                                        oclsGestDiffLog.appendE("E27", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                    }
                                }
                                nDocEsitoNegativo = nDocEsitoNegativo + 1;
                            }
                            else
                            {
                                nDocEsitoPositivo = nDocEsitoPositivo + 1;
                            }
                        }
                        else //associo alla lista dei N. Assoc già esistenti per quel documento
                        {
                            // valUguali and filtro are AND/equals expressions over the save
                            // fields, valUguali built with the extra codditt argument and filtro
                            // without it. fieldsNAssoc lists the same fields comma-separated.
                            // set_NAssocSuArchivioBF uses them with the category, archive number
                            // and BF row, and its return code decides the outcome.
                            string valUguali = UtilityBF.get_ListFildsOggettiBus(oOggetti, UtilityBF.TypeSep.TSAnd, UtilityBF.TypeOperat.Equals, drRecordDocumento, ClsFramework.AziendaBusiness, "codditt");
                            filtro = UtilityBF.get_ListFildsOggettiBus(oOggetti, UtilityBF.TypeSep.TSAnd, UtilityBF.TypeOperat.Equals, drRecordDocumento, ClsFramework.AziendaBusiness);
                            string fieldsNAssoc = UtilityBF.get_ListFildsOggettiBus(oOggetti, UtilityBF.TypeSep.TSComma, UtilityBF.TypeOperat.NotOperat, drRecordDocumento, ClsFramework.AziendaBusiness, "codditt");
                            int ret = AccessoDB.LinkDiff.clsLD_Engine.set_NAssocSuArchivioBF(filtro, fieldsNAssoc, valUguali, oOggetti.Codice.ToString(), codCatBF, NAssoc, drRecordDocumento_BF, ClsFramework.AziendaBusiness);
                            // Code 2 is success but adds nothing to the positive count. Codes 1
                            // and 3 log E28 and code 4 logs E29, each counted negative. Any other
                            // code logs E30, counts negative and throws, which ends the whole run
                            // through the engine's catch.
                            switch (ret)
                            {
                                case 2:
                                    //ok
                                    break;
                                case 1:
                                case 3://ok inserito e associato solo la sua chiave, non tutte
                                    nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                    oclsGestDiffLog.appendE("E28", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                    break;
                                case 4:
                                    oclsGestDiffLog.appendE("E29", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                    nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                    break;
                                default:
                                    oclsGestDiffLog.appendE("E30", oDittaBus.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, arr);
                                    nDocEsitoNegativo = nDocEsitoNegativo + 1;
                                    throw new Exception("Risultato numero associazione file archiviato non gestito1 n° " + ret);
                            }
                        }
                    }

                    // I31 and I31A report the running positive and negative totals after each
                    // category. Because the counters are shared by ref, the numbers include all
                    // earlier rows and categories of the run. These entries use the framework's
                    // company, not the row's.
                    oclsGestDiffLog.appendI("I31", ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, new string[] { nDocEsitoPositivo.ToString() });
                    oclsGestDiffLog.appendI("I31A", ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, codCatBF, tipoElaborazione, new string[] { nDocEsitoNegativo.ToString() });
                }
            }
            // Reached after every row; the failures handled above affect only the counters and the
            // log.
            return true;
        }

        /// <summary>
        /// Reads the business rows of one management table for one document-type entry. It returns
        /// null after logging E9A when ChekTable rejects the table, and also null when oTipiDoc is
        /// of neither accepted type. Value1 and Value2 are converted with ToString, so a null value
        /// throws NullReferenceException, which the engine's catch handles.
        /// </summary>
        private DataTable CD_Esegui(string strDittaBusiness, ClsBusOggetti oggettiBus, string TabellaGestionale, object oTipiDoc, object Value1, object Value2)
        {
            DataTable dtOggettiTipDoc = null;

            if (!DB_InfoBus.ChekTable(TabellaGestionale))
            {
                oclsGestDiffLog.appendE("E9A", strDittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                return null;
            }

            // The two branches differ only in the type code: tb_Codcauc for ClsTabcauc,
            // TipologiaOggetto for the internal coding. Both pass the object's type and search
            // fields and the framework's AziendaBusiness.
            if (oTipiDoc.GetType() == typeof(ClsTabcauc))
            {
                ClsTabcauc objclstabcauc = (ClsTabcauc)oTipiDoc;
                dtOggettiTipDoc = AccessoDB.LinkDiff.clsLD_Engine.get_DocBusiness
                        (strDittaBusiness,
                        TabellaGestionale,
                        oggettiBus.CampoTipoDoc,
                        objclstabcauc.tb_Codcauc.ToString(),
                        oggettiBus.CampoRicerca,
                        Value1.ToString(),
                        Value2.ToString(),
                        oggettiBus.AmmetteTipoDoc,
                        ClsFramework.AziendaBusiness);
            }

            if (oTipiDoc.GetType() == typeof(ClsBus_CodificaInternaOggetti))
            {
                ClsBus_CodificaInternaOggetti objCodificaInterna = (ClsBus_CodificaInternaOggetti)oTipiDoc;
                dtOggettiTipDoc = AccessoDB.LinkDiff.clsLD_Engine.get_DocBusiness
                        (strDittaBusiness,
                        TabellaGestionale,
                        oggettiBus.CampoTipoDoc,
                        objCodificaInterna.TipologiaOggetto,
                        oggettiBus.CampoRicerca,
                        Value1.ToString(),
                        Value2.ToString(),
                        oggettiBus.AmmetteTipoDoc,
                        ClsFramework.AziendaBusiness);
            }
            return dtOggettiTipDoc;
        }

        /// <summary>
        /// Works like CD_Esegui, but the type code is already a string and the query also receives
        /// the BF document row, so only business rows matching that BF document come back. A
        /// missing table logs E9A and returns null.
        /// </summary>
        private DataTable CD_EseguiBF_To_BUS(string strDittaBusiness, ClsBusOggetti oggettiBus, string TabellaGestionale, string sTipiDoc, object Value1, object Value2, DataRow drRecordCategorie)
        {
            //1.
            if (!DB_InfoBus.ChekTable(TabellaGestionale))
            {
                oclsGestDiffLog.appendE("E9A", strDittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                return null;
            }

            //2.
            return AccessoDB.LinkDiff.clsLD_Engine.get_DocBusinessFromBf
                    (strDittaBusiness,
                    TabellaGestionale,
                    oggettiBus.CampoTipoDoc,
                    sTipiDoc,//campo sql con valore tipo documento
                    oggettiBus.CampoRicerca,
                    Value1.ToString(),
                    Value2.ToString(),
                    oggettiBus.AmmetteTipoDoc,
                    ClsFramework.AziendaBusiness,
                    drRecordCategorie);
        }

        /// <summary>
        /// Fails with E15 when no document type is selected but the object requires them. A
        /// non-empty list, or an object that takes no types, passes. The non-short-circuit &amp; on
        /// two bools gives the same result as &amp;&amp;.
        /// </summary>
        private bool validate(List<object> lstObjBus, string strDittaBusiness, bool bAmmetteTipoDoc)
        {
            //se non seleziono alcun tipo documento e l'oggetto ammette tipi documento genero errore
            if (lstObjBus.Count == 0 & bAmmetteTipoDoc == true)
            {
                oclsGestDiffLog.appendE("E15", strDittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                return false;
            }
            return true;
        }

    }

}

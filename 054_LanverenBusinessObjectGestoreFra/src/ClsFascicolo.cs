/*
 * Reads and changes document folders through their header rows (Fascicoli_Testa/TestaFascicolo)
 * and body rows (Fascicoli_Corpo/CorpoFascicolo), where each body row links a folder to one
 * document by category and document key. The folder-wide operations share one routine:
 * DuplicaFascicolo decides the category filter and calls ImportFascicolo, which calls
 * GetDocumentiPerFascicolo to list the permitted source documents. Each document is then copied or
 * linked into the destination folder. Several methods share the static ClsException state: they
 * set TipoMessaggio to Nessuno, clear the error list, and restore the saved TipoMessaggio when
 * they finish. ImportFascicolo also gathers the errors queued meanwhile into a text. The instance
 * methods turn a loaded header into a database row for Insert or Update, with a new code of the
 * current maximum plus one.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.GestoreFiles;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// An instance holds one folder's header, its body rows and group rights. The static members
    /// work on folders by code and need no instance.
    /// </summary>
    public class ClsFascicolo : Cls_Base
    {

        private const string NomeClasse = "ClsFascicolo";
        /// <summary>
        /// This is one static value shared by every instance. FascicolaDocumento and
        /// ControllaDirittiUtente pass it, as it stands when they are called, as the sender of the
        /// objects they create.
        /// </summary>
        public static object senderStatico;

        /// <summary>
        /// This is read directly by GetFascicoloByCls on the instance passed in, so it must be
        /// loaded before Insert or Update, or the mapping throws and those calls return 0.
        /// </summary>
        private TestaFascicolo testaFascicolo;
        /// <summary>
        /// ValorizzaClsFascicoloByCodice fills this with the body rows of one folder for the
        /// current company.
        /// </summary>
        private List<CorpoFascicolo> listaFascicoli;
        private List<ClsDirittiGruppi> _lstDirittiGruppi;

        public ClsFascicolo(object senderPerGestore)
            : base(senderPerGestore)
        {
            this.senderPerGestore = senderPerGestore;
        }

        public TestaFascicolo TestaFascicolo
        {
            get { return testaFascicolo; }
            set { testaFascicolo = value; }
        }

        public List<CorpoFascicolo> ListaFascicoli
        {
            get { return listaFascicoli; }
            set { listaFascicoli = value; }
        }

        public List<ClsDirittiGruppi> DirittiGruppi
        {
            get { return _lstDirittiGruppi; }
            set { _lstDirittiGruppi = value; }
        }

        /// <summary>
        /// Returns the loaded documents of a folder that the current user may access at any level
        /// other than NessunAccesso, in body-row order. It returns an empty list when the folder
        /// has no rows and null when the outer query throws.
        /// </summary>
        public List<ClsDocumento> GetDocumentiByFascicolo(int codFascicolo)
        {
            Lanveren.Model.DB.Fascicoli_Corpo_Collection col;
            List<ClsDocumento> getList = new List<ClsDocumento>();
            CorpoFascicoli_Collection listaFasc = new CorpoFascicoli_Collection();
            try
            {
                // The body rows are filtered by folder code and by the current company, so the
                // same code in another company yields nothing here.
                col = Lanveren.Model.DB.Fascicoli_Corpo.GetByCodice(codFascicolo, ClsFramework.CodiceDitta);

                // The current message mode is saved so that it can be restored at the end. Setting
                // it to Nessuno keeps the per-document lookups below from surfacing messages while
                // the loop runs.
                ClsStrutture.enumMessaggeType tipoMess = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Nessuno;

                ClsException.AzzeraListaMessaggiErrore();

                if (col != null)
                {
                    foreach (Lanveren.Model.DB.Fascicoli_Corpo item in col)
                    {
                        // Only rows carrying both a category and a document key can be loaded;
                        // rows missing either are passed over without notice.
                        if (item.CodProspettiva != null)
                        {
                            if (item.ChiaveProspettiva != null)
                            {
                                // This inner try makes a single failing document drop out of the
                                // result while the loop goes on with the next row.
                                try
                                {
                                    ClsDocumento getDoc = ClsDocumento.GetDocumentoById(item.CodProspettiva.Value, item.ChiaveProspettiva.Value, false);
                                    if (getDoc != null)
                                    {
                                        bool autorizzazioneConVisualizzazioneInformazioni = false;
                                        // The out flag is required by the call but is not used
                                        // here; only the returned permission level decides
                                        // inclusion.
                                        if (ClsDocumento.GetPermessoDocumento(item.CodProspettiva.Value, getDoc, ref autorizzazioneConVisualizzazioneInformazioni) != ClsStrutture.enumPermessi.NessunAccesso)
                                        {
                                            getList.Add(getDoc);
                                        }
                                    }
                                }
                                catch (System.Exception)
                                {
                                }

                            }
                        }
                    }
                }
                ClsException.TipoMessaggio = tipoMess;
                
                return getList;

                
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "GetDocumentiByFascicolo");
                // Callers must tell null (a failed query) apart from an empty list (a folder with
                // no visible documents).
                return null;
            }

        }


        /// <summary>
        /// Returns lightweight category/document key pairs rather than loaded documents.
        /// ImportFascicolo uses it to get its source list.
        /// </summary>
        public List<Documento> GetDocumentiPerFascicolo(int codFascicolo, bool bCopia)
        {
            Lanveren.Model.DB.Fascicoli_Corpo_Collection col;
            List<Documento> getListDoc = new List<Documento>();
            CorpoFascicoli_Collection listaFasc = new CorpoFascicoli_Collection();
            try
            {
                col = Lanveren.Model.DB.Fascicoli_Corpo.GetByCodice(codFascicolo, ClsFramework.CodiceDitta);

                ClsStrutture.enumMessaggeType tipoMess = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Nessuno;

                ClsException.AzzeraListaMessaggiErrore();

                if (col != null)
                {
                    foreach (Lanveren.Model.DB.Fascicoli_Corpo item in col)
                    {
                        if (item.CodProspettiva != null)
                        {
                            if (item.ChiaveProspettiva != null)
                            {
                                try
                                {
                                    ClsDocumento getDoc = ClsDocumento.GetDocumentoById(item.CodProspettiva.Value, item.ChiaveProspettiva.Value, false);
                                    if (getDoc != null)
                                    {
                                        bool autorizzazioneConVisualizzazioneInformazioni = false;
                                        // The permission is computed per document, so two rows of
                                        // the same category can end up in different results.
                                        ClsStrutture.enumPermessi results = ClsDocumento.GetPermessoDocumento(item.CodProspettiva.Value, getDoc,ref autorizzazioneConVisualizzazioneInformazioni);
                                        bool add=false;
                                        // With bCopia false the rule matches
                                        // GetDocumentiByFascicolo: anything except NessunAccesso.
                                        // With bCopia true only ConLettura or ConScrittura
                                        // qualify, so a permission outside those three values is
                                        // accepted in the first mode but rejected in the second.
                                        if (!bCopia)
                                        {
                                            add = results != ClsStrutture.enumPermessi.NessunAccesso;
                                        }
                                        else
                                        {
                                          add = results == ClsStrutture.enumPermessi.ConLettura || results == ClsStrutture.enumPermessi.ConScrittura;
                                        }
                                        if (add)
                                        {
                                            // Only the keys are stored here, so consumers reload
                                            // the document themselves, as ImportFascicolo does.
                                            getListDoc.Add(new Documento(item.CodProspettiva.Value, item.ChiaveProspettiva.Value));
                                        }
                                    }
                                }
                                catch (System.Exception)
                                {
                                }

                            }
                        }
                    }
                }
                ClsException.TipoMessaggio = tipoMess;

                return getListDoc;


            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "GetDocumentiPerFascicolo");
                return null;
            }

        }

        /// <summary>
        /// True means both queries ran without throwing, not that the folder exists, because
        /// neither result is checked for null or emptiness.
        /// </summary>
        public bool ValorizzaClsFascicoloByCodice(int iCodice)
        {
            try
            {
                TestaFascicolo = TestaFascicolo.GetByPk(iCodice);
                ListaFascicoli = CorpoFascicolo.GetByCodice(iCodice, ClsFramework.CodiceDitta);

                return true;
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "ValorizzaClsFascicoloByCodice");
                return false;
            }
        }

        public static bool FascicolaDocumento(int codCategoria, int codDocumento, int codFascicolo, bool bAutomatico)
        {
            CorpoFascicolo temp = new CorpoFascicolo(senderStatico);
            
            temp.CodCategoria = codCategoria;
            temp.CodFascicolo = codFascicolo;
            temp.CodiceDitta = ClsFramework.CodiceDitta;
            temp.DaFascicolazioneAutomatica = bAutomatico ? "S" : "N";
            temp.ChiaveProspettiva = codDocumento;

            return false;
        }

        

        public static List<TestaFascicolo> GetDatasetFascicoli(int codDocumento, bool bDocumentoPresente)
        {

            return null;
        }

        /// <summary>
        /// Looks up the folder generated automatically for a job order. The result is 0 both when
        /// there is no such folder (or it has no code) and when the lookup throws. In the second
        /// case msgErrore holds the exception text; otherwise it is empty.
        /// </summary>
        public static int GetCodiceFascicoloByCodCommessa(string codDitta, string codAzBusiness, int codCommessa,out string msgErrore)
        {
            int codFascicolo = 0;
            string msg = string.Empty;
            try
            {
                Lanveren.Model.DB.BUS_FascicoliAutomatici fascicoloAutomatico = new Lanveren.Model.DB.BUS_FascicoliAutomatici();
                fascicoloAutomatico = Lanveren.Model.DB.BUS_FascicoliAutomatici.GetFascicoloAutomaticoByCodCommessa(codDitta,codAzBusiness,codCommessa);
                // A record found with a null CodFascicolo also leaves the result at 0.
                if (fascicoloAutomatico != null)
                {
                    if (fascicoloAutomatico.CodFascicolo.HasValue)
                        codFascicolo = Convert.ToInt32(fascicoloAutomatico.CodFascicolo);
                }

                
            }
            catch (Exception e)
            {
                msg = e.ToString();
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "GetCodiceFascicoloByCodCommessa");
            }
            msgErrore = msg;
            return codFascicolo;
        }


        /// <summary>
        /// Same contract as the job-order lookup, keyed by the opportunity code: 0 with empty
        /// msgErrore when nothing is found, 0 with the exception text on failure.
        /// </summary>
        public static int GetCodiceFascicoloByCodOppo(string codDitta, string codAzBusiness, int codOppo,out string msgErrore)
        {
            int codFascicolo = 0;
            string msg = string.Empty;
            try
            {
                Lanveren.Model.DB.BUS_FascicoliAutomatici fascicoloAutomatico = new Lanveren.Model.DB.BUS_FascicoliAutomatici();
                fascicoloAutomatico = Lanveren.Model.DB.BUS_FascicoliAutomatici.GetFascicoloAutomaticoByCodOppo(codDitta,codAzBusiness,codOppo);
                if (fascicoloAutomatico != null)
                {
                    if (fascicoloAutomatico.CodFascicolo.HasValue)
                        codFascicolo = Convert.ToInt32(fascicoloAutomatico.CodFascicolo);
                }
        
            }
            catch(Exception e)
            {
                msg = e.ToString();
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "GetCodiceFascicoloByCodOppo");
            }
            msgErrore = msg;
            return codFascicolo;
        }


        /// <summary>
        /// Same contract, keyed by the offer's document identity (year, number, series and type). A
        /// caller gets 0 for both "not found" and "failed" and must use msgErrore to tell them
        /// apart.
        /// </summary>
        public static int GetCodiceFascicoloByCodOfferta(string codDitta, string codAzBusiness, short td_anno, int td_numord, string td_serie, string td_tipork,out string msgErrore)
        {
            int codFascicolo= 0;
            string msg = string.Empty;
            try
            {
                Lanveren.Model.DB.BUS_FascicoliAutomatici fascicoloAutomatico = new Lanveren.Model.DB.BUS_FascicoliAutomatici();
                fascicoloAutomatico = Lanveren.Model.DB.BUS_FascicoliAutomatici.GetFascicoloAutomaticoByCodOfferta(codDitta ,codAzBusiness,td_anno,td_numord,td_serie,td_tipork);
                if (fascicoloAutomatico != null)
                {
                    if (fascicoloAutomatico.CodFascicolo.HasValue)
                        codFascicolo = Convert.ToInt32(fascicoloAutomatico.CodFascicolo);
                }
                
            }
            catch (Exception e)
            {
                msg = e.ToString();
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "GetCodiceFascicoloByCodOfferta");
            }
            msgErrore = msg;
            return codFascicolo ;
        }

        /// <summary>
        /// Returns whatever the data layer reports for the lock change. An exception yields false
        /// with its text in msgErrore, while a plain false from the data layer leaves msgErrore
        /// empty.
        /// </summary>
        public static bool SetBloccoFascicolo(int codFasc, bool isBloccato, out string msgErrore)
        {
            bool res = false;
            string msg = string.Empty;
            try
            {
                Lanveren.Model.DB.Fascicoli_Testa fascicolo =new Lanveren.Model.DB.Fascicoli_Testa();
                res = Lanveren.Model.DB.Fascicoli_Testa.SetBloccoFascicolo(codFasc, isBloccato);
            }
            catch(Exception e)
            {
                msg = e.ToString();
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "SetBloccoFascicolo");
            }
            msgErrore = msg;
            return res;
        }
        
        /// <summary>
        /// richiama metodo per duplicare o spostare documenti da un fascicolo
        /// </summary>
        public static bool DuplicaFascicolo(int codFasc, int idFascicoloDestinazione,bool IsDuplica, out string msgErrore)
        {
            // The result stays false with an empty message when the destination header does not
            // exist, since ImportFascicolo is then never called.
            bool res = false;
            // The default is to import every document. The flag is cleared only when the
            // destination's workflow allows category filtering.
            bool IsTutteCategorie = true;
            string msg = string.Empty;
            try
            {
                List<Categoria> listCategoria = new List<Categoria>();
                TestaFascicolo testaFasc = Lanveren.BusinessObject.GestoreFramework.TestaFascicolo.GetByPk(idFascicoloDestinazione);
                if (testaFasc != null)
                {

                    // A destination header without a workflow makes .Value throw, and that ends in
                    // the catch below with the exception text as the message.
                    clsWF_MTesta wf = clsWF_MTesta.GetByPk(testaFasc.idWorkFlow.Value);
                    // When the workflow is missing or flgBloccoFascCat is set, the list stays
                    // empty and IsTutteCategorie stays true, so all documents of the source are
                    // imported. Otherwise only documents whose category appears in the list read
                    // for the source folder pass the check in ImportFascicolo.
                    if (wf != null && !wf.flgBloccoFascCat)
                    {
                        ////recupero le categorie del fascicolo di origine
                        listCategoria = Lanveren.Model.DB.filtro.GetListaCategorieByFascicolo(ClsFramework.CodiceDitta, codFasc);
                        IsTutteCategorie = false;
                    }
                    // ImportFascicolo fills msg here, and the assignment after the try copies it
                    // into msgErrore. A caught exception replaces msg with the exception text.
                    res = ImportFascicolo(listCategoria, codFasc, idFascicoloDestinazione, IsDuplica, IsTutteCategorie, out msg);
                }
            }
            catch (Exception e)
            {
                msg = e.ToString();
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "DuplicaFascicolo");
            }
            msgErrore = msg;
            return res;
        }

       
        #region gestione documenti nel fascicolo

        /// <summary>
        /// metodo per importare un fascicolo nel fascicolo specificato
        /// </summary>
        public static bool ImportFascicolo(List<Categoria> lstCategorieDImportare,int icodFasc, int IdFascicoloDestinazione,bool bDuplica, bool IsTutteCategorie, out string strErrore)
        {
            // Error descriptions queued by ClsException during the import are concatenated here,
            // one per line. A true result therefore means the loop finished, and strErrore can
            // still report documents that were not copied.
            strErrore = "";
            // The caller's message mode is saved so that both the success path and the catch path
            // can restore it.
            ClsStrutture.enumMessaggeType tipoMess = ClsException.TipoMessaggio;
            try
            {
                // Disabilito gli errori!
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Nessuno;
                // The error list is cleared first so that strErrore reports only this import's
                // errors. It is cleared again at the end so that they do not leak to the next
                // caller.
                ClsException.AzzeraListaMessaggiErrore();


                // Recupero Elenco Documenti Sorgente
                ClsFascicolo fasciolo = new ClsFascicolo(null);
                List<Documento> listaDocuementi = new List<Documento>();
                // Source documents are chosen with the non-copy rule, so any access level except
                // NessunAccesso is enough to be imported. A null result skips the loop and still
                // returns true.
                listaDocuementi = fasciolo.GetDocumentiPerFascicolo(icodFasc, false);

                if (listaDocuementi != null)
                {
                    foreach (Documento docPartenza in listaDocuementi)
                    {

                        #region CategorieFascicolo
                        // The non-short-circuit | evaluates Find every time. With IsTutteCategorie
                        // true every document passes; otherwise a document passes only if its
                        // category is in the list.
                        if (lstCategorieDImportare.Find(x => x.idCategoria == docPartenza.idCategoria) != null | IsTutteCategorie)
                        { 
                            #region CopiaDocumento
                            ClsDocumento docSorgente = ClsDocumento.GetDocumentoById(docPartenza.idCategoria, docPartenza.idDocumento, false);
                            // With bDuplica true a new document holding a copy of the file is
                            // created. Otherwise the existing document is only linked to the
                            // destination and keeps its current folder links.
                            if (bDuplica)
                            {
                                // The file is downloaded first because the copy is built from
                                // PathCompletoFileDowload on local disk.
                                docSorgente.DowloadFile();

                                // Key 0 asks for a blank document of the same category, which is
                                // filled below and saved as a new document.
                                ClsDocumento docDest = ClsDocumento.GetDocumentoById(docPartenza.idCategoria, 0, false);

                                string pathCompleto = docSorgente.PathCompletoFileDowload;


                                //Inserimento
                                docDest.BusSalvataggio = null;
                                // Business save info is cleared before loading so that nothing
                                // inherited by the blank document is saved. The value chosen below
                                // replaces it.
                                docDest.LoadStreamFromfile(pathCompleto, false);

                                docDest.PathCompletoFile = pathCompleto;
                                docDest.PathCompletoFileDowload = pathCompleto;
                                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathCompleto);
                                docDest.SetNomeFile(nomeFile);
                                // The download path is set as both the file path and the download
                                // path, and the file name is taken from it.
                                docDest.MantieniFileOriginale = false;

                                // The body row linking the new document to the destination is
                                // attached to the document, so it is written when SalvaDocumento
                                // runs rather than saved on its own.
                                CorpoFascicolo cFasc = new CorpoFascicolo();
                                cFasc.CodFascicolo = IdFascicoloDestinazione;
                                cFasc.ChiaveProspettiva = docDest.IdDocumento;
                                cFasc.CodCategoria = docDest.IdCategoria;
                                cFasc.CodiceDitta = ClsFramework.CodiceDitta;
                                cFasc.DaFascicolazioneAutomatica = "N";

                                docDest.Fascicolo.Add(cFasc);



                                /* Dichiarazione variabili */
                                ClsInfoBus infoBus = null;

                                // This block decides whether the copy takes the destination
                                // folder's business binding. It does so only when the source's
                                // principal save record and the destination's first record have
                                // the same set of business key fields.
                                if (docSorgente.BusSalvataggio != null)
                                {
                                    Dictionary<string, string> elencocampiSorgente = null;
                                    // Only the first record flagged bPrincipale is captured. If
                                    // none is flagged, the dictionary stays null and the copy gets
                                    // no business binding.
                                    foreach (ClsInfoSalvataggio info in docSorgente.BusSalvataggio.ListaInfoSalvataggio)
                                    {
                                        if (info.bPrincipale)
                                        {
                                            //mi salvo i velori del documento di partenza per poi confrontarli con quelli di destinazione
                                            elencocampiSorgente = new Dictionary<string, string>();
                                            foreach (var campo in info.ListCampiValore)
                                            {
                                                elencocampiSorgente.Add(campo.Key, campo.Value);
                                            }
                                            break;
                                        }
                                    }
                                    if (elencocampiSorgente != null)
                                    {
                                        // Bookkeeping fields are stripped from both sides so that
                                        // only business key names are compared. For example,
                                        // source {Id, codditt, NumDoc} and destination {Id,
                                        // CodFascicolo, NumDoc} both reduce to {NumDoc} and match.
                                        RimuoviNonChiaveBusiness(elencocampiSorgente);
                                        ClsInfoBus info = ClsInfoBus.GetByIdFascicolo(IdFascicoloDestinazione);
                                        if (info.ListaInfoSalvataggio != null && info.ListaInfoSalvataggio.Count > 0)
                                        {
                                            //mi riprendo la prima perchè sono sullo stesso fascicolo e per il mio obiettivo non mi interessa quale record considerare
                                            Dictionary<string, string> elencocampiDest = info.ListaInfoSalvataggio[0].ListCampiValore;
                                            RimuoviNonChiaveBusiness(elencocampiDest);
                                            // The count check plus the key-containment loop means
                                            // equal key sets; the field values are not compared.
                                            if (elencocampiSorgente.Count == elencocampiDest.Count)
                                            {
                                                bool uguale = true;
                                                foreach (var campo in elencocampiDest)
                                                {
                                                    if (!elencocampiSorgente.Keys.Contains(campo.Key))
                                                    {
                                                        uguale = false;
                                                        break;
                                                    }
                                                }
                                                if (uguale)
                                                {
                                                    // The destination's save info is read again at this
                                                    // point, and that object, not the one whose fields
                                                    // were stripped above, becomes the copy's binding.
                                                    infoBus = ClsInfoBus.GetByIdFascicolo(IdFascicoloDestinazione);
                                                }
                                            }
                                        }
                                    }
                                }
                                docDest.BusSalvataggio = infoBus;
                                // Body values are taken from the source so that the copy keeps the
                                // same field data.
                                docDest.ValoriCorpo = docSorgente.ValoriCorpo;
                                bool result = docDest.SalvaDocumento();
                                if (!result)
                                {
                                    // A failed save is queued as an error naming the source
                                    // document id, and the loop continues. The message later
                                    // appears in strErrore and the import still returns true.
                                    ClsException.GestException("Documento non copiato. IdCampo: " + docSorgente.IdDocumento.Value.ToString(), enumErrorType.ERRORE, "ImportFascicolo");
                                }
                                else
                                {
                                    /* Altrimenti Devo recuperare docm usato inizialmente!*/
                                    string msg = "";
                                    // The saved copy is reloaded by the ids assigned during the
                                    // save, so the business fields below are set on the stored
                                    // state.
                                    docDest = ClsDocumento.GetDocumentoById(docDest.IdCategoria.Value, docDest.IdDocumento.Value, false);
                                    //verifica se la ditta passata corrisponde con la stessa ditta: in questo caso posso salvare i dati gestionali
                                    ClsBusDitte dittabus = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta);
                                    if (dittabus != null)
                                    {
                                        List<string> oggetti = new List<string>();
                                        // Business attributes are filled only when the current
                                        // company maps to a business company. The category must
                                        // map to exactly one object for that company, and the copy
                                        // must have a binding; with zero or several objects the
                                        // copy keeps its binding unchanged.
                                        if (!string.IsNullOrEmpty(dittabus.AziendaBusiness))
                                        {
                                            oggetti = ClsTestaAssociazioneCategoriaGestionale.GetOggettiByCodCategoria(docDest.IdCategoria.Value, dittabus.AziendaBusiness);
                                            if (oggetti != null && oggetti.Count == 1 && docDest.BusSalvataggio != null)
                                            {
                                                docDest.BusSalvataggio.AziendaBus = dittabus.AziendaBusiness;
                                                docDest.BusSalvataggio.DittaBUS = dittabus.DittaBusiness;
                                                docDest.BusSalvataggio.CodiceOggetto = oggetti[0];

                                                // The object type, series and register come from the
                                                // category mapping. AggiornaAtributiDaMappatura then
                                                // applies them, and its message is not used further.
                                                ClsTestaAssociazioneCategoriaGestionale risultato = ClsTestaAssociazioneCategoriaGestionale.GetTipoOggetto(docDest.BusSalvataggio.AziendaBus, docDest.BusSalvataggio.CodiceOggetto, docDest.IdCategoria.Value);
                                                if (risultato != null)
                                                {
                                                    docDest.BusSalvataggio.TipoOggetto = risultato.TipologiaOggetto;
                                                    docDest.BusSalvataggio.Serie = risultato.Serie;
                                                    docDest.BusSalvataggio.Registro = risultato.Registro;
                                                    docDest.AggiornaAtributiDaMappatura(out msg);
                                                }
                                            }
                                        }
                                    }

                                }
                                #endregion
                            }
                            else
                            {
                                //associo il documento al nuovo fascicolo
                                List<CorpoFascicolo> res = docSorgente.Fascicolo.FindAll(delegate(CorpoFascicolo x) { return x.CodFascicolo == IdFascicoloDestinazione; });
                                // This check keeps the link unique, so importing the same folder
                                // twice does not add a second row for the destination.
                                if (res == null || res.Count == 0)
                                {
                                    CorpoFascicolo cFasc = new CorpoFascicolo();
                                    cFasc.CodFascicolo = IdFascicoloDestinazione;
                                    cFasc.ChiaveProspettiva = docSorgente.IdDocumento;
                                    cFasc.CodCategoria = docSorgente.IdCategoria;
                                    cFasc.CodiceDitta = ClsFramework.CodiceDitta;
                                    cFasc.DaFascicolazioneAutomatica = "N";
                                    docSorgente.Fascicolo.Add(cFasc);
                                    // In this branch the new link is written immediately, because
                                    // the document is not saved again.
                                    docSorgente.Fascicolo.Aggiorna(docSorgente.IdCategoria.Value, docSorgente.IdDocumento.Value);
                                }
                            }
                        }
                        #endregion
                    }

                }

                // Everything queued while messages were suppressed is read here. This includes
                // failures from the permission lookups and from the copies.
                List<ClsErrore> lstErr = ClsException.GetListaMessaggiErrore();

                if (lstErr != null)
                {
                    foreach (ClsErrore err in lstErr)
                    {
                        strErrore += err.Descrizione + Environment.NewLine;
                    }
                }
                //Ripristino la gestione errori!
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = tipoMess;

                return true;
            }
            catch (Exception ex)
            {
                /* Messaggio Utente */
                strErrore = " Attenzione errore in fase di import. Err: " + ex.Message;
                // On an unexpected exception only the exception message is returned. Errors queued
                // before the failure are discarded when the list is cleared.
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = tipoMess;

                return false;
            }

        }

        /// <summary>
        /// The dictionary passed in is changed in place. Remove ignores names that are absent, so
        /// dictionaries missing some of these fields are still accepted.
        /// </summary>
        private static void RimuoviNonChiaveBusiness(Dictionary<string, string> elencocampi)
        {
            elencocampi.Remove("Id");
            elencocampi.Remove("CodiceCategoria");
            elencocampi.Remove("ChiaveRecordCategoria");
            elencocampi.Remove("DaArchiviazioneAutomatica");
            elencocampi.Remove("DaAssociazioneDifferita");
            elencocampi.Remove("AziendaBusiness");
            elencocampi.Remove("codditt");
            elencocampi.Remove("DaArchiviazioneConBarcode");
            elencocampi.Remove("PRINCIPALE");
            elencocampi.Remove("CodFascicolo");    

        }

        #endregion


        /// <summary>
        /// Checks the current login's groups in order and decides at the first group that has rows
        /// whose first row has Scrittura equal to "S". No later group is examined.
        /// </summary>
        public static bool ControllaDirittiUtente()
        {
            try
            {
                // The groups are those of the logged-in user, and the rights are read for the
                // current company only.
                Lanveren.Model.DB.Gruppi_AssociazioneUtenti_Collection col = Lanveren.Model.DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);
                foreach (Lanveren.Model.DB.Gruppi_AssociazioneUtenti item in col)
                {
                    DataTable dttListGruppi = Lanveren.Model.DB.DirittiGruppiDitta.GetByGruppi_Permessi(item.CodGruppo, ClsFramework.CodiceDitta);
                    if (dttListGruppi != null && dttListGruppi.Rows.Count > 0)
                    {
                        if (dttListGruppi.Rows[0]["Scrittura"].ToString().Equals("S"))
                        {
                            ClsSecurity securityClass = new ClsSecurity(senderStatico);

                            // At that first group the result depends only on this module check:
                            // the method returns false when it reports the user as enabled and
                            // true when it does not.
                            bool utenteAbilitato = securityClass.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.GestioneFascicolo, false);

                            if (utenteAbilitato)
                                return false;

                            return true;
                        }
                    }
                }

                // False is also returned when the user has no groups or no group grants Scrittura
                // "S".
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControllaDirittiUtente");
                return false;
            }
        }
        /// <summary>
        /// Builds a new database header row from the header loaded in the given instance. Booleans
        /// become "S"/"N" and Riferimento3 is always blank.
        /// </summary>
        public Fascicoli_Testa GetFascicoloByCls(ClsFascicolo fascicolo,bool isNuovo)
        {
            try
            {
                Lanveren.Model.DB.Fascicoli_Testa testaFascicolo = new Fascicoli_Testa();

                testaFascicolo.DataApertura = fascicolo.testaFascicolo.DataApertura;
                testaFascicolo.DataChiusura = fascicolo.testaFascicolo.DataChiusura;
                testaFascicolo.Descrizione = fascicolo.testaFascicolo.Descrizione;
                testaFascicolo.Note = fascicolo.testaFascicolo.Note;
                testaFascicolo.Riferimento1 = fascicolo.testaFascicolo.Riferimento1;                
                testaFascicolo.Riferimento2 = fascicolo.testaFascicolo.Riferimento2;
                testaFascicolo.Riferimento3 = string.Empty;
                testaFascicolo.UtenteCreatore = fascicolo.testaFascicolo.UtenteCreatore;
                testaFascicolo.Temporaneo = fascicolo.testaFascicolo.Temporaneo ? "S" : "N";
                testaFascicolo.Automatico = fascicolo.testaFascicolo.Automatico ? "S" : "N";

                // A new folder gets the current company and the next code, for example 42 when the
                // current maximum is 41. An existing folder keeps its own company and code so that
                // Update targets the same row.
                if (isNuovo)
                {
                    testaFascicolo.CodiceDitta = ClsFramework.CodiceDitta;
                    testaFascicolo.Codice = GetMaxCodice() + 1;
                }
                else
                {
                    testaFascicolo.CodiceDitta = fascicolo.testaFascicolo.CodiceDitta;
                    testaFascicolo.Codice = fascicolo.testaFascicolo.Codice;
                }

                return testaFascicolo;
            }
            catch (Exception e)
            {

                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "GetFascicoloByCls");
                return null;
            }
        }

        /// <summary>
        /// A failed query yields 0 instead of null, so a new folder then gets code 1.
        /// </summary>
        public int? GetMaxCodice()
        {
            try
            {
                return Lanveren.Model.DB.Fascicoli_Testa.GetMaxCodice();
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "GetMaxCodice");
                // The error is logged first, so a caller only sees the 0.
                return 0;
            }
        }
        /// <summary>
        /// Inserts the loaded header as a new folder with the next free code and returns the data
        /// layer's result. If building the row fails it returns null, and calling Insert on it
        /// throws, which also ends in 0 here.
        /// </summary>
        public int Insert()
        {
            try
            {
                return GetFascicoloByCls(this, true).Insert();
            }
            catch(Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        /// <summary>
        /// Writes the loaded header back under its existing company and code. Failures in building
        /// or writing the row return 0.
        /// </summary>
        public int Update()
        {
            try
            {
                return GetFascicoloByCls(this, false).Update();
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }
    }
}

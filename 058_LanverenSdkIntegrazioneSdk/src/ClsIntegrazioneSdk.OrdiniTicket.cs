/*
 * Builds lists of lookup keys (a table name plus field/value pairs) that identify a document's
 * main record and its related records, for warehouse documents, orders, order rows and offers. It
 * also exposes SDK entry points for ticket messages and offer files. Each key builder rewrites the
 * ListaInfoSalvataggio of a ClsBusSalvataggio passed by ref. Its first entry is marked
 * bPrincipale; the others are secondary keys for the customer/supplier account, articles,
 * commesse, prima nota or leads. Public methods authenticate first with Login or
 * InitFunzioniGestione. They then pass queries to ClsFiltro, read a document stream through
 * ClsDocumento, or save an incoming stream to a temp folder and hand that path, with the save
 * info, to SDKIndicizzazioneAutomatica or SDKFascicolazioneAutomatica on a new ClsIntegrazioneSdk.
 * Results come back as a bool plus an error string, and exceptions are caught and turned into
 * false.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Xml.XPath;
using System.Windows.Forms;
using System.Data.SqlClient;


using BFBusinessObject_GestoreFramework = Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI;
using BFBusinessObject_Framework = Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region Gestione Documenti - Documenti di magazzino

        /// <summary>
        /// Crea le chiavi per il salvataggio dei documenti di magazzino
        /// </summary>
        /// <param name="codAzienda"></param>
        /// <param name="codditt"></param>
        /// <param name="tipork"></param>
        /// <param name="anno"></param>
        /// <param name="serie"></param>
        /// <param name="numero"></param>
        /// <param name="numRegPN"></param>
        /// <param name="dataRegPN"></param>
        /// <param name="informazioniSalvataggio"></param>
        /// <returns></returns>
        private bool DocMag_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie, int numero, int numRegPN, string dataRegPN, ref ClsBusSalvataggio informazioniSalvataggio)
        {
            // Key builder for a warehouse document. It only touches
            // informazioniSalvataggio.ListaInfoSalvataggio, so the caller sets the header fields
            // (user, company, ditta, object code). It returns true unless an exception is thrown.
            try
            {
                ClsInfoSalvataggio infoSalvataggio = new ClsInfoSalvataggio();
                // The list is replaced, not appended to, so any keys an earlier call left on the
                // same object are dropped before the new ones are added.
                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                infoSalvataggio = new ClsInfoSalvataggio();
                // The header key is the only entry with bPrincipale set to true. It is added
                // first, so it is always at index 0 of the list.
                infoSalvataggio.bPrincipale = true;
                infoSalvataggio.TabellaGestionale = "testmag";
                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                infoSalvataggio.ListCampiValore.Add("tm_tipork", tipork);
                // Every key value is stored as text through ToString. For example, anno 2023
                // becomes "2023" and numero 15 becomes "15".
                infoSalvataggio.ListCampiValore.Add("tm_anno", anno.ToString());
                infoSalvataggio.ListCampiValore.Add("tm_serie", serie);
                infoSalvataggio.ListCampiValore.Add("tm_numdoc", numero.ToString());
                informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                int codCliForn = 0;
                String sErrore = "";
                ClsTestord cClsTestord = new ClsTestord();
                // Uses the same ClsTestord customer/supplier lookup as the order builders, with
                // this document's key fields. On a false return, no anagra key is added and
                // building goes on without reporting anything.
                if (cClsTestord.Ordini_ClienteFornitore(codditt, tipork, anno, serie, numero, out codCliForn, ref sErrore))
                {
                    infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    // Secondary entries set ForzaRicerca to false explicitly. The principal entry
                    // never sets it and keeps the class default.
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "anagra";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    // The account code returned by the lookup becomes the an_conto key value, e.g.
                    // 4001 becomes "4001".
                    infoSalvataggio.ListCampiValore.Add("an_conto", codCliForn.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
                // Sets the type-level company on ClsFramework before the ClsMovord queries. The
                // assignment is shared state, so it stays in effect after this method returns.
                BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness = codAzienda;
                DataTable dtArticoli = null;
                ClsMovord cClsMovord = new ClsMovord();
                // Each row returned for the document adds one artico key, taken from its ec_codart
                // column. A false return or a null table adds no article keys and is not treated
                // as an error. The out parameter overwrites sErrore.
                if (cClsMovord.Ordini_DistinctArticoli(codditt, tipork, anno, serie, numero, out dtArticoli, out  sErrore))
                {
                    if (dtArticoli != null)
                    {
                        foreach (DataRow dr in dtArticoli.Rows)
                        {
                            infoSalvataggio = new ClsInfoSalvataggio();
                            infoSalvataggio.bPrincipale = false;
                            infoSalvataggio.ForzaRicerca = false;
                            infoSalvataggio.TabellaGestionale = "artico";
                            infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                            infoSalvataggio.ListCampiValore.Add("ar_codart", dr["ec_codart"].ToString());
                            informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                        }
                    }
                }
                DataTable dtCommesse = null;
                // Runs after the article query on the same ClsMovord instance and with the same
                // document keys. Its failure is handled the same way: the commesse are simply left
                // out.
                if (cClsMovord.Ordini_DistinctCommesse(codditt, tipork, anno, serie, numero, out dtCommesse, out  sErrore))
                {
                    if (dtCommesse != null)
                    {
                        foreach (DataRow dr in dtCommesse.Rows)
                        {
                            // The cast expects the column to hold a boxed int. A DBNull or other
                            // type throws InvalidCastException, which the catch below turns into
                            // false. Rows with 0 are skipped, so for values 0 and 12 only a
                            // co_comme key "12" is added.
                            if ((int)dr["ec_commeca"] != 0)
                            {
                                infoSalvataggio = new ClsInfoSalvataggio();
                                infoSalvataggio.bPrincipale = false;
                                infoSalvataggio.ForzaRicerca = false;
                                infoSalvataggio.TabellaGestionale = "commess";
                                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                                infoSalvataggio.ListCampiValore.Add("co_comme", dr["ec_commeca"].ToString());
                                informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                            }
                        }
                    }
                }

                // A numRegPN of 0 means there is no prima nota registration. When it is nonzero,
                // the "prinot" key is built from dataRegPN and numRegPN.
                if (numRegPN != 0)
                {
                    infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "prinot";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    // dataRegPN is passed into the key exactly as received, with no formatting or
                    // check, so its text must match what the prinot lookup expects.
                    infoSalvataggio.ListCampiValore.Add("pn_datreg", dataRegPN);
                    infoSalvataggio.ListCampiValore.Add("pn_numreg", numRegPN.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
              

                // True means no exception was raised, not that every lookup succeeded. A document
                // with no customer, articles or commesse still returns true with only the header
                // key.
                return true;
            }
            catch (Exception ex)
            {
                // The exception detail is discarded, and the list keeps whatever entries were
                // added before the failure.
                return false;
            }
        }

        #endregion


        #region Gestione Documenti -  Ordini di acquisto/vendita

        /// <summary>
        /// Crea le chiavi per il salvataggio dei documenti di Ordini
        /// </summary>
        /// <param name="codAzienda"></param>
        /// <param name="codditt"></param>
        /// <param name="tipork"></param>
        /// <param name="anno"></param>
        /// <param name="serie"></param>
        /// <param name="numero"></param>
        /// <param name="informazioniSalvataggio"></param>
        /// <returns></returns>
        private bool Ordini_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie, int numero, ref ClsBusSalvataggio informazioniSalvataggio)
        {
            // Key builder for an order. It follows the same steps as the warehouse builder, but
            // its header is on testord with td_ fields and td_numord, and it adds no prima nota
            // key.
            try
            {
                ClsInfoSalvataggio infoSalvataggio = new ClsInfoSalvataggio();
                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                infoSalvataggio = new ClsInfoSalvataggio();
                infoSalvataggio.bPrincipale = true;
                // Only the principal table and its field names differ from the warehouse header.
                // The customer, article and commessa keys below are built the same way.
                infoSalvataggio.TabellaGestionale = "testord";
                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                infoSalvataggio.ListCampiValore.Add("td_tipork", tipork);
                infoSalvataggio.ListCampiValore.Add("td_anno", anno.ToString());
                infoSalvataggio.ListCampiValore.Add("td_serie", serie);
                infoSalvataggio.ListCampiValore.Add("td_numord", numero.ToString());
                informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                int codCliForn = 0;
                String sErrore = "";
                ClsTestord cClsTestord = new ClsTestord();
                // A false return means only that the anagra key is omitted; the method still goes
                // on to the articles and commesse.
                if (cClsTestord.Ordini_ClienteFornitore(codditt, tipork, anno, serie, numero, out codCliForn, ref sErrore))
                {
                    infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "anagra";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    infoSalvataggio.ListCampiValore.Add("an_conto", codCliForn.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
                // The company is assigned before the ClsMovord queries, as in the warehouse
                // builder, and remains set after the call.
                BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness = codAzienda;
                DataTable dtArticoli = null;
                ClsMovord cClsMovord = new ClsMovord();
                // Adds one artico key per returned row, using ec_codart. A failed query or null
                // table leaves the articles out without error.
                if (cClsMovord.Ordini_DistinctArticoli(codditt, tipork, anno, serie, numero, out dtArticoli, out  sErrore))
                {
                    if (dtArticoli != null)
                    {
                        foreach (DataRow dr in dtArticoli.Rows)
                        {
                            infoSalvataggio = new ClsInfoSalvataggio();
                            infoSalvataggio.bPrincipale = false;
                            infoSalvataggio.ForzaRicerca = false;
                            infoSalvataggio.TabellaGestionale = "artico";
                            infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                            infoSalvataggio.ListCampiValore.Add("ar_codart", dr["ec_codart"].ToString());
                            informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                        }
                    }
                }
                DataTable dtCommesse = null;
                if (cClsMovord.Ordini_DistinctCommesse(codditt, tipork, anno, serie, numero, out dtCommesse, out  sErrore))
                {
                    if (dtCommesse != null)
                    {
                        foreach (DataRow dr in dtCommesse.Rows)
                        {
                            // Same int cast as the warehouse builder. A non-int value ends the
                            // method with false, and a zero commessa is skipped.
                            if ((int)dr["ec_commeca"] != 0)
                            {
                                infoSalvataggio = new ClsInfoSalvataggio();
                                infoSalvataggio.bPrincipale = false;
                                infoSalvataggio.ForzaRicerca = false;
                                infoSalvataggio.TabellaGestionale = "commess";
                                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                                infoSalvataggio.ListCampiValore.Add("co_comme", dr["ec_commeca"].ToString());
                                informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                            }
                        }
                    }
                }
                // Reached even when the lookups returned false. Only an exception leads to the
                // false branch below.
                return true;
            }
            catch (Exception ex)
            {
                // Returns false with no message. The caller cannot tell which step failed, and the
                // list may be partial.
                return false;
            }
        }

        /// <summary>
        /// Crea le chiavi per il salvataggio delle righe documento
        /// </summary>
        /// <param name="codAzienda"></param>
        /// <param name="codditt"></param>
        /// <param name="tipork"></param>
        /// <param name="anno"></param>
        /// <param name="serie"></param>
        /// <param name="numero"></param>
        /// <param name="riga"></param>
        /// <param name="informazioniSalvataggio"></param>
        /// <returns></returns>
        private bool OrdiniRiga_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie, int numero, int riga, int codArticolo, int codCommessa, ref ClsBusSalvataggio informazioniSalvataggio)
        {
            // Key builder for a single order row. The header key on movord adds mo_riga. Article
            // and commessa come from the parameters instead of ClsMovord queries, so this method
            // makes no ClsFramework.AziendaBusiness assignment.
            try
            {
                ClsInfoSalvataggio infoSalvataggio = new ClsInfoSalvataggio();
                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                infoSalvataggio = new ClsInfoSalvataggio();
                infoSalvataggio.bPrincipale = true;
                infoSalvataggio.TabellaGestionale = "movord";
                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork);
                infoSalvataggio.ListCampiValore.Add("mo_anno", anno.ToString());
                infoSalvataggio.ListCampiValore.Add("mo_serie", serie);
                infoSalvataggio.ListCampiValore.Add("mo_numord", numero.ToString());
                // The row number completes the row key. For example, riga 3 on order 15 gives
                // mo_numord "15" and mo_riga "3".
                infoSalvataggio.ListCampiValore.Add("mo_riga", riga.ToString());
                informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                int codCliForn = 0;
                String sErrore = "";
                ClsTestord cClsTestord = new ClsTestord();
                // The customer/supplier is still looked up from the order header, so every row key
                // list carries the same anagra entry as its order.
                if (cClsTestord.Ordini_ClienteFornitore(codditt, tipork, anno, serie, numero, out codCliForn, ref sErrore))
                {
                    infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "anagra";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    infoSalvataggio.ListCampiValore.Add("an_conto", codCliForn.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }

                // Only positive article codes produce a key. A codArticolo of 0 or below, e.g. -1,
                // adds nothing.
                if (codArticolo > 0)
                {
                    infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "artico";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }

                // The commessa test is != 0, not > 0. A value of -1 therefore adds a co_comme key
                // "-1", while 0 adds nothing.
                if (codCommessa != 0)
                {
                    infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "commess";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    infoSalvataggio.ListCampiValore.Add("co_comme", codCommessa.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
              
                // Returns true whether or not the customer lookup succeeded. Only an exception
                // gives false.
                return true;
            }
            catch (Exception ex)
            {
                return false;
            }
        }


        #endregion

        #region Funzioni TICKET MSG

        /// <summary>
        /// Ritorna le categoria e numero di documenti per un ticket
        /// </summary>
        /// <param name="UtenteBusiness"></param>
        /// <param name="DittaBusiness"></param>
        /// <param name="AziendaBusiness"></param>
        /// <param name="par_idMsg">Id Ticket</param>
        /// <param name="dtRet">Elenco categorie con numero di documenti associati</param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetElencoCategorieTicket_MSG(string UtenteBusiness, string DittaBusiness, string AziendaBusiness, int par_idMsg, ref DataTable dtRet, ref string Errore)
        {
            // Both outputs are reset first, so a value the caller passed in never survives, even
            // when authentication fails.
            Errore = "";
            dtRet = null;
            try
            {
                //Init
                bool b_Init = Login(UtenteBusiness, AziendaBusiness, DittaBusiness);
                // Login takes user, company, ditta, in an order different from this method's
                // parameters (user, ditta, company). The arguments are reordered in the call to
                // match.
                if (!b_Init)
                {
                    Errore = "Errore in fase di autenticazione";
                    return false;
                }
                // After a successful login, both the result table and the error text come straight
                // from ClsFiltro, keyed by company, ditta and ticket id.
                return BusinessObject.GestoreFramework.ClsFiltro.SDK_Gestione_GetElencoCategorieTicket_MSG(AziendaBusiness, DittaBusiness, par_idMsg, ref dtRet, ref Errore);
            }
            catch (Exception ex)
            {
                // Errore gets the full exception text from ToString, including the stack trace,
                // unlike the file methods below, which keep only Message.
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Ritorna una lista di documenti associati ad una lista di IdMsg (Ticket)
        /// </summary>
        /// <param name="UtenteBusiness"></param>
        /// <param name="DittaBusiness"></param>
        /// <param name="AziendaBusiness"></param>
        /// <param name="par_Categoria"></param>
        /// <param name="list_idMsg"></param>
        /// <param name="Errore"></param>
        /// <param name="dtRet"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetTicket_MSG_BY_BUS(string UtenteBusiness, string DittaBusiness, string AziendaBusiness, int par_Categoria, List<int> list_idMsg, ref DataTable dtRet, ref string Errore)
        {
            // Overload taking a list of ticket ids. It differs from the single-id version only in
            // the argument passed to ClsFiltro.
            Errore = "";
            dtRet = null;
            try
            {
                //Init
                bool b_Init = Login(UtenteBusiness, AziendaBusiness, DittaBusiness);
                if (!b_Init)
                {
                    Errore = "Errore in fase di autenticazione";
                    return false;
                }
                // The C# compiler picks the List<int> overload of GetListaDocumentiByTicketMsg
                // from the argument type.
                return BusinessObject.GestoreFramework.ClsFiltro.GetListaDocumentiByTicketMsg(AziendaBusiness, DittaBusiness, par_Categoria, list_idMsg, ref dtRet, ref Errore);
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Ritorna una lista di documenti associati ad un IdMsg (Ticket)
        /// </summary>
        /// <param name="UtenteBusiness"></param>
        /// <param name="DittaBusiness"></param>
        /// <param name="AziendaBusiness"></param>
        /// <param name="par_Categoria"></param>
        /// <param name="par_idMsg"></param>
        /// <param name="Errore"></param>
        /// <param name="dtRet"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetTicket_MSG_BY_BUS(string UtenteBusiness, string DittaBusiness, string AziendaBusiness, int par_Categoria, int par_idMsg, ref DataTable dtRet, ref string Errore)
        {
            // Single-id version. It authenticates the same way and passes par_idMsg to the int
            // overload of GetListaDocumentiByTicketMsg.
            Errore = "";
            dtRet = null;
            try
            {
                //Init
                bool b_Init = Login(UtenteBusiness, AziendaBusiness, DittaBusiness);
                if (!b_Init)
                {
                    Errore = "Errore in fase di autenticazione";
                    return false;
                }
                // Both the category and the ticket id reach ClsFiltro unchanged. Any filtering by
                // them happens there.
                return BusinessObject.GestoreFramework.ClsFiltro.GetListaDocumentiByTicketMsg(AziendaBusiness, DittaBusiness, par_Categoria, par_idMsg, ref dtRet, ref Errore);
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Ritorna il file di un documento identificato dal suo oid
        /// </summary>
        /// <param name="UtenteBusiness"></param>
        /// <param name="DittaBusiness"></param>
        /// <param name="AziendaBusiness"></param>
        /// <param name="par_Categoria"></param>
        /// <param name="iddocumento"></param>
        /// <param name="bytesFileStream"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetFile(string UtenteBusiness, string DittaBusiness, string AziendaBusiness, int par_Categoria, int iddocumento, ref byte[] bytesFileStream, ref string MsgError)
        {
            // Unlike the other methods, neither MsgError nor bytesFileStream is reset first. The
            // caller's values stay in place unless a later step overwrites them.
            try
            {
                //Init
                bool b_Init = Login(UtenteBusiness, AziendaBusiness, DittaBusiness);
                // Login is given user, company, ditta, matching its parameter order, while this
                // method receives ditta before company.
                if (!b_Init)
                {
                    MsgError = "Errore in fase di autenticazione";
                    return false;
                }
                // Looks the document up by category and id.
                BusinessObject.GestoreFramework.ClsDocumento cClsDocumento = BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(par_Categoria, iddocumento, false);
                // When no document is found or it has no stream, bytesFileStream is left as passed
                // in and the method still returns true. A true result therefore does not guarantee
                // that a file was returned.
                if (cClsDocumento != null)
                {
                    // The cast expects StreamFile to be a MemoryStream. Any other stream type
                    // throws InvalidCastException, which the catch turns into false with the
                    // exception text.
                    System.IO.MemoryStream ms_Documento = (MemoryStream)cClsDocumento.StreamFile;
                    if (ms_Documento != null)
                    {
                        bytesFileStream = null;
                        bytesFileStream = new byte[ms_Documento.Length];
                        // MemoryStream.ToArray copies the whole stream content regardless of the
                        // current Position. A 2048-byte stream read halfway still yields 2048
                        // bytes.
                        bytesFileStream = ms_Documento.ToArray();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                MsgError = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Ritorna una lista di documenti associati ad un IdMsg (Ticket)
        /// </summary>
        /// <param name="UtenteBusinessFile"></param>
        /// <param name="DittaBusinessFile"></param>
        /// <param name="par_Categoria"></param>
        /// <param name="par_idMsg"></param>
        /// <param name="dtRet"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_GetTicket_MSG(string UtenteBusinessFile, string DittaBusinessFile, int par_Categoria, int par_idMsg, ref DataTable dtRet, ref string Errore)
        {
            // Works with external user and ditta identifiers, which are mapped to business ones
            // before the query. Both outputs are reset first.
            Errore = "";
            dtRet = null;
            try
            {
                //Init
                bool b_Init = InitFunzioniGestione(UtenteBusinessFile, DittaBusinessFile, out Errore);
                if (!b_Init)
                    return false;

                // The external ditta must have a mapping, which supplies both the company and the
                // business ditta. With no mapping the method stops with a message that names the
                // ditta.
                BusinessObject.GestoreFramework.ClsBusDitte cClsBusDitte = BusinessObject.GestoreFramework.ClsBusDitte.GetByDittaBed(DittaBusinessFile);
                if (cClsBusDitte == null)
                {
                    Errore = "Attenzione nessuna mappatura per la ditta : " + DittaBusinessFile;
                    return false;
                }
                string AziendaBusiness = cClsBusDitte.AziendaBusiness;
                string DittaBusiness = cClsBusDitte.DittaBusiness;

                // The user must also have a mapping. The method fails when none exists, even
                // though only the company and ditta go on to the query.
                BusinessObject.GestoreFramework.ClsBusUtenti cClsBusUtenti = BusinessObject.GestoreFramework.ClsBusUtenti.GetByUtenteBed(UtenteBusinessFile);
                if (cClsBusUtenti == null)
                {
                    Errore = "Attenzione nessuna mappatura per utente  : " + UtenteBusinessFile;
                    return false;
                }
                string UtenteBusiness = cClsBusUtenti.UtenteBed;


                // The query uses the mapped company and ditta, not the identifiers the caller
                // passed.
                return BusinessObject.GestoreFramework.ClsFiltro.GetListaDocumentiByTicketMsg(AziendaBusiness, DittaBusiness, par_Categoria, par_idMsg, ref dtRet, ref Errore);

            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Aggiunge un file specificandone i dati su archivio
        /// </summary>
        /// <param name="UtenteBusinessFile"></param>
        /// <param name="DittaBusinessFile"></param>
        /// <param name="codCategoria"></param>
        /// <param name="id_Msg"></param>
        /// <param name="sfile"></param>
        /// <param name="PathTmp"></param>
        /// <param name="nomeFile"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_AddFileTicket_MSG(string UtenteBusinessFile, string DittaBusinessFile, int codCategoria, int id_Msg, Stream sfile, string PathTmp, string nomeFile, out string Errore)
        {
            // Flow: authenticate, map ditta and user, build save info with a single principal key
            // on the ticket message id, write the stream to a temp file, then index that file.
            Errore = "";
            try
            {

                //Init
                bool b_Init = InitFunzioniGestione(UtenteBusinessFile, DittaBusinessFile, out Errore);
                if (!b_Init)
                    return false;

                BusinessObject.GestoreFramework.ClsBusDitte cClsBusDitte = BusinessObject.GestoreFramework.ClsBusDitte.GetByDittaBed(DittaBusinessFile);
                if (cClsBusDitte == null)
                {
                    Errore = "Attenzione nessuna mappatura per la ditta : " + DittaBusinessFile;
                    return false;
                }
                string AziendaBusiness = cClsBusDitte.AziendaBusiness;
                string DittaBusiness = cClsBusDitte.DittaBusiness;

                // The mapped user, not the external one, becomes UtenteBUS in the save info below.
                BusinessObject.GestoreFramework.ClsBusUtenti cClsBusUtenti = BusinessObject.GestoreFramework.ClsBusUtenti.GetByUtenteBed(UtenteBusinessFile);
                if (cClsBusUtenti == null)
                {
                    Errore = "Attenzione nessuna mappatura per utente  : " + UtenteBusinessFile;
                    return false;
                }

                string UtenteBusiness = cClsBusUtenti.UtenteBed;
                // The header gives CodiceOggetto "TICKET_MSG", an empty TipoOggetto, "*" for Serie
                // and Registro, and SDK provenance. These fields go with the key list into the
                // indexing call.
                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBusiness;
                informazioniSalvataggio.AziendaBus = AziendaBusiness;
                informazioniSalvataggio.DittaBUS = DittaBusiness;
                informazioniSalvataggio.CodiceOggetto = "TICKET_MSG";
                informazioniSalvataggio.TipoOggetto = "";
                informazioniSalvataggio.Serie = "*";
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.EnumSDK;

                ClsInfoSalvataggio infoSalvataggio = new ClsInfoSalvataggio();
                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                infoSalvataggio = new ClsInfoSalvataggio();
                // This is the only key entry. It is principal and identifies the ticket message by
                // company, ditta and IdMsg, with no secondary keys added.
                infoSalvataggio.bPrincipale = true;
                infoSalvataggio.TabellaGestionale = "LANBERIA_GOW_tk_DocMsg";
                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", AziendaBusiness);
                infoSalvataggio.ListCampiValore.Add("codditt", DittaBusiness);
                infoSalvataggio.ListCampiValore.Add("IdMsg", id_Msg.ToString());
                informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);


                string pathTmpAss = PathTmp;
                // The destination is the temp folder joined with the file name. The name is
                // checked only after this join, so a rejected name returns false before anything
                // is written.
                pathTmpAss = Path.Combine(pathTmpAss, nomeFile);
                if (PercorsoInCartella(PathTmp, nomeFile) == null) // throws ArgumentException outside PathTmp (one copy, in ClsIntegrazioneSdk.GestoreWeb.cs)
                {
                    Errore = "Nome file non valido : " + nomeFile;
                    return false;
                }
                // The stream is written to disk because SDKIndicizzazioneAutomatica takes a file
                // path, not a stream. The file is saved before indexing starts.
                BusinessObject.GestoreFiles.ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, pathTmpAss, false, false);

                // Indexing runs on a fresh instance rather than on this one. Its bool result and
                // its Errore become this method's result.
                ClsIntegrazioneSdk cClsBusIntegrazioneSdk = new ClsIntegrazioneSdk();
                //richiamo le funzioni interne
                return cClsBusIntegrazioneSdk.SDKIndicizzazioneAutomatica(informazioniSalvataggio, pathTmpAss, false, codCategoria, out Errore);

            }
            catch (Exception ex)
            {
                // Only ex.Message is kept, prefixed with a fixed Italian message text.
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + ex.Message;
                return false;
            }
        }
        #endregion


        /// <summary>
        /// Aggiunge un file specificandone i dati su archivio
        /// </summary>
        /// <param name="UtenteBUS"></param>
        /// <param name="AziendaBus"></param>
        /// <param name="DittaBUS"></param>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="tipoOggetto"></param>
        /// <param name="anno"></param>
        /// <param name="serie"></param>
        /// <param name="numero"></param>
        /// <param name="versione"></param>
        /// <param name="codLead"></param>
        /// <param name="contoCliForn"></param>
        /// <param name="codCategoria"></param>
        /// <param name="sfile"></param>
        /// <param name="nomeFile"></param>
        /// <param name="PathTmp"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_Gestione_AddFileCrmOfferte(string UtenteBUS, string AziendaBus, string DittaBUS, string utente, string codDitta, string tipoOggetto, int anno, string serie, int numero, int versione, int codLead, int contoCliForn, int codCategoria, Stream sfile, string nomeFile, string PathTmp, out string Errore)
        {
            // Unlike the ticket variant, there is no mapping lookup. InitFunzioniGestione uses
            // utente and codDitta, while the save header takes UtenteBUS, AziendaBus and DittaBUS
            // exactly as the caller passes them.
            Errore = "";
            try
            {

                //Init
                bool b_Init = InitFunzioniGestione(utente, codDitta, out Errore);
                if (!b_Init)
                    return false;

                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = AziendaBus;
                informazioniSalvataggio.DittaBUS = DittaBUS;
                // The header uses CodiceOggetto "CRM_OFFERTE", with the caller's tipoOggetto and
                // serie. Only Registro is fixed to "*".
                informazioniSalvataggio.CodiceOggetto = "CRM_OFFERTE";
                informazioniSalvataggio.TipoOggetto = tipoOggetto;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.EnumSDK;

                // Passes bArticoli true, so the offer's article keys are included. The lead and
                // customer keys are added only when codLead or contoCliForn is above 0.
                if (CRM_Offerte_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numero, versione, codLead, contoCliForn, true, ref informazioniSalvataggio))
                {

                    string pathTmpAss = PathTmp;
                    pathTmpAss = Path.Combine(pathTmpAss, nomeFile);
                    // The name check runs only after the key list has been built. Rejecting the
                    // name returns false without saving the file.
                    if (PercorsoInCartella(PathTmp, nomeFile) == null) // throws ArgumentException outside PathTmp (one copy, in ClsIntegrazioneSdk.GestoreWeb.cs)
                    {
                        Errore = "Nome file non valido : " + nomeFile;
                        return false;
                    }
                    // The saved file path is what the indexing step receives, together with the
                    // key list built above.
                    BusinessObject.GestoreFiles.ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, pathTmpAss, false, false);

                    ClsIntegrazioneSdk cClsBusIntegrazioneSdk = new ClsIntegrazioneSdk();
                    //richiamo le funzioni interne
                    return cClsBusIntegrazioneSdk.SDKIndicizzazioneAutomatica(informazioniSalvataggio, pathTmpAss, false, codCategoria, out Errore);
                }
                else
                {
                    // This branch is reached only when the offer key builder returns false, which
                    // happens when it hits an exception.
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio";
                    return false;
                }
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Avvia la fascicolazione automatica per la testata dell'offerta e le righe
        /// </summary>
        /// <param name="UtenteBUS"></param>
        /// <param name="AziendaBus"></param>
        /// <param name="DittaBUS"></param>
        /// <param name="utente"></param>
        /// <param name="codDitta"></param>
        /// <param name="tipoOggetto"></param>
        /// <param name="anno"></param>
        /// <param name="serie"></param>
        /// <param name="numeroOrdine"></param>
        /// <param name="versione"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public bool SDK_GestioneCrmFascicolazione(string UtenteBUS, string AziendaBus, string DittaBUS, string utente, string codDitta, string tipoOggetto, int anno, string serie, int numeroOrdine, int versione, out string Errore)
        {
            // Runs automatic filing first for the offer header and then for each of its rows. Each
            // step is tried only when SDKFascicolazioneAutomaticaPossibile allows it, and no file
            // is passed.
            Errore = "";
            try
            {
                //Init
                bool b_Init = InitFunzioniGestione(utente, codDitta, out Errore);
                // Authentication uses utente and codDitta. The business identifiers are used as
                // given, with no mapping lookup.
                if (!b_Init)
                    return false;

                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = AziendaBus;
                informazioniSalvataggio.DittaBUS = DittaBUS;
                informazioniSalvataggio.CodiceOggetto = "CRM_OFFERTE";
                informazioniSalvataggio.TipoOggetto = tipoOggetto;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.EnumSDK;

                // The company is set before any ClsMovoff query in this method, and the assignment
                // stays in effect after it returns.
                BusinessObject.GestoreFramework.ClsFramework.AziendaBusiness = AziendaBus;
                // With bArticoli false and zero lead and account codes, the offer builder adds
                // only the testoff header key.
                if (!CRM_Offerte_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numeroOrdine, versione, 0, 0, false, ref informazioniSalvataggio))
                {
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio dell'offerta.";
                    return false;
                }

                //-------------------------------------------
                // Fascicolazione Singolo Offerta Testata
                //-------------------------------------------
                ClsIntegrazioneSdk cClsBusIntegrazioneSdk = new ClsIntegrazioneSdk();
                //richiamo le funzioni interne
                if (cClsBusIntegrazioneSdk.SDKFascicolazioneAutomaticaPossibile(informazioniSalvataggio, out Errore))
                {
                    // The result of the filing call is not checked. Errore holds whatever the last
                    // SDK call wrote, so a later row can overwrite the header's message.
                    cClsBusIntegrazioneSdk.SDKFascicolazioneAutomatica(informazioniSalvataggio, null, null, false, out Errore);
                }


                //-------------------------------------------
                // Fascicolazione Righe Offerta
                //-------------------------------------------
                ClsMovoff cClsMovoff = new ClsMovoff();
                DataTable dtRighe = null;
                // Reads the offer's rows by ditta, type, year, series, number and version. A false
                // return or a null table skips row filing, and the method still returns true.
                if (cClsMovoff.Offerta_Righe(DittaBUS, tipoOggetto, anno, serie, numeroOrdine, versione, out dtRighe, out Errore))
                {
                    if (dtRighe != null)
                    {
                        foreach (DataRow drRighe in dtRighe.Rows)
                        {
                            // Each row gets a new ClsBusSalvataggio with CodiceOggetto
                            // "CRM_OFFERTE_RIG". The header object is not reused, and the same
                            // ClsIntegrazioneSdk instance serves every row.
                            informazioniSalvataggio = new ClsBusSalvataggio();
                            informazioniSalvataggio.UtenteBUS = UtenteBUS;
                            informazioniSalvataggio.AziendaBus = AziendaBus;
                            informazioniSalvataggio.DittaBUS = DittaBUS;
                            informazioniSalvataggio.CodiceOggetto = "CRM_OFFERTE_RIG";
                            informazioniSalvataggio.TipoOggetto = tipoOggetto;
                            informazioniSalvataggio.Serie = serie;
                            informazioniSalvataggio.Registro = "*";
                            informazioniSalvataggio.Provenienza = enumTipoProvenienza.EnumSDK;

                            int numRiga = 0;
                            // The row number is parsed from its text form. A non-numeric value or
                            // DBNull (empty text) fails TryParse and skips that row, while "3"
                            // becomes 3.
                            if (int.TryParse(drRighe["mo_riga"].ToString(), out numRiga))
                            {
                                // The row key builder is called with the parsed row number, zeros
                                // for the three trailing codes and false. When it returns false,
                                // that row is skipped without any message.
                                if (CRM_OffertaRiga_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numeroOrdine, versione, numRiga, 0, 0, 0, false, ref informazioniSalvataggio))
                                {
                                    //richiamo le funzioni interne
                                    if (cClsBusIntegrazioneSdk.SDKFascicolazioneAutomaticaPossibile(informazioniSalvataggio, out Errore))
                                    {
                                        cClsBusIntegrazioneSdk.SDKFascicolazioneAutomatica(informazioniSalvataggio, null, null, false, out Errore);
                                    }
                                }
                            }
                        }
                    }
                }
                // Returns true once the loop ends, whatever the outcome of each filing call.
                return true;
            }
            catch (Exception ex)
            {
                // Any exception, including one thrown from a row, ends the loop and returns false
                // with only its Message.
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + ex.Message;
                return false;
            }
        }


        #region Gestione Documenti - Crm Offerte

        /// <summary>
        /// Crea le chiavi per il salvataggio dei documenti di Offerte
        /// </summary>
        /// <param name="codAzienda"></param>
        /// <param name="codditt"></param>
        /// <param name="tipork"></param>
        /// <param name="anno"></param>
        /// <param name="serie"></param>
        /// <param name="numero"></param>
        /// <param name="informazioniSalvataggio"></param>
        /// <param name="bArticoli">Determina se devo inserire la lista degli articoli nella creazione chiavi</param>
        /// <returns></returns>
        private bool CRM_Offerte_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie, int numero, int versione, int codLead, int contoCliForn, bool bArticoli, ref ClsBusSalvataggio informazioniSalvataggio)
        {
            // Offer key builder. The header goes on testoff, with the same td_ fields as orders
            // plus td_vers. The other entries are optional and depend on the codes and the flag.
            try
            {

                ClsInfoSalvataggio infoSalvataggio = new ClsInfoSalvataggio();
                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                infoSalvataggio = new ClsInfoSalvataggio();
                infoSalvataggio.bPrincipale = true;
                infoSalvataggio.TabellaGestionale = "testoff";
                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                infoSalvataggio.ListCampiValore.Add("td_tipork", tipork);
                infoSalvataggio.ListCampiValore.Add("td_anno", anno.ToString());
                infoSalvataggio.ListCampiValore.Add("td_serie", serie);
                infoSalvataggio.ListCampiValore.Add("td_numord", numero.ToString());
                // The version is part of the principal key, so two versions of the same offer
                // number give different keys, e.g. td_vers "1" and "2".
                infoSalvataggio.ListCampiValore.Add("td_vers", versione.ToString());
                informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);

                // Only positive lead codes add a leads key. A codLead of 0, as the filing method
                // passes, adds nothing.
                if (codLead > 0)
                {
                    infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "leads";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    infoSalvataggio.ListCampiValore.Add("le_codlead", codLead.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }


                // The account key comes from the parameter instead of a ClsTestord lookup. It is
                // added only for values above 0.
                if (contoCliForn > 0)
                {
                    infoSalvataggio = new ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = false;
                    infoSalvataggio.ForzaRicerca = false;
                    infoSalvataggio.TabellaGestionale = "anagra";
                    infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                    infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                }


                // When false, no ClsMovoff query runs, so the result is built from the parameters
                // alone.
                if (bArticoli == true)
                {
                    string sErrore = "";
                    DataTable dtArticoli = null;
                    ClsMovoff cClsMovoff = new ClsMovoff();
                    // The query adds the version to the order-style keys, and each returned row
                    // adds an artico key from ec_codart. This builder makes no
                    // ClsFramework.AziendaBusiness assignment, unlike the order builders.
                    if (cClsMovoff.Offerte_DistinctArticoli(codditt, tipork, anno, serie, numero, versione, out dtArticoli, out  sErrore))
                    {
                        if (dtArticoli != null)
                        {
                            foreach (DataRow dr in dtArticoli.Rows)
                            {
                                infoSalvataggio = new ClsInfoSalvataggio();
                                infoSalvataggio.bPrincipale = false;
                                infoSalvataggio.ForzaRicerca = false;
                                infoSalvataggio.TabellaGestionale = "artico";
                                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
                                infoSalvataggio.ListCampiValore.Add("codditt", codditt);
                                infoSalvataggio.ListCampiValore.Add("ar_codart", dr["ec_codart"].ToString());
                                informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);
                            }
                        }
                    }
                }

                // True even when the article query fails or returns no rows. The list then holds
                // only the header and any lead or account keys.
                return true;
            }
            catch
            {
                // Any exception gives false with no detail, and the list keeps whatever entries
                // were added before the failure.
                return false;
            }
        }
        #endregion




    }
}

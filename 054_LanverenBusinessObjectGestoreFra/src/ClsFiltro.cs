/*
 * Wraps the static data-access type Lanveren.Model.DB.filtro for business-object lookups. It
 * covers existence checks and zooms on configured business objects, lists of documents and
 * categories by article, lot, order, ticket message, job or warehouse document, and reads of table
 * and column definitions. The existence checks first load the object's configuration through
 * ClsBusOggetti.GetByPK and hand its field names to the data layer. Article-based lists either
 * expand one article code through GetArticoliEstesi or wrap it alone in a list before querying.
 * Table and column reads turn each data-layer row into a ClsFiltro through GetFiltroGestitiByDB
 * and gather them in the nested clsFiltro_Collection.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Each instance carries four strings (code, description, type and detail) copied from one
    /// data-layer filtro row. Many of the other members are static pass-throughs to that data
    /// layer.
    /// </summary>
    public class ClsFiltro : Cls_Base
    {
        // Costante per identificare il nome della classe
        private const string NomeClasse = "ClsFiltro";
        private string codice;
        private string descrizione;
        private string _tipo;
        private string _dettaglio;

        public ClsFiltro()
        {

        }

        public ClsFiltro(object sender)
            : base(sender)
        {
        }

        public string Codice
        {
            get { return codice; }
            set { codice = value; }
        }


        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        public string tipo
        {
            get { return _tipo; }
            set { _tipo = value; }
        }

        public string dettaglio
        {
            get { return _dettaglio; }
            set { _dettaglio = value; }
        }

        /// <summary>
        /// Returns false with msgErrore set when the company code is exactly an empty string, or
        /// when ClsBusOggetti.GetByPK finds no object for codiceBusOggetti. A null company code is
        /// not caught by this check. Otherwise the data layer runs the query, fills dtDati and
        /// gives the result.
        /// </summary>
        public bool ZoomOggettoBusiness(string codAzienda, string codditt, string codiceBusOggetti, Dictionary<string, string> ElencoValori, int iTop, bool bStruttura, List<ClsFiltroGenerico> ElencoFiltriImpostati,  ref DataTable dtDati, ref string msgErrore)
        {
            #region MyRegion

            string CodAzienda = codAzienda; ;
            if (CodAzienda == string.Empty)
            {
                // The message names ClsFramework.CodiceDitta, not the codditt argument.
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            ClsBusOggetti oggetto = ClsBusOggetti.GetByPK(codiceBusOggetti);
            if (oggetto == null)
            {
                msgErrore = "Nessun oggetto trovato  " + codiceBusOggetti;
                return false;
            }
            return filtro.ZoomOggettoBusiness(CodAzienda, codditt, codiceBusOggetti, ElencoValori,bStruttura, iTop, ElencoFiltriImpostati, ref dtDati, ref msgErrore);

            #endregion
        }

        /// <summary>
        /// Shorthand for the full overload with bGetDecodifica false. The InfoOggetto it would
        /// receive is held in a local and dropped.
        /// </summary>
        public bool ChekEsistenzaOggettoBusiness(string codAzienda, string codditt, string codiceBusOggetti, Dictionary<string, string> ElencoValori, ref string tipoDocumento, ref string serie, ref string registro, ref string msgErrore)
        {
            #region MyRegion
            string InfoOggetto = "";
            return this.ChekEsistenzaOggettoBusiness(codAzienda, codditt, codiceBusOggetti, ElencoValori, false, ref tipoDocumento, ref serie, ref registro, ref InfoOggetto, ref msgErrore);
            #endregion
        }
        /// <summary>
        /// Loads the object configuration and turns its optional series, register and document-type
        /// field names into non-null strings. It then asks the data layer whether a row of the
        /// object's TabellaGestionale matches ElencoValori, reading back document type, series and
        /// register. With bGetDecodifica true it also passes the five decoding settings, so a
        /// description can come back in InfoOggetto.
        /// </summary>
        public bool ChekEsistenzaOggettoBusiness(string codAzienda, string codditt, string codiceBusOggetti, Dictionary<string, string> ElencoValori, Boolean bGetDecodifica, ref string tipoDocumento, ref string serie, ref string registro, ref string InfoOggetto, ref string msgErrore)
        {
            #region MyRegion

            // Both outputs are cleared first, so an early false return never leaves values from an
            // earlier call.
            msgErrore = string.Empty;
            InfoOggetto = "";

            string CodAzienda = codAzienda;
            // Only an exactly empty string is rejected here; null goes on to the object lookup.
            if (CodAzienda == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            ClsBusOggetti ClsOggetti = ClsBusOggetti.GetByPK(codiceBusOggetti);
            if (ClsOggetti == null)
            {
                msgErrore = "Nessun oggetto trovato  " + codiceBusOggetti;
                return false;
            }

            // A null or empty configuration value becomes an empty string, so the data layer never
            // receives null for these names. For example, a null CampoSerie on the object is
            // passed on as "".
            string CampoSerie = "";
            string CampoRegistro = "";
            string CampoTipoDoc = "";

            if (!String.IsNullOrEmpty(ClsOggetti.CampoSerie))
            {
                CampoSerie = ClsOggetti.CampoSerie;
            }

            if (!String.IsNullOrEmpty(ClsOggetti.CampoRegistro))
            {
                CampoRegistro = ClsOggetti.CampoRegistro;
            }

            if (!String.IsNullOrEmpty(ClsOggetti.CampoTipoDoc))
            {
                CampoTipoDoc = ClsOggetti.CampoTipoDoc;
            }

            // Writes the company code into the caller's own dictionary when the object's save
            // fields mention codditt and the caller did not supply it, so the caller sees this
            // entry after the call. An existing codditt entry is kept as it is, so Add cannot hit
            // a duplicate key.
            if (ClsOggetti.CampiSalvataggioDoc.Contains("codditt") && !ElencoValori.Keys.Contains("codditt"))
            {
                ElencoValori.Add("codditt", codditt);
            }

            Boolean blRes = false;
            if (!bGetDecodifica)
            {
                blRes = filtro.ChekEsistenzaOggettoBusiness(CodAzienda, ClsOggetti.TabellaGestionale, ElencoValori, CampoTipoDoc, CampoSerie, CampoRegistro, ref tipoDocumento, ref serie, ref registro, ref msgErrore);
            }
            else
            {

                // The five decoding settings get the same null-to-empty treatment as the field
                // names above.
                String DescNomeCampoTabPrincipale = "";
                String DescTabDecodifica = "";
                String DescKeyTabDecodifica = "";
                String DescNomeCampoTabDecodifica = "";
                String DescNomeCampoRestituito = "";

                if (!String.IsNullOrEmpty(ClsOggetti.DescKeyTabDecodifica))
                {
                    DescKeyTabDecodifica = ClsOggetti.DescKeyTabDecodifica;
                }

                if (!String.IsNullOrEmpty(ClsOggetti.DescNomeCampoRestituito))
                {
                    DescNomeCampoRestituito = ClsOggetti.DescNomeCampoRestituito;
                }

                if (!String.IsNullOrEmpty(ClsOggetti.DescNomeCampoTabDecodifica))
                {
                    DescNomeCampoTabDecodifica = ClsOggetti.DescNomeCampoTabDecodifica;
                }

                if (!String.IsNullOrEmpty(ClsOggetti.DescNomeCampoTabPrincipale))
                {
                    DescNomeCampoTabPrincipale = ClsOggetti.DescNomeCampoTabPrincipale;
                }

                if (!String.IsNullOrEmpty(ClsOggetti.DescTabDecodifica))
                {
                    DescTabDecodifica = ClsOggetti.DescTabDecodifica;
                }

                blRes = filtro.ChekEsistenzaOggettoBusiness(CodAzienda, ClsOggetti.TabellaGestionale, ElencoValori, CampoTipoDoc, CampoSerie, CampoRegistro, bGetDecodifica, DescNomeCampoTabPrincipale, DescTabDecodifica, DescKeyTabDecodifica, DescNomeCampoTabDecodifica, ref tipoDocumento, ref serie, ref registro, ref InfoOggetto, ref msgErrore);

                // Prefixes the returned description with the label field and a space: label
                // "Label" and value "X01" give "Label X01". An empty label leaves a leading space,
                // and the prefix is added even when the lookup found nothing.
                InfoOggetto = DescNomeCampoRestituito + " " + InfoOggetto;
            }

            // When no record matched, this generic message replaces any message the data layer
            // wrote into msgErrore.
            if (!blRes)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;

            #endregion
        }
        #region GetStatic

        /// <summary>
        /// Returns the data layer's extended article list for one code. The list methods below call
        /// it when bEstesa is true.
        /// </summary>
        public static List<string> GetArticoliEstesi(string idDb, string DittaBusiness, string codiceArticolo)
        {
            return filtro.GetArticoliEstesi(idDb, DittaBusiness, codiceArticolo);
        }


        /// <summary>
        /// Picks the article codes to count over. With bEstesa true it uses the expanded list from
        /// GetArticoliEstesi; otherwise it uses a one-item list, so code A1 is queried as [A1].
        /// idDb matters only for the expansion.
        /// </summary>
        public static List<Categoria> GetListaCategorieWithCountDoc(string idDb, String DittaBusiness, String par_ar_CodArt, Boolean bEstesa)
        {
            List<string> lst_artEstesi = new List<string>();

            if (bEstesa)
            {
                lst_artEstesi = GetArticoliEstesi(idDb, DittaBusiness, par_ar_CodArt);
            }
            else
            {
                lst_artEstesi.Add(par_ar_CodArt);
            }

            return filtro.GetListaCategorieWithCountDoc(DittaBusiness, lst_artEstesi);

        }

        /// <summary>
        /// Queries with the framework's current DittaBusiness and the single article code as given,
        /// with no expansion.
        /// </summary>
        public static List<Categoria> GetCategorieWithCountDoc(String par_ar_CodArt)
        {
            List<string> lst_artEstesi = new List<string>();
                      

            return filtro.GetCategorieWithCountDoc(ClsFramework.DittaBusiness, par_ar_CodArt);

        }


        /// <summary>
        /// Selects articles the same way as GetListaCategorieWithCountDoc, then narrows the
        /// documents to one category code.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCategoriaByCodArticolo(string idDb, String DittaBusiness, String par_ar_CodArt, int par_CodCategoria, Boolean bEstesa)
        {
            List<string> lst_artEstesi = new List<string>();

            if (bEstesa)
            {
                lst_artEstesi = GetArticoliEstesi(idDb, DittaBusiness, par_ar_CodArt);
            }
            else
            {
                lst_artEstesi.Add(par_ar_CodArt);
            }

            return filtro.GetListaDocumentiByCategoriaByCodArticolo(DittaBusiness, lst_artEstesi, par_CodCategoria);

        }

        /// <summary>
        /// No expansion here: the single article code goes straight to the data layer together with
        /// the bPrincipale flag.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCategoriaByCodArticoloNoFascicolo(string idDb, String DittaBusiness, String par_ar_CodArt, int par_CodCategoria, bool bPrincipale)
        {
            return filtro.GetListaDocumentiByCategoriaByCodArticoloNoFascicolo(DittaBusiness, par_ar_CodArt, par_CodCategoria, bPrincipale);
        }

        /// <summary>
        /// Selects articles like the other list methods. The document query, however, receives
        /// ClsFramework.CodiceDitta, while DittaBusiness is used only for the expansion.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCodArticolo(string idDb, String DittaBusiness, String par_ar_CodArt, Boolean bEstesa)
        {
            List<string> lst_artEstesi = new List<string>();

            if (bEstesa)
            {
                lst_artEstesi = GetArticoliEstesi(idDb, DittaBusiness, par_ar_CodArt);
            }
            else
            {
                lst_artEstesi.Add(par_ar_CodArt);
            }

            return filtro.GetListaDocumentiByCodArticolo(ClsFramework.CodiceDitta, lst_artEstesi);
        }

        /// <summary>
        /// Partendo dal codice alfanumerico ritrovo il lotto nella tabella LTE e da codlotto cerco tutti i documenti che sono associati al lotto articolo.
        /// </summary>
        /// <param name="AziendaBusiness">Azienda business</param>
        /// <param name="DittaBusiness">Codice ditta selezionata</param>
        /// <param name="CodAlfanumerico">Codice alfanumerico</param>
        /// <returns>La lista dei documenti collegati al lotto.</returns>
        public static List<Documento> GetListaDocumentiByCodAlafnumericoLotto(String AziendaBusiness, string DittaBusiness, String CodAlfanumerico, int iCategoria, ref Dictionary<string, string> ElencoArticoli)
        {
            try

            {
                List<string> lst_artEstesi = new List<string>();
                // ElencoArticoli is replaced first with the articles of the lot that matches the
                // alphanumeric code, and only then are the documents read. If the second call
                // throws, the caller keeps the new ElencoArticoli but the method returns null.
                ElencoArticoli=  filtro.GetArticoliLottoByCodalfanumerico(DittaBusiness, CodAlfanumerico,AziendaBusiness);
                return filtro.GetListaDocumentiByCodAlafnumericoLotto(DittaBusiness, CodAlfanumerico,iCategoria);
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Passes the order keys through unchanged; versione may be null. Any exception gives null.
        /// </summary>
        public static List<Documento> GetListaDocumentiByOrdini(string DittaBusiness, string Tipork, string Anno, string Serie, string Numero, Int32? versione)
        {
            try
            {
                List<string> lst_artEstesi = new List<string>();
                return filtro.GetListaDocumentiByOrdini(DittaBusiness, Tipork, Anno, Serie, Numero, versione);
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// On success the data layer's result and its Errore are returned. On exception Errore
        /// holds the full exception text, stack trace included, and the method returns false.
        /// </summary>
        public static bool SDK_Gestione_GetElencoCategorieTicket_MSG(string AziendaBusiness, string DittaBusiness, int par_idMsg, ref DataTable dtRet, ref string Errore)
        {
            try
            {
                return filtro.SDK_Gestione_GetElencoCategorieTicket_MSG(AziendaBusiness, DittaBusiness, par_idMsg, ref dtRet, ref Errore);
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
            }

            return false;
        }

        /// <summary>
        /// Builds the category table name by prefixing the name from
        /// ClsCategoria.TrovaNomeCategoria with P_, so a category named Offerte becomes P_Offerte.
        /// It then queries the documents for the given list of message ids. On exception it returns
        /// false and leaves Errore as the caller passed it.
        /// </summary>
        public static bool GetListaDocumentiByTicketMsg(string par_Azienda, string par_CodiceDitta, int par_Categoria,List<int> list_idMsg, ref DataTable dtRet, ref string Errore)
        {
            try
            {
                String NomeTabella = ClsCategoria.TrovaNomeCategoria(par_Categoria);
                 NomeTabella = "P_" + NomeTabella;
                return filtro.GetListaDocumentiByTicketMsg(par_Azienda, par_CodiceDitta, par_Categoria, list_idMsg, NomeTabella, ref dtRet, ref Errore);
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Single-message form of the overload above, with the same P_ table naming and the same
        /// error handling.
        /// </summary>
        public static bool GetListaDocumentiByTicketMsg(string par_Azienda, string par_CodiceDitta, int par_Categoria, int par_idMsg, ref DataTable dtRet, ref string Errore)
        {
            try
            {
                String NomeTabella = ClsCategoria.TrovaNomeCategoria(par_Categoria);
                NomeTabella = "P_" + NomeTabella;
                return filtro.GetListaDocumentiByTicketMsg(par_Azienda, par_CodiceDitta, par_Categoria, par_idMsg, NomeTabella, ref dtRet, ref Errore);
            }
            catch
            {
                return false;
            }
        }






        /// <summary>
        /// Errori is an out parameter, so every path must assign it. The data layer sets it on
        /// success; the catch sets it to the exception text and returns null.
        /// </summary>
        public static DataTable GetListaDocumentiByCommessa(string DittaBusiness,string DbAzienza, int CodCommessa, int IdCategoria ,out string Errori)
        {
            try
            {
                return filtro.GetListaDocumentiByCommessa(DittaBusiness,  DbAzienza  , CodCommessa, IdCategoria  , out  Errori);
            }
            catch (Exception ex)
            {
                Errori = "Errore nell'estrazione dei dati. Err: " + ex.ToString();
                return null;
            }
        }

        /// <summary>
        /// Same shape as GetListaDocumentiByOrdini, but for warehouse document keys and without a
        /// version. Any exception gives null.
        /// </summary>
        public static List<Documento> GetListaDocumentiByDocMagazzino(string DittaBusiness, string Tipork, string Anno, string Serie, string Numero)
        {
            try
            {
                List<string> lst_artEstesi = new List<string>();
                return filtro.GetListaDocumentiByDocMagazzino(DittaBusiness, Tipork, Anno, Serie, Numero);
            }
            catch (Exception)
            {
                return null;
            }
        }

        #endregion

        #region GetByKey

        #endregion

        #region Update

        /// <summary>
        /// Forwards the check of a field on a table in database idDb to the data layer.
        /// </summary>
        public bool chekSelect(string idDb,string Tabella, string campo)
        {
            return filtro.chekSelect(idDb,Tabella, campo);
        }

        /// <summary>
        /// Inside this method the parameter named filtro hides the data-layer type name. The type
        /// is therefore written with its full namespace; without it, the call would resolve against
        /// the string parameter.
        /// </summary>
        public bool ChekFiltro(string idDb, string filtro, string Tabella)
        {
            return Lanveren.Model.DB.filtro.chekFiltro(idDb,filtro, Tabella);
        }
        #endregion



        #region Gestione insert update delete
        /// <summary>
        /// Default form that keeps the codes in their original case.
        /// </summary>
        public clsFiltro_Collection GetAllTables(string idDb)
        {
            return GetAllTables(idDb, false);
        }



        /// <summary>
        /// There are three possible results. A filled collection; an empty one when the data layer
        /// returns null; or null after ClsException.GestException logs any exception, such as an
        /// unreachable database. With bToLower true, every code is lower-cased.
        /// </summary>
        public clsFiltro_Collection GetAllTables(string idDb, Boolean bToLower)
        {
            try
            {
                filtro_Collection coll = filtro.GetSysobjectsCollection(idDb);
                clsFiltro_Collection collReturn = new clsFiltro_Collection();
                if (coll != null)
                {
                    foreach (Lanveren.Model.DB.filtro tipoDB in coll)
                    {
                        // If a row's conversion fails, it is still added, as a null entry, because
                        // GetFiltroGestitiByDB returns null after logging.
                        collReturn.Add(GetFiltroGestitiByDB(tipoDB, bToLower));
                    }
                }

                return collReturn;
            }
            catch
            {
                ClsException.GestException("Connessione al db " + idDb + " non possibile", enumErrorType.ERRORE, "GetAllTables");
                return null;
            }
        }

        /// <summary>
        /// Reads the type information of one column in database idDb; the next overload omits the
        /// database id.
        /// </summary>
        public static Lanveren.Model.DB.filtro GetTipoColonna(string idDb, string nomeTabella, string NomeColonna)
        {
            return filtro.GetSysColumnsType(idDb, nomeTabella, NomeColonna);
        }

        public static Lanveren.Model.DB.filtro GetTipoColonna(string nomeTabella, string NomeColonna)
        {
            return filtro.GetSysColumnsType(nomeTabella, NomeColonna);
        }





        /// <summary>
        /// Default form that keeps the codes in their original case.
        /// </summary>
        public clsFiltro_Collection GetAllCololumns(string idDb,string nomeTabella)
        {
            return GetAllCololumns(idDb,nomeTabella, false);
        }



        /// <summary>
        /// Works like GetAllTables, but over the columns of nomeTabella in database idDb, with the
        /// same filled, empty or null outcomes.
        /// </summary>
        public clsFiltro_Collection GetAllCololumns(string idDb ,string nomeTabella, Boolean bToLower)
        {
            try
            {
                filtro_Collection coll = filtro.GetSysColumnsCollection(idDb,nomeTabella);
                clsFiltro_Collection collReturn = new clsFiltro_Collection();
                if (coll != null)
                {
                    foreach (Lanveren.Model.DB.filtro tipoDB in coll)
                    {
                        collReturn.Add(GetFiltroGestitiByDB(tipoDB, bToLower));
                    }
                }

                return collReturn;
            }
            catch
            {
                ClsException.GestException("Connessione al database: " + idDb + "  non possibile", enumErrorType.ERRORE, "GetAllCololumns");
                return null;
            }
        }

        /// <summary>
        /// Returns the data layer's document count for a category given by its name.
        /// </summary>
        public static int GetNumeroDocumentiByNomeCategoria(string ditta, string categoria)
        {
            return filtro.GetNumeroDocumentiByNomeCategoria(ditta, categoria);
        }

        #endregion

        #region Metodi privati

        private static ClsFiltro GetFiltroGestitiByDB(Lanveren.Model.DB.filtro tipoDB)
        {
            return GetFiltroGestitiByDB(tipoDB, false);
        }

        /// <summary>
        /// Copies the four fields of one data-layer row into a new ClsFiltro and lower-cases only
        /// the code when bToLower is true. A null code with bToLower true makes ToLower throw; the
        /// catch then logs the exception text and returns null.
        /// </summary>
        private static ClsFiltro GetFiltroGestitiByDB(Lanveren.Model.DB.filtro tipoDB, Boolean bToLower)
        {
            try
            {
                ClsFiltro ObjReturn = new ClsFiltro();
                ObjReturn.codice = tipoDB.codice;
                ObjReturn.descrizione = tipoDB.descrizione;
                ObjReturn.tipo = tipoDB.tipo;
                ObjReturn.dettaglio = tipoDB.dettaglio;
                if (bToLower)
                {
                    ObjReturn.codice = ObjReturn.codice.ToLower();
                }
                return ObjReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetFiltroGestitiByDB");
                return null;
            }
        }
        #endregion

        #region ValorizzaRecord

        /// <summary>
        /// Reverse of GetFiltroGestitiByDB: builds a data-layer filtro from this instance's four
        /// fields, with no change of case. On exception it logs and returns null.
        /// </summary>
        private Lanveren.Model.DB.filtro ValorizzaRecordGestitiByDB()
        {
            try
            {
                return new filtro
                {
                    codice = this.codice,
                    descrizione = this.descrizione
                    ,tipo = this.tipo
                    ,dettaglio = this.dettaglio
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Serializable list of ClsFiltro, returned by the table and column reads.
        /// </summary>
        [Serializable]
        public class clsFiltro_Collection : List<ClsFiltro>
        {
            /// <summary>
            /// A stored value, not derived from Count; it stays 0 until a caller sets it.
            /// </summary>
            private int _totaleRighePerPaginazione;

            public clsFiltro_Collection()
            { 
            
            }

            /// <summary>
            /// questo numero indica il totale delle righe reperite con la query
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion
    }
}

/*
 * Maps a saved search header between the RicercaTestata record and this object, and stores it
 * together with its ClsRicercaDettaglio filters in collFiltri. Insert and Update both validate
 * first, write the header, then rewrite the filter rows and rebuild CodificaQuery before a final
 * record Update. Running a search first builds filters shared by all categories with
 * CreateFiltroFisso: company, revision and signature flags, and system-field filters. Then, for
 * each category taken from GetListaCategorie or given by id, getFiltroCategoria adds expiry and
 * metadata filters, the user's permission is checked, and rows are counted or selected. Errors go
 * through ClsException.GestException and become -1, false, null or an empty list instead of being
 * thrown.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.Model;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using DB = Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsRicercaTestata : Cls_Base
    {
        #region Variabili
        /// <summary>
        /// Static, so one value is shared by every instance rather than held per search.
        /// </summary>
        public static object senderStatico = null;
        private const string NomeClasse = "ClsRicercaTestata";
        /// <summary>
        /// Filter rows of this search. Valida requires the list to be non-null and non-empty, and
        /// AggiornaCollezioneFiltri renumbers and stores it. CreateFiltroFisso reads its S entries,
        /// getFiltroCategoria its M entries and GetListaCategorie its C entries.
        /// </summary>
        public ClsRicercaDettaglio_Collection collFiltri = null;

        #endregion Variabili

        /// <summary>
        /// Null until the search is saved or loaded; Valida uses it to tell a new search from an
        /// existing one when checking for duplicate descriptions.
        /// </summary>
        public int? IdTestataRicerca { get; set; }

        public string Descrizione { get; set; }

        /// <summary>
        /// Compared with "OR" after trimming and upper-casing when filters are numbered; any other
        /// value gets the sequential numbering. It is also the joiner placed between numbers in
        /// CodificaQuery, while the search calls themselves always pass "AND".
        /// </summary>
        public string TipoQuery { get; set; }

        /// <summary>
        /// Rebuilt from scratch on every save as the filters' progressive numbers joined by
        /// TipoQuery, for example "1 AND 2 AND 3"; whatever a caller set is overwritten.
        /// </summary>
        public string CodificaQuery { get; set; }

        /// <summary>
        /// Stored as "S"/"N"; when false, CreateFiltroFisso adds an "Ultima Revisione" = "S"
        /// filter.
        /// </summary>
        public bool VisualizzaRevisioni { get; set; }

        /// <summary>
        /// When true, getFiltroCategoria adds a DataCreazione upper bound for categories that
        /// define a validity period in months.
        /// </summary>
        public bool VisualizzaScaduti { get; set; }

        /// <summary>
        /// When true, a FirmaDigitale = "S" filter is added; with VisualizzaNonFirmati also true,
        /// both FirmaDigitale filters are added, each with its own number.
        /// </summary>
        public bool VisualizzaFirmati { get; set; }

        public bool VisualizzaNonFirmati { get; set; }

        #region Costruttore e distruttore

        public ClsRicercaTestata() { }

        public ClsRicercaTestata(object sender) : base(sender) { }
        #endregion Costruttore e distruttore

        #region ValorizzaClasse

        /// <summary>
        /// Builds an unsaved business object from a record. Any flag other than exactly "S",
        /// including null, becomes false. collFiltri stays null, so loaded objects carry the header
        /// only.
        /// </summary>
        private static ClsRicercaTestata GetDB(RicercaTestata db)
        {
            try
            {
                ClsRicercaTestata rTstata = new ClsRicercaTestata();

                rTstata.IdTestataRicerca = db.IdTestataRicerca;
                rTstata.Descrizione = db.Descrizione;
                rTstata.TipoQuery = db.TipoQuery;
                rTstata.CodificaQuery = db.CodificaQuery;
                rTstata.VisualizzaRevisioni = db.VisualizzaRevisioni == "S" ? true : false;
                rTstata.VisualizzaScaduti = db.VisualizzaScaduti == "S" ? true : false;
                rTstata.VisualizzaFirmati = db.VisualizzaFirmati == "S" ? true : false;
                rTstata.VisualizzaNonFirmati = db.VisualizzaNonFirmati == "S" ? true : false;

                return rTstata;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Reverse of GetDB for the current values: booleans become "S" or "N", and
        /// IdTestataRicerca is copied as is, so it is null for a search not yet saved.
        /// </summary>
        private RicercaTestata ValorizzaRecordByDB()
        {
            try
            {
                RicercaTestata rTestata = new RicercaTestata();
                rTestata.IdTestataRicerca = IdTestataRicerca;
                rTestata.Descrizione = Descrizione;
                rTestata.TipoQuery = TipoQuery;
                rTestata.CodificaQuery = CodificaQuery;
                rTestata.VisualizzaRevisioni = VisualizzaRevisioni ? "S" : "N";
                rTestata.VisualizzaScaduti = VisualizzaScaduti ? "S" : "N";
                rTestata.VisualizzaFirmati = VisualizzaFirmati ? "S" : "N";
                rTestata.VisualizzaNonFirmati = VisualizzaNonFirmati ? "S" : "N";

                return rTestata;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        #endregion ValorizzaClasse

        #region Gestione

        /// <summary> 
        /// Metodo per inserire o aggiornare una ricerca su database
        /// </summary>
        /// <returns></returns>
        public int Insert()
        {
            // Validates, takes the next id, inserts the header, writes the filters, then issues an
            // Update so the CodificaQuery built by AggiornaCollezioneFiltri reaches the database.
            // Returns Update's result, or -1 when validation, a filter insert or anything else
            // fails.
            try
            {
                if (!this.Valida(false))
                    return -1;

                RicercaTestata rTestata = ValorizzaRecordByDB();
                // The id is the current maximum plus one, read just before the insert; for
                // example, existing ids 1 to 7 give 8.
                rTestata.IdTestataRicerca = RicercaTestata.GetMax() + 1;
                rTestata.Insert();
                // Copied back before the filters are written, so the object already reports its
                // new id even if a later step returns -1.
                this.IdTestataRicerca = rTestata.IdTestataRicerca;
                if (!this.AggiornaCollezioneFiltri(rTestata))
                    return -1;

                return rTestata.Update(); ;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        /// <summary>
        /// Metodo per aggiornare una ricerca su database
        /// </summary>
        /// <returns></returns>
        public int Update()
        {
            // Same as Insert without assigning an id. It relies on IdTestataRicerca already being
            // set, because ValorizzaRecordByDB copies it into the record that is updated and whose
            // filters are replaced.
            try
            {
                if (!this.Valida(false))
                    return -1;

                RicercaTestata rTestata = ValorizzaRecordByDB();
                if (!this.AggiornaCollezioneFiltri(rTestata))
                    return -1;
                return rTestata.Update();
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Replaces the stored filters. It clears CodificaQuery, calls DeleteAll on the header
        /// record, then inserts every item of collFiltri numbered 1 to n. CodificaQuery is only
        /// changed on rTestata here; the caller's following Update persists it.
        /// </summary>
        private bool AggiornaCollezioneFiltri(RicercaTestata rTestata)
        {
            try
            {
                rTestata.CodificaQuery = "";
                rTestata.DeleteAll();


                int i = 0;
                if (this.collFiltri != null)
                {
                    foreach (ClsRicercaDettaglio rDettaglio in this.collFiltri)
                    {
                        i++;

                        rDettaglio.IdTestataRicerca = rTestata.IdTestataRicerca;
                        // Numbering restarts at 1 on every save, so IdProgressivo values from an
                        // earlier save are replaced by the position in collFiltri.
                        rDettaglio.IdProgressivo = i;
                        // Every stored filter is marked selected, whatever its state before
                        // saving.
                        rDettaglio.selected = true;

                        // Stops at the first insert that returns -1; rows already inserted by
                        // earlier iterations are not removed in this method.
                        if (rDettaglio.Insert() == -1)
                        {
                            return false;
                        }

                        // Adds the joiner only after the first number. Trace with TipoQuery "OR"
                        // and three filters: "1", then "1 OR 2", then "1 OR 2 OR 3".
                        if (!string.IsNullOrEmpty(rTestata.CodificaQuery))
                        {
                            rTestata.CodificaQuery = rTestata.CodificaQuery + " " + rTestata.TipoQuery + " ";
                        }

                        rTestata.CodificaQuery = rTestata.CodificaQuery + rDettaglio.IdProgressivo.ToString();
                    }
                }
                return true;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "AggiornaCollezioneFiltri");
                return false;
            }
            
        }
        #region Elimina una ricerca
        /// <summary>
        /// Metodo per eliminare un ricerca
        /// </summary>
        /// <returns></returns>
        public int Delete()
        {
            try
            {
                // The dependent rows go through DeleteAll before the header. If that returns -1
                // the method stops, so the header is not removed while its filters are still
                // stored.
                RicercaTestata rTestata = ValorizzaRecordByDB();

                if (rTestata.DeleteAll() == -1)
                {
                    return -1;
                }

                return rTestata.Delete();
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }
        
        #endregion Elimina una ricerca
        #endregion Gestione

        #region Valida

        /// <summary>
        /// Metodo di validazione della classe con controllo bloccante sulla testata e sul corpo della ricerca
        /// tutte i campi dei filtri selezionati verranno validati dalla classe ClsRicercaDettaglio
        /// </summary>
        /// <param name="bElaborazione"></param>
        /// <returns></returns>
        public bool Valida(bool bElaborazione)
        {
            // Returns false at the first failed check, after reporting it through GestException.
            // With bElaborazione true the empty-description check is skipped, but the duplicate
            // check still runs with whatever Descrizione holds.
            try
            {
                if (!bElaborazione)
                {
                    // Controllo sulla descrizione
                    if (string.IsNullOrEmpty(Descrizione))
                    {
                        ClsException.GestException("Il campo descrizione ricerca deve essere valorizzato.", enumErrorType.ERRORE, "Valida");
                        return false;
                    }
                }


                // controllo che non esista già una ricerca con lo stesso nome
                RicercaTestata_Collection collRic = RicercaTestata.GetByDescrizione(this.Descrizione); ;
                // A match counts as a duplicate when this search has no id yet, or when any
                // matching record has a different id. Editing search 5 with a name used only by 5
                // passes; a name used by 5 and 9 fails.
                if (collRic != null && collRic.Count > 0)
                {
                    if (!IdTestataRicerca.HasValue)
                    {
                        ClsException.GestException("Attenzione esiste già una ricerca con la stessa descrizione.", enumErrorType.ERRORE, "Valida");
                        return false;
                    }

                    foreach (RicercaTestata rTestata in collRic)
                    {
                        if (!(rTestata.IdTestataRicerca == IdTestataRicerca))
                        {
                            ClsException.GestException("Attenzione esiste già una ricerca con la stessa descrizione.", enumErrorType.ERRORE, "Valida");
                            return false;
                        }
                    }
                }

                // Controllo sulla collezione dei filtri
                if (this.collFiltri == null)
                {
                    ClsException.GestException("Attenzione non sono stati inseriti filtri per la ricerca.", enumErrorType.ERRORE, "Valida");
                    return false;
                }

                // Null and empty collections get the same message, so a search that passes
                // validation has at least one filter row.
                if (this.collFiltri.Count == 0)
                {
                    ClsException.GestException("Attenzione non sono stati inseriti filtri per la ricerca.", enumErrorType.ERRORE, "Valida");
                    return false;
                }


                // Only selected filters are passed to ClsRicercaDettaglio.Valida, with the same
                // bElaborazione; unselected ones are not checked here.
                foreach (ClsRicercaDettaglio rDettaglio in this.collFiltri)
                {
                    // validiamo i campi del filtro selezionato per nutti i tipi di filtro 
                    // sia di tipo categoria almeno i metadati che di tipo valore campo di sistema
                    if (rDettaglio.selected)
                    {
                        if (!rDettaglio.Valida(bElaborazione))
                        {
                            return false;
                        }
                    }
                        
                }

                // controlliamo che il filtro di tipo categoria sia al massimo 1
                int contCategoria = 0;
                // Counts Tipo "C" filters regardless of selected, so two category filters fail
                // even when one of them is unselected.
                foreach (ClsRicercaDettaglio rDettaglio in this.collFiltri)
                {
                    if (rDettaglio.Tipo == "C")
                    {
                        contCategoria++;
                    }
                }

                if (contCategoria > 1)
                {
                    ClsException.GestException("Attenzione ci sono più filtri di tipo categoria per la ricerca.", enumErrorType.ERRORE, "Valida");
                    return false;
                }


                

                return true;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "Valida");
                return false;
            }

        }

        #endregion Valida

        #region GetByKey

        /// <summary>
        /// Metodo per recuperare una testata collection senza recuperarne il detaglio
        /// </summary>
        /// <returns></returns>
        public static ClsRicercaTestata_Collection GetAllCollection()
        {
            try
            {
                // Headers only, sorted by Descrizione; each becomes a ClsRicercaTestata without
                // filters. A null from the data layer yields an empty collection, while an
                // exception yields null.
                RicercaTestata_Collection rColl = RicercaTestata.GetAllCollection_Ord("Descrizione");

                ClsRicercaTestata_Collection rCollTestata = new ClsRicercaTestata_Collection();
                if (rColl != null)
                {
                    foreach (RicercaTestata rRic in rColl)
                    {
                        rCollTestata.Add(ClsRicercaTestata.GetDB(rRic));
                    }
                }

                return rCollTestata;

            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Metodo per recuperare una ricerca in base al suo identificativo
        /// </summary>
        /// <param name="IdTestataRicerca"></param>
        /// <returns></returns>
        public static ClsRicercaTestata GetByPk(int IdTestataRicerca)
        {
            try
            {
                // Returns null when no record has this id as well as on error.
                RicercaTestata rTestata = RicercaTestata.GetByPk(IdTestataRicerca);
                if (rTestata != null)
                {
                    return GetDB(rTestata);
                }

                return null;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            } 
        }
        #endregion GetByKey

        #region UtenteAbilitatoEditRicerche
        /// <summary>
        /// Metodo per verificare se l'utente collegato ha il permesso di censire ricerce
        /// alla luce della sicurezza della business Suite
        /// </summary>
        /// <returns></returns>
        public static bool IsUtenteAbilitatoEditRicerche(out string Errore)
        {
            // A user enabled for module BP is refused at once with "Funzione non attivabile.".
            // Otherwise the user must belong to the group named by the CodGruppoRicerca parameter.
            ClsSecurity rSecurity = new ClsSecurity(null);
            if (rSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.BP, false))
            {
                Errore = "Funzione non attivabile.";
                return false;
            }

            Errore = "";

            // An empty group parameter fails with a message. A user who is simply not in the group
            // gets false with Errore left as an empty string.
            ClsParametri rParametri = ClsParametri.GetRecordParametri();

            if (string.IsNullOrEmpty(rParametri.CodGruppoRicerca))
            {
                Errore = "Gruppo abilitato alla gestione delle ricerche non censito.";
                return false;
            }

            // Reads the logged-in user's group links and keeps those whose CodGruppo equals the
            // configured group; a single match grants access.
            Gruppi_AssociazioneUtenti_Collection rColl = Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);
            List<Gruppi_AssociazioneUtenti> collGruppo = rColl.FindAll(x => x.CodGruppo == rParametri.CodGruppoRicerca);
            if (collGruppo == null | collGruppo.Count == 0)
            {
                return false;
            }

            return true;
        }
        #endregion UtenteAbilitatoEditRicerche

        #region EseguiRicerca

        /// <summary>
        /// Eseguo la ricerca con o senza il count in base al parametro passato
        /// </summary>
        /// <param name="Count">Se true Faccio solo il count degli elementi</param>
        /// <param name="idCategoria">Se null eseguo la ricerca su tutte le categorie in base all'utente</param>
        /// <returns></returns>
        public List<ClsRicercaRisultati> EseguiRicerca(bool Count, int? idCategoria)
        {
            // The limit comes from ClsParametri.GetTopGriglia, read twice; a null parameter gives
            // 0. The value is passed unchanged down to the row select.
            int top = 0;
            if (ClsParametri.GetTopGriglia() != null)
            {
                top = (int)ClsParametri.GetTopGriglia();
            }               

            return this.EseguiRicerca(Count, idCategoria, top);
        }


        /// <summary>
        /// Eseguo la ricerca con o senza il count in base al parametro passato con top che indica
        /// il numero di record max per categoria da estrarre
        /// </summary>
        /// <param name="Count">Se true Faccio solo il count degli elementi</param>
        /// <param name="idCategoria">Se null eseguo la ricerca su tutte le categorie in base all'utente</param>
        /// <param name="top">Numero di record max da estrarre</param>
        /// <returns></returns>
        public List<ClsRicercaRisultati> EseguiRicerca(bool Count, int? idCategoria, int top)
        {
            // Standard search: the extended row select is not used.
            return Ricerca(Count, idCategoria, top, false);
        }


        public List<ClsRicercaRisultati> EseguiRicerca(bool Count, int? idCategoria, int top, bool isRicercaEstesa)
        {
            // The only public overload that lets the caller choose the extended row select in
            // Ricerca.
            return Ricerca(Count, idCategoria, top, isRicercaEstesa);
        }

        /// <summary> 
        /// Eseguo la ricerca per il web Service ricerca estesa
        /// </summary> 
        /// <param name="idCategoria">Categoria su cui eseguire la ricerca</param>
        /// <returns></returns>
        public List<ClsRicercaRisultati> EseguiRicercaEstesaWcf(int idCategoria)
        {
            // Same per-category flow as Ricerca for a single given category. Rows always come from
            // RicercaEstesaWcf, with no count mode, no top limit and slightly different messages.
            try
            {
                List<string> lista = new List<string>();
                // Wrapped in a list so the loop mirrors Ricerca; here it always holds exactly one
                // entry.
                lista.Add(idCategoria.ToString());

                int idProgressivoFiltroFissoDb = 0;

                List<ClsFiltroGenerico> filtroFissoDb = this.CreateFiltroFisso(out idProgressivoFiltroFissoDb);
                List<ClsRicercaRisultati> collRisultato = new List<ClsRicercaRisultati>();
 
                foreach(string cat in lista)
                {

                    if (cat != string.Empty)
                    {
                        ClsRicercaRisultati rRisultato = new ClsRicercaRisultati();
                        rRisultato.codCategoria = Convert.ToInt32(cat);
                        rRisultato.permesso = ClsUtenteVisibilita.GetPermessoUtenteCategoria(rRisultato.codCategoria);
                        rRisultato.Categoria = DB.EntityDinamica.TrovaNomeCategoria(rRisultato.codCategoria);
                        rRisultato.numElementiTrovati = 0;

                        if (rRisultato.permesso == ClsStrutture.enumPermessi.Nessuno)
                        {
                            rRisultato.Dettaglio = "Non si hanno i permessi per la categoria!";
                        }
                        else
                        {
                            bool bLimitaAssegnatario = true;
                            // Reset per category because getFiltroCategoria advances the counter
                            // by ref; metadata numbers then continue from the last fixed-filter
                            // number.
                            int idProgressivoFiltro = idProgressivoFiltroFissoDb;
                            bool bEffettuaRicerca = true;
                            string Descrizione = "";

                            List<ClsFiltroGenerico> filtroCategoria = getFiltroCategoria(filtroFissoDb, rRisultato.codCategoria, ref idProgressivoFiltro, ref Descrizione, ref bEffettuaRicerca);

                            rRisultato.Dettaglio = Descrizione;

                            if (bEffettuaRicerca)
                            {
                                if (rRisultato.permesso == ClsStrutture.enumPermessi.SoloPropri)
                                {
                                    bLimitaAssegnatario = false;
                                    rRisultato.Dettaglio = "Non si ha la completa visilità sulla categoria!";
                                }

                                if (rRisultato.permesso != ClsStrutture.enumPermessi.Nessuno)
                                {
                                    rRisultato.dtCategoria = DB.EntityDinamica.RicercaEstesaWcf(rRisultato.codCategoria, filtroCategoria, "AND", bLimitaAssegnatario, ClsFramework.Login);
                                    // The row count of the returned table is the number reported
                                    // as found.
                                    rRisultato.numElementiTrovati = rRisultato.dtCategoria.Rows.Count;
                                }
                            }
                        }

                        string value = string.Empty;
                        // Read for each category; it decides whether a category with nothing found
                        // is still returned, as described in Ricerca.
                        ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.VisualizzaCampoKeyEoriNulla, ClsFramework.CodiceDitta, ClsFramework.Login, out value);
                        if (rRisultato.numElementiTrovati != 0)
                        {
                            collRisultato.Add(rRisultato);
                        }
                        else if (value.ToUpper() == "S" || string.IsNullOrEmpty(value))
                        {
                            collRisultato.Add(rRisultato);
                        }

                    }
                }

                return collRisultato;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "EseguiRicercaEstesaWcf");
                return new List<ClsRicercaRisultati>();
            }
        }

        /// <summary>
        /// Eseguo la ricerca vera e propria con o senza il count in base al parametro passato con parametro sulla top da estrarre
        /// </summary>
        /// <param name="Count">Se true Faccio solo il count degli elementi</param>
        /// <param name="idCategoria">Se null eseguo la ricerca su tutte le categorie in base all'utente</param>
        /// <param name="top">Numero di record max da estrarre</param>
        /// <returns></returns>
        private List<ClsRicercaRisultati> Ricerca(bool Count, int? idCategoria, int top, bool isRicercaEstesa)
        {
            // Builds the category list, then the shared fixed filters once. Each non-empty
            // category code then gets one ClsRicercaRisultati holding its permission, name and
            // messages, plus either a count or fetched rows. Any exception discards partial
            // results and returns an empty list.
            try
            {
                List<string> lista = new List<string>();
                // An explicit category bypasses the C filter; without one, GetListaCategorie
                // decides which categories are searched.
                if (idCategoria.HasValue)
                {
                    lista.Add(idCategoria.Value.ToString());
                }
                else
                {
                    lista = GetListaCategorie();
                }


                int idProgressivoFiltroFissoDb = 0;

                List<ClsFiltroGenerico> filtroFissoDb = this.CreateFiltroFisso(out idProgressivoFiltroFissoDb);
                List<ClsRicercaRisultati> collRisultato = new List<ClsRicercaRisultati>();
 
                foreach(string cat in lista)
                {

                    // Skips empty codes, such as the empty piece left by a trailing ";" in
                    // ElencoCategorie. A non-numeric code makes Convert.ToInt32 throw and ends the
                    // whole search in the catch.
                    if (cat != string.Empty)
                    {
                        ClsRicercaRisultati rRisultato = new ClsRicercaRisultati();
                        rRisultato.codCategoria = Convert.ToInt32(cat);
                        rRisultato.permesso = ClsUtenteVisibilita.GetPermessoUtenteCategoria(rRisultato.codCategoria);
                        rRisultato.Categoria = DB.EntityDinamica.TrovaNomeCategoria(rRisultato.codCategoria);
                        rRisultato.numElementiTrovati = 0;
                        // With no permission the category is reported with a message and zero
                        // results, and no query is run.
                        if (rRisultato.permesso == ClsStrutture.enumPermessi.Nessuno)
                        {
                            rRisultato.Dettaglio = "Non si hanno permessi per la categoria";
                        }
                        else
                        {
                            bool bLimitaAssegnatario = true;
                            // A fresh copy per category, so numbers added for one category's
                            // metadata do not carry into the next.
                            int idProgressivoFiltro = idProgressivoFiltroFissoDb;
                            bool bEffettuaRicerca = true;
                            string Descrizione = "";

                            // Descrizione collects messages about metadata not linked to this
                            // category. bEffettuaRicerca becomes false when a search that is not
                            // OR cannot apply one of them.
                            List<ClsFiltroGenerico> filtroCategoria = getFiltroCategoria(filtroFissoDb, rRisultato.codCategoria, ref idProgressivoFiltro, ref Descrizione, ref bEffettuaRicerca);
                            rRisultato.Dettaglio = Descrizione;

                            if (bEffettuaRicerca)
                            {
                                // For SoloPropri, bLimitaAssegnatario is passed as false, and this
                                // message replaces any text coming from getFiltroCategoria.
                                if (rRisultato.permesso == ClsStrutture.enumPermessi.SoloPropri)
                                {
                                    bLimitaAssegnatario = false;
                                    rRisultato.Dettaglio = "Attenzione, non si ha la completa visilità sulla categoria";
                                }

                                if (rRisultato.permesso != ClsStrutture.enumPermessi.Nessuno)
                                {
                                    // Count mode only sets numElementiTrovati and does not assign
                                    // dtCategoria. Otherwise rows are fetched with the top limit
                                    // and then counted.
                                    if (Count)
                                    {
                                        rRisultato.numElementiTrovati = DB.EntityDinamica.GetValoriCount(rRisultato.codCategoria, filtroCategoria, "AND", bLimitaAssegnatario, ClsFramework.Login);
                                    }
                                    else
                                    {
                                        // isRicercaEstesa only switches which data-layer select is
                                        // used; filters, operator and limits are the same.
                                        if (isRicercaEstesa)
                                        {
                                            rRisultato.dtCategoria = DB.EntityDinamica.GetRecordRicercaEstesa(rRisultato.codCategoria, filtroCategoria, "AND", top, bLimitaAssegnatario, ClsFramework.Login);
                                        }
                                        else
                                        {
                                            rRisultato.dtCategoria = DB.EntityDinamica.GetValoriSelect (rRisultato.codCategoria, filtroCategoria, "AND", top, bLimitaAssegnatario, ClsFramework.Login);
                                        }
                                        
                                        rRisultato.numElementiTrovati = rRisultato.dtCategoria.Rows.Count;
                                    }
                                }
                            }
                        }

                        string value = string.Empty;
                        ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.VisualizzaCampoKeyEoriNulla,ClsFramework.CodiceDitta,ClsFramework.Login, out value);
                        // A category is kept if something was found. When nothing was, it is kept
                        // only if VisualizzaCampoKeyEoriNulla is "S" in any case, or empty. Under
                        // that setting, categories without permission still appear with their
                        // message.
                        if (rRisultato.numElementiTrovati != 0)
                        {
                            collRisultato.Add(rRisultato);
                        }
                        else if (value.ToUpper() == "S" || string.IsNullOrEmpty(value))
                        {
                            collRisultato.Add(rRisultato);
                        }
                        
                    }
                }

                return collRisultato;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "Ricerca");
                return new List<ClsRicercaRisultati>();
            }

        }


        #region private
        /// <summary>
        /// Aggiungiamo filtri eventuali per la categoria selezionata in base ai filtri di tipo M impostati dall'utente
        /// </summary>
        /// <param name="filtriFissoDb"></param>
        /// <param name="idCategoria"></param>
        /// <returns></returns>
        private List<ClsFiltroGenerico> getFiltroCategoria(List<ClsFiltroGenerico> filtriFissoDb, int idCategoria, ref int idProgressivo, ref string Descrizione, ref bool bEffettuaRicerca)
        {
            // Starts from a copy of the fixed-filter list, so the shared list passed in is not
            // changed per category; the filter objects themselves are the same instances.
            List<ClsFiltroGenerico> filtroCategoria = new List<ClsFiltroGenerico>();
            foreach(ClsFiltroGenerico rFiltro in filtriFissoDb)
            {
                filtroCategoria.Add(rFiltro);
            }

            // Gestione filtro scaduti
            // Dobbiamo censire questo filtro nella ricerca se il vecchio metadato NumMesiValidita è compilato
            if (this.VisualizzaScaduti)
            {
                // Loads the category to read its validity months; a value of zero or less adds no
                // filter.
                ClsCategoria rCategoria = new ClsCategoria(this);

                rCategoria.ValorizzaClasseCategoriaByCodice(idCategoria);

                if (rCategoria.TestataCAT.NumeroMesiValiditaDocumenti > 0)
                {
                    // Keeps documents with DataCreazione <= today minus N months. With N = 6 the
                    // bound is the date six months before today, written as a short date string in
                    // the current culture.
                    DateTime dataMinore = DateTime.Today.AddMonths(-rCategoria.TestataCAT.NumeroMesiValiditaDocumenti);
                    // The category must have a field named DataCreazione; if Find returns null,
                    // the next line throws outside this method's try.
                    CorpoCategoria rCats = rCategoria.CorpoCAT.Find(c => c.Nome == "DataCreazione");
                    
                    ClsFiltroGenerico rFiltro2 = new ClsFiltroGenerico();
                    rFiltro2.NomeFiltro = rCats.Nome;
                    rFiltro2.Tipo = Tipo.GetTipoGenericByLettera(rCats.Tipo);
                    rFiltro2.Operatore = "<=";
                    rFiltro2.Valore = dataMinore.ToShortDateString();
                    // Takes the next number after the fixed filters; idProgressivo is ref, so the
                    // caller's counter advances as well.
                    idProgressivo = idProgressivo + 1;
                    rFiltro2.Progressivo = idProgressivo;
                    filtroCategoria.Add(rFiltro2);
                }
            }

            try
            {
                // Captured after the expiry filter, so OR numbering below is based on it.
                int idProgressivoIniziale = idProgressivo;
                if (this.collFiltri != null)
                {
                    foreach (ClsRicercaDettaglio rDettaglio in this.collFiltri)
                    {
                        // Only selected M filters count. Each one becomes one filter per field the
                        // category maps to that metadata code, and all those fields share one
                        // number.
                        if (rDettaglio.Tipo == "M" && rDettaglio.selected)
                        {
                            Lanveren.Model.DB.StrutturaProspettive_Collection rCollStruttura = new Lanveren.Model.DB.StrutturaProspettive_Collection();
                            rCollStruttura = Lanveren.Model.DB.StrutturaProspettive.GetByCodiceMetadato(idCategoria, rDettaglio.NomeMetadato);

                            if (rCollStruttura != null)
                            {
                                // AND gives each metadata filter its own next number. OR gives
                                // them all the same number: idProgressivoIniziale when there are
                                // more than two fixed filters, else one past it. Trace with ditta
                                // = 1 and revisione = 2 (count 2, initial 2): two M filters under
                                // AND get 3 and 4, under OR both get 3.
                                if (this.TipoQuery.Trim().ToUpper() == "OR")
                                {
                                    if (filtriFissoDb.Count > 2)
                                    {
                                        idProgressivo = idProgressivoIniziale;
                                    }
                                    else
                                    {
                                        idProgressivo = idProgressivoIniziale + 1;
                                    }
                                }
                                else
                                {
                                    idProgressivo = idProgressivo + 1;
                                }

                                foreach (Lanveren.Model.DB.StrutturaProspettive rStruttura in rCollStruttura)
                                {
                                    ClsFiltroGenerico rFiltro = new ClsFiltroGenerico();
                                    rFiltro.Operatore = rDettaglio.Operatore;
                                    rFiltro.Valore = rDettaglio.ValoreRicerca1;
                                    rFiltro.Valore2 = rDettaglio.ValoreRicerca2;
                                    rFiltro.Tipo = Tipo.GetTipoGenericByLettera(rStruttura.Tipo);
                                    rFiltro.NomeFiltro = rStruttura.Nome;
                                    rFiltro.Progressivo = idProgressivo;
                                    filtroCategoria.Add(rFiltro);
                                }
                            }
                            else
                            {
                                // The metadata code is not linked to the category. The message
                                // names it by description if it exists, otherwise by code.
                                ClsMetadato rMetadato = ClsMetadato.GetByPK(rDettaglio.NomeMetadato);
                                if (rMetadato != null)
                                {
                                    Descrizione = Descrizione + "Il metadato: " + rMetadato.Descrizione + " non è associato alla categoria.";
                                }
                                else
                                {
                                    Descrizione = Descrizione + "Il metadato con codice : " + rDettaglio.NomeMetadato + " non è esistente.";
                                }
                                // OR skips only this filter; any other TipoQuery stops the search
                                // for this category through bEffettuaRicerca. Messages accumulate,
                                // one line each.
                                if (this.TipoQuery.Trim().ToUpper() == "OR")
                                {
                                    Descrizione = Descrizione + " Filtro non considerato.";
                                }
                                else
                                {
                                    Descrizione = Descrizione + " Ricerca non effettuata.";
                                    bEffettuaRicerca = false;
                                }
                                Descrizione = Descrizione + Environment.NewLine;
                            }
                        }
                    }
                }
                return filtroCategoria;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "getFiltroCategoria");
                // On error the original fixed filters are returned, without the expiry or metadata
                // filters added so far, and idProgressivo keeps whatever value it had reached.
                return filtriFissoDb;
            }
        }

        /// <summary>
        /// Metodo per valorizzare la collezione dei filtri fissi passandogli l'ultimo incremental di filtro 
        /// fisso in modo da valorizzare quelli variabili con valore progressivo successivo
        /// </summary>
        /// <param name="idProgressivo"></param>
        /// <returns></returns>
        private List<ClsFiltroGenerico> CreateFiltroFisso(out int idProgressivo)
        {
            // Builds the filters shared by every category: CodiceDitta always as number 1, then
            // each flag filter with the next number, then the selected S (system field) filters.
            // Trace with VisualizzaRevisioni false and VisualizzaFirmati true: ditta 1, Ultima
            // Revisione 2, FirmaDigitale 3. Two S filters then get 4 and 5 under AND, or both 4
            // under OR. idProgressivo returns the last number used.
            List<ClsFiltroGenerico> filtroFissoDb = new List<ClsFiltroGenerico>();

            try
            {
                idProgressivo = 1;
                ClsFiltroGenerico rFiltroDitta = new ClsFiltroGenerico();
                rFiltroDitta.NomeFiltro = "CodiceDitta";
                rFiltroDitta.Operatore = "=";
                rFiltroDitta.Valore = ClsFramework.CodiceDitta;
                rFiltroDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
                rFiltroDitta.Progressivo = idProgressivo;
                filtroFissoDb.Add(rFiltroDitta);

                // Nel caso di visualizza revisioni a No imponiamo il tag "Ultima Revisione" = SI
                // per le categorie che gestiscono le revisioni
                if (!this.VisualizzaRevisioni)
                {
                    ClsFiltroGenerico rFiltroRevisioni = new ClsFiltroGenerico();
                    rFiltroRevisioni.NomeFiltro = "Ultima Revisione";
                    rFiltroRevisioni.Tipo = Tipo.GetTipoGenericByLettera("A");
                    rFiltroRevisioni.Operatore = "=";
                    rFiltroRevisioni.Valore = "S";
                    idProgressivo = idProgressivo + 1;
                    rFiltroRevisioni.Progressivo = idProgressivo;
                    filtroFissoDb.Add(rFiltroRevisioni);
                }

                // Nel caso di visualizza firmati a Sì imponiamo il tag "FirmaDigitale" = SI
                // per le categorie che gestiscono i file firmati
                if (this.VisualizzaFirmati)
                {
                    ClsFiltroGenerico rFiltroFirmati = new ClsFiltroGenerico();
                    rFiltroFirmati.NomeFiltro = "FirmaDigitale";
                    rFiltroFirmati.Tipo = Tipo.GetTipoGenericByLettera("A");
                    rFiltroFirmati.Operatore = "=";
                    rFiltroFirmati.Valore = "S";
                    idProgressivo = idProgressivo + 1;
                    rFiltroFirmati.Progressivo = idProgressivo;
                    filtroFissoDb.Add(rFiltroFirmati);
                }

                // Nel caso di visualizza non firmati a Sì imponiamo il tag "FirmaDigitale" = No
                // per le categorie che gestiscono i file firmati
                if (this.VisualizzaNonFirmati)
                {
                    ClsFiltroGenerico rFiltroFirmati = new ClsFiltroGenerico();
                    rFiltroFirmati.NomeFiltro = "FirmaDigitale";
                    rFiltroFirmati.Tipo = Tipo.GetTipoGenericByLettera("A");
                    rFiltroFirmati.Operatore = "=";
                    rFiltroFirmati.Valore = "N";
                    idProgressivo = idProgressivo + 1;
                    rFiltroFirmati.Progressivo = idProgressivo;
                    filtroFissoDb.Add(rFiltroFirmati);
                }

                int idProgressivoIniziale = idProgressivo;
                if (this.collFiltri != null)
                {
                    foreach (ClsRicercaDettaglio rDettaglio in this.collFiltri)
                    {
                        if (rDettaglio.Tipo == "S" && rDettaglio.selected)
                        {
                            // OR puts every system-field filter on the same number, one past the
                            // last flag filter; other query types number them one after another.
                            if (this.TipoQuery.Trim().ToUpper() == "OR")
                            {
                                idProgressivo = idProgressivoIniziale + 1;
                            }
                            else
                            {
                                idProgressivo = idProgressivo + 1;
                            }

                            ClsFiltroGenerico rFiltro = new ClsFiltroGenerico();
                            rFiltro.Operatore = rDettaglio.Operatore;
                            rFiltro.Valore = rDettaglio.ValoreRicerca1;
                            rFiltro.Valore2 = rDettaglio.ValoreRicerca2;
                            // The type letter is derived from the system field's name through
                            // Tipo.GetTipoCampoSistema rather than taken from the filter row.
                            rFiltro.Tipo = Tipo.GetTipoGenericByLettera(Tipo.GetTipoCampoSistema(rDettaglio.NomeCampoSistema));
                            rFiltro.NomeFiltro = rDettaglio.NomeCampoSistema;
                            rFiltro.Progressivo = idProgressivo;
                            filtroFissoDb.Add(rFiltro);

                        }
                    }
                }

                return filtroFissoDb;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "CreateFiltroFisso");
                // On error idProgressivo is 0, and the list holds only the filters built before
                // the failure.
                idProgressivo = 0;
                return filtroFissoDb;
            }
        }

        private List<string> GetListaCategorie()
        {
            // Uses the ElencoCategorie of the first selected C filter, split on ";". For example,
            // "3;7;" gives "3", "7" and an empty string that Ricerca skips. With no such filter,
            // or only whitespace, every category header sorted by Descrizione is used.
            List<string> lista = new List<string>();

            try
            {
                string elencoCategorie = string.Empty;

                if (this.collFiltri != null)
                {
                    foreach (ClsRicercaDettaglio rDettaglio in this.collFiltri)
                    {
                        if (rDettaglio.Tipo == "C" && rDettaglio.selected)
                        {
                            elencoCategorie = rDettaglio.ElencoCategorie;
                            break;
                        }
                    }
                }

                // A selected C filter whose ElencoCategorie is null makes Trim throw; the catch
                // then returns the still-empty list, so no category is searched.
                if (elencoCategorie.Trim() != string.Empty)
                {
                    lista = elencoCategorie.Split(Convert.ToChar(";")).ToList();
                }
                else
                {
                    List<TestaCategoria> rListaCat = ClsCategoria.GetTestateOrderBy("Descrizione");
                    if (rListaCat != null)
                    {
                        // Codes are turned into strings so both branches produce the same list
                        // shape that Ricerca parses back with Convert.ToInt32.
                        lista = rListaCat.Select(x => x.Codice.Value.ToString()).ToList();
                    }
                }

                return lista;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "GetListaCategorie");
                return lista;
            }
        }

        #endregion private


        
        #endregion EseguiRicerca

    }
}

/*
 * Exposes the document-archive operations of this SDK wrapper as methods that report failure
 * through a bool or string result and an errore out parameter, catching exceptions instead of
 * letting them escape. SDK_BFile_Initialize checks the licence, the BfilePortable module and the
 * SHA-2 login before calling InitFunzioniGestione. The other methods read the session values
 * ClsFramework.CodiceDitta and ClsFramework.Login. Several methods share one pattern: they call a
 * business object, then join any messages collected in the static ClsException list into errore,
 * separated by newlines. Some of them also clear that list first. The three category searches all
 * call FiltroSuCategoria, and the two metadata searches build a ClsRicercaTestata. The upload
 * writes a base64 payload to disk and saves it as a document in the category named by a
 * personalisation parameter.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

using System.IO;

using System.Windows.Forms;

using Lanveren.BusinessObject.GestoreFramework;


using Lanveren.BusinessObject.Utilities.Utility;

using Lanveren.BusinessObject.GestoreFiles;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
	{
        #region Gestione Destinazioni Nuove

        /// <summary>
        /// Builds the key sets that identify an offer line and its related records for saving, and
        /// stores them in informazioniSalvataggio.ListaInfoSalvataggio. The movoff line entry is
        /// the principal one, and the testoff header entry always follows it. The anagra and artico
        /// entries are added only for positive codes, so 0 or a negative account or item adds
        /// nothing. The method has no failing path and returns true.
        /// </summary>
        private Boolean CRM_OffertaRiga_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie, int numero, int versione, int riga, int codLead, int contoCliForn, int codArticolo,
           Boolean bQualsiasiRevisione, ref ClsBusSalvataggio informazioniSalvataggio)
        {
            ClsInfoSalvataggio infoSalvataggio = new ClsInfoSalvataggio();
            // Assigning a new list discards any entries the caller's object already held.
            // informazioniSalvataggio must not be null, or this line throws.
            informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

            infoSalvataggio = new ClsInfoSalvataggio();
            infoSalvataggio.bPrincipale = true;
            infoSalvataggio.TabellaGestionale = "movoff";
            infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
            // Every value is stored as a string, so integers are converted with ToString; for
            // example, riga 3 becomes "3". Key names carry the table's column prefix: mo_ for the
            // line and td_ for the header.
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
            infoSalvataggio.ListCampiValore.Add("codditt", codditt);
            infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork);
            infoSalvataggio.ListCampiValore.Add("mo_anno", anno.ToString());
            infoSalvataggio.ListCampiValore.Add("mo_serie", serie);
            infoSalvataggio.ListCampiValore.Add("mo_numord", numero.ToString());
            // When bQualsiasiRevisione is true, the version key is left out here and in the header
            // entry, so neither key set fixes a revision.
            if (!bQualsiasiRevisione)
            {
                infoSalvataggio.ListCampiValore.Add("mo_vers", versione.ToString());
            }
            infoSalvataggio.ListCampiValore.Add("mo_riga", riga.ToString());
            // Entries are appended in a fixed order: line, header, then account and item when
            // their codes are positive.
            informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);

            infoSalvataggio = new ClsInfoSalvataggio();
            infoSalvataggio.bPrincipale = false;
            infoSalvataggio.TabellaGestionale = "testoff";
            infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda);
            infoSalvataggio.ListCampiValore.Add("codditt", codditt);
            infoSalvataggio.ListCampiValore.Add("td_tipork", tipork);
            infoSalvataggio.ListCampiValore.Add("td_anno", anno.ToString());
            infoSalvataggio.ListCampiValore.Add("td_serie", serie);
            infoSalvataggio.ListCampiValore.Add("td_numord", numero.ToString());
            if (!bQualsiasiRevisione)
            {
                infoSalvataggio.ListCampiValore.Add("td_vers", versione.ToString());
            }
            informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio);

            // ForzaRicerca is set to false only on the account and item entries. The line and
            // header entries keep whatever default ClsInfoSalvataggio gives it.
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

            return true;
        }

        #endregion

        /// <summary>
        /// Inizializzazione di BFileWcf
        /// </summary>
        /// <returns>True se l'inizializzazione va a buon fine, altrimenti False nel qual caso riempe il parametro 'errore'</returns>
        public bool SDK_BFile_Initialize(string username, string password, string ditta, out string errore)
        {
            // The static error list is cleared and its message type set first, so messages
            // gathered later in this call start from an empty list.
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreValidazione;
            errore = string.Empty;

            var framework = new ClsSecurity(this);

            // If LeggiLicenzaDaDB(false) returns false, every later step is skipped and the method
            // ends with the generic licence-read message at the bottom.
            if (framework.LeggiLicenzaDaDB(false))
            {
                // The module check runs before the login, so credentials are validated only when
                // the licence includes BfilePortable.
                if (!framework.IsModuloPresenteSuLic(ClsStrutture.enumModuli.BfilePortable))
                {
                    errore = "Modulo: " + framework.GetNomeModuloFromId(ClsStrutture.enumModuli.BfilePortable) + " non presente in licenza.";
                    return false;
                }

                // ValidaLoginBySHA2 fills errore itself on failure, and that message is returned
                // unchanged.
                if (!framework.ValidaLoginBySHA2(username, password, out errore))
                {
                    return false;
                }
                else
                {
                    // This static flag is set before initialisation and stays set whatever
                    // InitFunzioniGestione or the module check below returns.
                    ClsSecurity.cc_NoMessLicenza_BF_S = true;
                    // On failure, errore carries the message from InitFunzioniGestione and false
                    // is returned as is.
                    bool result = InitFunzioniGestione(username, password, ditta, false, out errore);

                    if (result)
                    {
                        bool isSupervVIew = false;
                        // This runs only after a successful initialisation. If the user has either
                        // FacilityReports or BClientWeb assigned, the login is refused for this
                        // app even though initialisation has already run. isSupervVIew is always
                        // false here.
                        if (framework.IsModuloAssegnatoUtente(ClsStrutture.enumModuli.FacilityReports, username, isSupervVIew) ||
                            framework.IsModuloAssegnatoUtente(ClsStrutture.enumModuli.BClientWeb, username, isSupervVIew))
                        {
                            errore = string.Format("Moduli: {0} e {1} non validi per l'utilizzo con App BFile",
                                framework.GetNomeModuloFromId(ClsStrutture.enumModuli.FacilityReports), 
                                framework.GetNomeModuloFromId(ClsStrutture.enumModuli.BClientWeb));
                            return false;
                        }
                    }
                    
                    return result;
                }
            }

            errore = "Errore nella lettura della Licenza. SDK_BFile_Initialize()";
            return false;
        }

        public bool SDK_BFile_GetElencoDitte(out ClsDitte.Ditte_Collection elencoDitte, out string errore)
        {
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreValidazione;
            errore = "";

            var ditte = new ClsDitte();
            // The empty collection is what the caller receives if GetAllCollection throws.
            elencoDitte = new ClsDitte.Ditte_Collection();

            try
            {
                // Messages gathered during the read are copied to errore, but the method still
                // returns true; only an exception makes it return false.
                elencoDitte = ditte.GetAllCollection();

                List<ClsErrore> listErr = ClsException.GetListaMessaggiErrore();
                if (listErr != null && listErr.Count > 0)
                {
                    errore = String.Join(Environment.NewLine, listErr.Select(x => x.Descrizione.ToString()).ToArray());
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetDitte(): " + ex.Message;
            }
            finally
            {
                // Only the local reference is dropped; elencoDitte keeps the collection that was
                // returned.
                ditte = null;
            }

            return false;
        }

        /// <summary>
        /// Follows the same pattern as SDK_BFile_GetElencoDitte, with the list taken from
        /// GetListaDittePerUtente.
        /// </summary>
        public bool SDK_BFile_GetElencoDitteUtente(out ClsDitte.Ditte_Collection elencoDitte, out string errore)
        {
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreValidazione;
            errore = "";

            var ditte = new ClsDitte();
            elencoDitte = new ClsDitte.Ditte_Collection();

            try
            {
                elencoDitte = ditte.GetListaDittePerUtente();

                List<ClsErrore> listErr = ClsException.GetListaMessaggiErrore();
                if (listErr != null && listErr.Count > 0)
                {
                    errore = String.Join(Environment.NewLine, listErr.Select(x => x.Descrizione.ToString()).ToArray());
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetDitteUtente(): " + ex.Message;
            }
            finally
            {
                ditte = null;
            }

            return false;
        }
		
        /// <summary>
        /// Recupero l'elenco di tutte le categorie visibili per l'utente
        /// </summary>
        public bool SDK_BFile_GetElencoCategorie(out List<Categorie> elencoCategorie, out string errore)
        {
            errore = "";
            // Unlike the company and metadata lists, this method neither clears nor reads the
            // static error list; only an exception makes it return false. An exception partway
            // through leaves the entries added so far in elencoCategorie.
            elencoCategorie = new List<Categorie>();

            try
            {
                int rec = 0;
                string SortExpression = "Descrizione";
                // SortAscending false gives descending order by Descrizione, and raggruppamento is
                // passed as null.
                bool SortAscending = false;
                int? raggruppamento;
                raggruppamento = null;
                foreach (var item in ClsCategoria.GetTestateVisibiliOrderBy(SortExpression, SortAscending, raggruppamento))
                {
                    // One count call runs per visible category, always for the current company
                    // ClsFramework.CodiceDitta, so N categories mean N lookups.
                    rec = ClsFiltro.GetNumeroDocumentiByNomeCategoria(ClsFramework.CodiceDitta, item.Descrizione);

                    // The category code is cast to Int32. Each visible category yields one entry,
                    // with its document count in numRecord.
                    elencoCategorie.Add(new Categorie { CodiceCategoria = (Int32)item.Codice, DescCategoria = item.Descrizione, numRecord = rec });
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetCategorie(): " + ex.Message;
            }

            return false;
        }

        /// <summary>
        /// Recupero l'elenco dei Metadati
        /// </summary>
        public bool SDK_BFile_GetElencoMetadati(out ClsMetadato.Metadato_Collection elencoMetadati, out string errore)
        {
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreValidazione;
            errore = "";

            var metadato = new ClsMetadato();
            // The empty collection is what the caller receives if GetAllCollection throws.
            // Collected messages are reported but still return true, as in the company list.
            elencoMetadati = new ClsMetadato.Metadato_Collection();

            try
            {
                elencoMetadati = metadato.GetAllCollection();

                List<ClsErrore> listErr = ClsException.GetListaMessaggiErrore();
                if (listErr != null && listErr.Count > 0)
                {
                    errore = String.Join(Environment.NewLine, listErr.Select(x => x.Descrizione.ToString()).ToArray());
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetElencoMetadati(): " + ex.Message;
            }
            finally
            {
                metadato = null;
            }

            return false;
        }

		/// <summary>
        /// Ricerca sulle categorie con stringa libera di testo
        /// </summary>
        public bool SDK_BFile_RicercaByFilterText(
            int idCategoria,
            string filtertext, 
            int offsetRecord, 
            int topRecord, 
            out DataTable dtDocumenti, 
            out string errore)
        {
            errore = "";
            // dtDocumenti stays null if FiltroSuCategoria throws before assigning it.
            dtDocumenti = null;
            
            try
            {
                List<ClsFiltroGenerico> lFiltri = null; //in realtà ignorato quando la stringa con testo libero è valorizzata
                // FiltroSuCategoria also serves the attribute and category-only searches. This
                // call passes the free text, with offsetRecord and topRecord for paging.
                this.FiltroSuCategoria(idCategoria, filtertext, offsetRecord, topRecord, lFiltri, out dtDocumenti);

                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_RicercaByFilterText(): " + ex.Message;
            }

            return false;
        }

        /// <summary>
        /// Ricerca sulla categoria dei filtri per attributi
        /// </summary>
        public bool SDK_BFile_RicercaByFilterAttributi(
            int idCategoria,
            List<ClsFiltroGenerico> filtri,
            int offsetRecord, 
            int topRecord, 
            out DataTable dtDocumenti, 
            out string errore)
        {
            errore = "";
            dtDocumenti = null;
            
            try
            {
                string stringaLiberaText = string.Empty; //lo ignoro a favore dei filtri sugli attributi
                // This is the same call as the free-text search, with the roles swapped: the text
                // is empty and the attribute filters are filled.
                this.FiltroSuCategoria(idCategoria, stringaLiberaText, offsetRecord, topRecord, filtri, out dtDocumenti);

                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_RicercaByFilterAttributi(): " + ex.Message;
            }

            return false;
        }


        /// <summary>
        /// Ricerca sulla categoria dei filtri per metadati
        /// </summary>
        public bool SDK_BFile_RicercaCategoriaByFilterMetadati(
            string tipoQuery,                           // AND / OR
            ClsRicercaDettaglio_Collection filtro,      // metadati con relativi operatori
            out List<ClsRicercaRisultati> lsRisultati,  // risultati della ricerca
            out string errore)
        {
            errore = "";
            // lsRisultati stays null on validation failure or exception.
            lsRisultati = null;

            try
            {
                ClsRicercaTestata ricerca = new ClsRicercaTestata();
                // tipoQuery must not be null, or ToUpper throws and the caught message is
                // returned. A lowercase "and" becomes "AND". The description is a fixed label.
                ricerca.TipoQuery = tipoQuery.ToUpper();
                ricerca.Descrizione = "***bfilewcf***";

                // Valorizza query
                // 1 significa tutti i metadati collegati in and
                // 1 and 2 and 3 significa i primi tre metadati legati in and
                // il criterio and or e` prioritario quando si riporta il range
                // inizio/fine del metadato
                if (filtro.Count > 1)
                    ricerca.CodificaQuery = string.Format("1 AND 2");
                else
                    ricerca.CodificaQuery = "1";

                // filtro is read for Count before this line, so a null collection throws there and
                // is reported through errore. With two or more filters the query code is the fixed
                // "1 AND 2"; with one or zero it is "1".
                ricerca.collFiltri = filtro;

                // Valida(true) must accept the filters before any search runs. On rejection, a
                // fixed message is returned and no search is made.
                if (ricerca.Valida(true))
                {
                    // Esegue la ricerca sql su categoria
                    lsRisultati = ricerca.EseguiRicerca(true, null);
                }
                else
                {
                    errore = "I Metadati per filtrare le categorie non sono stati validati!";
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_RicercaCategoriaByFilterMetadati(): " + ex.Message;
            }

            return false;
        }

        /// <summary>
        /// Ricerca sulla categoria dei filtri per metadati
        /// </summary>
        public bool SDK_BFile_RicercaDocumentiByFilterMetadati(
            string tipoQuery,                   // AND / OR
            ClsRicercaDettaglio_Collection filtro,          // metadati con relativi operatori
            int idCategoria, 
            out DataTable dtRisultati, 
            out string errore)
        {
            errore = "";
            dtRisultati = null;

            try
            {
                // This list is replaced by the result of the extended search, and only its first
                // entry is read below.
                List<ClsRicercaRisultati> lsRisultati = new List<ClsRicercaRisultati>();

                ClsRicercaTestata ricerca = new ClsRicercaTestata();
                ricerca.TipoQuery = tipoQuery.ToUpper();
                ricerca.Descrizione = "***bfilewcf***";

                // Valorizza query
                // 1 significa tutti i metadati collegati in and
                // 1 and 2 and 3 significa i primi tre metadati legati in and
                // il criterio and or e` prioritario quando si riporta il range
                // inizio/fine del metadato
                if (filtro.Count > 1)
                    ricerca.CodificaQuery = string.Format("1 AND 2");
                else
                    ricerca.CodificaQuery = "1";

                // The query code follows the same rule as the category search: "1 AND 2" for two
                // or more filters, otherwise "1".
                ricerca.collFiltri = filtro;

                if (ricerca.Valida(true))
                {
                    // Esegue la ricerca sql estesa sul documento
                    lsRisultati = ricerca.EseguiRicercaEstesaWcf(idCategoria);
                }
                else
                {
                    errore = "I Metadati per filtrare le categorie non sono stati validati!";
                    return false;
                }
                
                // solo una categoria in input
                if (lsRisultati != null && lsRisultati.Count > 0 && lsRisultati[0].dtCategoria != null && lsRisultati[0].dtCategoria.Rows.Count > 0)
                {
                    // Only the first result's table is returned, and only when it has rows.
                    // Otherwise dtRisultati stays null while the method still returns true.
                    dtRisultati = lsRisultati[0].dtCategoria;
                    // GetNomeFileconRegola rewrites dtRisultati by ref and may set errore, but the
                    // method still returns true. Callers must check errore as well as the result.
                    ClsDocumento.GetNomeFileconRegola(idCategoria, ref dtRisultati, ref errore);
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_RicercaDocumentiByFilterMetadati(): " + ex.Message;
            }

            return false;
        }

        public bool SDK_BFile_RicercaByCategoria(
            int idCategoria,
            int offsetRecord, int topRecord, 
            out DataTable dtDocumenti, 
            out string errore)
        {
            errore = "";
            dtDocumenti = null;
            
            try
            {
                List<ClsFiltroGenerico> lFiltri = null; //ignorati
                string stringaLiberaText = string.Empty; //ignorata

                // Both the text and the filter list are empty here; only the category and the
                // paging values vary.
                this.FiltroSuCategoria(idCategoria, stringaLiberaText, offsetRecord, topRecord, lFiltri, out dtDocumenti);

                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_RicercaByCategoria(): " + ex.Message;
            }

            return false;
        }

        public bool SDK_BFile_GetDocumento(
            int idCategoria,
            int idDocumento,            
            string ditta,
            out ClsDocumento documento,
            out string errore)
        {
            errore = "";
            documento = null;

            try
            {
                documento = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);

                // This method does not clear the static error list first. Any entries it holds
                // after the lookup, including ones left by earlier calls that did not clear it,
                // make the method return false.
                List<ClsErrore> listErr = ClsException.GetListaMessaggiErrore();
                if (listErr != null && listErr.Count > 0)
                {
                    errore = String.Join(Environment.NewLine, listErr.Select(x => x.Descrizione.ToString()).ToArray());
                    return false;
                }

                // Errors are checked before null. A missing document that was reported through the
                // error list returns those messages, while a silent null returns the not-found
                // text. ditta is used only in that text.
                if (documento == null)
                {
                    errore = String.Format("Il documento id={0}, categoria={1}, ditta={2} non è stato trovato", idDocumento, idCategoria, ditta);
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetDocumentoById(): " + ex.Message;
                return false;
            }
        }
        
        /// <summary>
        /// Recupero la categoria di default impostata nel parametro personalizzazione CATEGORIA_DEFAULT_BFILE_UPLOAD
        /// </summary>
        public bool SDK_BFile_GetValoreCategoriaUpload(out ClsCategoria categoria, out string errore)
        {
            errore = "";
            categoria = null;
            
            try
            {
                var idCategoria = String.Empty;

                // The parameter is read for the current company and login, not for values passed
                // by the caller.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.CATEGORIA_DEFAULT_BFILE_UPLOAD, ClsFramework.CodiceDitta, ClsFramework.Login, out idCategoria))
                {
                    ClsCategoria categ = new ClsCategoria(this);
                    // Convert.ToInt32 throws on non-numeric or empty text, and the exception is
                    // caught and reported. A null value converts to 0.
                    categ.ValorizzaClasseCategoriaByCodice(Convert.ToInt32(idCategoria));

                    categoria = categ;
                }

                // The list is not cleared at the start. Lookup errors are checked before the
                // empty-parameter test, so they take precedence.
                List<ClsErrore> listErr = ClsException.GetListaMessaggiErrore();
                if (listErr != null && listErr.Count > 0)
                {
                    errore = String.Join(Environment.NewLine, listErr.Select(x => x.Descrizione.ToString()).ToArray());
                    return false;
                }

                // In practice this is reached with an empty value only when GetValore returned
                // false; in that case categoria stays null.
                if (String.IsNullOrEmpty(idCategoria))
                {
                    errore = String.Format("Il parametro 'CATEGORIA_DEFAULT_BFILE_UPLOAD' non è stato trovato per ditta={0}, utente={1}", ClsFramework.CodiceDitta, ClsFramework.Login);
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetValoreParametroPers(): " + ex.Message;
            }

            return false;
        }

        /// <summary>
        /// Salvataggio del file nel database di BFile in via automatica e NON gestita, non viene manipolato alcun metadato per i documenti.
        /// E lasciato all'utente il settaggio del parametro CATEGORIA_DEFAULT_BFILE_UPLOAD 
        /// </summary>
        public bool SDK_BFile_SetFileUpload(string nomeFileOriginale, string base64FileContent, string pathFile, string note, out string errore)
        {
            // errore is the flag tested at the end, so every failing branch must leave text in it.
            errore = "";

            try
            {
                var idCategoria = String.Empty;
                Int32 codCategoria;

                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.CATEGORIA_DEFAULT_BFILE_UPLOAD, ClsFramework.CodiceDitta, ClsFramework.Login, out idCategoria))
                {
                    // TryParse leaves 0 for empty or non-numeric text, so "abc" and "0" both end
                    // in the error branch below.
                    Int32.TryParse(idCategoria, out codCategoria);
                    if (codCategoria != 0)
                    {
                        string ext = Path.GetExtension(nomeFileOriginale);
                        // The stored name is the local time in the pattern yyyyMMddTHHmmss plus
                        // the original extension as written; for example, "scan.PDF" keeps ".PDF".
                        // No other part of the original name is kept; that name is saved in the
                        // NomeFileOriginale field instead.
                        string nomeFile = String.Format("{0}{1}", DateTime.Now.ToString("yyyyMMddTHHmmss"), ext); // estensione del file originale
                        string destinazioneFile = Path.Combine(pathFile, nomeFile);
                        Stream stream = null;

                        // SaveBase64ToFileSystem writes the decoded content to destinazioneFile
                        // and returns the stream handed to the document. If it fails, its errore
                        // makes the method return false below.
                        if (this.SaveBase64ToFileSystem(base64FileContent, destinazioneFile, out stream, out errore))
                        {
                            int rowId = 0;
                            // rowId 0 is passed as the document id for the default category. The
                            // returned object is filled and saved inside the using block, which
                            // disposes it afterwards.
                            using (ClsDocumento documento = ClsDocumento.GetDocumentoById(codCategoria, rowId))
                            {
                                documento.MantieniFileOriginale = false;

                                //recupero dei valori da salvare
                                documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = nomeFileOriginale;
                                // The category must define body fields named exactly
                                // NomeFileOriginale and E!Note. If Find matches nothing, setting
                                // Valore throws and the exception text becomes errore.
                                documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("E!Note")).Valore = note;

                                // Both path properties receive the same file written above.
                                documento.PathCompletoFile = destinazioneFile;
                                documento.PathCompletoFileDowload = destinazioneFile;

                                documento.StreamFile = stream;
                                documento.SalvaDocumento();
                            }
                        }

                        // The stream is closed only after the document has been saved and
                        // disposed, so the save reads it while it is still open.
                        stream.Close();
                        stream.Dispose();
                    }
                    else
                    {
                        errore = "Non è stato possibile valorizzare il codice della categoria di default";
                    }
                }

                // When the parameter is missing, nothing is saved and errore stays empty, so the
                // outcome then depends only on the error list below.
                if (!String.IsNullOrEmpty(errore))
                {
                    return false;
                }

                List<ClsErrore> listErr = ClsException.GetListaMessaggiErrore();
                if (listErr != null && listErr.Count > 0)
                {
                    errore = String.Join(Environment.NewLine, listErr.Select(x => x.Descrizione.ToString()).ToArray());
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_SetFileUpload(): " + ex.Message;
            }

            return false;
        }

        /// <summary>
        /// Confronta lo stato del traffico rispetto a quello acquistato
        /// </summary>
        /// <param name="totaleMegabyteScaricati">Traffico scaricato cumulativo. Se il valore passato è zero viene considerata la somma</param>
        /// <returns>Un esempio di valore ritornato: "{0};{1}"), limite*1024, totaleDelPacchettoAcquistatoinMB</returns>
        [Obsolete("BFileWcf non gestisce più il traffico in Megabyte scaricati. Il controllo non è più applicato", true)]
        public bool SDK_BFile_StatusQuota(double totaleMegabyteScaricati, out double incidenza, out string errore)
        {
            // Marked Obsolete with error set to true, so any call to this method fails to compile.
            errore = "";
            // incidenza starts at 100 and keeps that value on every path that does not reach the
            // percentage calculation.
            incidenza = 100;

            Double value = 0;
            Double limite = 0;

            String crypted = string.Empty;
            String base64String = string.Empty;

            var framework = new ClsSecurity(this);
            var datiLicenza = framework.GetdatiLicenza();

            try
            {
                datiLicenza.CodiceControllo = string.Empty;
                framework.LeggiLicenzaDaDB();

                value = framework.GetNumUtentiAcquistatiModulo(framework.GetNomeModuloFromId(ClsStrutture.enumModuli.BfilePortable));

                crypted = ClsASFDParametri.GetCodiceControllo();
                base64String = ClsParametri.GetCodiceControllo();

                /*
                 * solo se viene passata una quantità di traffico superiore a zero viene effettuato il controllo
                 */
                if (totaleMegabyteScaricati == 0)
                {
                    // A zero argument is replaced by the numeric value of the
                    // SDK_BFILE_TRAFFICO_DATI parameter.
                    totaleMegabyteScaricati = ClsParametriPersonalizzazioni.RecuperaValoreNumerico(ClsParametriPersonalizzazioni.Paramtri.SDK_BFILE_TRAFFICO_DATI);
                }
                if (VerifyCheck(crypted, base64String, out errore))
                {
                    if (DecryptTotMega(crypted, out limite, out errore))
                    {
                        // Both sides are rounded to six decimals before the comparison, so smaller
                        // differences do not count.
                        if (Math.Round(totaleMegabyteScaricati, 6) < Math.Round(limite, 6))
                        {
                            if (value >= totaleMegabyteScaricati)
                            {
                                // Example: a total of 250 against a value of 1000 gives 25. If
                                // both are 0, the double division yields NaN rather than an
                                // exception.
                                incidenza = Math.Round(((100 * totaleMegabyteScaricati) / value), 6);
                                // update della stringa criptata
                                if (EncryptTotMega(totaleMegabyteScaricati, out crypted, out errore))
                                {
                                    if (ClsASFDParametri.SetCodiceControllo(crypted, out errore))
                                    {
                                        ClsParametri.SetCodiceControllo(crypted, out errore);
                                        return true;
                                    }
                                }
                            }

                            // Reached when value is below the total, or when the re-encryption or
                            // a parameter write fails. The result is true in every one of these
                            // cases, and errore may hold a failure text.
                            return true;
                        }
                        else
                        {
                            errore = String.Format("Traffico dati esaurito - contattare il fornitore dell’app per aumentare il traffico dati S: {0}, R: {1}, P: {2}", Math.Round(totaleMegabyteScaricati, 6), Math.Round(limite, 6), value);
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_StatusQuota(): " + ex.Message;
            }
            finally
            {
                datiLicenza = null;
                // Only the local references are dropped.
                framework = null;
            }

            return false;
        }

        public String SDK_BFile_GetNomeFile(string pathFile, out string errore)
        {
            errore = string.Empty;
            String nomeFile = string.Empty;
            try
            {
                // Example: @"C:\arc\ENCR_doc.pdf" gives "doc.pdf".
                nomeFile = System.IO.Path.GetFileName(pathFile);
                
                // Replace removes every "ENCR_" in the name, not only a leading one; for example,
                // "a_ENCR_b.txt" becomes "a_b.txt".
                if (!String.IsNullOrEmpty(nomeFile))
                {
                    //rimuovo il prefiso
                    nomeFile = nomeFile.Replace("ENCR_", "");
                }
                
                return nomeFile;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetNomeFile(): " + ex.Message;
            }
            
            // Reached only when GetFileName throws; the empty string comes with the message in
            // errore.
            return String.Empty;
            
        }

        public String SDK_BFile_GetNomeFileOriginale(string pathFile, string nomefile, out string errore)
        {
            errore = string.Empty;

            try
            {
                String nomeOriginale = string.Empty;

                // A null or blank pathFile returns an empty name with no error, even if nomefile
                // is filled.
                if (!string.IsNullOrEmpty(pathFile) && pathFile.Trim().Length > 0)
                {
                    // A non-blank nomefile wins and is returned untrimmed. Otherwise the name is
                    // derived from the path by TrovaNomeFileInPath.
                    if (String.IsNullOrEmpty(nomefile) || nomefile.Trim().Length == 0)
                    {
                        ClsGestoreFiles.TrovaNomeFileInPath(pathFile, out nomeOriginale);
                    }
                    else
                    {
                        nomeOriginale = nomefile;
                    }
                }

                return nomeOriginale;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetNomeFileOriginale(): " + ex.Message;
            }
            

            return String.Empty;
            
        }

        public bool SDK_BFile_GetMD5Checksum(string pathFile, out string md5checksum, out long dimensioneByte, out string errore)
        {
            errore = string.Empty;
            string archivioFisico = string.Empty;
            Boolean bMantieniFileOriginale = true;
            md5checksum = string.Empty;
            dimensioneByte = 0;

            try
            {
                // The base folder of the indexed files comes from ClsGestoreFiles, and pathFile is
                // treated as relative to it.
                ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out archivioFisico);

                string percorsoFile = archivioFisico + @"\" + pathFile;
                // GetFullPath resolves "." and ".." segments. The trailing backslash makes the
                // prefix test match whole folder names, so a base of C:\Arch does not accept
                // C:\Archive2\x.
                string cartellaBase = Path.GetFullPath(archivioFisico + @"\");
                if (!cartellaBase.EndsWith(@"\"))
                {
                    cartellaBase += @"\";
                }
                string percorsoCompleto = Path.GetFullPath(percorsoFile);
                // Example: "..\other\x.txt" resolves outside the base folder and is rejected
                // before any file is read. The comparison ignores case.
                if (!percorsoCompleto.StartsWith(cartellaBase, StringComparison.OrdinalIgnoreCase))
                {
                    errore = "Errore SDK_BFile_GetMD5Checksum(): percorso del file non valido";
                    return false;
                }

                // The unresolved percorsoFile is passed, with bMantieniFileOriginale set to true.
                // The helper fills the checksum, the size in bytes and errore.
                return ClsGestoreFiles.GetMD5Checksum(percorsoFile, bMantieniFileOriginale, out md5checksum, out dimensioneByte, out errore);
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetMD5Checksum(): " + ex.Message;
            }

            return false;
        }
    }
}

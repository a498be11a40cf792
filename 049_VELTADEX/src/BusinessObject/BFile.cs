/*
 * Wraps calls to the integration SDK for a document archive and turns each result into an indented
 * JSON string built with Newtonsoft.Json. Every public operation follows the same pattern. It
 * calls the shared SDK instance, collects any error text in a local `errore` string, and then
 * returns either a "failed" `MessageJson`, a "success" message, or the data under a named root
 * chosen by `JsonSerialize`. The search operations share the `topRecord` page size, and the
 * private helpers turn the JSON filter, metadata and operator shapes into SDK collections and
 * back. `Dispose` clears the SDK reference, so the object is meant to be used only before
 * disposal.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Sdk.IntegrazioneSdk;
using Newtonsoft.Json;
using VELTADEX.Objects;
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml;

namespace VELTADEX.BusinessObject
{
    internal class BFile : IDisposable
    {
        /// <summary>
        /// Page size for the search methods. It starts at 100. Any call with a non-null, non-zero
        /// `topViewRecord` overwrites it, and the new value stays for later calls on this instance
        /// that pass null or 0.
        /// </summary>
        private int topRecord = 100;
        /// <summary>
        /// Single SDK instance shared by every public method. Each SDK call in this class sits
        /// inside a try block, so an exception from it becomes a "failed" JSON message rather than
        /// escaping.
        /// </summary>
        private ClsIntegrazioneSdk _IntegrazioneSdk = new ClsIntegrazioneSdk();

        public void Dispose()
        {
            Dispose(true);
            // Suppress finalization.
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Managed cleanup only drops the SDK reference. Afterwards, methods that reach
        /// `_IntegrazioneSdk` hit a NullReferenceException, which their catch blocks turn into a
        /// "failed" message.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            // If disposing equals false, the method has been called by the
            // runtime from inside the finalizer and you should not reference
            // other objects. Only unmanaged resources can be disposed.
            if (disposing)
            {
                _IntegrazioneSdk = null;
            }
        }

        #region Metodi Pubblici
        /// <summary>
        /// Returns the SDK's login outcome. The out `errore` always carries JSON rather than plain
        /// text: a failed message when there is error text, a success message when login returned
        /// true, and empty when neither holds.
        /// </summary>
        public bool Login(string username, string password, string ditta, out string errore)
        {
            Boolean returnErr = true;
            errore = string.Empty;

            try
            {
                // `returnErr` starts as true, but this assignment always replaces it before it is
                // read unless the SDK call throws.
                returnErr = _IntegrazioneSdk.SDK_BFile_Initialize(username, password, ditta, out errore);
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                returnErr = false;
            }

            // The error JSON is built first and then possibly overwritten below. For example, if
            // the SDK returns true along with some error text, the caller still receives the
            // "Login effettuato!" success message.
            if (errore.Length > 0)
            {
                using (MessageJson rtnErr = new MessageJson())
                {
                    rtnErr.status = "failed";
                    rtnErr.message = errore;
                    errore = JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnErr);
                }
            }

            if (returnErr == true)
            {
                using (MessageJson rtnSuccess = new MessageJson())
                {
                    rtnSuccess.status = "success";
                    rtnSuccess.message = "Login effettuato!";
                    errore = JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnSuccess);
                }
            }

            return returnErr;
        }

        /// <summary>
        /// Reports the executing assembly's file version together with a checksum flag. The flag is
        /// true only when the SDK returns a non-empty list of companies.
        /// </summary>
        public String GetChecksum()
        {
            string errore = string.Empty;
            string version = string.Empty;
            ClsDitte.Ditte_Collection listaDitte = new ClsDitte.Ditte_Collection();
            MessageJson objMsg = new MessageJson();

            version = GetFileVersion();

            AssemblyJson objAssembly = new AssemblyJson();
            objAssembly.version = version;

            try
            {
                // The company list is used only as a probe here; its contents are not serialized.
                if (_IntegrazioneSdk.SDK_BFile_GetElencoDitte(out listaDitte, out errore))
                {
                    if (listaDitte != null && listaDitte.Count > 0)
                    {
                        objAssembly.checksum = true;
                        objMsg.status = "success";
                        objMsg.data = objAssembly;
                        // The return string is computed before the finally block runs. Disposing
                        // `objAssembly` there does not change the JSON already produced.
                        return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, objMsg);
                    }
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }
            finally
            {
                // When the SDK returns false or an empty list without any error text, neither
                // branch sets a status. The final serialization then emits the message as
                // constructed, without the assembly data.
                if (errore.Length > 0)
                {
                    objMsg.status = "failed";
                    objAssembly.checksum = false;
                    objMsg.data = objAssembly;
                }

                objAssembly.Dispose();
            }

            return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, objMsg);
        }

        /// <summary>
        /// Returns the server's current local time under the `messaggio` root with status
        /// "success". It gives clients a cheap call that does not touch the SDK.
        /// </summary>
        public String GetEcho()
        {
            string errore = string.Empty;
            DateTime dtServerCurrentDate = DateTime.Now;
            MessageJson objMsg = new MessageJson();

            try
            {
                objMsg.status = "success";
                objMsg.data = dtServerCurrentDate;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }
            finally
            {
                if (errore.Length > 0)
                {
                    objMsg.status = "failed";
                    objMsg.data = dtServerCurrentDate;
                }
            }

            return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, objMsg);
        }

        /// <summary>
        /// Converts a downloaded-KB total into gigabytes and asks the SDK for the used percentage.
        /// The percentage is then mapped to a status of "ok", "warning" or "blocked", plus a
        /// localized text.
        /// </summary>
        [Obsolete("Calls the SDK's SDK_BFile_StatusQuota, which the SDK marks as no longer applied")]
        public String GetStatusQuota(string codiceLinguaISO, int totaleKBDocScaricati)
        {
            string errore = string.Empty;
            string status = string.Empty;
            double pPerc = 0;
            double pTotalDocKB = 0;
            // This is 1024 × 1024 = 1,048,576 KB per GB.
            double pOneGBinKB = 1024 * 1024;
            MessageJson objMsg = new MessageJson();

            try
            {
                // Because the divisor is a double, the division is floating point. For example,
                // 2,097,152 KB becomes 2.0 and 524,288 KB becomes 0.5.
                pTotalDocKB = Convert.ToDouble(totaleKBDocScaricati / pOneGBinKB);

                // If the SDK returns false without error text, status and message stay unset, and
                // the else branch below serializes that empty message.
                if (_IntegrazioneSdk.SDK_BFile_StatusQuota(pTotalDocKB, out pPerc, out errore))
                {
                    objMsg.status = LetturaMessageStatusByPerc(pPerc);
                    objMsg.message = LetturaMessageTextByStatus(pPerc, objMsg.status, codiceLinguaISO);
                }

            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                objMsg.status = "failed";
                objMsg.message = errore;
                return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, objMsg);
            }
            else
            {
                return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, objMsg);
            }
        }

        /// <summary>
        /// Serializes the SDK's company collection under the `ditte` root. Success is decided only
        /// by whether `errore` is empty; the SDK's boolean result is ignored.
        /// </summary>
        public String GetElencoDitte()
        {
            string errore = string.Empty;
            ClsDitte.Ditte_Collection ditte = new ClsDitte.Ditte_Collection();

            try
            {
                _IntegrazioneSdk.SDK_BFile_GetElencoDitte(out ditte, out errore);
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                using (MessageJson rtnError = new MessageJson())
                {
                    rtnError.status = "failed";
                    rtnError.message = errore;
                    return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                }
            }
            else
            {
                return JsonSerialize(enumTipoOggettoJson.Type_Ditte, ditte);
            }
        }

        /// <summary>
        /// Same flow as `GetElencoDitte`, but it uses the SDK's per-user company list.
        /// </summary>
        public String GetElencoDitteUtente()
        {
            string errore = string.Empty;
            ClsDitte.Ditte_Collection ditte = new ClsDitte.Ditte_Collection();

            try
            {
                _IntegrazioneSdk.SDK_BFile_GetElencoDitteUtente(out ditte, out errore);
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                using (MessageJson rtnError = new MessageJson())
                {
                    rtnError.status = "failed";
                    rtnError.message = errore;
                    return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                }
            }
            else
            {
                return JsonSerialize(enumTipoOggettoJson.Type_Ditte, ditte);
            }
        }

        /// <summary>
        /// When the SDK succeeds with an empty list, returns a success message instead of an empty
        /// `categorie` array. In every other non-error case, it returns the list under `categorie`.
        /// </summary>
        public String GetElencoCategorie()
        {
            string errore = string.Empty;
            List<Categorie> objListCategorie = new List<Categorie>();

            try
            {
                if (_IntegrazioneSdk.SDK_BFile_GetElencoCategorie(out objListCategorie, out errore))
                {
                    if (objListCategorie.Count == 0)
                    {
                        using (MessageJson rtnSuccess = new MessageJson())
                        {
                            rtnSuccess.status = "success";
                            rtnSuccess.message = "Nessuna categoria trovata";
                            return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnSuccess);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                using (MessageJson rtnError = new MessageJson())
                {
                    rtnError.status = "failed";
                    rtnError.message = errore;
                    return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                }
            }
            else
            {
                return JsonSerialize(enumTipoOggettoJson.Type_Categorie, objListCategorie);
            }
        }

        /// <summary>
        /// Builds one `MetadatiJson` per SDK metadata item, with empty values and the operator list
        /// that fits its type. A client can fill these in and send them back to the metadata search
        /// methods.
        /// </summary>
        public String GetElencoMetadati()
        {
            string errore = string.Empty;
            List<MetadatiJson> listaMetadati = new List<MetadatiJson>();

            try
            {
                ClsMetadato.Metadato_Collection objMetadati = new ClsMetadato.Metadato_Collection();

                // The boolean result is not checked. The loop runs on whatever collection the SDK
                // left in `objMetadati`, and `errore` decides the outcome afterwards.
                _IntegrazioneSdk.SDK_BFile_GetElencoMetadati(out objMetadati, out errore);

                foreach (var item in objMetadati)
                {
                    using (MetadatiJson metadatiJson = new MetadatiJson())
                    {
                        metadatiJson.Nome = item.Nome;
                        metadatiJson.Tipo = item.Tipo;
                        metadatiJson.Valore1 = "";
                        metadatiJson.Valore2 = "";
                        // Operators are chosen in METADATI mode from the item's `Tipo`, so a
                        // string-typed metadata item gets six text operators (see
                        // `ConvertOperatoreToJson`).
                        metadatiJson.Operatore = ConvertOperatoreToJson(metadatiJson.Tipo, enumTipoFiltri.METADATI);

                        listaMetadati.Add(metadatiJson);
                    }
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                using (MessageJson rtnError = new MessageJson())
                {
                    rtnError.status = "failed";
                    rtnError.message = errore;

                    // Here the failure message is wrapped under the `metadati` root. The other
                    // methods use the `messaggio` root for failures.
                    return JsonSerialize(enumTipoOggettoJson.Type_Metadati, rtnError);
                }
            }
            else
            {
                return JsonSerialize(enumTipoOggettoJson.Type_Metadati, listaMetadati);
            }
        }

        /// <summary>
        /// Free-text search within a category. Paging happens in the SDK, which receives the offset
        /// and `topRecord`; this method only maps the returned rows to `DocumentoJson`.
        /// </summary>
        public String GetRicercaByFilterText(int idCategoria, string filterText, int offsetRecord, int? topViewRecord)
        {
            string errore = string.Empty;
            RisultatoRicercaDocumentiJson risultatoRicerca = new RisultatoRicercaDocumentiJson();
            List<DocumentoJson> listaDocumenti = new List<DocumentoJson>();
            DataTable dtResultSearch = new DataTable();

            // A non-null, non-zero value replaces the shared `topRecord`. For example, passing 25
            // sets it to 25 for this and later calls, while null or 0 keeps the current value.
            if (topViewRecord.HasValue && topViewRecord.HasValue)
            {
                if (topViewRecord != 0) { topRecord = Convert.ToInt32(topViewRecord); }
            }
            
            try
            {
                if (_IntegrazioneSdk.SDK_BFile_RicercaByFilterText(idCategoria, filterText, offsetRecord, topRecord, out dtResultSearch, out errore))
                {
                    // An empty table returns a plain "Nessun documento trovato" success message
                    // rather than a result object with no documents.
                    if(dtResultSearch.Rows.Count == 0)
                    {
                        using (MessageJson rtnSuccess = new MessageJson())
                        {
                            rtnSuccess.status = "success";
                            rtnSuccess.message = "Nessun documento trovato";
                            return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnSuccess);
                        }
                    }

                    if (dtResultSearch.Rows.Count > 0)
                    {
                        // `totalrecord` comes from the `RowsCount` column of the first row, not
                        // from how many rows this page holds.
                        risultatoRicerca = new RisultatoRicercaDocumentiJson { offsetrecord = offsetRecord, topviewrecord = topRecord, totalrecord = dtResultSearch.Rows.Count > 0 ? Convert.ToInt32(dtResultSearch.Rows[0]["RowsCount"]) : 0, documenti = null };
                    }

                    foreach (DataRow row in dtResultSearch.Rows)
                    {
                        string MD5Checksum;
                        long ContentSizeKBs;

                        // `errore` is reassigned by this call and by `SDK_BFile_GetNomeFile` for
                        // every row. The value left by the last such call therefore decides
                        // whether the whole response is reported as failed.
                        _IntegrazioneSdk.SDK_BFile_GetMD5Checksum(row["PathFile"].ToString(), out MD5Checksum, out ContentSizeKBs, out errore);

                        // Each document's fields are read by column name from the SDK table.
                        // `NomeFileOriginale` uses the `NomeFileOriginaleRegola` column, and
                        // `NomeFile` is derived from `PathFile` by the SDK.
                        listaDocumenti.Add(new DocumentoJson { CodiceDitta = row["CodiceDitta"].ToString(), idDocumento = row["IdCampo"].ToString(), NomeFileOriginale = row["NomeFileOriginaleRegola"].ToString(), NomeFile = _IntegrazioneSdk.SDK_BFile_GetNomeFile(row["PathFile"].ToString(), out errore), DataCreazione = row["DataCreazione"].ToString(), DataUltimaModifica = row["DataUltimaModifica"].ToString(), OperatoreUltimaModifica = row["OperatoreUltimaModifica"].ToString(), DimensioneFileKB = ContentSizeKBs, MD5Checksum = MD5Checksum });
                    }
                    
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                using (MessageJson rtnError = new MessageJson())
                {
                    rtnError.status = "failed";
                    rtnError.message = errore;
                    return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                }
            }
            else
            {
                risultatoRicerca.documenti = listaDocumenti;
                return JsonSerialize(enumTipoOggettoJson.Type_ResultSearch, risultatoRicerca);
            }
        }

        /// <summary>
        /// Attribute-filter search. It converts the JSON filters into SDK filter objects before the
        /// try block, so an exception there, such as a null `filtri`, reaches the caller. Paging is
        /// done by the SDK, as in `GetRicercaByFilterText`.
        /// </summary>
        public String GetRicercaByFilterAttributi(int idCategoria, List<FiltroJson> filtri, int offsetRecord, int? topViewRecord)
        {
            string errore = string.Empty;
            RisultatoRicercaDocumentiJson risultatoRicerca = new RisultatoRicercaDocumentiJson();
            List<DocumentoJson> listaDocumenti = new List<DocumentoJson>();
            List<ClsFiltroGenerico> listaFiltri = ConvertFiltriToListObject(filtri);
            DataTable dtResultSearch = new DataTable();

            if (topViewRecord.HasValue && topViewRecord.HasValue)
            {
                if (topViewRecord != 0) { topRecord = Convert.ToInt32(topViewRecord); }
            }
            
            try
            {
                if (_IntegrazioneSdk.SDK_BFile_RicercaByFilterAttributi(idCategoria, listaFiltri, offsetRecord, topRecord, out dtResultSearch, out errore))
                {
                    // Only a null table produces the "Nessun documento trovato" message. An empty
                    // table falls through and returns a `resultsearch` with default paging fields
                    // and an empty document list.
                    if (dtResultSearch == null)
                    {
                        using (MessageJson rtnSuccess = new MessageJson())
                        {
                            rtnSuccess.status = "success";
                            rtnSuccess.message = "Nessun documento trovato";
                            return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnSuccess);
                        }
                    }

                    if (dtResultSearch.Rows.Count > 0)
                    {
                        risultatoRicerca = new RisultatoRicercaDocumentiJson { offsetrecord = offsetRecord, topviewrecord = topRecord, totalrecord = dtResultSearch.Rows.Count > 0 ? Convert.ToInt32(dtResultSearch.Rows[0]["RowsCount"]) : 0, documenti = null };
                    }

                    // `errore` is overwritten per row, as in `GetRicercaByFilterText`.
                    foreach (DataRow row in dtResultSearch.Rows)
                    {
                        string MD5Checksum;
                        long ContentSizeKBs;

                        _IntegrazioneSdk.SDK_BFile_GetMD5Checksum(row["PathFile"].ToString(), out MD5Checksum, out ContentSizeKBs, out errore);

                        listaDocumenti.Add(new DocumentoJson { CodiceDitta = row["CodiceDitta"].ToString(), idDocumento = row["IdCampo"].ToString(), NomeFileOriginale = row["NomeFileOriginaleRegola"].ToString(), NomeFile = _IntegrazioneSdk.SDK_BFile_GetNomeFile(row["PathFile"].ToString(), out errore), DataCreazione = row["DataCreazione"].ToString(), DataUltimaModifica = row["DataUltimaModifica"].ToString(), OperatoreUltimaModifica = row["OperatoreUltimaModifica"].ToString(), DimensioneFileKB = ContentSizeKBs, MD5Checksum = MD5Checksum });
                    }
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                using (MessageJson rtnError = new MessageJson())
                {
                    rtnError.status = "failed";
                    rtnError.message = errore;
                    return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                }
            }
            else
            {
                risultatoRicerca.documenti = listaDocumenti;
                return JsonSerialize(enumTipoOggettoJson.Type_ResultSearch, risultatoRicerca);
            }
        }

        /// <summary>
        /// Category-level metadata search. The SDK returns every matching category, and this method
        /// pages the list in memory.
        /// </summary>
        public String GetRicercaCategoriaByFilterMetadati(string tipoQuery, List<MetadatiJson> metadati, int offsetRecord, int? topViewRecord)
        {
            string errore = string.Empty;
            RisultatoRicercaCategorieJson risultatoRicercaCategorie = new RisultatoRicercaCategorieJson();
            
            // The conversion runs outside the try block. A null `metadati` list, or an item with
            // no operators, throws to the caller instead of producing a failed message.
            Lanveren.BusinessObject.GestoreFramework.ClsRicercaDettaglio_Collection ricercaDettagliCollection = ConvertMetadatiToCollection(metadati);
            List<Lanveren.BusinessObject.GestoreFramework.ClsRicercaRisultati> ricercaRisultatiList = new List<Lanveren.BusinessObject.GestoreFramework.ClsRicercaRisultati>();
            List<CategoriaJson> listaCategorie = new List<CategoriaJson>();
            if (topViewRecord.HasValue && topViewRecord.HasValue)
            {
                if (topViewRecord != 0) { topRecord = Convert.ToInt32(topViewRecord); }
            }
            
            try
            {
                if (_IntegrazioneSdk.SDK_BFile_RicercaCategoriaByFilterMetadati(tipoQuery, ricercaDettagliCollection, out ricercaRisultatiList, out errore))
                {
                    if (ricercaRisultatiList.Count == 0)
                    {
                        using (MessageJson rtnSuccess = new MessageJson())
                        {
                            rtnSuccess.status = "success";
                            rtnSuccess.message = "La ricerca non ha prodotto risultati";
                            return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnSuccess);
                        }
                    }

                    if (ricercaRisultatiList.Count > 0)
                    {
                        // `totalrecord` is the full list count, before `Skip` and `Take` are
                        // applied.
                        risultatoRicercaCategorie = new RisultatoRicercaCategorieJson { offsetrecord = offsetRecord, topviewrecord = topRecord, totalrecord = Convert.ToInt32(ricercaRisultatiList.Count), categorie = null };
                    }

                    // In-memory paging. For example, with 250 results, offset 200 and `topRecord`
                    // 100, the loop emits the last 50 categories. An offset past the end emits
                    // none.
                    foreach (Lanveren.BusinessObject.GestoreFramework.ClsRicercaRisultati file in ricercaRisultatiList.Skip(offsetRecord).Take(topRecord))
                    {
                        using (CategoriaJson categoria = new CategoriaJson())
                        {
                            categoria.CodiceCategoria = file.codCategoria;
                            categoria.DescCategoria = file.Categoria;
                            categoria.numRecord = file.numElementiTrovati;
                            categoria.Messaggio = file.Dettaglio;

                            listaCategorie.Add(categoria);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                using (MessageJson rtnError = new MessageJson())
                {
                    rtnError.status = "failed";
                    rtnError.message = errore;
                    return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                }
            }
            else
            {
                risultatoRicercaCategorie.categorie = listaCategorie;
                // Categories are also wrapped under the `resultsearch` root, with a `categorie`
                // property in place of `documenti`.
                return JsonSerialize(enumTipoOggettoJson.Type_ResultSearch, risultatoRicercaCategorie);
            }
        }

        /// <summary>
        /// Document-level metadata search. The SDK returns every matching row without paging, so
        /// offset and `topRecord` are applied here on the table's rows.
        /// </summary>
        public String GetRicercaDocumentiByFilterMetadati(string tipoQuery, int idCategoria, List<MetadatiJson> metadati, int offsetRecord, int? topViewRecord)
        {
            string errore = string.Empty;
            RisultatoRicercaDocumentiJson risultatoRicerca = new RisultatoRicercaDocumentiJson();
            Lanveren.BusinessObject.GestoreFramework.ClsRicercaDettaglio_Collection ricercaDettagliCollection = ConvertMetadatiToCollection(metadati);
            DataTable dtResultSearch = new DataTable();
            List<DocumentoJson> listaDocumenti = new List<DocumentoJson>();

            if (topViewRecord.HasValue && topViewRecord.HasValue)
            {
                if (topViewRecord != 0) { topRecord = Convert.ToInt32(topViewRecord); }
            }
            
            try
            {
                if(_IntegrazioneSdk.SDK_BFile_RicercaDocumentiByFilterMetadati(tipoQuery, ricercaDettagliCollection, idCategoria, out dtResultSearch, out errore))
                {
                    // Only a null table yields the "no results" message. An empty table returns a
                    // `resultsearch` object with default fields and an empty list.
                    if (dtResultSearch == null)
                    {
                        using (MessageJson rtnSuccess = new MessageJson())
                        {
                            rtnSuccess.status = "success";
                            rtnSuccess.message = "La ricerca non ha prodotto risultati";
                            return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnSuccess);
                        }
                    }

                    if (dtResultSearch.Rows.Count > 0)
                    {
                        // Here `totalrecord` is the number of rows the SDK returned, not a
                        // `RowsCount` column.
                        risultatoRicerca = new RisultatoRicercaDocumentiJson { offsetrecord = offsetRecord, topviewrecord = topRecord, totalrecord = Convert.ToInt32(dtResultSearch.Rows.Count), documenti = null };
                    }

                    // `Select()` with no filter returns all rows as an array, so `Skip` and `Take`
                    // can page them. For example, 130 rows with offset 100 and top 100 yield rows
                    // 101 to 130.
                    foreach (DataRow row in dtResultSearch.Select().Skip(offsetRecord).Take(topRecord))
                    {
                        string MD5Checksum;
                        long ContentSizeKBs;

                        _IntegrazioneSdk.SDK_BFile_GetMD5Checksum(row["PathFile"].ToString(), out MD5Checksum, out ContentSizeKBs, out errore);

                        listaDocumenti.Add(new DocumentoJson { CodiceDitta = row["CodiceDitta"].ToString(), idDocumento = row["IdCampo"].ToString(), NomeFileOriginale = row["NomeFileOriginaleRegola"].ToString(), NomeFile = _IntegrazioneSdk.SDK_BFile_GetNomeFile(row["PathFile"].ToString(), out errore), DataCreazione = row["DataCreazione"].ToString(), DataUltimaModifica = row["DataUltimaModifica"].ToString(), OperatoreUltimaModifica = row["OperatoreUltimaModifica"].ToString(), DimensioneFileKB = ContentSizeKBs, MD5Checksum = MD5Checksum });
                    }
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                using (MessageJson rtnError = new MessageJson())
                {
                    rtnError.status = "failed";
                    rtnError.message = errore;
                    return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                }
            }
            else
            {
                risultatoRicerca.documenti = listaDocumenti;
                return JsonSerialize(enumTipoOggettoJson.Type_ResultSearch, risultatoRicerca);
            }
        }

        /// <summary>
        /// Lists the documents of one category, with paging done by the SDK. This is the only
        /// document search that treats both a null table and an empty table as "Nessun documento
        /// trovato".
        /// </summary>
        public String GetRicercaByCategoria(int idCategoria, int offsetRecord, int? topViewRecord)
        {
            string errore = string.Empty;
            RisultatoRicercaDocumentiJson risultatoRicerca = new RisultatoRicercaDocumentiJson();
            List<DocumentoJson> listaDocumenti = new List<DocumentoJson>();
            DataTable dtResultSearch = new DataTable();

            if (topViewRecord.HasValue && topViewRecord.HasValue)
            {
                if (topViewRecord != 0) { topRecord = Convert.ToInt32(topViewRecord); }
            }
            
            try
            {
                if (_IntegrazioneSdk.SDK_BFile_RicercaByCategoria(idCategoria, offsetRecord, topRecord, out dtResultSearch, out errore))
                {
                    if (dtResultSearch == null || dtResultSearch.Rows.Count == 0)
                    {
                        using (MessageJson rtnSuccess = new MessageJson())
                        {
                            rtnSuccess.status = "success";
                            rtnSuccess.message = "Nessun documento trovato";
                            return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnSuccess);
                        }
                    }

                    if (dtResultSearch.Rows.Count > 0)
                    {
                        // The total again comes from the first row's `RowsCount` column, as in
                        // `GetRicercaByFilterText`.
                        risultatoRicerca = new RisultatoRicercaDocumentiJson { offsetrecord = offsetRecord, topviewrecord = topRecord, totalrecord = dtResultSearch.Rows.Count > 0 ? Convert.ToInt32(dtResultSearch.Rows[0]["RowsCount"]) : 0, documenti = null };
                    }

                    foreach (DataRow row in dtResultSearch.Rows)
                    {
                        string MD5Checksum;
                        long ContentSizeKBs;

                        _IntegrazioneSdk.SDK_BFile_GetMD5Checksum(row["PathFile"].ToString(), out MD5Checksum, out ContentSizeKBs, out errore);

                        listaDocumenti.Add(new DocumentoJson { CodiceDitta = row["CodiceDitta"].ToString(), idDocumento = row["IdCampo"].ToString(), NomeFileOriginale = row["NomeFileOriginaleRegola"].ToString(), NomeFile = _IntegrazioneSdk.SDK_BFile_GetNomeFile(row["PathFile"].ToString(), out errore), DataCreazione = row["DataCreazione"].ToString(), DataUltimaModifica = row["DataUltimaModifica"].ToString(), OperatoreUltimaModifica = row["OperatoreUltimaModifica"].ToString(), DimensioneFileKB = ContentSizeKBs, MD5Checksum = MD5Checksum });
                    }
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }

            if (errore.Length > 0)
            {
                using (MessageJson rtnError = new MessageJson())
                {
                    rtnError.status = "failed";
                    rtnError.message = errore;
                    return JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                }
            }
            else
            {
                risultatoRicerca.documenti = listaDocumenti;
                return JsonSerialize(enumTipoOggettoJson.Type_ResultSearch, risultatoRicerca);
            }
        }

        /// <summary>
        /// Loads a single document and maps its named body values, dates, visible attributes and
        /// filter descriptors into a `DocumentoJson`. When asked to, it also includes the file
        /// content as base64.
        /// </summary>
        public String GetDocumento(int idCategoria, int idDocumento, string ditta, bool hasBase64FileContent)
        {
            string errore = string.Empty;
            string base64FileContent = string.Empty;
            string rtnResult = string.Empty;
            DocumentoJson documentoJson = new DocumentoJson();

            try
            {
                ClsDocumento documento = null;

                // If the SDK returns false without error text, the finally block below serializes
                // a `DocumentoJson` with default fields.
                if (_IntegrazioneSdk.SDK_BFile_GetDocumento(idCategoria, idDocumento, ditta, out documento, out errore))
                {
                    string MD5Checksum;
                    long ContentSizeKBs;

                    // The MD5 checksum and size are looked up from the `PathFile` body value,
                    // while `NomeFile` below is derived from `PathCompletoFile`.
                    _IntegrazioneSdk.SDK_BFile_GetMD5Checksum(documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore, out MD5Checksum, out ContentSizeKBs, out errore);

                    documentoJson.CodiceDitta = documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("CodiceDitta")).Valore;
                    documentoJson.idDocumento = documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo")).Valore;
                    // The name produced by the document's naming rule wins. The stored
                    // `NomeFileOriginale` value is used only when that result is null or empty.
                    string nomeDocumentoRegola = documento.getNomeFile(true, true);
                    documentoJson.NomeFileOriginale = string.IsNullOrEmpty(nomeDocumentoRegola) ? documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore : nomeDocumentoRegola;
                    documentoJson.NomeFile = _IntegrazioneSdk.SDK_BFile_GetNomeFile(documento.PathCompletoFile, out errore);
                    // Both dates use day-first, 24-hour text. For example, 5 March 2021 at
                    // 14:07:09 becomes "05/03/2021 14:07:09".
                    documentoJson.DataCreazione = documento.DataCreazioneCompleto.ToString("dd/MM/yyyy HH:mm:ss");
                    documentoJson.DataUltimaModifica = documento.DataUltimaModificaCompleto.ToString("dd/MM/yyyy HH:mm:ss");
                    documentoJson.OperatoreUltimaModifica = documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("OperatoreUltimaModifica")).Valore;
                    documentoJson.Base64FileContent = string.Empty;
                    documentoJson.DimensioneFileKB = ContentSizeKBs;
                    documentoJson.MD5Checksum = MD5Checksum;
                    documentoJson.Attributi = LetturaAttributiDocumento(documento);
                    documentoJson.Filtri = ConvertAttributiDocumentoToJson(documento);

                    // Content is added only when the caller asks for it and the stream exists and
                    // is non-empty. Otherwise `Base64FileContent` stays the empty string set
                    // above.
                    if (hasBase64FileContent && documento.StreamFile != null && documento.StreamFile.Length > 0)
                    {
                        // `ConvertToBase64` returns the stream's raw bytes, and
                        // `Convert.ToBase64String` does the actual encoding.
                        base64FileContent = Convert.ToBase64String(ConvertToBase64(documento.StreamFile));
                        documentoJson.Base64FileContent = base64FileContent;
                    }
                }

                documento = null;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }
            finally
            {
                // The response is built in finally, so it is produced both after success and after
                // a caught exception. The single return below then sends it.
                if (errore.Length > 0)
                {
                    using (MessageJson rtnError = new MessageJson())
                    {

                        rtnError.status = "failed";
                        rtnError.message = errore;
                        rtnResult = JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                    }
                }
                else
                {
                    rtnResult = JsonSerialize(enumTipoOggettoJson.Type_Documento, documentoJson);
                }

                documentoJson = null;
            }

            return rtnResult;
        }

        /// <summary>
        /// Returns the upload category's code, description and document count under the `categorie`
        /// root. It is a single object, not a list.
        /// </summary>
        public String GetValoreCategoriaUpload()
        {
            string errore = string.Empty;
            string listCategoriaReturn = string.Empty;
            Categorie categoriaMagazzino = new Categorie();

            try
            {
                ClsCategoria objCategoria = null;

                if (_IntegrazioneSdk.SDK_BFile_GetValoreCategoriaUpload(out objCategoria, out errore))
                {
                    // The header code is converted to int with `Convert.ToInt32`. A non-numeric
                    // code throws, and the catch turns that into a failed message.
                    categoriaMagazzino.CodiceCategoria = Convert.ToInt32(objCategoria.TestataCAT.Codice);
                    categoriaMagazzino.DescCategoria = objCategoria.TestataCAT.Descrizione;
                    // The count is looked up by category description for the company held in
                    // `ClsFramework.CodiceDitta`, not by any parameter of this method.
                    categoriaMagazzino.numRecord = ClsFiltro.GetNumeroDocumentiByNomeCategoria(ClsFramework.CodiceDitta, objCategoria.TestataCAT.Descrizione);
                }
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }
            finally
            {
                if (errore.Length > 0)
                {
                    using (MessageJson rtnError = new MessageJson())
                    {
                        rtnError.status = "failed";
                        rtnError.message = errore;

                        listCategoriaReturn = JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                    }
                }
                else
                {
                    listCategoriaReturn = JsonSerialize(enumTipoOggettoJson.Type_Categorie, categoriaMagazzino);
                }
            }

            return listCategoriaReturn;
        }

        /// <summary>
        /// Uploads base64 file content through the SDK into the folder named by the
        /// `BFileWcf.Core.AssetsBasePath` app setting. Any non-empty error text yields "failed";
        /// otherwise the result is "success".
        /// </summary>
        public String SetFileUpload(string nomeFileOriginale, string note, string base64FileContent)
        {
            string errore = string.Empty;
            string returnResult = string.Empty;

            try
            {
                // The setting is read from a specific config file by `LetturaAppConfig`. A missing
                // file or bad XML throws and is caught below.
                string basePath = LetturaAppConfig("BFileWcf.Core.AssetsBasePath");

                if (!String.IsNullOrEmpty(basePath))
                {
                    // The SDK's boolean result is not checked. Only the error text it writes into
                    // `errore` can make the response fail.
                    _IntegrazioneSdk.SDK_BFile_SetFileUpload(nomeFileOriginale, base64FileContent, basePath, note, out errore);
                }
                else
                {
                    errore = "Il parametro 'BFileWcf.Core.AssetsBasePath' non è stato configurato correttamente in App.config";
                }
            }
            catch (ConfigurationErrorsException ex)
            {
                errore = ex.ToString();
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
            }
            finally
            {
                if (errore.Length > 0)
                {
                    using (MessageJson rtnError = new MessageJson())
                    {

                        rtnError.status = "failed";
                        rtnError.message = errore;
                        returnResult = JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnError);
                    }
                }
                else
                {
                    // Success is reported whenever `errore` is empty, including after an SDK call
                    // that returned false without any text.
                    using (MessageJson rtnSuccess = new MessageJson())
                    {
                        rtnSuccess.status = "success";
                        rtnSuccess.message = "Il file è stato inviato e salvato correttamente!";
                        returnResult = JsonSerialize(enumTipoOggettoJson.Type_Messaggio, rtnSuccess);
                    }
                }
            }

            return returnResult;
        }

        /// <summary>
        /// Wraps the object in an anonymous type with one property whose name depends on the root
        /// type, then serializes it indented. For example, `Type_Messaggio` with status "success"
        /// produces `{ "messaggio": { "status": "success", ... } }`.
        /// </summary>
        public String JsonSerialize(enumTipoOggettoJson typeJsonObjectRoot, object objectToSerialize)
        {
            try
            {
                switch (typeJsonObjectRoot)
                {
                    case enumTipoOggettoJson.Type_Ditte:

                        return JsonConvert.SerializeObject(new { ditte = objectToSerialize }, Newtonsoft.Json.Formatting.Indented);

                    case enumTipoOggettoJson.Type_Categorie:

                        return JsonConvert.SerializeObject(new { categorie = objectToSerialize }, Newtonsoft.Json.Formatting.Indented);

                    case enumTipoOggettoJson.Type_Documenti:

                        return JsonConvert.SerializeObject(new { documenti = objectToSerialize }, Newtonsoft.Json.Formatting.Indented);

                    case enumTipoOggettoJson.Type_Documento:

                        return JsonConvert.SerializeObject(new { documento = objectToSerialize }, Newtonsoft.Json.Formatting.Indented);

                    case enumTipoOggettoJson.Type_Messaggio:

                        return JsonConvert.SerializeObject(new { messaggio = objectToSerialize }, Newtonsoft.Json.Formatting.Indented);

                    case enumTipoOggettoJson.Type_Metadati:

                        return JsonConvert.SerializeObject(new { metadati = objectToSerialize }, Newtonsoft.Json.Formatting.Indented);

                    case enumTipoOggettoJson.Type_ResultSearch:

                        return JsonConvert.SerializeObject(new { resultsearch = objectToSerialize }, Newtonsoft.Json.Formatting.Indented);

                    case enumTipoOggettoJson.Type_Generic:

                        return JsonConvert.SerializeObject(new { datarecord = objectToSerialize }, Newtonsoft.Json.Formatting.Indented);

                    default:
                        // Enum values without a case are serialized bare, with no wrapping root
                        // property.
                        return JsonConvert.SerializeObject(objectToSerialize, Newtonsoft.Json.Formatting.Indented);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        #endregion

        #region Metodi Privati

        /// <summary>
        /// Reads the whole stream into a byte array of exact length, starting from position 0 when
        /// the stream can seek. The caller does the base64 encoding.
        /// </summary>
        private byte[] ConvertToBase64(Stream stream)
        {
            long originalPosition = 0;

            // For a seekable stream, the position is saved and rewound so the whole content is
            // read. The finally block then restores the position, even if a read throws.
            if (stream.CanSeek)
            {
                originalPosition = stream.Position;
                stream.Position = 0;
            }

            try
            {
                byte[] readBuffer = new byte[4096];

                int totalBytesRead = 0;
                int bytesRead;

                // Each read fills the free space left in the buffer. The loop ends when `Read`
                // returns 0, which also happens when the buffer is exactly full and no space
                // remains.
                while ((bytesRead = stream.Read(readBuffer, totalBytesRead, readBuffer.Length - totalBytesRead)) > 0)
                {
                    totalBytesRead += bytesRead;

                    // A full buffer is probed with one `ReadByte`. Only if more data exists is the
                    // buffer doubled, and the probed byte appended. For example, a 5000-byte
                    // stream fills 4096 bytes, probes byte 4097, grows to 8192, reads the last 903
                    // bytes, and ends at 5000.
                    if (totalBytesRead == readBuffer.Length)
                    {
                        int nextByte = stream.ReadByte();
                        if (nextByte != -1)
                        {
                            byte[] temp = new byte[readBuffer.Length * 2];
                            Buffer.BlockCopy(readBuffer, 0, temp, 0, readBuffer.Length);
                            Buffer.SetByte(temp, totalBytesRead, (byte)nextByte);
                            readBuffer = temp;
                            totalBytesRead++;
                        }
                    }
                }

                byte[] buffer = readBuffer;
                // The result is trimmed to the bytes actually read. An empty stream returns a
                // zero-length array, and a stream of exactly 4096 bytes returns the buffer as is.
                if (readBuffer.Length != totalBytesRead)
                {
                    buffer = new byte[totalBytesRead];
                    Buffer.BlockCopy(readBuffer, 0, buffer, 0, totalBytesRead);
                }

                return buffer;
            }
            finally
            {
                if (stream.CanSeek)
                {
                    stream.Position = originalPosition;
                }
            }
        }

        /// <summary>
        /// Reads the file version resource of the assembly file that contains this code. It is used
        /// by `GetChecksum`.
        /// </summary>
        private String GetFileVersion()
        {
            return FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly().Location).FileVersion;
        }

        /// <summary>
        /// Maps each visible, not-hidden body value from its description to its value.
        /// `Dictionary.Add` throws on a duplicate description, and `GetDocumento`'s catch turns
        /// that into a failed message.
        /// </summary>
        private Dictionary<string, string> LetturaAttributiDocumento(ClsDocumento documento)
        {
            Dictionary<string, string> attributiList = new Dictionary<string, string>();

            foreach (ValoriCorpoDocumento valoreCorpoDoc in documento.ValoriCorpo)
            {
                if (!valoreCorpoDoc.CorpoCat.NascondiAdUtente && valoreCorpoDoc.CorpoCat.Visibile)
                {
                    attributiList.Add(valoreCorpoDoc.CorpoCat.Descrizione, valoreCorpoDoc.Valore);
                }
            }

            return attributiList;
        }

        /// <summary>
        /// Uses the same visibility rule as `LetturaAttributiDocumento`, but builds filter
        /// descriptors that carry the attribute name, its type letter, its current value and the
        /// operators allowed in FILTRI mode.
        /// </summary>
        private List<FiltroJson> ConvertAttributiDocumentoToJson(ClsDocumento documento)
        {
            List<FiltroJson> filtriJson = new List<FiltroJson>();

            foreach (ValoriCorpoDocumento valoreCorpoDoc in documento.ValoriCorpo)
            {
                if (!valoreCorpoDoc.CorpoCat.NascondiAdUtente && valoreCorpoDoc.CorpoCat.Visibile)
                {
                    using (FiltroJson itemFiltro = new FiltroJson())
                    {
                        // Only this copy of the description is trimmed. The dictionary key in
                        // `LetturaAttributiDocumento` keeps any surrounding spaces.
                        itemFiltro.NomeAttributo = valoreCorpoDoc.CorpoCat.Descrizione.Trim();
                        itemFiltro.NomeFiltro = valoreCorpoDoc.CorpoCat.Nome;
                        itemFiltro.Tipo = valoreCorpoDoc.CorpoCat.Tipo;
                        itemFiltro.Valore = valoreCorpoDoc.Valore;
                        itemFiltro.Operatore = ConvertOperatoreToJson(valoreCorpoDoc.CorpoCat.Tipo, enumTipoFiltri.FILTRI);
                        filtriJson.Add(itemFiltro);
                    }
                }

            }

            return filtriJson;
        }

        /// <summary>
        /// Picks the operators that the type letter allows, through the library's
        /// `GetTipoOperatoreByLettera`. A type that matches no case returns an empty list.
        /// </summary>
        private List<OperatoreJson> ConvertOperatoreToJson(string tipo, enumTipoFiltri tipoFiltri)
        {
            List<OperatoreJson> listaOperatori = new List<OperatoreJson>();

            switch (Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoOperatoreByLettera(tipo))
            {
                case Lanveren.BusinessObject.Utilities.Utility.Tipo.TipoOperatore.STRINGA:
                    // Text fields get six operators: equality, inequality, two contains forms and
                    // two prefix/suffix forms.
                    listaOperatori = new List<OperatoreJson> { new OperatoreJson { Valore = "=" }, new OperatoreJson { Valore = "<>" }, new OperatoreJson { Valore = "contiene" }, new OperatoreJson { Valore = "non contiene" }, new OperatoreJson { Valore = "inizia per" }, new OperatoreJson { Valore = "finisce per" } };
                    break;
                case Lanveren.BusinessObject.Utilities.Utility.Tipo.TipoOperatore.NUMERICO:
                case Lanveren.BusinessObject.Utilities.Utility.Tipo.TipoOperatore.DATA:
                case Lanveren.BusinessObject.Utilities.Utility.Tipo.TipoOperatore.BOOLEANO:
                    // Numeric, date and boolean fields get the same six comparison operators in
                    // both FILTRI and METADATI modes. Any other mode leaves the list empty.
                    if (tipoFiltri == enumTipoFiltri.FILTRI)
                    {
                        listaOperatori = new List<OperatoreJson> { new OperatoreJson { Valore = "=" }, new OperatoreJson { Valore = "<" }, new OperatoreJson { Valore = "<=" }, new OperatoreJson { Valore = ">=" }, new OperatoreJson { Valore = ">" }, new OperatoreJson { Valore = "<>" } };
                    }
                    else if (tipoFiltri == enumTipoFiltri.METADATI)
                    {
                        listaOperatori = new List<OperatoreJson> { new OperatoreJson { Valore = "=" }, new OperatoreJson { Valore = "<" }, new OperatoreJson { Valore = "<=" }, new OperatoreJson { Valore = ">=" }, new OperatoreJson { Valore = ">" }, new OperatoreJson { Valore = "<>" } };
                    }
                    break;
                case Lanveren.BusinessObject.Utilities.Utility.Tipo.TipoOperatore.LINK:
                    // Link fields allow equality only.
                    listaOperatori = new List<OperatoreJson> { new OperatoreJson { Valore = "=" } };
                    break;
            }

            return listaOperatori;
        }

        /// <summary>
        /// Expands each JSON filter into one SDK filter per selected operator. For example, a
        /// filter with operators "=" and "&lt;&gt;" yields two entries with the same name and
        /// value, while a filter with no operators yields none.
        /// </summary>
        private List<ClsFiltroGenerico> ConvertFiltriToListObject(List<FiltroJson> filtri)
        {
            List<ClsFiltroGenerico> filtriDaApplicare = new List<ClsFiltroGenerico>();

            foreach (FiltroJson itemFiltro in filtri)
            {
                foreach (OperatoreJson itemOperatore in itemFiltro.Operatore)
                {
                    ClsFiltroGenerico objFiltroGen = new ClsFiltroGenerico();
                    objFiltroGen.NomeFiltro = itemFiltro.NomeFiltro;
                    // The type letter from the JSON is mapped to the SDK's generic type through
                    // the library's `GetTipoGenericByLettera`.
                    objFiltroGen.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(itemFiltro.Tipo);
                    objFiltroGen.Valore = itemFiltro.Valore;
                    objFiltroGen.Operatore = itemOperatore.Valore;

                    filtriDaApplicare.Add(objFiltroGen);
                }
            }

            return filtriDaApplicare;
        }

        /// <summary>
        /// Turns each `MetadatiJson` into a selected search detail of type "M", carrying both
        /// search values. Only the first operator of each item is used.
        /// </summary>
        private Lanveren.BusinessObject.GestoreFramework.ClsRicercaDettaglio_Collection ConvertMetadatiToCollection(List<MetadatiJson> metadati)
        {
            Lanveren.BusinessObject.GestoreFramework.ClsRicercaDettaglio_Collection ricercaDettagliCollection = new Lanveren.BusinessObject.GestoreFramework.ClsRicercaDettaglio_Collection();

            foreach (MetadatiJson itemMetadato in metadati)
            {
                Lanveren.BusinessObject.GestoreFramework.ClsRicercaDettaglio ricercaDettaglio = new Lanveren.BusinessObject.GestoreFramework.ClsRicercaDettaglio();
                ricercaDettaglio.NomeMetadato = itemMetadato.Nome;
                ricercaDettaglio.Tipo = "M";
                ricercaDettaglio.ValoreRicerca1 = itemMetadato.Valore1;
                ricercaDettaglio.ValoreRicerca2 = itemMetadato.Valore2;
                // Indexing with [0] requires at least one operator per item. The list built by
                // `GetElencoMetadati` can be empty for types with no operators, and then this line
                // throws.
                ricercaDettaglio.Operatore = itemMetadato.Operatore[0].Valore;
                ricercaDettaglio.selected = true;
                ricercaDettagliCollection.Add(ricercaDettaglio);
            }

            return ricercaDettagliCollection;
        }

        /// <summary>
        /// Loads the named config file from the application base directory and returns the matching
        /// value from `appSettings`. The key comparison ignores case, the last match wins, and a
        /// missing key returns an empty string.
        /// </summary>
        private string LetturaAppConfig(string key)
        {
            XmlDocument doc = new XmlDocument();
            // The file name is fixed here rather than taken from the running configuration, so the
            // value comes from this file even when another config is active.
            doc.Load(AppDomain.CurrentDomain.BaseDirectory + "\\Lanveren.BusinessFile.BFileWcf.dll.config");

            XmlNode node = doc.SelectSingleNode("configuration/appSettings");
            string strReturn = string.Empty;

            foreach (XmlNode keyNode in node)
            {
                if (keyNode.Attributes["key"].Value.ToLower() == key.ToLower())
                {
                    strReturn = keyNode.Attributes["value"].Value;
                }
            }

            return strReturn;
        }

        /// <summary>
        /// Maps a percentage to a status band. For example, 0 to 80.555555 gives "ok", 85 gives
        /// "warning", and 100 or any negative value gives "blocked".
        /// </summary>
        private string LetturaMessageStatusByPerc(double incidenza)
        {
            if (incidenza >= 0d && incidenza <= 80.555555)
            {
                return "ok";
            }
            else if (incidenza > 80.555555 && incidenza <= 99.999999)
            {
                return "warning";
            }
            else
            {
                return "blocked";
            }
        }

        /// <summary>
        /// Builds the user text for a status in Italian or US English. The language code is
        /// compared in lower case, so "IT-it" also matches.
        /// </summary>
        private string LetturaMessageTextByStatus(double incidenza, string status, string codiceLinguaISO)
        {
            string result = string.Empty;

            switch (status)
            {
                case "ok":
                case "warning":
                    // The percentage is formatted with two decimals in the current culture. For
                    // example, 42.5 becomes "42.50 %" under an English culture.
                    switch (codiceLinguaISO.ToLower())
                    {
                        case "it-it":
                            result = string.Format("Traffico dati residuo per download/upload file {0:N2} %", incidenza);
                            break;
                        case "en-us":
                            result = string.Format("Residual data traffic for download/upload file {0:N2} %", incidenza);
                            break;
                    }

                    break;
                case "blocked":
                    switch (codiceLinguaISO.ToLower())
                    {
                        case "it-it":
                            result = "Traffico dati esaurito - contattare il fornitore dell’app per aumentare il traffico dati";
                            break;
                        case "en-us":
                            result = "Traffic data over - contact app's sales to improve traffic data";
                            break;
                    }

                    break;
            }

            // An unknown language code or status leaves the result as the empty string.
            return result;
        }

        #endregion

    }
}

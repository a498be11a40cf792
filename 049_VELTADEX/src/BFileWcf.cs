namespace VELTADEX
{
    using System;
    using System.Collections.Generic;
    using System.ServiceModel;
    using VELTADEX.BusinessObject;
    using VELTADEX.Objects;

    /// <summary>
    /// This sets the XML namespace the WSDL and SOAP messages use. Clients generated against it
    /// expect this value, so changing it changes the service contract they see.
    /// </summary>
    [ServiceBehavior(Namespace="http://tempuri.org/bfilewcf")]
    public class BFileWcf : IBFileWcf
    {
        /// <summary>
        /// Servizio di controllo sulla corretta configurazione del WS door
        /// </summary>
        public string SDK_Handshake()
        {
            // The BFile is disposed when the using block exits, after GetChecksum has produced the
            // return value.
            using (BFile businessBfile = new BFile())
            {
                return businessBfile.GetChecksum();
            }
        }

        /// <summary>
        /// Servizio di controllo sulla corretta configurazione del WS door
        /// </summary>
        public string SDK_Echo()
        {
            using (BFile businessBfile = new BFile())
            {
                // The echo is returned before the BFile is disposed, in the same way as
                // SDK_Handshake.
                return businessBfile.GetEcho();
            }
        }

        /// <summary>
        /// Metodo per ottenere lo stato della quota
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="totaleKBDocScaricati">totale documenti scaricati in KB</param>
        /// <returns>string JSON</returns>
        public string SDK_StatusQuota(string username, string password, string ditta, string codiceLinguaISO, int totaleKBDocScaricati)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // codiceLinguaISO is required only in this method. A negative total is rejected,
                // but zero is accepted.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) ||
                    string.IsNullOrEmpty(codiceLinguaISO) || totaleKBDocScaricati < 0)
                {
                    // Serialization happens inside the using block so that the MessageJson is
                    // still undisposed when it is read. The returned string is built before
                    // disposal.
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori e/o il formato non è corretto";

                        // Validation errors reuse the same serializer as the business results,
                        // with the message type, so every response is JSON from BFile.
                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                } 

                // Validation runs first, so malformed input never causes a login attempt. Login
                // also receives ditta, so the company is checked along with the credentials.
                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    // codiceLinguaISO is forwarded only here. The other endpoints accept it
                    // without passing it on.
                    return businessBfile.GetStatusQuota(codiceLinguaISO, totaleKBDocScaricati);
                }

                // When Login fails, its out message is the whole response. The success branch
                // never runs, so no quota is reported for rejected credentials.
                return messageError;
            }
        }

        /// <summary>
        /// Metodo per accedere alla bfile
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <returns>esito dell'accesso</returns>
        public bool SDK_Login(string username, string password, string ditta, string codiceLinguaISO, out string message)
        {
            // The out parameter must be assigned on every path. Starting empty covers the paths
            // where neither the validation branch nor Login sets it.
            message = string.Empty;
            using (BFile businessBfile = new BFile())
            {
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta))
                {
                    using (MessageJson messageError = new MessageJson())
                    {
                        messageError.status = "failed";
                        messageError.message = "tutti i campi sono obbligatori";

                        // On a validation failure the serialized error goes out through the out
                        // parameter, and the return value is false.
                        message = businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, messageError);
                        return false;
                    }
                }

                // The result and message come straight from Login. This method adds no JSON
                // wrapping of its own on the login path.
                return businessBfile.Login(username, password, ditta, out message);
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista delle ditte su bfile
        /// </summary>
        /// <returns>string JSON</returns>
        public string SDK_GetElencoDitte()
        {
            // No credentials or company are checked before listing companies, so any caller
            // reaches this list.
            using (BFile businessBfile = new BFile())
            {
                return businessBfile.GetElencoDitte();
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista delle ditte per l'utente su bfile
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <returns>string JSON</returns>
        public string SDK_GetElencoDitteUtente(string username, string password, string ditta, string codiceLinguaISO)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // codiceLinguaISO is not validated here. An empty language code is allowed
                // through.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta))
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                }

                // The company list for the user is fetched only after Login succeeds with this
                // ditta. A failed login returns Login's message.
                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    return businessBfile.GetElencoDitteUtente();
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista categorie (login name and password)
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <returns>string JSON</returns>
        public string SDK_GetElencoCategorie(string username, string password, string ditta, string codiceLinguaISO)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // The same required-field rule is used by most endpoints here: username, password
                // and ditta must be non-empty.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta))
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                }

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    // Categories are read only after a successful Login.
                    return businessBfile.GetElencoCategorie();
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista dei filtri di ricerca da una categoria
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="idCategoria">id categoria di riferimento</param>
        /// <returns>string JSON</returns>
        public string SDK_GetElencoFiltriAttributiByCategoria(string username, string password, string ditta, string codiceLinguaISO, int idCategoria)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // Only an idCategoria of exactly 0 is rejected. Negative ids pass validation and
                // reach the business layer.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) ||
                    idCategoria == 0)
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                }

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    bool contenuto = false;
                    // This passes idDocumento 0 and contenuto false to GetDocumento to get a
                    // category's search filters. The same call with a real document id returns
                    // document data, so changing GetDocumento's handling of 0 changes this
                    // endpoint.
                    return businessBfile.GetDocumento(idCategoria, 0, ditta, contenuto);
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista dei metadati di ricerca
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <returns>string JSON</returns>
        public string SDK_GetElencoMetadati(string username, string password, string ditta, string codiceLinguaISO)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta))
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                }

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    // Metadata is listed only after a successful Login.
                    return businessBfile.GetElencoMetadati();
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista documenti in base al caratteri di ricerca
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="idCategoria">id categoria di riferimento</param>
        /// <param name="filtertext">filtro di ricerca testuale</param>
        /// <param name="offsetRecord">TOP N dei record partenza</param>
        /// <param name="topViewRecord">TOP N dei record visibili</param>
        /// <returns>string JSON</returns>
        public string SDK_GetRicercaByFilterText(string username, string password, string ditta, string codiceLinguaISO, int idCategoria, string filtertext, int offsetRecord, int? topViewRecord)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // offsetRecord may be 0 but not negative. topViewRecord is never checked, so null
                // or any value is passed through to the search.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) || idCategoria == 0 ||
                    string.IsNullOrEmpty(filtertext) || offsetRecord < 0)
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori e/o il formato non è corretto";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                } 

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    // The filter text reaches the search unchanged. Only its emptiness was
                    // checked.
                    return businessBfile.GetRicercaByFilterText(idCategoria, filtertext, offsetRecord, topViewRecord);
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista documenti in base agli attributi categoria
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="idCategoria">id categoria di riferimento</param>
        /// <param name="filtri">lista filtri di ricerca: nome del filtro-valore</param>
        /// <param name="offsetRecord">TOP N dei record partenza</param>
        /// <param name="topViewRecord">TOP N dei record visibili</param>
        /// <returns>string JSON</returns>
        public string SDK_GetRicercaByFilterAttributi(string username, string password, string ditta, string codiceLinguaISO, int idCategoria, List<FiltroJson> filtri, int offsetRecord, int? topViewRecord)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // An empty filter list counts as missing input, the same as null. The list must
                // hold at least one entry.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) || idCategoria == 0 || 
                    filtri == null || filtri.Count == 0 || offsetRecord < 0)
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori e/o il formato non è corretto";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                } 

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    // The filters go to the business layer as received. Only the list itself was
                    // checked, not its entries.
                    return businessBfile.GetRicercaByFilterAttributi(idCategoria, filtri, offsetRecord, topViewRecord);
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista delle categorie in base ai metadati
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="tipoQuery">valorizzare con "AND" oppure "OR"</param>
        /// <param name="metadati">lista metadati da cui fare riferimento nella ricerca</param>
        /// <param name="offsetRecord">TOP N dei record partenza</param>
        /// <param name="topViewRecord">TOP N dei record visibili</param>
        /// <returns>string JSON</returns>
        public string SDK_GetRicercaCategoriaByMetadati(string username, string password, string ditta,
            string codiceLinguaISO, string tipoQuery, List<MetadatiJson> metadati, int offsetRecord, int? topViewRecord)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // IsNullOrEmpty(tipoQuery) must stay before ToLower. The || short-circuits, so a
                // null tipoQuery never reaches ToLower. The check ignores case, so "And" or "OR"
                // pass, and tipoQuery is forwarded with the caller's original casing.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) || string.IsNullOrEmpty(tipoQuery) ||
                    (tipoQuery.ToLower() != "and" && tipoQuery.ToLower() != "or") || metadati == null || metadati.Count == 0 || offsetRecord < 0)
                {
                        using (MessageJson message = new MessageJson())
                        {
                            message.status = "failed";
                            message.message = "tutti i campi sono obbligatori e/o il formato non è corretto";

                            return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                        }
                } 

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    return businessBfile.GetRicercaCategoriaByFilterMetadati(tipoQuery, metadati, offsetRecord, topViewRecord);
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista dei documenti in base ai metadati e ad una categoria
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="tipoQuery">valorizzare con "AND" oppure "OR"</param>
        /// <param name="idCategoria">id categoria di riferimento</param>
        /// <param name="metadati">lista metadati da cui fare riferimento nella ricerca</param>
        /// <param name="offsetRecord">TOP N dei record partenza</param>
        /// <param name="topViewRecord">TOP N dei record visibili</param>
        /// <returns>string JSON</returns>
        public string SDK_GetRicercaDocumentiByMetadati(string username, string password, string ditta, string codiceLinguaISO,
            string tipoQuery, int idCategoria, List<MetadatiJson> metadati, int offsetRecord, int? topViewRecord)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // The same ordering rule as in SDK_GetRicercaCategoriaByMetadati applies. The null
                // or empty test on tipoQuery must come before ToLower, and any casing of "and" or
                // "or" is accepted and forwarded unchanged.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) || string.IsNullOrEmpty(tipoQuery) || idCategoria == 0 ||
                    (tipoQuery.ToLower() != "and" && tipoQuery.ToLower() != "or") || metadati == null || metadati.Count == 0 || offsetRecord < 0)
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori e/o il formato non è corretto";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                } 

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    // Both idCategoria and the metadati list take part in this search. This is
                    // unlike SDK_GetRicercaCategoriaByMetadati, which takes no category.
                    return businessBfile.GetRicercaDocumentiByFilterMetadati(tipoQuery, idCategoria, metadati, offsetRecord, topViewRecord);
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere la lista documenti da una categoria
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="idCategoria">id categoria di riferimento</param>
        /// <param name="offsetRecord">TOP N dei record partenza</param>
        /// <param name="topViewRecord">TOP N dei record visibili</param>
        /// <returns>string JSON</returns>
        public string SDK_GetRicercaByCategoria(string username, string password, string ditta, string codiceLinguaISO, int idCategoria, int offsetRecord, int? topViewRecord)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // Here only the category and a non-negative offset are required. topViewRecord is
                // passed through unchecked, null included.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) || idCategoria == 0 || 
                    offsetRecord < 0)
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori e/o il formato non è corretto";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                } 

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    // This lists a category's documents with no text, attribute or metadata
                    // filter.
                    return businessBfile.GetRicercaByCategoria(idCategoria, offsetRecord, topViewRecord);
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere il documento corrispondente all'id passato (uno alla volta, scaricamento sequenziale da tenere conto delle 
        /// statistiche su bfile)
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="idCategoria">id categoria di riferimento</param>
        /// <param name="idDocumento">id documento chiesto</param>
        /// <returns>string JSON</returns>
        public string SDK_GetDocumento(string username, string password, string ditta, string codiceLinguaISO, int idCategoria, int idDocumento)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // Both ids must be non-zero. Unlike the search methods, this error text does not
                // mention format.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) || idCategoria == 0 || idDocumento == 0)
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                } 

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    bool contenuto = true;
                    // contenuto true is the only difference from SDK_GetDatiDocumento, which makes
                    // the same call with false. Here the document content is requested, not just
                    // its data.
                    return businessBfile.GetDocumento(idCategoria, idDocumento, ditta, contenuto);
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere il metadato scaricato del documento
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="idCategoria">id categoria di riferimento</param>
        /// <param name="idDocumento">id documento chiesto</param>
        /// <returns>string JSON</returns>
        public string SDK_GetDatiDocumento(string username, string password, string ditta, string codiceLinguaISO, int idCategoria, int idDocumento)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // The same rule as SDK_GetDocumento applies: a 0 in either id stops the request
                // before login.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) || idCategoria == 0 || idDocumento == 0)
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                } 

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    bool contenuto = false;
                    // contenuto false gives the document's data without its content. The arguments
                    // are otherwise identical to SDK_GetDocumento.
                    return businessBfile.GetDocumento(idCategoria, idDocumento, ditta, contenuto);
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per ottenere l'id categoria di upload disponibile
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <returns>string JSON</returns>
        public string SDK_GetValoreCategoriaUpload(string username, string password, string codiceLinguaISO, string ditta)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta))
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                } 

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    // This is available to any caller who passes Login. It takes no other input.
                    return businessBfile.GetValoreCategoriaUpload();
                }

                return messageError;
            }
        }

        /// <summary>
        /// Metodo per invio file da caricare su bfile
        /// </summary>
        /// <param name="username">username Bfile del cliente</param>
        /// <param name="password">password Bfile del cliente</param>
        /// <param name="ditta">nome ditta (database)</param>
        /// <param name="codiceLinguaISO">codice lingua ISO</param>
        /// <param name="nomeFileOriginale">nome del file che verrà caricato in Bfile</param>
        /// <param name="note">note opzionale</param>
        /// <param name="base64FileContent">contenuto del file in formato base64</param>
        /// <returns>string JSON</returns>
        public string SDK_SetFileUpload(string username, string password, string ditta, string codiceLinguaISO, string nomeFileOriginale, string note, string base64FileContent)
        {
            using (BFile businessBfile = new BFile())
            {
                string messageError;
                // note is the only optional field and may be null or empty. The file name and the
                // base64 content must both be present.
                if (string.IsNullOrEmpty(username) || string.IsNullOrEmpty(password) || string.IsNullOrEmpty(ditta) || string.IsNullOrEmpty(nomeFileOriginale)
                    || string.IsNullOrEmpty(base64FileContent))
                {
                    using (MessageJson message = new MessageJson())
                    {
                        message.status = "failed";
                        message.message = "tutti i campi sono obbligatori";

                        return businessBfile.JsonSerialize(enumTipoOggettoJson.Type_Messaggio, message);
                    }
                } 

                if (businessBfile.Login(username, password, ditta, out messageError))
                {
                    // base64FileContent is passed on as received. This method only checks that it
                    // is non-empty, not that it decodes.
                    return businessBfile.SetFileUpload(nomeFileOriginale, note, base64FileContent);
                }

                return messageError;
            }
        }
    }
}

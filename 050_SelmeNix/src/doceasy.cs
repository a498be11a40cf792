/*
 * Uploads archived documents and electronic invoices to a remote document archive over a JSON web
 * API, and writes the remote ids and states it reads back into the local document records. The
 * batch entry points (sending documents, sending invoices, checking states, aligning records)
 * first call LoadConfiguration for a company code. That call fills the instance properties: URL,
 * credentials, tax number and token. They then call LoginApiDocEasy, whose auth code is handed to
 * each upload or read helper, and each helper picks its header scheme from it: a value starting
 * with "APIKEY|" is split into key headers, and anything else goes into an Authentication header.
 * Results come back as bool returns plus accumulated ref or out message strings, and batch
 * progress is raised through the OnElaborazioneStato event. Because the settings live on the
 * instance, a reused object keeps values from an earlier company unless the next load overwrites
 * them.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using WelreNia.Json;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Lanveren.BusinessObject.Utilities;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace SelmeNix
{
	/// <summary>
	/// Keeps one company's connection settings as instance state, so each batch entry point reloads
	/// them before logging in. The per-document helpers work from the auth code they are given and
	/// read only the base URL from the instance.
	/// </summary>
	public class doceasy
	{
		/// <summary>
		/// Company tax number copied from the company master record. It becomes the last "|"
		/// segment of an API-key token and the path segment of the client-switch call made after a
		/// password login.
		/// </summary>
		private string PartitaIvaCliente
		{
			get;
			set;
		}

		/// <summary>
		/// Company code of the last load. LoadConfiguration hashes it with MD5 to name the
		/// per-company cached key file.
		/// </summary>
		private string CodiceDitta
		{
			get;
			set;
		}

		/// <summary>
		/// Base address that every endpoint path is appended to by plain string concatenation, so a
		/// trailing slash here gives a double slash in every request.
		/// </summary>
		private string UrlApiDocEasy
		{
			get;
			set;
		}

		/// <summary>
		/// Login name used both by the password login and by DocEasyGetApiKey, which refuses to run
		/// while it is null.
		/// </summary>
		private string UserApiDocEasy
		{
			get;
			set;
		}

		/// <summary>
		/// Password paired with UserApiDocEasy. It is sent in the login body and in the key-fetch
		/// body, and must also be non-null for DocEasyGetApiKey.
		/// </summary>
		private string PwdApiDocEasy
		{
			get;
			set;
		}

		private string ApiKey
		{
			get;
			set;
		}

		private string ApiSecret
		{
			get;
			set;
		}

		/// <summary>
		/// When not null, LoginApiDocEasy returns this value as the auth code without any network
		/// call. It is built either from the company's stored key and secret or from the cached key
		/// file, in the form "APIKEY|key|secret|taxnumber".
		/// </summary>
		private string Token
		{
			get;
			set;
		}
        /// <summary>
        /// Starts false and is only ever set to true in the shown code: by the customization
        /// parameter, or after a token is built from the company settings. While true,
        /// LoadConfiguration skips the cached-key-file step, and on a reused instance it stays on
        /// for later loads.
        /// </summary>
        private bool DisabilitaLoginApiKey = false ;
        /// <summary>
        /// Starts true and is switched off only when the customization parameter reads "N".
        /// DocEasy_CheckStatoFattureDocEasy uses it to choose between the two update methods for
        /// invoices archived with type "M". Like the flag above, nothing in the shown code sets it
        /// back.
        /// </summary>
        private bool AbilitaControlloFattureBusiness = true;


		/// <summary>
		/// Reads all settings for the given company into the instance properties and, where it can,
		/// prepares Token so that LoginApiDocEasy can skip the password login. The order of the
		/// steps matters. The tax number must be read before any token is built, because it becomes
		/// the token's last segment. DisabilitaLoginApiKey must be settled before the cached-key
		/// step decides whether to run.
		/// </summary>
		private void LoadConfiguration(string codiceDittaImprInf)
		{
			// The company code is set on every load, and the other settings are overwritten only
			// when their conditions hold, so a reused instance can keep earlier values.
			this.CodiceDitta = codiceDittaImprInf;
			// Without a parameters record for the company nothing else is read, so URL,
			// credentials and Token keep whatever a previous load left, which is null on a fresh
			// instance.
			ClsFE_Parametri identificativoSdi = ClsFE_Parametri.GetByPk(codiceDittaImprInf);
			if (identificativoSdi != null)
			{
				string valoreParametro;
        
				// The master record is disposed by the using block as soon as the tax number is
				// copied. A missing record leaves PartitaIvaCliente unchanged.
				using (ClsASZalveNixAnagrafiDitte cls = ClsASZalveNixAnagrafiDitte.GetByPk(codiceDittaImprInf))
				{
					if (cls != null)
					{
						this.PartitaIvaCliente = cls.TitContab_PartitaIva;
					}
				}
				// User, password and URL are taken only as a set: all three must be non-null,
				// though empty strings still pass this test. The URL getter is called a second
				// time for the assignment.
				if (identificativoSdi.UtenteDocEasyApi != null && identificativoSdi.PasswordDocEasyApi != null && ClsParametri.getUrlWsDocEasyApi() != null)
				{
					this.UserApiDocEasy = identificativoSdi.UtenteDocEasyApi;
					this.PwdApiDocEasy = identificativoSdi.PasswordDocEasyApi;
					this.UrlApiDocEasy =ClsParametri.getUrlWsDocEasyApi();
				}
				// The ternary yields false when GetValore finds no value. Otherwise the value must
				// trim and upper-case to "S", so " s " turns key login off while "Si" does not.
				// The lookup uses the framework's current company code and login, not the
				// codiceDittaImprInf argument.
				if ((!ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.DISABILITA_ACCESSO_DOCEASY_APIKEY, ClsFramework.CodiceDitta, ClsFramework.Login, out valoreParametro)
					? false
					: valoreParametro != null && valoreParametro.Trim().Length > 0
						&& valoreParametro.Trim().ToUpper() == "S"))
				{
					this.DisabilitaLoginApiKey = true;
				}
				// Same pattern as the parameter above: only a value that trims to "N", in any
				// case, turns the invoice check off. A missing or different value leaves the
				// current setting, which is true on a fresh instance.
				if ((!ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_CONTROLLO_DOCEASY_BUSINESS_IMP_MANUALI, ClsFramework.CodiceDitta, ClsFramework.Login, out valoreParametro)
					? false
					: valoreParametro != null && valoreParametro.Trim().Length > 0
						&& valoreParametro.Trim().ToUpper() == "N"))
				{
					this.AbilitaControlloFattureBusiness = false;
				}
				// Builds the token straight from the company's stored key and secret when the
				// three remote settings are non-empty and key login is not disabled. Example: key
				// "K1", secret "S1" and tax number "123" give "APIKEY|K1|S1|123". A null tax
				// number is concatenated as empty, which leaves a trailing "|".
				if (!String.IsNullOrEmpty(identificativoSdi.DocEasyUrlApi)
					&& !String.IsNullOrEmpty(identificativoSdi.DocEasyApiKey)
					&& !String.IsNullOrEmpty(identificativoSdi.DocEasyApiSecret) 
					&& !this.DisabilitaLoginApiKey)
				{
					this.Token = String.Concat("APIKEY|", identificativoSdi.DocEasyApiKey, "|", identificativoSdi.DocEasyApiSecret, "|", this.PartitaIvaCliente);
					// Setting the flag here makes the cached-key step below skip, so key settings
					// stored for the company take precedence over the key file.
					this.DisabilitaLoginApiKey = true;
				}
				// Falls back to the cached key file only when a URL is configured, no token came
				// from the company settings and the parameter did not block key login.
				if (ClsParametri.getUrlWsDocEasyApi() != null &&  !this.DisabilitaLoginApiKey)
				{
					bool ambienteTest = false;
					// Test-environment endpoints are chosen when the configured URL, lower-cased,
					// contains a fixed test host name. This flag is passed through to
					// DocEasyGetApiKey.
					if (ClsParametri.getUrlWsDocEasyApi().ToLower().Contains("webapi.de.aliasgrouplab.it"))
					{
						ambienteTest = true;
					}
					// One cache file per company: the MD5 of the company code followed by
					// "_ApiKey.txt". LeggiParametriApiKey places it in the local user folder.
					string nomeUnivocoApiKey = String.Concat(ClsSecurity.CreateMD5(this.CodiceDitta), "_ApiKey.txt");
					string token;
					string errApiKey;
					// On success Token is replaced even by a null value. That happens when no file
					// exists and the key fetch succeeds while the tax number is null. A null Token
					// makes LoginApiDocEasy fall back to the username and password.
					if (this.LeggiParametriApiKey(ambienteTest, nomeUnivocoApiKey, out token, out errApiKey))
					{
						this.Token = token;
					}
				}
			}
		}
     

        #region "Eventi"
        /// <summary>
        /// Raised during DocEasy_InvioDocumenti once per processed document and once for each
        /// problem logged. Each raise carries the batch total, the processed count and a one-line
        /// description.
        /// </summary>
        public event EventHandler<EventArgsElaborazione> OnElaborazioneStato;
        #endregion
    
        /// <summary>
        /// Raises the progress event with a null sender; nothing happens when no handler is
        /// attached.
        /// </summary>
        public void UpdateStatusBar(int _TotaleDaElaborare, int _NumeroElaborati, string _DescrizioneFase)
        {
            // The handler is copied to a local first, so a handler removed between the null check
            // and the call cannot cause a null invocation.
            EventHandler<EventArgsElaborazione> onElaborazioneStato = this.OnElaborazioneStato;
            if (onElaborazioneStato != null)
            {
                onElaborazioneStato(null, new EventArgsElaborazione(_TotaleDaElaborare, _NumeroElaborati, _DescrizioneFase));
            }
        }

        /// <summary>
        /// Uploads a batch of archived documents. The remote endpoint is chosen from the batch
        /// document type's class code (active invoices, passive invoices, fiscal books) or from its
        /// LUL flag, and each new remote id is recorded on the local document. Documents that
        /// cannot be sent are either skipped with a note in logScarti or removed from the batch.
        /// Download failures and a failed login go to errore. Returns true only when errore is
        /// empty at the end; because errore is appended to and never cleared here, text passed in
        /// already makes the result false.
        /// </summary>
        public bool DocEasy_InvioDocumenti(List<Documento> ListDocumenti, TestaTipoDocumento tipoDocAssociatoLotto, ref int numeroDocumentiInviati, string codiceDittaImprInf, ref string errore, ref string logScarti)
        {
            logScarti = "";
            numeroDocumentiInviati = 0;
            string authCode = null;
            string messaggio = null;
            int totaleDocumenti = 0;
            int numeroElaborati = 0;
            try
            {
                // Configuration must be loaded before the login, which reads Token, URL and
                // credentials from the instance.
                this.LoadConfiguration(codiceDittaImprInf);
                if (this.LoginApiDocEasy(out authCode, out messaggio))
                {
                    //Per ogni Categoria che viene elaborata cambia anche l'elenco dei campi metadati 
                    Dictionary<int, string> elencoCampiAssociatiByCategoria = new Dictionary<int, string>();
                    //Raggruppa la lista dei documenti da elaborare in ordine per Categoria
                    List<Documento> listaDocumentiOrdinatiPerCategoria = ListDocumenti.OrderBy(o => o.idCategoria).ToList();
                    // Total used as the progress denominator. Every document counts toward
                    // numeroElaborati, whether it is sent or skipped.
                    totaleDocumenti = listaDocumentiOrdinatiPerCategoria.Count();
                    // The -1 sentinels make the first document always trigger a metadata-field
                    // lookup, unless its category id is itself -1.
                    int idCategoriaSuCuiMiTrovo = -1;
                    int idDocumentoDaTrattare = -1;
                    foreach (Documento documentoInLista in listaDocumentiOrdinatiPerCategoria)
                    {
                        // Because the list is sorted by category, the field list is fetched once
                        // per distinct category. For example, categories [3,1,3] become [1,3,3]
                        // and need two lookups instead of three.
                        if (documentoInLista.idCategoria != idCategoriaSuCuiMiTrovo)
                        {
                            //Significa che la categoria è cambiata
                            idCategoriaSuCuiMiTrovo = documentoInLista.idCategoria;
                            elencoCampiAssociatiByCategoria = new Dictionary<int, string>();
                            //e quindi ho bisogno dell'elenco campi metadati
                            elencoCampiAssociatiByCategoria = CorpoTipoDocumento.getElencoCampiAssociatiByCategoriaByDocumentoDocEasy(idCategoriaSuCuiMiTrovo, tipoDocAssociatoLotto.Codice);
                        }

                        idDocumentoDaTrattare = documentoInLista.idDocumento;
                        // The document is opened with the flag false and disposed at the end of
                        // each pass, including passes left early with continue.
                        using (ClsDocumento _DocumentoArchiviare = ClsDocumento.GetDocumentoById(idCategoriaSuCuiMiTrovo, idDocumentoDaTrattare, false))
                        {
                            string nomeFileOriginale = _DocumentoArchiviare.GetNomeFileOriginale();
                            string estensioneFile = _DocumentoArchiviare.getExtensionFile();
                            bool isFirmato = _DocumentoArchiviare.IsFirmato;
                            bool isFE = _DocumentoArchiviare.IsFE;
                            bool isFEPassiva = _DocumentoArchiviare.IsFEPassiva;

                            // Counted before any skip check, so the progress count reaches the
                            // total even when documents are skipped.
                            numeroElaborati++;
                            UpdateStatusBar(totaleDocumenti, numeroElaborati, String.Format("In elaborazione: {0}", nomeFileOriginale)); 
                            
                            string filePath = "";
                            bool esito = false;
                            bool fattura_inviata = false;
                            // Signed documents are downloaded as their signed copy, to a different
                            // temporary path than unsigned ones.
                            if (!isFirmato)
                            {
                                esito = _DocumentoArchiviare.DowloadFile();
                                filePath = _DocumentoArchiviare.PathCompletoFileDowload;
                            }
                            else
                            {
                                esito = _DocumentoArchiviare.DowloadFileFirmato();
                                filePath = _DocumentoArchiviare.PathCompletoFileDowloadFirmato;
                            }

                            // The temporary file's own name, used when the PDF naming helper keeps
                            // the server-side name.
                            string nomeFileUploadSenzaPath = System.IO.Path.GetFileName(filePath);
                            // A failed download is reported in errore rather than logScarti, so it
                            // makes the whole method return false. The document is then removed
                            // from the batch further down.
                            if (esito)
                            {
                                // The whole file is read into memory and base64-encoded once, then
                                // reused by whichever upload runs.
                                string contentFileBase64 = Convert.ToBase64String(File.ReadAllBytes(filePath));
                                string idDocEasy = null;

                                //Prima di inviare a doceasy verifico che non ci sia gia un id doceasy nella categoria.
                                ValoriCorpoDocumento ValoreCorpoDoceasy = _DocumentoArchiviare.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID oggetto doceasy"));
                                if (ValoreCorpoDoceasy != null)
                                {
                                    string idOggettoDoceasy = ValoreCorpoDoceasy.Valore.Trim();
                                    // Only a value that parses to a positive integer counts as
                                    // already uploaded: "1234" skips the document, while "0",
                                    // blank or non-numeric text lets it be sent again. The
                                    // continue leaves the loop body before the batch-removal step,
                                    // so skipped documents stay in the batch.
                                    if (int.TryParse(idOggettoDoceasy, out int convertIdOggettoDoceasy) && convertIdOggettoDoceasy > 0)
                                    {
                                        messaggio = String.Format("Attenzione! Il documento {0} non verrà inviato perchè già elaborato in DocEasy. ID Doceasy: {1} ID Documento: {2} ID Categoria: {3}", nomeFileOriginale, idOggettoDoceasy, _DocumentoArchiviare.IdDocumento.Value, idCategoriaSuCuiMiTrovo) + Environment.NewLine;
                                        logScarti += messaggio;
                                        UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", "")); 
                                        continue;
                                    }
                                }

                                string nomeFileConEstensione;
                                // The class code is compared upper-cased, and a null code matches
                                // no case. An unmatched code leaves the switch without any upload,
                                // so only the LUL block below can still send the document.
                                switch (tipoDocAssociatoLotto.ClasseDocumentaleDocEasy?.ToUpper())
                                {
                                    // Both class codes go to the active-invoice endpoint.
                                    case "FDATT":
                                    case "NCRED":
                                        #region UploadDocumentoAttivo
                                        //Recupero il nome file Come deve venire inviato a Doceasy
                                        nomeFileConEstensione = this.GetNomeFileFirmato(nomeFileOriginale, isFirmato);
                                        // Only documents flagged as electronic invoices are
                                        // uploaded here. Any other document is noted in logScarti
                                        // and skipped with continue, which also keeps it in the
                                        // batch.
                                        if (isFE)
                                        {
                                            // Uploaded with the archived flag set to true,
                                            // whatever the document's own state.
                                            if (this.UploadDocumentoAttivo(authCode, nomeFileConEstensione, contentFileBase64, true, out idDocEasy, out messaggio))
                                            {
                                                fattura_inviata = true;
                                                ClsFE_Consolle _FE_Consolle = new ClsFE_Consolle();
                                                // The console record found by category and document
                                                // id supplies the record id whose notices are
                                                // attached below.
                                                int? idRecord = _FE_Consolle.GetByPkDocumento(_DocumentoArchiviare.IdCategoria.Value,_DocumentoArchiviare.IdDocumento.Value).ID_Record;
                                                // Each notice with non-empty XML is sent as an
                                                // attachment to the remote id just returned by the
                                                // upload; notices with empty XML are passed over
                                                // silently.
                                                ClsFE_Consolle_Notifiche_Collection listaNotifiche = ClsFE_Consolle_Notifiche.GetNotificheSdiByIdRecord(idRecord.Value);
                                                if (listaNotifiche != null && listaNotifiche.Count > 0)
                                                {
                                                    foreach (ClsFE_Consolle_Notifiche NotificaSdi in listaNotifiche)
                                                    {
                                                        if (!string.IsNullOrEmpty(NotificaSdi.FileXml))
                                                        {
                                                            int codiceCategoria = NotificaSdi.CodiceCategoria.Value;
                                                            int chiaveRecordCategoria = NotificaSdi.ChiaveRecordCategoria.Value;
                                                            using (ClsDocumento documentoAssociato = ClsDocumento.GetDocumentoById(codiceCategoria, chiaveRecordCategoria,false))
                                                            {
                                                                // The notice XML is turned into bytes with UTF-8
                                                                // encoding before base64.
                                                                string contentFileNotificaBase64 = Convert.ToBase64String(Encoding.UTF8.GetBytes(NotificaSdi.FileXml));
                                                                // The upload name comes from the notice's own
                                                                // archived document, not from the invoice.
                                                                string nomeFile = documentoAssociato.GetNomeFileOriginale();
                                                                // A name whose extension is not .xml, in any case,
                                                                // has it replaced: "notice.p7m" becomes
                                                                // "notice.xml". A name without a dot is sent
                                                                // unchanged.
                                                                int idxEstensione = nomeFile.LastIndexOf("."); 
                                                                if (idxEstensione >= 0 && nomeFile.Substring(idxEstensione).Trim().ToUpper() != ".xml".ToUpper())
                                                                {
                                                                    nomeFileConEstensione += ".xml";
                                                                    nomeFile = nomeFile.Substring(0, idxEstensione) + ".xml";
                                                                }
                                                                // A failed notice upload is only logged. The invoice
                                                                // itself was already uploaded, so fattura_inviata
                                                                // stays true and the document stays in the batch.
                                                                if (!this.UploadDocumentoAttivoNotificaSdi(authCode, idDocEasy, nomeFile, contentFileNotificaBase64, true, out messaggio))
                                                                {
                                                                    messaggio = String.Format("Attenzione! La notifica Sdi {0} associata al documento {1} non è stata inviata. Risposta del server: {2}", nomeFile, nomeFileOriginale, messaggio) + Environment.NewLine;
                                                                    logScarti += messaggio;
                                                                    UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", "") );
                                                                }
                                                            }
                                                        }
                                                    }
                                                }
                                            }
                                        }
                                        else
                                        {
                                            nomeFileConEstensione = this.GetNomeFileDocumentoPdf(nomeFileUploadSenzaPath, nomeFileOriginale, estensioneFile, isFE, isFirmato);
                                            messaggio = String.Format("Attenzione! Il documento {0} non verrà inviato a Doceasy perchè non è nel formato Fattura Elettronica (xml). ID Documento: {1} ID Categoria: {2}", nomeFileOriginale, _DocumentoArchiviare.IdDocumento.Value, idCategoriaSuCuiMiTrovo) + Environment.NewLine;
                                            logScarti += messaggio;
                                            UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", "") );
                                            continue;
                                        }

                                        break;
                                    #endregion
                                    // Both class codes go to the passive-document endpoint.
                                    case "FDPASS":
                                    case "NDEB":
                                        #region UploadDocumentoPassivo
                                        //Recupero il nome file Come deve venire inviato a Doceasy
                                        if (_DocumentoArchiviare.IsXmlFirmato)
                                        {
                                            nomeFileConEstensione = nomeFileOriginale;
                                        }
                                        else
                                        {
                                            nomeFileConEstensione = this.GetNomeFileFirmato(nomeFileOriginale, isFirmato);
                                        }
                                        // Only documents flagged as passive electronic invoices
                                        // are uploaded. The rest are noted and skipped with
                                        // continue, staying in the batch.
                                        if (isFEPassiva)
                                        {
                                            if (this.UploadDocumentoPassivo(authCode, nomeFileConEstensione, contentFileBase64, true, out idDocEasy, out messaggio))
                                            {
                                                fattura_inviata = true;
                                            }
                                        }
                                        else
                                        {
                                            nomeFileConEstensione = this.GetNomeFileDocumentoPdf(nomeFileUploadSenzaPath, nomeFileOriginale, estensioneFile, isFEPassiva, isFirmato);
                                            messaggio = String.Format("Attenzione! Il documento {0} non verrà inviato a Doceasy perchè non è nel formato Fattura Elettronica (xml). ID Documento: {1} ID Categoria: {2}", nomeFileOriginale, _DocumentoArchiviare.IdDocumento.Value, idCategoriaSuCuiMiTrovo) + Environment.NewLine;
                                            logScarti += messaggio;
                                            UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", "") );    
                                            continue;
                                        }
                                        break;
                                    #endregion
                                    // Fiscal-book upload: the period comes from the category's
                                    // metadata fields named "periododal" and "periodoal".
                                    case "LBFISC":
                                        #region UploadLibroFiscale
                                        DateTime? periodoDal = null;
                                        DateTime? periodoAl = null;
                                        object valoreTrovato = null;
                                        nomeFileConEstensione = this.GetNomeFileDocumentoPdf(nomeFileUploadSenzaPath, nomeFileOriginale, estensioneFile, isFE, isFirmato);
                                        // Field names are matched case-insensitively against the
                                        // field list loaded for this category. A field that is
                                        // absent, or has no value on the document, leaves
                                        // valoreTrovato null.
                                        this.LeggicampiMetadati(_DocumentoArchiviare, elencoCampiAssociatiByCategoria, "periododal", out valoreTrovato);
                                        if (valoreTrovato != null)
                                        {
                                            // The stored text is converted with the current
                                            // culture. A value that cannot be parsed throws, and
                                            // the outer catch turns that into a failed batch with
                                            // errore set to the exception text.
                                            periodoDal = Convert.ToDateTime(valoreTrovato);
                                        }
                                        this.LeggicampiMetadati(_DocumentoArchiviare, elencoCampiAssociatiByCategoria, "periodoal", out valoreTrovato);
                                        if (valoreTrovato != null)
                                        {
                                            periodoAl = Convert.ToDateTime(valoreTrovato);
                                        }
                                        // Both dates are required. Otherwise the document is noted
                                        // and skipped with continue, staying in the batch.
                                        if (periodoDal != null && periodoAl != null)
                                        {
                                            // The type sent is always the literal "LBFISC",
                                            // matching the case label.
                                            if (this.UploadLibroFiscale(authCode, "LBFISC", Convert.ToDateTime(periodoDal), Convert.ToDateTime(periodoAl), contentFileBase64, nomeFileConEstensione, out idDocEasy, out messaggio))
                                            {
                                                fattura_inviata = true;
                                            }
                                        }
                                        else
                                        {
                                            messaggio = String.Format("Attenzione! Il documento {0} non verrà inviato per un errore nell'estrazione dei dati utili all'invio. ID Documento: {1} ID Categoria: {2} Campi 'Periodo dal' e 'Periodo al' non valorizzati", nomeFileOriginale, _DocumentoArchiviare.IdDocumento.Value, idCategoriaSuCuiMiTrovo) + Environment.NewLine;
                                            logScarti += messaggio;
                                            UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", "") );    
                                            continue;
                                        }
                                        break;
                                    #endregion
                                }

                                // This block runs after the switch whatever the class code was.
                                // Its upload result also sets fattura_inviata and idDocEasy.
                                if (tipoDocAssociatoLotto.LUL) //non dovrebbe essere possibile assegnare categorie di tipo LUL e FE
                                {
                                    #region UploadLUL
                                    string codiceFiscaleDipendente = null;
                                    string cognomeDipendente = null;
                                    string nomeDipendente = null;
                                    DateTime? periodoDal = null;
                                    DateTime? periodoAl = null;
                                    object valoreTrovato = null;
                                    // The naming helper receives the FE and signed flags, so the
                                    // name is chosen the same way as for the fiscal book.
                                    nomeFileConEstensione = this.GetNomeFileDocumentoPdf(nomeFileUploadSenzaPath, nomeFileOriginale, estensioneFile, isFE, isFirmato);
                                    // Five metadata fields are read in turn. Each stays null when
                                    // the category has no field of that name or the document has
                                    // no value for it.
                                    this.LeggicampiMetadati(_DocumentoArchiviare, elencoCampiAssociatiByCategoria, "dipendentecf", out valoreTrovato);
                                    if (valoreTrovato != null)
                                    {
                                        codiceFiscaleDipendente = Convert.ToString(valoreTrovato);
                                    }
                                    this.LeggicampiMetadati(_DocumentoArchiviare, elencoCampiAssociatiByCategoria, "cognomedipendente", out valoreTrovato);
                                    if (valoreTrovato != null)
                                    {
                                        cognomeDipendente = Convert.ToString(valoreTrovato);
                                    }
                                    this.LeggicampiMetadati(_DocumentoArchiviare, elencoCampiAssociatiByCategoria, "nomedipendente", out valoreTrovato);
                                    if (valoreTrovato != null)
                                    {
                                        nomeDipendente = Convert.ToString(valoreTrovato);
                                    }
                                    this.LeggicampiMetadati(_DocumentoArchiviare, elencoCampiAssociatiByCategoria, "periododal", out valoreTrovato);
                                    if (valoreTrovato != null)
                                    {
                                        periodoDal = Convert.ToDateTime(valoreTrovato);
                                    }
                                    this.LeggicampiMetadati(_DocumentoArchiviare, elencoCampiAssociatiByCategoria, "periodoal", out valoreTrovato);
                                    if (valoreTrovato != null)
                                    {
                                        periodoAl = Convert.ToDateTime(valoreTrovato);
                                    }
                                    // All five values must be present. Unlike the fiscal-book path
                                    // there is no continue here. Unless an upload in the switch
                                    // already succeeded, a missing value also reaches the "not
                                    // sent" branch below, which logs a second message and removes
                                    // the document from the batch.
                                    if (codiceFiscaleDipendente != null && cognomeDipendente != null && nomeDipendente != null && periodoDal != null && periodoAl != null)
                                    {
                                        if (this.UploadLUL(authCode, codiceFiscaleDipendente, cognomeDipendente, nomeDipendente, Convert.ToDateTime(periodoDal), Convert.ToDateTime(periodoAl), contentFileBase64, nomeFileConEstensione, out idDocEasy, out messaggio))
                                        {
                                            fattura_inviata = true;
                                        }
                                    }
                                    else
                                    {
                                        messaggio = String.Format("Attenzione! Il documento {0} non verrà inviato per un errore nell'estrazione dei dati utili all'invio. ID Documento: {1} ID Categoria: {2} Campi 'C.F. Dipendente', 'Cognome dipendente', 'Nome dipendente', 'Periodo dal' e 'Periodo al' devono essere tutti valorizzati", nomeFileOriginale, _DocumentoArchiviare.IdDocumento.Value, idCategoriaSuCuiMiTrovo) + Environment.NewLine;
                                        logScarti += messaggio;
                                        UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", "") );    
                                    }
                                    #endregion
                                }

                                // On success the counter grows and the local record gets the new
                                // remote id. The state passed is empty, with state deletion off
                                // and state update on.
                                if (fattura_inviata)
                                {
                                    numeroDocumentiInviati++;
                                    string statoAttuale = "";
                                    bool eliminaStatoSeConfigurato = false;
                                    bool aggiornaStatoSeConfigurato = true;
                                    _DocumentoArchiviare.AggiornaDocEasy(statoAttuale, idDocEasy, eliminaStatoSeConfigurato, aggiornaStatoSeConfigurato, ref messaggio);
                                }
                                else
                                {
                                    // messaggio carries the error text returned by the last upload
                                    // helper that ran, so the server's reason appears in the log
                                    // line.
                                    messaggio = String.Format("Attenzione! Il documento {0} non è stato inviato causa errore. Risposta del server: {1}", nomeFileOriginale, messaggio) + Environment.NewLine;
                                    logScarti += messaggio;
                                    UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", "") );    
                                }
                                //cancello il file temporaneo
                                ClsGestoreFiles.DeleteFile(filePath, false);
                            }
                            else
                            {
                                // Download failures go to errore with the document and category
                                // ids, which makes the method's result false.
                                messaggio = String.Format("Errore nella copia locale del documento {0}. ID Documento: {1} ID Categoria: {2}", nomeFileOriginale, _DocumentoArchiviare.IdDocumento.Value, _DocumentoArchiviare.IdCategoria) + Environment.NewLine;
                                errore += messaggio;
                                UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", ""));
                            }

                            // Documents that were not uploaded, including failed downloads, have
                            // every batch body row for their category and document id deleted, so
                            // the batch no longer lists them.
                            if (!fattura_inviata)
                                {
                                    //se il documento non è stato caricato lo rimuovo dal lotto
                                    int idCategoria = _DocumentoArchiviare.IdCategoria.Value;
                                    int idDocumento = _DocumentoArchiviare.IdDocumento.Value;
                                    List<ClsASLottiCorpo> ListaCorpi = ClsASLottiCorpo.GetByCategoriaDocumento(idCategoria, idDocumento);
                                    foreach (ClsASLottiCorpo _corpo in ListaCorpi)
                                    {
                                        _corpo.Delete();
                                    }
                                    messaggio = String.Format("Causa errore il documento {0} è stato rimosso dal lotto. ID Documento: {1} ID Categoria: {2}", nomeFileOriginale, _DocumentoArchiviare.IdDocumento.Value, _DocumentoArchiviare.IdCategoria) + Environment.NewLine;
                                    logScarti += messaggio;
                                    UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", "") );    
                                }
                            }
                        }
                    }
                    else
                    {
                        // The login failure message includes the URL and the user name, plus the
                        // text returned by the login.
                        messaggio = String.Format("Attenzione! Errore nel collegamento con le Api di Doceasy. Indirizzo utilizzato: {0} Utente: {1} Exception: {2}", this.UrlApiDocEasy, this.UserApiDocEasy, messaggio) + Environment.NewLine;
                        errore += messaggio;
                        UpdateStatusBar(totaleDocumenti, numeroElaborati, messaggio.Replace("\r", "").Replace("\n", "") );    
                    }
                // True only when no error text accumulated; notes in logScarti do not affect the
                // result.
                return String.IsNullOrEmpty(errore);
            }
            catch (System.Exception ex)
            {
                // Any exception ends the whole batch. errore is replaced by the exception text,
                // while numeroDocumentiInviati and logScarti keep what had been reached.
                errore = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Metodo che restituisce il nome del file Pdf da uploadare che varia in base al tipo di documento
        /// </summary>
        /// <param name="nomeFileArchiviare">Nome file sul server; mentre nomeFileOriginale è il nome inserito dall'utente.</param>
        /// <param name="nomeFileOriginale"></param>
        /// <param name="estensioneFileArchiviare"></param>
        /// <param name="bFileFattElettr"></param>
        /// <param name="bfirmato"></param>
        /// <returns></returns>
        private string GetNomeFileDocumentoPdf(string nomeFileArchiviare, string nomeFileOriginale, string estensioneFileArchiviare, bool bFileFattElettr, bool bfirmato)
        {
            // Defaults to the temporary file's name.
            string nomeFileUploadare = nomeFileArchiviare;
            if (!bFileFattElettr)
            {
                // Only non-FE, unsigned files whose stored extension is .p7m or .tsd, in any case,
                // are sent under the user's original name. Example: stored extension ".P7M",
                // unsigned and not FE gives the original name, while the same file flagged as
                // signed keeps the temporary name.
                if (!bfirmato & (estensioneFileArchiviare.ToUpper() == ".p7m".ToUpper() || estensioneFileArchiviare.ToUpper() == ".tsd".ToUpper()))
                {
                    nomeFileUploadare = nomeFileOriginale;
                }
            }
            return nomeFileUploadare;
        }
        /// <summary>
        /// Metodo che aggiunge l'estensione .p7m al nome del file originale, se non già presente
        /// </summary>
        /// <param name="nomeFileOriginale">Il nome del file Originale</param>
        /// <param name="bFileFattElettr">Indica se aggiungere l'estensione .p7m</param>
        /// <returns></returns>
        private string GetNomeFileFirmato(string nomeFileOriginale, bool bFileFattElettr)
        {
            //controllo che sia un file FE altrimenti non aggiungo altre estensioni
            if (bFileFattElettr)
            {
                // Appends ".p7m" only when the flag is true (callers pass the signed state) and
                // the name has an extension other than .p7m. So "fattura.xml" becomes
                // "fattura.xml.p7m", while "fattura.P7M" and a name with no dot are unchanged.
                int idxEstensione = nomeFileOriginale.LastIndexOf(".");
                if (idxEstensione >= 0 && nomeFileOriginale.Substring(idxEstensione).Trim().ToUpper() != ".p7m".ToUpper())
                {
                    nomeFileOriginale = nomeFileOriginale + ".p7m";
                }
            }
            return nomeFileOriginale; 
        }

        /// <summary>
        /// Finds the value of a named metadata field for one document. The dictionary maps field
        /// numbers to field names. Each entry whose name equals campoTrovare, ignoring case, is
        /// tried in turn, and the first one for which the document has a body value wins. Returns
        /// true with a null value when nothing matches; the callers look only at valoreTrovato.
        /// </summary>
        private bool LeggicampiMetadati(ClsDocumento documentoArchiviare, Dictionary<int, string> elencoCampiMetadati, string campoTrovare, out object valoreTrovato)
        {
            valoreTrovato = null;
            try
            {
                foreach (KeyValuePair<int, string> campiMetadati in elencoCampiMetadati)
                {
                    // The null-conditional ToLower makes a null field name equal only to a null
                    // search term.
                    if (campiMetadati.Value?.ToLower() == campoTrovare?.ToLower())
                    {
                        // The body value is matched by field number through CorpoCat.NumCampo, not
                        // by name.
                        ValoriCorpoDocumento ValoriCorpo = documentoArchiviare.ValoriCorpo.Find(c => c.CorpoCat.NumCampo.Equals(campiMetadati.Key));
                        if (ValoriCorpo != null)
                        {
                            valoreTrovato = ValoriCorpo.Valore;
                            break; //Appena ha una correlazione validata; esce dal loop visto che si aspetta che trovi solo un campo corrispondente al valore cercato (questo non vale per il campo categoria che potrebbero essere + di 1).
                        }
                    }
                }

                return true;
            }
            catch (System.Exception ex)
            {
                // Errors go to the shared exception handler as blocking, and the method returns
                // false with valoreTrovato null.
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Blocking, "LeggicampiMetadati");
            }
            return false;
        }

        #region FatturaElettronica

        /// <summary>
        /// Uploads electronic invoices as active documents and records their remote ids and states.
        /// For each invoice the plain XML copy is downloaded and checked by GetInfoFile, while the
        /// file actually sent is the signed copy when one was downloaded. Every problem is appended
        /// to err and the loop moves on to the next invoice. Returns true only when err ends up
        /// empty.
        /// </summary>
        public bool DocEasy_InvioFatture(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref int numeroFattureInviate, ref string err)
        {
            string estensioneDocumentoFirmatoReq = null;
            string authCode = null;
            try
            {
                // A failed login replaces err with its message and leaves numeroFattureInviate
                // unchanged.
                this.LoadConfiguration(codiceDittaImprInf);
                if (this.LoginApiDocEasy(out authCode, out err))
                {
                    // The counter is reset only after a successful login.
                    numeroFattureInviate = 0;
                    foreach (DocumentoFE docFe in ltRet)
                    {
                        string strFileName = null;
                        string fileOriginaleDocumentoFirmatoReq = null;


                        string nomeFileOriginale = docFe.NomeFileOriginario;
                        string nomeFileSenzaEstensioneFirma = null;
                        Lanveren.BusinessObject.GestoreFramework.ClsDocumento DocEasy_DocReq = ClsDocumento.GetDocumentoById(docFe.idCategoria, docFe.idDocumento,false);
                        bool esito = false;
                        // For archived, signed invoices two files are fetched: first the signed
                        // copy under the original name, then the unsigned copy under that name
                        // minus the signature extension. Example: "inv.xml.p7m" with detected
                        // extension ".p7m" yields "inv.xml". If the signed download fails, esito
                        // stays false.
                        if (docFe.IsArchiviato && DocEasy_DocReq.IsFirmato)
                        {
                            if (DocEasy_DocReq.DowloadFileFirmatoAs(nomeFileOriginale, ref fileOriginaleDocumentoFirmatoReq))
                            {
                                ClsGestoreFiles.TrovaEstensione( fileOriginaleDocumentoFirmatoReq, out estensioneDocumentoFirmatoReq);
                                // IndexOf finds the first occurrence of the extension text, so the
                                // name is cut at that point.
                                nomeFileSenzaEstensioneFirma = nomeFileOriginale.Substring(0, nomeFileOriginale.IndexOf(estensioneDocumentoFirmatoReq));
                                esito = DocEasy_DocReq.DowloadFileAs(nomeFileSenzaEstensioneFirma, ref strFileName);
                            }
                        }
                        else
                        {
                            // Unsigned or not-yet-archived invoices are downloaded once under
                            // their original name, and fileOriginaleDocumentoFirmatoReq stays
                            // null.
                            esito = DocEasy_DocReq.DowloadFileAs(nomeFileOriginale, ref strFileName);
                        }

                        if (esito)
                        {
                            string filePath = null;
                            byte[] contentFileBase64 = null;

                            bool isfatturaacquistovalid = true;
                            ClsFE_TipoDocumento tipodocFeAcq = new ClsFE_TipoDocumento();
                            // The unsigned XML is validated and its document type resolved. On
                            // failure GetInfoFile's message is left in err and this invoice gets
                            // no upload.
                            if (GetInfoFile(strFileName, ref tipodocFeAcq, ref err, isfatturaacquistovalid))
                            {
                                // The signed copy is sent when one was fetched; otherwise the
                                // plain copy is sent.
                                filePath = fileOriginaleDocumentoFirmatoReq ?? strFileName;

                                // Existence is checked with the same true flag passed to
                                // GetInfoFile. A missing file is noted and the loop continues.
                                if ( ClsGestoreFiles.EsistenzaFile(filePath, isfatturaacquistovalid))
                                {
                                    contentFileBase64 = File.ReadAllBytes(filePath);
                                }
                                else
                                {
                                    err += "Attenzione! Impossibile recuperare il file al percorso " + filePath + " Cod. Categoria: " + docFe.idCategoria + " Documento idCampo: " + docFe.idDocumento + " Consolle idRecord: " + docFe.IdRecord + Environment.NewLine;
                                    continue;
                                }

                                string contentFileBase64str = Convert.ToBase64String(contentFileBase64);
                                bool IsArchiviato = docFe.IsArchiviato;
                                string idDocEasy;
                                string erroreInvio;
                                // Sent under the original name, with the archived flag taken from
                                // the invoice.
                                if (this.UploadDocumentoAttivo(authCode, nomeFileOriginale, contentFileBase64str, IsArchiviato, out idDocEasy, out erroreInvio))
                                {
                                    ++numeroFattureInviate;
                                    // The local state label depends on the archived flag. The
                                    // delete-state and update-state flags are both true here.
                                    string statoAttuale = IsArchiviato ? "Archivio" : "DaInviare";
                                    if (!DocEasy_DocReq.AggiornaDocEasy(statoAttuale, idDocEasy, true, true, ref erroreInvio))
                                        err = err + "Attenzione! Non e' stato possibile aggiornare lo Stato di Doceasy per il documento selezionato. Cod. Categoria: " + docFe.idCategoria + " Documento idCampo: " + docFe.idDocumento + " Consolle idRecord: " + docFe.IdRecord + " Exception: " + erroreInvio + Environment.NewLine + Environment.NewLine;
                                }
                                else
                                    err = err + "Attenzione! Errore nell'invio della fattura. Cod. Categoria: " + docFe.idCategoria + " Documento idCampo:" + docFe.idDocumento + " Consolle idRecord:" + docFe.IdRecord + " Exception: " + erroreInvio + Environment.NewLine + Environment.NewLine;
                                // Both temporary files are deleted. The empty catch keeps a
                                // cleanup failure from affecting the result.
                                try
                                {
                                    ClsGestoreFiles.DeleteFile(strFileName,false);
                                    ClsGestoreFiles.DeleteFile(fileOriginaleDocumentoFirmatoReq, false);
                                }
                                catch
                                {
                                }
                            }
                        }
                        else
                            err = err + "Attenzione! Fattura non inviata. Errore nella copia del file firmato da Business File. Cod. Categoria: " + docFe.idCategoria + " Documento idCampo:" + docFe.idDocumento + " Consolle idRecord:" + docFe.IdRecord + Environment.NewLine + Environment.NewLine;
                    }

                }
                else
                    err = "Attenzione! Errore nel collegamento con le Api di Doceasy. Indirizzo utilizzato: " + this.UrlApiDocEasy + " Utente: " + this.UserApiDocEasy + " Exception: " + err + Environment.NewLine;

                // True only when no message was appended for any invoice.
                return string.IsNullOrEmpty(err);
            }
            catch (Exception ex)
            {
                // An exception replaces err, while numeroFattureInviate keeps the count reached so
                // far.
                err = ex.ToString();
            }
            return false;
        }
        #endregion

        #region CheckStatoFattureDocEasy

        /// <summary>
        /// Refreshes the stored remote state of each invoice from the remote API. Module permission
        /// and integration status are read once. Per invoice, they decide whether
        /// AggiornaFatturaDoceasy_Business runs, which also checks number and date against
        /// LeggiFatturaDatiGeneraliBusiness, or AggiornaFatturaDoceasy, which matches by id only.
        /// Invoices without a stored remote id are noted in err, and the result is true only when
        /// err stays empty.
        /// </summary>
        public bool DocEasy_CheckStatoFattureDocEasy(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref string err)
        {
            string authCode = null;
            bool bNoError = true;
            try
            {
                this.LoadConfiguration(codiceDittaImprInf);

                // The security object is disposed right after the two checks. bNoError is true
                // only if the user may use the module and the integration check passes; its value
                // only selects the update method and never becomes the result.
                using (ClsSecurity SessDoc = new ClsSecurity(null))
                {
                    bNoError = SessDoc.IsUtenteAbilitatoModulo(Utility.ClsStrutture.enumModuli.ArchivioFatturazioneElettronica, false);
                    if (bNoError)
                    {
                        bNoError = ClsBusConnessioni.isBusinessIntegrato();
                    }
                }

                if (this.LoginApiDocEasy(out authCode, out err))
                {
                    foreach (DocumentoFE documentoFE in ltRet)
                    {
                        Lanveren.BusinessObject.GestoreFramework.ClsDocumento DocEasy_DocReq = ClsDocumento.GetDocumentoById(documentoFE.idCategoria, documentoFE.idDocumento,false);
                        // The stored remote id is read from the body field named "ID oggetto
                        // doceasy". A missing or empty value produces a note instead of an update.
                        ValoriCorpoDocumento ValoreCorpoDoceasy = DocEasy_DocReq.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID oggetto doceasy"));
                        if (ValoreCorpoDoceasy != null && !String.IsNullOrEmpty(ValoreCorpoDoceasy.Valore))
                        {
                            string idDocEasy = ValoreCorpoDoceasy.Valore.Trim();
                            // A fresh model per invoice, filled by the remote read inside the
                            // update method.
                            DocumentoAttivoApiModel documenti = new DocumentoAttivoApiModel();
                            if (bNoError)
                            {
                                // With both checks passing, type "M" (any case) uses the matching
                                // check unless AbilitaControlloFattureBusiness is false, and every
                                // other type always uses it. Example: type "m" with the parameter
                                // set to "N" gives the plain update.
                                if (documentoFE.TipoArchiviazione != null && documentoFE.TipoArchiviazione.ToUpper() == "M")
                                {
                                    if (this.AbilitaControlloFattureBusiness)
                                    {
                                        this.AggiornaFatturaDoceasy_Business(DocEasy_DocReq, documentoFE, codiceDittaImprInf, authCode, idDocEasy, ref documenti, ref err);
                                    }
                                    else
                                    {
                                        this.AggiornaFatturaDoceasy(DocEasy_DocReq, documentoFE, codiceDittaImprInf, authCode, idDocEasy, ref documenti, ref err);
                                    }
                                }
                                else
                                {
                                    this.AggiornaFatturaDoceasy_Business(DocEasy_DocReq, documentoFE, codiceDittaImprInf, authCode, idDocEasy, ref documenti, ref err);
                                }
                            }
                            else
                            {
                                // Without module permission or integration, every invoice gets the
                                // plain update by id only.
                                this.AggiornaFatturaDoceasy(DocEasy_DocReq, documentoFE, codiceDittaImprInf, authCode, idDocEasy, ref documenti, ref err);
                            }
                        }
                        else
                        {
                            // The note carries the document's category and record ids so the
                            // invoice can be found.
                            err = err + "Attenzione! Non e' stato possibile recuperare 'ID oggetto Doceasy' dalla categoria. Cod. Categoria: " + DocEasy_DocReq.IdCategoria + " Documento idCampo: " + DocEasy_DocReq.IdDocumento + Environment.NewLine;
                        }
                    }
                }
                else
                    err = "Attenzione! Errore nel collegamento con le Api di Doceasy. Indirizzo utilizzato: " + this.UrlApiDocEasy + " Utente: " + this.UserApiDocEasy + " Exception: " + err + Environment.NewLine;
                // The update methods append to the same err, so any message from any invoice makes
                // this false.
                return string.IsNullOrEmpty(err);
            }
            catch (Exception ex)
            {
                // An exception replaces all collected text with the exception text.
                err = ex.ToString();
            }
            return false;
        }

        #endregion

        /// <summary>
        /// Aligns local invoice records with the full list of active documents on the remote
        /// service. It logs under a run id, copies the remote list into a temporary table, reads
        /// back the rows in the date range, and for each new number, date and platform group
        /// updates the local record through AggiornaRecordDoceasy. Setup failures abort with false.
        /// Per-row problems are logged and processing goes on.
        /// </summary>
        public bool DocEasy_AllineamentoRecord(string coddittaImpInf, DateTime? dataInizioRicerca , DateTime? dataFineRicerca ,ref string err)
        {
            DataTable dati = null ;

            int nBusinessFile = 0;
            bool bIsDocFE = false;
            string authCode = null ;
            string sNote = null ;
            int iIdLog = 0;

            
            try
            {
                LoadConfiguration(coddittaImpInf);

                // The record-side company is looked up from the framework's current company code,
                // not from the coddittaImpInf argument.
                string DittaBusinessFile = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta).DittaBusiness ;

                 // The run id is read first so that every later log line, including this failure,
                 // is tied to it.
                 if (!ClsFE_Doceasy.LeggiIdLog(ref iIdLog, ref sNote))
                {
                    err = err + "Attenzione! Non e' stato possibile leggere ID Elaborazione da FE_Allineamento_Elab_Log. Exception: " + sNote + Environment.NewLine;
                    ClsFE_Doceasy.InsertLog(iIdLog,err, DateTime.Now, ref err);
                    return false;
                };

                 // Start marker; the matching end marker is written in finally on every exit.
                 ClsFE_Doceasy.InsertLog(iIdLog, $"Inizio elaborazione ID: { iIdLog.ToString()}", DateTime.Now, ref err);

                if (this.LoginApiDocEasy(out authCode, out err))
                {
                    // The per-document log table is cleared before anything is processed in this
                    // run.
                    if (!ClsFE_Doceasy.DeleteLogDocumenti(ref sNote))
                    {
                        err = "Attenzione! Non e' stato possibile cancellare la tabella temporanea FE_Allineamento_Log. Exception: " + sNote + Environment.NewLine;
                        ClsFE_Doceasy.InsertLog(iIdLog, err, DateTime.Now, ref err);
                        return false;
                    };

                    List<DocumentoAttivoApiModel> ListDocumenti = new List<DocumentoAttivoApiModel>() ;
                    // One request fetches every active document from the remote service.
                    if (LeggiDocumentiAttiviApiDocEasy(authCode, ref ListDocumenti, out err))
                    {

                        // The temporary documents table is cleared only when the remote list has
                        // entries. With an empty list its previous rows stay and are read below.
                        if (ListDocumenti.Count > 0 && !ClsFE_Doceasy.DeleteDocumenti(ref sNote))
                        {
                            err = "Attenzione! Non e' stato possibile cancellare la tabella temporanea FE_Allineamento_Documenti. Exception: " + sNote + Environment.NewLine;
                            ClsFE_Doceasy.InsertLog(iIdLog, err, DateTime.Now, ref err);
                            return false;
                        };

                        foreach (DocumentoAttivoApiModel FattDoceasy in ListDocumenti)
                        {
                            // A single failed insert aborts the run, leaving the table partly
                            // filled.
                            if (!ClsFE_Doceasy.InsertDocumenti(FattDoceasy.ID, FattDoceasy.Numero, FattDoceasy.Data, FattDoceasy.StatoDocumento, FattDoceasy.UltimoMessaggio, ref sNote))
                            {
                                err = "Attenzione! Errore nella scrittura della tabella temporanea di FE_Allineamento_Documenti. Id Doceasy: " + FattDoceasy.ID + " Numero fattura: " + FattDoceasy.Numero + " Data fattura: " + FattDoceasy.Data + " Stato fattura: " + FattDoceasy.StatoDocumento + " Exception: " + sNote + Environment.NewLine;
                                ClsFE_Doceasy.InsertLog(iIdLog, err, DateTime.Now, ref err);
                                return false;
                            };
                        }

                        // Reads the rows to process within the date range; null bounds are passed
                        // on as they are.
                        if (ClsFE_Doceasy.LeggiDocumenti(dataInizioRicerca, dataFineRicerca, ref dati, ref err))
                        {
                            string idDocEasy;
                            string statoAttuale ;
                            string NumeroDocumento;
                            string NumeroDocumentoPrevious = null ;
                            // A sentinel date so that the first row always starts a new group.
                            DateTime DataDocumentoPrevious = Convert.ToDateTime("01-01-1900");
                            string PiattaformaPrevious = null;
                            string UltimoMessaggio;
                            DateTime DataDocumento;
                            string PiattaformaAttuale;

                            foreach (System.Data.DataRow riga in dati.Rows)
                            {
                                // Convert.ToString turns a DBNull into an empty string, so the
                                // null checks below never reject these fields; only the id is
                                // tested for non-blank content.
                                idDocEasy = Convert.ToString(riga["IdDocEasy"]);
                                statoAttuale = Convert.ToString(riga["StatoFattura"]);
                                NumeroDocumento = Convert.ToString(riga["NumeroDocumento"]);
                                PiattaformaAttuale = Convert.ToString(riga["Piattaforma"]);
                                // UltimoMessaggio alone stays null for DBNull, which is how a
                                // missing message reaches AggiornaRecordDoceasy.
                                UltimoMessaggio = riga.IsNull("UltimoMessaggio") ? null : Convert.ToString(riga["UltimoMessaggio"]);
                                // A DBNull date throws here, and the outer catch turns that into a
                                // failed run.
                                DataDocumento = Convert.ToDateTime(riga["DataDocumento"]);
                                if (idDocEasy != null && idDocEasy.Trim().Length > 0 && statoAttuale != null && NumeroDocumento != null && PiattaformaAttuale != null )
                                {
                                    // Rows repeating the previous row's number, date and platform
                                    // are skipped, so only the first row of each consecutive group
                                    // is processed. This relies on LeggiDocumenti returning such
                                    // rows next to each other. Example: rows A, A, B update A once
                                    // and B once, but rows A, B, A update A twice.
                                    if (NumeroDocumento != NumeroDocumentoPrevious || DataDocumento != DataDocumentoPrevious || PiattaformaAttuale != PiattaformaPrevious)
                                    {
                                        NumeroDocumentoPrevious = NumeroDocumento ;
                                        DataDocumentoPrevious = DataDocumento;
                                        PiattaformaPrevious = PiattaformaAttuale;

                                        // Finds the record id and the FE flag for this number and
                                        // date within the record-side company.
                                        if (ClsFE_Doceasy.LeggiFatturaDatiGeneraliBusiness(DittaBusinessFile, NumeroDocumentoPrevious, DataDocumentoPrevious, ref nBusinessFile, ref bIsDocFE, ref sNote))
                                        {
                                            if (bIsDocFE)
                                            {
                                                // A failed update is only logged with its own
                                                // message. It is not added to err, so it does not
                                                // change the result.
                                                if (!this.AggiornaRecordDoceasy(nBusinessFile, NumeroDocumento.Trim(), DataDocumento, statoAttuale.Trim(), UltimoMessaggio, idDocEasy.Trim(), PiattaformaAttuale.Trim(), out sNote))
                                                {
                                                    ClsFE_Doceasy.InsertLog(iIdLog, sNote, DateTime.Now, ref err);
                                                };
                                            }
                                            else
                                            {
                                                // Numbers that are not FE documents are added to err
                                                // and logged, which makes the final result false.
                                                err = err + "Attenzione! Non è possibile elaborare la fattura. Fattura non trovata in Business. Numero fattura: " + NumeroDocumento + " Data fattura: " + DataDocumento.ToString() + " Id Business File: " + nBusinessFile + Environment.NewLine;
                                                ClsFE_Doceasy.InsertLog(iIdLog, err, DateTime.Now, ref err);
                                            }
                                        }
                                        else
                                        {
                                            err = err + "Errore! Non è stato possibile recuperare la fattura dalla tabella dei dati generali di Business. IdDoceasy: " + idDocEasy + " Numero fattura: " + NumeroDocumento + " Data fattura: " + DataDocumento.ToString() + " Exception: " + err + Environment.NewLine;
                                            ClsFE_Doceasy.InsertLog(iIdLog, sNote, DateTime.Now, ref err);
                                        }

                                    }
                                }
                                else
                                {
                                    // Rows with a blank id are reported with all their fields and
                                    // logged; the run goes on to the next row.
                                    err = err + "Attenzione! Il record da processare ha alcuni campi non validi. IdDoceasy: " + idDocEasy + " Numero fattura: " + NumeroDocumento + " Data fattura: " + DataDocumento.ToString() + " Stato fattura: " + statoAttuale + " Piattaforma: " + PiattaformaAttuale + Environment.NewLine;
                                    ClsFE_Doceasy.InsertLog(iIdLog, err, DateTime.Now, ref err);
                                }


                            }
                        }
                    }
                    else
                    {
                        err = "Attenzione! Non e' stato possibile recuperare i documenti da Doceasy nella piattaforma (R5). Indirizzo utilizzato: " + this.UrlApiDocEasy + " Utente: " + this.UserApiDocEasy + " Exception: " + err + Environment.NewLine;
                        ClsFE_Doceasy.InsertLog(iIdLog, err, DateTime.Now, ref err);
                    }
                }
                else
                {
                    err = "Attenzione! Errore nel collegamento con le Api di Doceasy. Indirizzo utilizzato: " + this.UrlApiDocEasy + " Utente: " + this.UserApiDocEasy + " Exception: " + err + Environment.NewLine;
                    ClsFE_Doceasy.InsertLog(iIdLog, err, DateTime.Now, ref err);
                }

                // True only when err is empty after all rows have been processed.
                return string.IsNullOrEmpty(err);
            }
            catch (Exception ex)
            {
                // An exception replaces err with its text; the end marker still follows in
                // finally.
                err = ex.ToString();
            }
            finally
            {
                // Written even after early returns and exceptions, so every started run gets its
                // end marker.
                ClsFE_Doceasy.InsertLog(iIdLog, $"Fine elaborazione ID: { iIdLog.ToString()}", DateTime.Now, ref err);
            }
            return false;
        }

        #region DatiGenerali

        /// <summary>
        /// Copies the remote state of one invoice onto its local document, matching by remote id
        /// alone. The read must succeed and return a document whose ID equals the stored id parsed
        /// as an integer. The local update passes only the state code and keeps state deletion off.
        /// Returns true only when err, which callers share across invoices, is empty.
        /// </summary>
        public bool AggiornaFatturaDoceasy(ClsDocumento clsDocumento, DocumentoFE fattura, string codiceDittaImprInf, string authCode, string idDocEasy, ref DocumentoAttivoApiModel documenti, ref string err)
        {
            string msgErrore = null;
            try
            {
                bool err_404;
                if (this.LeggiDocumentoAttivoApiDocEasy(authCode, idDocEasy, ref documenti, out err_404, out msgErrore))
                {
                    // A non-numeric stored id throws in Convert.ToInt32, and the catch replaces
                    // err with the exception text.
                    if (documenti != null && documenti.ID == Convert.ToInt32(idDocEasy))
                    {
                        bool onlyStateCode = true;
                        bool eliminaStatoSeConfigurato = false;
                        if (!clsDocumento.AggiornaDocEasy(documenti.UltimoMessaggio, documenti.StatoDocumento, idDocEasy, onlyStateCode, eliminaStatoSeConfigurato, ref msgErrore))
                            err = err + "Attenzione! Non e' stato possibile aggiornare lo Stato di Doceasy per il documento selezionato. Cod. Categoria: " + fattura.idCategoria + " Documento idCampo: " + fattura.idDocumento + " Consolle idRecord: " + fattura.IdRecord + " Exception: " + msgErrore + Environment.NewLine;
                    }
                }
                else if (err_404)
                {
                    //il documento non è presente su doceasy: nessun aggiornamento
                    msgErrore = null; //per pulirlo
                }
                else
                {
                      // Read failures other than the err_404 case are appended together with the
                      // read's own message.
                      err = err + "Attenzione! Non e' stato possibile recuperare il documento da Doceasy nella piattaforma (R5) Cod. Categoria: " + fattura.idCategoria + " Documento idCampo: " + fattura.idDocumento + " Consolle idRecord: " + fattura.IdRecord + " Exception: " + msgErrore + Environment.NewLine;
                }

                return string.IsNullOrEmpty(err);
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Like AggiornaFatturaDoceasy, but it first reads the invoice number, date and FE flag by
        /// console record id. It updates only when the remote document matches on id, on number
        /// ignoring case, and on date exactly. Example: local "fv/12" matches remote "FV/12", but
        /// the same number with another date leaves the record untouched without a message. Only
        /// the FE branch returns the err check; the other branches append to err and fall through
        /// to return false.
        /// </summary>
        public bool AggiornaFatturaDoceasy_Business(ClsDocumento clsDocumento, DocumentoFE fattura, string codiceDittaImprInf, string authCode, string idDocEasy, ref DocumentoAttivoApiModel documenti, ref string err)
        {
            string msgErrore = null;
            string NumeroDocumento = null;
            DateTime? DataDocumento = null;
            bool IsDocFE = false;
            try
            {
                if (ClsFE_Doceasy.LeggiFatturaDatiGeneraliBusiness(fattura.IdRecord, ref NumeroDocumento, ref DataDocumento, ref IsDocFE, ref msgErrore))
                {
                    if (IsDocFE)
                    {
                        // Without a number or a date nothing is read remotely and no message is
                        // added.
                        if (NumeroDocumento != null && DataDocumento != null)
                        {
                            if (this.LeggiDocumentoAttivoApiDocEasy(authCode, idDocEasy, ref documenti, out bool err_404, out msgErrore))
                            {
                                // Dates are compared with ==, so the time of day must match too.
                                if (documenti != null && documenti.ID == Convert.ToInt32(idDocEasy) && documenti.Numero.ToUpper() == NumeroDocumento.ToUpper() && DataDocumento !=null && documenti.Data == Convert.ToDateTime(DataDocumento))
                                {
                                    bool onlyStateCode = true;
                                    bool eliminaStatoSeConfigurato = false;
                                    if (!clsDocumento.AggiornaDocEasy(documenti.UltimoMessaggio, documenti.StatoDocumento, idDocEasy, onlyStateCode, eliminaStatoSeConfigurato, ref msgErrore))
                                        err = err + "Attenzione! Non e' stato possibile aggiornare lo Stato di Doceasy per il documento selezionato. Cod. Categoria: " + fattura.idCategoria + " Documento idCampo: " + fattura.idDocumento + " Consolle idRecord: " + fattura.IdRecord + " Exception: " + msgErrore + Environment.NewLine;
                                }
                            }
                            else if (err_404)
                            {
                                //Bypassata cancellazione categoria DOCEASY in caso di assenza
                                msgErrore = null;
                            }
                            else
                            {
                                err = err + "Attenzione! Non e' stato possibile recuperare il documento da Doceasy nella piattaforma (R5) Cod. Categoria: " + fattura.idCategoria + " Documento idCampo: " + fattura.idDocumento + " Consolle idRecord: " + fattura.IdRecord + " Exception: " + msgErrore + Environment.NewLine;
                            }
                        }
                        return string.IsNullOrEmpty(err);
                    }
                    else
                    {
                        // Convert.ToDateTime of a null value gives the minimum DateTime, which is
                        // what the message prints when no date was found.
                        err = err + "Attenzione! Non è possibile elaborare la fattura. Fattura non trovata in Business. Numero fattura: " + NumeroDocumento + " Data fattura: " + Convert.ToDateTime(DataDocumento).ToString() + " Consolle idRecord: " + fattura.IdRecord + Environment.NewLine;
                    }
                }
                else
                {
                    err = err + "Errore. Non è stato possibile recuperare la fattura dalla tabella dei dati generali di Business. Cod. Categoria: " + fattura.idCategoria + " Documento idCampo: " + fattura.idDocumento + " Consolle idRecord: " + fattura.IdRecord + " Exception: " + msgErrore + Environment.NewLine;
                }

 
            }
            catch (Exception ex)
            {
                // An exception replaces err with its text.
                err = ex.ToString();

            }
            return false;
        }

        /// <summary>
        /// Updates the local document linked to one record, found by record id, with a remote id,
        /// state and last message, and writes a per-document log entry either way. A record id of 0
        /// is refused with a message. Values that already match are only logged, not written again.
        /// </summary>
        private bool AggiornaRecordDoceasy(int IdBusinessFile, string numeroDocumento, DateTime dataDocumento, string statoFattura, string ultimoMessaggio, string IdDoceasy, string piattaforma, out string err)
        {
            err = null ;
        
           
            try
            {
                if (IdBusinessFile != 0)
                {

                    // Both the helper object and the record it returns are disposed when the block
                    // ends.
                    using (ClsFE_Consolle clsFE_Consolle = new ClsFE_Consolle())
                    using (ClsFE_Consolle consolle = clsFE_Consolle.GetByPk(IdBusinessFile))
                    {
                        // The category and record key of the linked document come from the record.
                        ClsDocumento clsDocumento = ClsDocumento.GetDocumentoById(Convert.ToInt32(consolle.CodiceCategoria), Convert.ToInt32(consolle.ChiaveRecordCategoria),false);
                        // The two body fields are found by display name: "ID oggetto doceasy" here
                        // and "ID stato doceasy" on the next line.
                        ValoriCorpoDocumento corpoIdDoceasy = clsDocumento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID oggetto doceasy"));
                        ValoriCorpoDocumento corpoIdStatoDoceasy = clsDocumento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID stato doceasy"));

                        if (clsDocumento != null)
                        {
                            string idOggettoDoceasy = corpoIdDoceasy.Valore.Trim();
                            string idStatoDoceasy = corpoIdStatoDoceasy.Valore.Trim();
                            string UltimoMessaggioBusinessPrec = consolle.UltimoMessaggioDocEasy;
                            string logsElAggiornamento = null ;
                            //Nel caso in cui il record è gia aggiornato li salvo o meglio li stampo a schermo cosi si evita di viaggiare oltre.
                            if (!string.IsNullOrEmpty(idOggettoDoceasy) && !string.IsNullOrEmpty(idStatoDoceasy) && Convert.ToInt32(idOggettoDoceasy) == Convert.ToInt32(IdDoceasy) && idStatoDoceasy.ToLower() == statoFattura.ToLower() && UltimoMessaggioBusinessPrec.EmptyIfNull().ToLower() == ultimoMessaggio.EmptyIfNull().ToLower() )
                            {
                                // The record counts as aligned when both stored fields are
                                // non-empty, the ids are equal as integers, and state and last
                                // message match ignoring case. Example: stored "0057"/"Abc"
                                // against remote "57"/"abc" is aligned, and only this log line is
                                // written.
                                logsElAggiornamento = $"il campo 'ID oggetto doceasy' { Convert.ToInt32(idOggettoDoceasy) } e il campo 'ID stato doceasy' { idStatoDoceasy } sono già aggiornati";

                                ClsFE_Doceasy.InsertLogDocumenti(IdBusinessFile, 0, numeroDocumento, dataDocumento, Convert.ToInt32(consolle.CodiceCategoria), Convert.ToInt32(consolle.ChiaveRecordCategoria), piattaforma, logsElAggiornamento, ref err);
                            }
                            else
                            {
                               
                                // Otherwise the change is logged before the update, so the log
                                // shows old and new values even when the update then fails.
                                logsElAggiornamento = $"la procedura aggiorna il campo 'ID oggetto doceasy' da: {idOggettoDoceasy} a: {IdDoceasy } e il campo 'ID stato doceasy' da: { idStatoDoceasy} a: { statoFattura }";
                                ClsFE_Doceasy.InsertLogDocumenti(IdBusinessFile, 0, numeroDocumento, dataDocumento, Convert.ToInt32(consolle.CodiceCategoria), Convert.ToInt32(consolle.ChiaveRecordCategoria), piattaforma , logsElAggiornamento, ref err);
                       
                                bool onlyStateCode = true;
                                // Unlike the invoice-check path, state deletion is allowed here.
                                bool eliminaStatoSeConfigurato = true;
                                // On failure the message replaces err rather than being appended.
                                if (!clsDocumento.AggiornaDocEasy(ultimoMessaggio, statoFattura, IdDoceasy, onlyStateCode, eliminaStatoSeConfigurato, ref err))
                                    err = " Attenzione! Non e' stato possibile aggiornare il campo 'ID oggetto doceasy' e il campo 'ID stato doceasy' per il documento selezionato. CodiceCategoria: " + consolle.CodiceCategoria + " ChiaveRecordCategoria: " + consolle.ChiaveRecordCategoria + " Consolle idRecord: " + consolle.ID_Record + " Exception: " + err + Environment.NewLine;
                            }
                        }
                    }
                }
                else
                {
                    // A zero record id means the row had no matching record; it is reported as an
                    // error and the method returns false.
                    err = " Attenzione! Il documento elaborato non ha ID record in Business File IdBusinessFile: " + IdBusinessFile + " IdDoceasy: " + IdDoceasy + " Numero fattura: " + numeroDocumento + " Data fattura: " + dataDocumento.ToString() + Environment.NewLine;
                }
                // Any text the logging calls leave in err also makes the result false.
                return String.IsNullOrEmpty(err);
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        #endregion
        #region Metodi Api

        /// <summary>
        /// Produces the auth code used by every later call. A token prepared by LoadConfiguration
        /// is returned as it is. Otherwise the username and password are posted to the login
        /// endpoint, the returned session token is taken, and the session is switched to the
        /// customer's tax number; both steps must succeed.
        /// </summary>
        private bool LoginApiDocEasy(out string authCode, out string err)
        {
            err = null;
            authCode = null;
            Uri requestUri = new Uri("http://webapi.de.aliasgrouplab.it");
            LoginRequestApiModel requestLogin = new LoginRequestApiModel();
            try
            {
                if (this.Token != null)
                {
                    authCode = Token;
                    return true; 
                }
                // A null base URL concatenates as empty, leaving a relative path that the Uri
                // constructor rejects; the generic catch below then reports it.
                requestUri = new Uri(this.UrlApiDocEasy + "/api/identita/login");
                requestLogin.Username = this.UserApiDocEasy;
                requestLogin.Password = this.PwdApiDocEasy;
                // The credentials are serialized with Json.NET into the request body.
                string s = Newtonsoft.Json.JsonConvert.SerializeObject(requestLogin);
                SessionApiModel ltRetSession = new SessionApiModel();
                using (WebClient webClient = new WebClient())
                {
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    webClient.Headers.Add(HttpRequestHeader.Accept, "application/json");
                    byte[] bytes = Encoding.UTF8.GetBytes(s);
                    byte[] inArray = null;
                    // This catch takes every exception from the post, web errors included, and
                    // returns false with the URL and user name plus the exception text.
                    try
                    {
                        inArray = webClient.UploadData(requestUri, "POST", bytes);
                    }
                    catch (Exception e)
                    {
                        err = string.Format("Errore nel metodo UploadData(). url: {0}, Username: {1}", requestUri, requestLogin.Username) + Environment.NewLine;
                        err = err + "Exception: " + e.ToString();
                        return false;
                    }
                    // The reply is decoded as UTF-8 and read as a session, whose
                    // AuthenticationToken becomes the auth code.
                    ltRetSession = Newtonsoft.Json.JsonConvert.DeserializeObject<SessionApiModel>(Encoding.UTF8.GetString(inArray));
                }
                authCode = ltRetSession.AuthenticationToken;
                // The client switch runs with the new session token. On failure its inner message
                // is wrapped with URL, user and tax number.
                if (!this.CambioClientiApiDocEasy(authCode, this.PartitaIvaCliente, out err))
                {
                    err = " Attenzione! Errore nell'accesso alla piattaforma con la P.IVA del cliente. Indirizzo utilizzato: " + this.UrlApiDocEasy + " Utente: " + this.UserApiDocEasy + " Cliente P.IVA: " + this.PartitaIvaCliente + " Exception: " + err + Environment.NewLine;
                    return false;
                }
                return true;
            }
            catch (WebException wex)
            {
                // Turns an HTTP error into a message: 401 gets a credentials message, other codes
                // a generic one naming the endpoint, and then the server's error body is appended.
                using (StreamReader readALL = new StreamReader(wex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (wex.Response as HttpWebResponse)?.StatusCode;
                    string serverNameProvider = (wex.Response as HttpWebResponse)?.Headers["X-Talia-Server-Name"];
     
                    if (statusCode != null)
                    {
                        if (Convert.ToInt32(statusCode) == 401)
                        {
                            err = "Login errato o in caso di mancanza di uno dei dati (username e/o password)";
                        }
                        else
                        {
                            err = string.Format("Errore generico Code ({0}) in /api/identita/login", Convert.ToInt32(statusCode));
                        }
                    }
                    // When no status is available, Convert.ToInt32 of a null boxed value gives 0,
                    // so 0 is passed on.
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode), readALL.ReadToEnd(), serverNameProvider, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Switches the logged-in session to the customer with the given tax number through a GET
        /// request. A reply whose Messaggio is non-empty puts that text in err, but the method
        /// still returns true, so LoginApiDocEasy reports success with err already set. A null tax
        /// number is formatted as empty, leaving the path ending in "/cambiocliente/".
        /// </summary>
        private bool CambioClientiApiDocEasy(string authorizationToken, string cedente_piva, out string err)
        {
            err = null;
            Uri requestUri = new Uri("http://webapi.de.aliasgrouplab.it");
            try
            {
                requestUri = new Uri(this.UrlApiDocEasy + string.Format("/api/Identita/cambiocliente/{0}", cedente_piva));
                ApiErroreRisposta responseError = new ApiErroreRisposta();
                using (WebClient webClient = new WebClient())
                {
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    webClient.Headers.Add(HttpRequestHeader.Accept, "application/json");
                    // This call always uses the Authentication header, since it only follows a
                    // password login.
                    webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] inArray = webClient.DownloadData(requestUri);
                    responseError = Newtonsoft.Json.JsonConvert.DeserializeObject<ApiErroreRisposta>(Encoding.UTF8.GetString(inArray));
                    if (responseError != null && !string.IsNullOrEmpty(responseError.Messaggio))
                        err = responseError.Messaggio;
                }
                return true;
            }
            catch (WebException wex)
            {
                using (StreamReader readALL = new StreamReader(wex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (wex.Response as HttpWebResponse)?.StatusCode;
                    string serverNameProvider = (wex.Response as HttpWebResponse)?.Headers["X-Talia-Server-Name"];
                    if (statusCode != null)
                    {
                        // A 422 reply gets its own message; any other code gets a generic one
                        // naming the endpoint.
                        if (Convert.ToInt32(statusCode) == 422)
                        {
                            err = "Si sono verificati degli errori durante la fase di cambio";
                        }
                        else
                        {
                            err = string.Format("Errore generico Code ({0}) in /api/Identita/cambiocliente/(id)", Convert.ToInt32(statusCode));
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode), readALL.ReadToEnd(), serverNameProvider, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Reads one active document by remote id and deserializes the reply with Json.NET into
        /// documento. Returns true only when the request and the parse both complete; the out flags
        /// start false and null.
        /// </summary>
        private bool LeggiDocumentoAttivoApiDocEasy(string authorizationToken, string idDocumento, ref DocumentoAttivoApiModel documento, out bool err_404, out string err)
        {
            err = null;
            err_404 = false;
            Uri requestUri = new Uri("http://webapi.de.aliasgrouplab.it");
            try
            {
                requestUri = new Uri(this.UrlApiDocEasy + string.Format("/api/DocumentoAttivo/{0}", idDocumento));
                using (WebClient webClient = new WebClient())
                {
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    // Example: "APIKEY|K1|S1|123" splits into four parts, and parts 1 to 3 become
                    // the APIKey, APISecret and CodiceCliente headers. A code with fewer than four
                    // parts throws on the indexing, and the generic catch reports it. The same
                    // scheme is repeated in every helper that takes an auth code.
                    if (authorizationToken.StartsWith("APIKEY|"))
                    {
                        string[] strArray = authorizationToken.Split('|');
                        webClient.Headers.Add("APIKey", strArray[1]);
                        webClient.Headers.Add("APISecret", strArray[2]);
                        webClient.Headers.Add("CodiceCliente", strArray[3]);
                    }
                    else
                        webClient.Headers.Add("Authentication", authorizationToken);

                    byte[] inArray = null;
                    // Any exception from the download, web errors included, is caught here and
                    // returned as false with the URL and the exception text.
                    try
                    {
                        inArray = webClient.DownloadData(requestUri);
                    }
                    catch (Exception e)
                    {
                        err = string.Format("Errore nel metodo DownloadData(). url: {0}", requestUri) + Environment.NewLine;
                        err = err + "Exception: " + e.ToString();
                        return false;
                    }
                    // The reply is decoded as UTF-8 before deserialization.
                    string risposta = Encoding.UTF8.GetString(inArray);
                    documento = Newtonsoft.Json.JsonConvert.DeserializeObject<DocumentoAttivoApiModel>(risposta);
                }
                return true;
            }
            catch (WebException wex)
            {
                using (StreamReader readALL = new StreamReader(wex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (wex.Response as HttpWebResponse)?.StatusCode;
                    string serverNameProvider = (wex.Response as HttpWebResponse)?.Headers["X-Talia-Server-Name"];
                    if (statusCode != null)
                    {
                        switch (Convert.ToInt32(statusCode))
                        {
                            case 401:
                                err = "Richiesta non autorizzata";
                                break;
                            case 404:
                                err_404 = true;
                                err = "Documento non trovato";
                                break;
                            case 422:
                                err = "Client Error";
                                break;
                            default:
                                err = string.Format("Errore generico Code ({0}) in /api/DocumentoAttivo/(id)", Convert.ToInt32(statusCode));
                                break;
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode), readALL.ReadToEnd(), serverNameProvider, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Fetches the full list of active documents in one GET, using the same header scheme. Here
        /// HTTP errors reach the status handler below, which maps 401, 404 and 422 to fixed
        /// messages and appends the server's body.
        /// </summary>
        private bool LeggiDocumentiAttiviApiDocEasy(string authorizationToken, ref List<DocumentoAttivoApiModel> ListDocumenti, out string err)
        {
            err = null;
            Uri requestUri = new Uri("http://webapi.de.aliasgrouplab.it");
            try
            {
                // The list endpoint is requested with the fixed final path segment "0".
                requestUri = new Uri(this.UrlApiDocEasy + "/api/DocumentoAttivo/elenco/0");
                using (WebClient webClient = new WebClient())
                {
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    if (authorizationToken.StartsWith("APIKEY|"))
                    {
                        string[] strArray = authorizationToken.Split('|');
                        webClient.Headers.Add("APIKey", strArray[1]);
                        webClient.Headers.Add("APISecret", strArray[2]);
                        webClient.Headers.Add("CodiceCliente", strArray[3]);
                    }
                    else
                        webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] inArray = webClient.DownloadData(requestUri);
                    string strFattDoceasy = Encoding.UTF8.GetString(inArray);
                    // The list reply replaces whatever list the caller passed in.
                    ListDocumenti = Newtonsoft.Json.JsonConvert.DeserializeObject<List<DocumentoAttivoApiModel>>(strFattDoceasy);
                }
                return true;
            }
            catch (WebException wex)
            {
                using (StreamReader readALL = new StreamReader(wex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (wex.Response as HttpWebResponse)?.StatusCode;
                    string serverNameProvider = (wex.Response as HttpWebResponse)?.Headers["X-Talia-Server-Name"];
                    if (statusCode != null)
                    {
                        switch (Convert.ToInt32(statusCode))
                        {
                            case 401:
                                err = "Richiesta non autorizzata";
                                break;
                            case 404:
                                err = "Documento non trovato";
                                break;
                            case 422:
                                err = "Client Error";
                                break;
                            default:
                                err = string.Format("Errore generico Code ({0}) in /api/DocumentoAttivo/(id)", Convert.ToInt32(statusCode));
                                break;
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode), readALL.ReadToEnd(), serverNameProvider, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        /// <summary>
        /// Posts one active document as JSON with NomeFile, DatiDocumento and IsArchiviato, and
        /// returns the reply body as the remote id.
        /// </summary>
        private bool UploadDocumentoAttivo(string authorizationToken, string nomeFile, string contentFileBase64, bool isArchiviato, out string idDocEasy, out string err)
        {
            err = null;
            idDocEasy = null;
            Uri requestUri = new Uri("http://webapi.de.aliasgrouplab.it");
            UploadDocumentoRequestApiModel requestUploadDoc = new UploadDocumentoRequestApiModel();
            try
            {
                requestUri = new Uri(this.UrlApiDocEasy + "/api/DocumentoAttivo");
                requestUploadDoc.NomeFile = nomeFile;
                requestUploadDoc.DatiDocumento = contentFileBase64;
                requestUploadDoc.IsArchiviato = isArchiviato;
                string s = Newtonsoft.Json.JsonConvert.SerializeObject(requestUploadDoc);
                using (WebClientEx webClient = new WebClientEx())
                {
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    if (authorizationToken.StartsWith("APIKEY|"))
                    {
                        string[] strArray = authorizationToken.Split('|');
                        webClient.Headers.Add("APIKey", strArray[1]);
                        webClient.Headers.Add("APISecret", strArray[2]);
                        webClient.Headers.Add("CodiceCliente", strArray[3]);
                    }
                    else
                        webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] bytes = Encoding.UTF8.GetBytes(s);
                    byte[] result = webClient.UploadData(requestUri, "POST", bytes);
                    // The whole reply body, decoded as UTF-8, is handed back unchanged as
                    // idDocEasy; no parsing happens here.
                    idDocEasy = Encoding.UTF8.GetString(result);
                }
                return true;
            }
            catch (WebException wex)
            {
                err = wex.ToString();
                // Before the status is read, the response and its stream are checked. When either
                // is missing, err keeps the full exception text with a marker line in front.
                if (wex?.Response == null)
                {
                    err = "wex?.Response" + Environment.NewLine + err;
                    return false;
                }
                else if (wex.Response.GetResponseStream() == null)
                {
                    err = "wex.Response.GetResponseStream " + Environment.NewLine + err;
                    return false;
                }
                // With a response, the status text replaces the exception text: 401 and 422 get
                // fixed messages and other codes a generic one, then the server's body is
                // appended.
                using (StreamReader readALL = new StreamReader(wex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (wex.Response as HttpWebResponse)?.StatusCode;
                    string serverNameProvider = (wex.Response as HttpWebResponse)?.Headers["X-Talia-Server-Name"];
                    if (statusCode != null)
                    {
                        switch (Convert.ToInt32(statusCode))
                        {
                            case 401:
                                err = "Errore di autenticazione";
                                break;
                            case 422:
                                err = "Errori nella validazione del documento";
                                break;
                            default:
                                err = string.Format("Errore generico Code ({0}) in /api/DocumentoAttivo", Convert.ToInt32(statusCode));
                                break;
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode), readALL.ReadToEnd(), serverNameProvider, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Attaches one notice file to an existing remote active document, addressed by id in the
        /// path. The reply body is not used, so success means only that the post did not throw.
        /// </summary>
        private bool UploadDocumentoAttivoNotificaSdi(string authorizationToken, string idDocumento, string nomeFile, string contentFileBase64, bool isArchiviato, out string err)
        {
            err = null;
  
            Uri requestUri = new Uri("http://webapi.de.aliasgrouplab.it");
            UploadDocumentoRequestApiModel requestUploadDoc = new UploadDocumentoRequestApiModel();
            try
            {
                // The remote id returned by the invoice upload goes straight into the path, as it
                // was received.
                requestUri = new Uri(this.UrlApiDocEasy + String.Format("/api/DocumentoAttivo/{0}/notificaSdI",idDocumento));
                requestUploadDoc.NomeFile = nomeFile;
                requestUploadDoc.DatiDocumento = contentFileBase64;
                requestUploadDoc.IsArchiviato = isArchiviato;
                string s = Newtonsoft.Json.JsonConvert.SerializeObject(requestUploadDoc);
                using (WebClient webClient = new WebClient())
                {
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    if (authorizationToken.StartsWith("APIKEY|"))
                    {
                        string[] strArray = authorizationToken.Split('|');
                        webClient.Headers.Add("APIKey", strArray[1]);
                        webClient.Headers.Add("APISecret", strArray[2]);
                        webClient.Headers.Add("CodiceCliente", strArray[3]);
                    }
                    else
                        webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] bytes = Encoding.UTF8.GetBytes(s);
                    byte[] result = webClient.UploadData(requestUri, "POST", bytes);
                }
                return true;
            }
            catch (WebException wex)
            {
                using (StreamReader readALL = new StreamReader(wex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (wex.Response as HttpWebResponse)?.StatusCode;
                    string serverNameProvider = (wex.Response as HttpWebResponse)?.Headers["X-Talia-Server-Name"];
                    if (statusCode != null)
                    {
                        // A 404 reply gets its own message here, beside the 401 and 422 cases
                        // shared with the other uploads.
                        switch (Convert.ToInt32(statusCode))
                        {
                            case 401:
                                err = "Errore di autenticazione";
                                break;
                            case 404:
                                err = "Errore per fattura non trovata";
                                break;
                            case 422:
                                err = "Errori nella validazione del documento";
                                break;
                            default:
                                err = string.Format("Errore generico Code ({0}) in /api/DocumentoAttivo/(id)/notificaSdI", Convert.ToInt32(statusCode));
                                break;
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode),  readALL.ReadToEnd(), serverNameProvider, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Same request shape and header scheme as UploadDocumentoAttivo, posted to the
        /// passive-document endpoint; the reply body is returned as the remote id.
        /// </summary>
        private bool UploadDocumentoPassivo(string authorizationToken, string nomeFile, string contentFileBase64, bool isArchiviato, out string idDocEasy, out string err)
        {
            err = null;
            idDocEasy = null;
            Uri requestUri = new Uri("http://webapi.de.aliasgrouplab.it");
            UploadDocumentoRequestApiModel requestUploadDoc = new UploadDocumentoRequestApiModel();
            try
            {
                requestUri = new Uri(this.UrlApiDocEasy + "/api/DocumentoPassivo");
                requestUploadDoc.NomeFile = nomeFile;
                requestUploadDoc.DatiDocumento = contentFileBase64;
                requestUploadDoc.IsArchiviato = isArchiviato;
                string s = Newtonsoft.Json.JsonConvert.SerializeObject(requestUploadDoc);
                using (WebClient webClient = new WebClient())
                {
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    if (authorizationToken.StartsWith("APIKEY|"))
                    {
                        string[] strArray = authorizationToken.Split('|');
                        webClient.Headers.Add("APIKey", strArray[1]);
                        webClient.Headers.Add("APISecret", strArray[2]);
                        webClient.Headers.Add("CodiceCliente", strArray[3]);
                    }
                    else
                        webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] bytes = Encoding.UTF8.GetBytes(s);
                    byte[] result = webClient.UploadData(requestUri, "POST", bytes);
                    // As for active documents, the decoded reply body is returned unchanged.
                    idDocEasy = Encoding.UTF8.GetString(result);
                }
                return true;
            }
            catch (WebException wex)
            {
                using (StreamReader readALL = new StreamReader(wex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (wex.Response as HttpWebResponse)?.StatusCode;
                    string serverNameProvider = (wex.Response as HttpWebResponse)?.Headers["X-Talia-Server-Name"];
                    if (statusCode != null)
                    {
                        switch (Convert.ToInt32(statusCode))
                        {
                            case 401:
                                err = "Errore di autenticazione";
                                break;
                            case 422:
                                err = "Errori nella validazione del documento";
                                break;
                            default:
                                err = string.Format("Errore generico Code ({0}) in /api/DocumentoAttivo", Convert.ToInt32(statusCode));
                                break;
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode), readALL.ReadToEnd() , serverNameProvider, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Posts a fiscal book with its type, period, file name and base64 content, and returns the
        /// reply body as the remote id.
        /// </summary>
        private bool UploadLibroFiscale(string authorizationToken, string tipo, DateTime periodoDal, DateTime periodoAl, string contentFileBase64, string nomeFile, out string idDocEasy, out string err)
        {
            err = null;
            idDocEasy = null;
            Uri requestUri = new Uri("http://webapi.de.aliasgrouplab.it");
            LibroFiscaleApiModel libroFiscaleModelReq = new LibroFiscaleApiModel();
            try
            {
                requestUri = new Uri(this.UrlApiDocEasy + "/api/LibroFiscale");
                libroFiscaleModelReq.Tipo = tipo;
                libroFiscaleModelReq.PeriodoDal = periodoDal;
                libroFiscaleModelReq.PeriodoAl = periodoAl;
                libroFiscaleModelReq.NomeFile = nomeFile;
                libroFiscaleModelReq.Documento = contentFileBase64;
                // Json.NET writes the two DateTime values in its default ISO 8601 form.
                string s = Newtonsoft.Json.JsonConvert.SerializeObject(libroFiscaleModelReq);
                using (WebClient webClient = new WebClient())
                {
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    if (authorizationToken.StartsWith("APIKEY|"))
                    {
                        string[] strArray = authorizationToken.Split('|');
                        webClient.Headers.Add("APIKey", strArray[1]);
                        webClient.Headers.Add("APISecret", strArray[2]);
                        webClient.Headers.Add("CodiceCliente", strArray[3]);
                    }
                    else
                        webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] bytes = Encoding.UTF8.GetBytes(s);
                    byte[] result = webClient.UploadData(requestUri, "POST", bytes);
                    // The decoded reply body becomes idDocEasy, which the caller then stores on
                    // the local document.
                    idDocEasy = Encoding.UTF8.GetString(result);
                }
                return true;
            }
            catch (WebException wex)
            {
                using (StreamReader readALL = new StreamReader(wex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (wex.Response as HttpWebResponse)?.StatusCode;
                    string serverNameProvider = (wex.Response as HttpWebResponse)?.Headers["X-Talia-Server-Name"];
                    if (statusCode != null)
                    {
                        switch (Convert.ToInt32(statusCode))
                        {
                            case 401:
                                err = "Errore di autenticazione";
                                break;
                            case 422:
                                err = "Errori nella validazione del documento";
                                break;
                            default:
                                err = string.Format("Errore generico Code ({0}) in /api/LibroFiscale", Convert.ToInt32(statusCode));
                                break;
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode), readALL.ReadToEnd(), serverNameProvider, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Posts an employee document with tax code, surname, name, period, file name and base64
        /// content, and returns the reply body as the remote id.
        /// </summary>
        private bool UploadLUL(string authorizationToken, string codiceFiscaleDipendente, string cognomeDipendente, string nomeDipendente, DateTime periodoDal, DateTime periodoAl, string contentFileBase64, string nomeFile, out string idDocEasy, out string err)
        {
            err = null;
            idDocEasy = null;
            Uri requestUri = new Uri("http://webapi.de.aliasgrouplab.it");
            LULApiModel lULModelReq = new LULApiModel();
            try
            {
                // Same header scheme and error handling as the other uploads, sent to the LUL
                // endpoint.
                requestUri = new Uri(this.UrlApiDocEasy + "/api/LUL");
                lULModelReq.CodiceFiscaleDipendente = codiceFiscaleDipendente;
                lULModelReq.CognomeDipendente = cognomeDipendente;
                lULModelReq.NomeDipendente = nomeDipendente;
                lULModelReq.PeriodoDal = periodoDal;
                lULModelReq.PeriodoAl = periodoAl;
                lULModelReq.Documento = contentFileBase64;
                lULModelReq.NomeFile = nomeFile;
                string s = Newtonsoft.Json.JsonConvert.SerializeObject(lULModelReq);
                using (WebClient webClient = new WebClient())
                {
                    webClient.Headers.Add(HttpRequestHeader.ContentType, "application/json");
                    if (authorizationToken.StartsWith("APIKEY|"))
                    {
                        string[] strArray = authorizationToken.Split('|');
                        webClient.Headers.Add("APIKey", strArray[1]);
                        webClient.Headers.Add("APISecret", strArray[2]);
                        webClient.Headers.Add("CodiceCliente", strArray[3]);
                    }
                    else
                        webClient.Headers.Add("Authentication", authorizationToken);
                    byte[] bytes = Encoding.UTF8.GetBytes(s);
                    byte[] result = webClient.UploadData(requestUri, "POST", bytes);
                    idDocEasy = Encoding.UTF8.GetString(result);
                }
                return true;
            }
            catch (WebException wex)
            {
                using (StreamReader readALL = new StreamReader(wex.Response.GetResponseStream()))
                {
                    HttpStatusCode? statusCode = (wex.Response as HttpWebResponse)?.StatusCode;
                    string serverNameProvider = (wex.Response as HttpWebResponse)?.Headers["X-Talia-Server-Name"];
                    if (statusCode != null)
                    {
                        switch (Convert.ToInt32(statusCode))
                        {
                            case 401:
                                err = "Errore di autenticazione";
                                break;
                            case 422:
                                err = "Errori nella validazione del documento";
                                break;
                            default:
                                err = string.Format("Errore generico Code ({0}) in /api/LibroFiscale", Convert.ToInt32(statusCode));
                                break;
                        }
                    }
                    TryCatchApiErroreDoceasy(Convert.ToInt32(statusCode), readALL.ReadToEnd(), serverNameProvider, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Supplies an API-key token from a per-company cache file, creating the file on first use.
        /// If the file exists, its text becomes the token, with the tax number appended when known;
        /// an empty file is deleted and false returned. If the file is missing, keys are fetched,
        /// and when key, secret and tax number are all present, "APIKEY|key|secret" is written in
        /// ASCII and the file is marked hidden. Returns true whenever no error text was set, even
        /// if the token stayed null.
        /// </summary>
        private bool LeggiParametriApiKey(bool ambienteTest, string nomeUnivocoApiKey, out string token, out string err)
        {
            err = null;
            token = null;
            string pathFileApiKey = null;
            try
            {
                // The cache file lives in the framework's local user folder.
                pathFileApiKey = Path.Combine(ClsFramework.PATH_LOCAL_USER, nomeUnivocoApiKey);
                if (File.Exists(pathFileApiKey))
                {
                    token = File.ReadAllText(pathFileApiKey);
                    if (string.IsNullOrEmpty(token))
                    {
                        // Removing an empty cache file lets the next load fetch fresh keys.
                        File.Delete(pathFileApiKey);
                        return false;
                    }
                    if (this.PartitaIvaCliente != null)
                    {
                        token = token + "|" + PartitaIvaCliente;
                    }
                }
                else if (this.DocEasyGetApiKey(ambienteTest, out string apiKey, out string apiSecret, out err) && apiKey != null && apiSecret != null && PartitaIvaCliente != null)
                {
                    using (FileStream fileStream = new FileStream(pathFileApiKey, FileMode.Create))
                    {
                        using (StreamWriter stream = new StreamWriter(fileStream, Encoding.ASCII))
                        {
                            // The file holds three segments; the tax number is added only to the
                            // in-memory token.
                            token = "APIKEY|" + apiKey + "|" + apiSecret;
                            stream.WriteLine(token);
                        }
                    }
                    FileInfo fileInfo = new FileInfo(pathFileApiKey);
                    // Assigning Attributes replaces all existing attributes with Hidden alone.
                    fileInfo.Attributes = FileAttributes.Hidden;
                    token = token + "|" + PartitaIvaCliente;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return string.IsNullOrEmpty(err);
        }
        /// <summary>
        /// Gets the account's API key and secret through a browser-style login. It posts the
        /// credentials with an application code, follows the redirect with the auth cookie, and
        /// reads the key endpoint, creating a key when none exists. Replies are parsed by plain
        /// string search, not by a JSON parser. The test flag switches all three endpoints and the
        /// application code.
        /// </summary>
        private bool DocEasyGetApiKey(bool ambienteTest, out string apiKey, out string apiSecret, out string err)
        {
            err = null;
            apiKey = null;
            apiSecret = null;
            string address = null;
            string result1 = null;
            string s = null;
            string apiKeyUrl = null;
            string appCode = "YOUR_APPLICATION_CODE";
            string strCookie = null;
            string createApiKeyUrl = null;
            byte[] result = null;
            byte[] bytes;
            NTSWebClient webClient = new NTSWebClient();
            try
            {
                // All three connection settings must be set before any request is made.
                if (this.UrlApiDocEasy == null || this.UserApiDocEasy == null || this.PwdApiDocEasy == null)
                {
                    err = "Login a Doceasy: Impossibile effettuare il login per la mancanza di uno o più parametri di accesso. Controllare nella Ditta Impronta Informatica e Parametri generali di Business File";
                    return false;
                }

                apiKeyUrl = "https://login.aliasgroup.it/api/login";
                string getTokenLoginUrl = "https://webapp.doceasy.it/api/identity/getapikey";
                createApiKeyUrl = "https://webapp.doceasy.it/api/identity/apikeycreate";
                if (ambienteTest)
                {
                    apiKeyUrl = "http://login.euterpe.aliasgrouplab.it/api/login";
                    appCode = "YOUR_APPLICATION_CODE_TEST";
                    getTokenLoginUrl = "http://webapp.de.aliasgrouplab.it/api/identity/getapikey";
                    createApiKeyUrl = "http://webapp.de.aliasgrouplab.it/api/identity/apikeycreate";
                }
                // The JSON body is built by string concatenation rather than by a serializer.
                result1 = "{\"Username\":\"" + UserApiDocEasy + "\",\"Password\":\"" + PwdApiDocEasy + "\",\"ApplicationCode\":\"" + appCode + "\"}";
                webClient.Headers[HttpRequestHeader.ContentType] = "application/json";
                webClient.Headers[HttpRequestHeader.Accept] = "application/json";
                bytes = Encoding.UTF8.GetBytes(result1);
                result = webClient.UploadData(apiKeyUrl, "POST", bytes);
                s = Encoding.UTF8.GetString(result);
                // Success is recognised only by the exact text "\"IsValid\":true," appearing in
                // the reply.
                if (!s.Contains("\"IsValid\":true,"))
                {
                    err = "Login a Doceasy: Utente o Password di DocEasy non corretti";
                    return false;
                }
                // The marker RedirectUrl":" is 14 characters long, so adding 14 to its index
                // starts s right after the value's opening quote, and the next quote then ends the
                // address.
                s = s.Substring(s.IndexOf("RedirectUrl\":\"") + 14);
                address = s.Substring(0, s.IndexOf("\""));
                // The auth cookie from the login reply is kept and later sent by hand as a Cookie
                // header.
                strCookie = webClient.ResponseCookies["EUTERPEAUTHCOOKIE"].Value;
                // The redirect address is requested before the key endpoint is read.
                result = webClient.DownloadData(address);
                s = Encoding.UTF8.GetString(result);
                webClient.Headers[HttpRequestHeader.Cookie] = "EUTERPEAUTHCOOKIE=" + strCookie;
                result = webClient.DownloadData(getTokenLoginUrl);
                s = Encoding.UTF8.GetString(result);
                // A reply with a null ApiKey triggers key creation; if creation fails, err is
                // replaced with a general message.
                if (s.Contains("\"ApiKey\":null"))
                {
                    if (!this.DocEasyGetNewApiKey(webClient, createApiKeyUrl, ref result, ref s, out err))
                    {
                        err = "Login a Doceasy: Login avvenuto correttamente, ma non è stato possibile ottenere le ApiKey";
                        return false;
                    }
                }
                // The key endpoint is read again in every case, so key and secret come from a
                // reply taken after any creation.
                result = webClient.DownloadData(getTokenLoginUrl);
                s = Encoding.UTF8.GetString(result);
                // "ApiKey\":\"" is 9 characters and "ApiSecretKey\":\"" is 15, so each offset
                // lands on the first character of the value, which runs to the next quote.
                s = s.Substring(s.IndexOf("ApiKey\":\"") + 9);
                apiKey = s.Substring(0, s.IndexOf("\""));
                s = s.Substring(s.IndexOf("ApiSecretKey\":\"") + 15);
                apiSecret = s.Substring(0, s.IndexOf("\""));
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            finally
            {
                // The client is disposed in finally on every path, including the early returns.
                webClient.Dispose();
            }
            return false;
        }

        /// <summary>
        /// Asks the service to create a key using the caller's client, so the cookie header already
        /// set goes along. Success requires the reply to contain "\"Result\":true", and the raw
        /// reply is passed back through result and strOut.
        /// </summary>
        private bool DocEasyGetNewApiKey(NTSWebClient client, string strUrlCreateApiKey, ref byte[] result, ref string strOut, out string err)
        {
            err = null;
            try
            {
                result = client.DownloadData(strUrlCreateApiKey);
                strOut = Encoding.UTF8.GetString(result);
                if (!strOut.Contains("\"Result\":true"))
                {
                    err = "Login a Doceasy: Login avvenuto correttamente, ma non è stato possibile creare in automatico le ApiKey";
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        #endregion
        #region Private

        /// <summary>
        /// Checks that an invoice XML file exists, detects its schema version, then deserializes
        /// and validates it against the matching schema. It takes the document type from the first
        /// body and looks up the local document-type record, by series when the type uses one, else
        /// with the "*" series. On failure err holds the reason and false is returned, except when
        /// the version check itself fails, which returns false without a message.
        /// </summary>
        private static bool GetInfoFile(string fileName, ref ClsFE_TipoDocumento tipodocFe, ref string err, bool bImpersonator)
        {
            ClsVersione.VersioneFatturaElettronica versXML = default;
            try
            {
                string strTipoDocGest = "";
                if (!ClsGestoreFiles.EsistenzaFile(fileName, bImpersonator))
                {
                    err = "Attenzione! Impossibile recuperare il file al percorso " + fileName;
                    return false;
                }

                if (!ClsVersione.GetVersioneXmlFatturaElettr(fileName, out versXML))
                    return false;
                // Each of the three known versions has its own schema class and XSD. Any other
                // version that passes the check skips this chain and continues with an empty type
                // code.
                if (versXML == ClsVersione.VersioneFatturaElettronica.FeFormatoAttivoV1 )
                {
                    FattElettr_1_1.FatturaElettronicaType tipoDocFe = null;
                    // Deserialization happens before validation, so a file that cannot be
                    // deserialized throws into the outer catch, which appends the exception text
                    // to err.
                    tipoDocFe = (FattElettr_1_1.FatturaElettronicaType)Lanveren.BusinessObject.Utilities.Utility.ClsUtilityXml.DeSerializeFromFile(fileName, typeof(FattElettr_1_1.FatturaElettronicaType));
                    ClsXml clsXml = new ClsXml();
                    if (!clsXml.ValidazioneXml(fileName, clsXml.XsdFatturaElettronica_v1_1, ref err))
                    { 
                        err = "Attenzione! Il file " + fileName + " non è stato validato" + Environment.NewLine + err;
                        return false;
                    }

                    try
                    {
                        // Only the first body is read; a missing element throws and is reported
                        // here instead.
                        strTipoDocGest = tipoDocFe.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch (Exception ex)
                    {
                        err = "Non è stato possibile estrarre il Tipo Documento dal file " + fileName + Environment.NewLine + ex.ToString();
                        return false;
                    }

                }
                else if (versXML == ClsVersione.VersioneFatturaElettronica.FeFormatoAttivoV2 )
                {
                    //Per allineare alle 2 versioni
                    FattElettr_1_2_1.FatturaElettronicaType tipoDocFe = null;

                    tipoDocFe = (FattElettr_1_2_1.FatturaElettronicaType)Lanveren.BusinessObject.Utilities.Utility.ClsUtilityXml.DeSerializeFromFile(fileName, typeof(FattElettr_1_2_1.FatturaElettronicaType));
                    ClsXml clsXml = new ClsXml();
                    if (!clsXml.ValidazioneXml(fileName, clsXml.XsdFatturaElettronica_v1_2_1, ref err))
                    {
                        err = "Attenzione! Il file " + fileName + " non è stato validato" + Environment.NewLine + err;
                        return false;
                    }
     
                    try
                    {
                        strTipoDocGest = tipoDocFe.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch (Exception ex)
                    {
                        err = "Non è stato possibile estrarre il Tipo Documento dal file " + fileName + Environment.NewLine + ex.ToString();
                        return false;
                    }
                }
                else if (versXML == ClsVersione.VersioneFatturaElettronica.FeFsm10 )
                {
                    FattElettr_Semplificata_1_0_1.FatturaElettronicaType tipoDocFe = null;

                    tipoDocFe = (FattElettr_Semplificata_1_0_1.FatturaElettronicaType)Lanveren.BusinessObject.Utilities.Utility.ClsUtilityXml.DeSerializeFromFile(fileName, typeof(FattElettr_Semplificata_1_0_1.FatturaElettronicaType));
                    ClsXml clsXml = new ClsXml();
                    if (!clsXml.ValidazioneXml(fileName, clsXml.XsdFatturaElettronica_FSM10, ref err))
                    {
                        err = "Attenzione! Il file " + fileName + " non è stato validato" + Environment.NewLine + err;
                        return false;
                    }
                    try
                    {
                        strTipoDocGest = tipoDocFe.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch (Exception ex)
                    {
                        err = "Non è stato possibile estrarre il Tipo Documento dal file " + fileName + Environment.NewLine + ex.ToString();
                        return false;
                    }
                }
                string strSerie = "";
                // Series extraction applies only to types for which IsPresenteSerieNoAsterisco
                // returns true.
                if (ClsFE_TipoDocumento.IsPresenteSerieNoAsterisco(strTipoDocGest))
                {
                    if (!ClsFE_TipoDocumento.EstraiSerie(fileName, true, out strSerie, out err))
                    {
                        err = "Errore durante l'estrazione della serie dal file " + fileName + Environment.NewLine + err;
                        return false;
                    }
                    tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(strTipoDocGest, strSerie);
                }
                // When the current record has no CodFE, the lookup is repeated with the "*"
                // series.
                if (tipodocFe.CodFE == null)
                    tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(strTipoDocGest, "*");
                if (tipodocFe == null)
                {
                    err = "Il Tipo Documento con chiave gestionale " + strTipoDocGest + " è inesistente";
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Unexpected errors are appended to whatever err already held.
                err = err + ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Metodo che interpreta la risposta di errore restituita dalle API Doceasy (attesa in formato JSON)
        /// e la accoda al messaggio di errore; se la risposta non è interpretabile viene accodata così com'è.
        /// </summary>
        /// <param name="code"></param>
        /// <param name="response"></param>
        /// <param name="serverNameProvider"></param>
        /// <param name="err"></param>
        private void TryCatchApiErroreDoceasy(int code, string response, string serverNameProvider, ref string err)
        {
            // Appends one line with a timestamp in "yyyyMMdd HH:mm:ss" form, the server-name
            // header in parentheses, and the server's message. The body is parsed as the error
            // model, and when that throws the raw body is appended instead. An empty body
            // deserializes to null, so reading Messaggio throws and the empty raw text is used.
            try
            {
                ApiErroreRisposta messaggioReceive = new ApiErroreRisposta();
                messaggioReceive = Newtonsoft.Json.JsonConvert.DeserializeObject<ApiErroreRisposta>(response);
   
                // A null server name interpolates as empty, leaving empty parentheses.
                err = err + Environment.NewLine + $"{(DateTime.Now.ToString("yyyyMMdd HH:mm:ss"))}" + $" ({(serverNameProvider)})" + $" server response: " + messaggioReceive.Messaggio;
            }
            catch
            {
                err = err + Environment.NewLine + $"{(DateTime.Now.ToString("yyyyMMdd HH:mm:ss"))}" + $" ({(serverNameProvider)})" + $" server response: " + response;
            }
        }
        #endregion
        
    }
}

/*
 * Exposes barcode services to SDK callers as one part of a partial class. Most members pass their
 * arguments straight to ClsBarcodeUtility, ClsGestoreFiles, ClsFramework, ClsElencoParametriValori
 * or to business classes such as ClsTestmag, ClsMovmag, ClsTestord, ClsPrinot and the CRM classes.
 * They return that callee's bool and report errors through a ref or out string. A few members
 * carry logic of their own: reading a yes/no flag and folder parameters per ditta and user with a
 * fallback to the user profile, building a timestamp string, clearing a target before a move, and
 * choosing the single custom barcode category whose mapping accepts a scanned code. Shared state
 * is limited to ClsFramework's current ditta and login, which some methods use in place of caller
 * arguments. For custom barcodes, SDK_GetCategoriaBarcodePersonalizzati supplies the category and
 * mapping codes that SDK_ArchiviaDocumentoInCategoriaDaBarcode takes.
 */
using System;
using System.Collections.Generic;
using System.Data;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using System.IO;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    /// <summary>
    /// Wrapper per SDK da usarsi da C0001.dll durante  il SALVA per gestire I/O files nell'esecuzione dei procedure di scan dei codici a Barcode
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Passes the document key (tipork, anno, serie, numero) to ClsBarcodeUtility unchanged.
        /// The built text comes back in stringaPerBarcode, any message comes back in strErrori, and
        /// the bool is the utility's own result. Every CosruisciStringaPerBarcode_ wrapper below
        /// follows this shape and differs only in the key it forwards.
        /// </summary>
        public bool CosruisciStringaPerBarcode_DocMag(
                                                        string tipork,
                                                        int anno,
                                                        string serie,
                                                        int numero,
                                                        ref string stringaPerBarcode,
                                                        ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_DocMag(tipork, anno, serie, numero,
                                                                     ref stringaPerBarcode,
                                                                     ref strErrori);
        }

        /// <summary>
        /// Same key as the document version plus riga, so the utility receives the row number
        /// together with the document header fields.
        /// </summary>
        public bool CosruisciStringaPerBarcode_DocMagRighe(
                                                             string tipork,
                                                             int anno,
                                                             string serie,
                                                             int numero,
                                                            int riga,
                                                             ref string stringaPerBarcode,
                                                             ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_DocMagRighe(tipork, anno, serie, numero, riga,
                                                                     ref stringaPerBarcode,
                                                                     ref strErrori);

        }


        /// <summary>
        /// Prima nota entries are keyed only by registration date and number; there is no year or
        /// series argument here.
        /// </summary>
        public bool CosruisciStringaPerBarcode_PrimaNota(
                                                            DateTime data,
                                                            int numero,
                                                            ref string stringaPerBarcode,
                                                            ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_PrimaNota(data, numero,
                                                                     ref stringaPerBarcode,
                                                                     ref strErrori);
        }

        /// <summary>
        /// Commesse, agents and centres are each keyed by a single integer code, forwarded as is.
        /// </summary>
        public bool CosruisciStringaPerBarcode_Commesse(
                                                            int commessa,
                                                            ref string stringaPerBarcode,
                                                            ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Commesse(commessa,
                                                                     ref stringaPerBarcode,
                                                                     ref strErrori);
        }
        public bool CosruisciStringaPerBarcode_Agenti(
                                                            int agente,
                                                            ref string stringaPerBarcode,
                                                            ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Agenti(agente,
                                                                     ref stringaPerBarcode,
                                                                     ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_Centri(
                                                            int codCentro,
                                                            ref string stringaPerBarcode,
                                                            ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Centri(codCentro,
                                                                     ref stringaPerBarcode,
                                                                     ref strErrori);
        }

        /// <summary>
        /// Offers use the document-style key plus versione, so two versions of the same offer
        /// number are passed as distinct keys.
        /// </summary>
        public bool CosruisciStringaPerBarcode_CRM_Offerte(
                                                             string tipork,
                                                             int anno,
                                                             string serie,
                                                             int numero,
                                                             int versione,
                                                             ref string stringaPerBarcode,
                                                             ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CRM_Offerte(tipork, anno, serie, numero, versione,
                                                                     ref stringaPerBarcode,
                                                                     ref strErrori);
        }


        public bool CosruisciStringaPerBarcode_CRM_Leads(
                                                            int lead,
                                                            ref string stringaPerBarcode,
                                                            ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CRM_Leads(lead,
                                                                     ref stringaPerBarcode,
                                                                     ref strErrori);
        }

        /// <summary>
        /// Collaudo records are keyed by year and progressive number, both forwarded in that order.
        /// </summary>
        public bool CosruisciStringaPerBarcode_Collaudo(
                                                            int annocoll,
                                                            int progrcoll,
                                                            ref string stringaPerBarcode,
                                                            ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Collaudo(annocoll, progrcoll,
                                                                     ref stringaPerBarcode,
                                                                     ref strErrori);
        }


        public bool CosruisciStringaPerBarcode_CRM_Opportunita(
                                                                int codOpportunita,
                                                                ref string stringaPerBarcode,
                                                                ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CRM_Opportunita(codOpportunita
                                                                                ,ref stringaPerBarcode
                                                                                ,ref strErrori);
        }

        public bool CosruisciStringaPerBarcode_CRM_Attivita(
                                                            int codAttivita
                                                            , ref string stringaPerBarcode
                                                            , ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CRM_Attivita(codAttivita
                                                                            ,ref stringaPerBarcode
                                                                            ,ref strErrori);
        }


        /// <summary>
        /// Takes no key at all; only the two ref strings cross the boundary, and their content is
        /// set by ClsBarcodeUtility.
        /// </summary>
        public bool CosruisciStringaPerBarcode_Generica(
                                                            ref string stringaPerBarcode,
                                                            ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Generica(ref stringaPerBarcode,
                                                                     ref strErrori);
        }


        /// <summary>
        /// Here the barcode code to reprint is an input placed between the two ref strings, so
        /// callers must keep this argument order, which differs from the other wrappers.
        /// </summary>
        public bool CosruisciStringaPerBarcodeRistampa_Generica(
                                                            ref string stringaPerBarcode,
                                                             int codiceBarcodeDaStampare,      
                                                            ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcodeRistampa_Generica(ref stringaPerBarcode,
                                                                                  codiceBarcodeDaStampare,
                                                                                  ref strErrori);
        }

        /// <summary>
        /// Reads the LOG_BARCODE_UNICO parameter for the given ditta and user and turns it into a
        /// flag.
        /// </summary>
        public bool ScriviUnicoFile(string utente, string ditta)
        {

            string sValore = "";
            // When GetValore reports failure, sValore is never examined and the method falls
            // through to false.
            if (ClsElencoParametriValori.GetValore(
                                                       ClsParametriPersonalizzazioni.Paramtri.LOG_BARCODE_UNICO,
                                                       ditta,
                                                       utente,
                                                       out sValore))
            {
                // The value is trimmed and upper-cased before comparing, so " si " becomes "SI"
                // and gives true, while "N", "YES" or an empty value give false.
                if (sValore.Trim().ToUpper() == "S" || sValore.Trim().ToUpper() == "SI")
                    return true;
            }
            return false;

        }



        /// <summary>
        /// quesy metodo torna le cartelle di base e di input spezzamento associate al profilo utente
        /// 
        /// nel caso in cui i campi delle cartelle Base e di Input Spezzamento del profilo utente "BOOLEANE"
        /// siano vuote torna in alternativa i campit da configurazione sistema , se comunque erano letti nullo torna nullo
        /// nei relativi campi
        /// </summary>
        /// <param name="bCartellaBaseDaRegistroBF">
        /// è true se la cartella arriva da registro bf ( VEDERE INOLTRE TORNO CON SIMILARE NOME DEL METODO: GetCartellePerBarcodeUtente
        /// </param>
        /// <param name="bCartellaSpezzamentoDaRegistroBF">
        /// è true se la cartella arriva da registro bf (VEDERE INOLTRE TORNO CON SIMILARE NOME DEL METODO: GetCartellePerBarcodeUtente
        /// </param>
        public bool GetCartellePerBarcodeUtente(
                                                string utente,
                                                string ditta,
                                                ref string cartellaBase,
                                                ref bool bCartellaBaseDaRegistroBF,
                                                ref string cartellaSpezzamento,
                                                ref bool bCartellaSpezzamentoDaRegistroBF
                                                )
        {
            // attenzione questo metodo torna le cartelle per utente (se una targa non è archiviabile sul profilo utente viene restituita uguale a nulla dal metodo)
            // però siccome per default si archiviano i barcode anche localmente, a questo punto
            // prendo i valori di archiviazione dal registro di BF se presenti

            bCartellaBaseDaRegistroBF = false;
            // Both flags are reset first, so a caller reusing its variables never sees a stale
            // true from an earlier call when the registry value is now missing.
            bCartellaSpezzamentoDaRegistroBF = false;

            // Becomes true as soon as either registry read succeeds. It is returned only when the
            // user lookup below fails, so registry values plus an unknown user still give true,
            // while no registry values plus an unknown user give false.
            bool result = false;

            string sValore = "";

            // Input spezzamento
            sValore = "";
            // The input-split folder is read before the base folder. The two reads are
            // independent, and each one overwrites the caller's ref value only when GetValore
            // succeeds.
            if (ClsElencoParametriValori.GetValore(
                                                    ClsParametriPersonalizzazioni.Paramtri.BCI_CartellaInputSpz,
                                                        ditta,
                                                        utente,
                                                        out sValore))
            {
                // in questo caso forziamo a restituire la cartella comunque prelevata dal registro di BF.
                cartellaSpezzamento = sValore;
                bCartellaSpezzamentoDaRegistroBF = true;
                result = true;
            }


            // Cartella base
            sValore = "";
            // Base folder from the registry parameter. On success it replaces whatever the caller
            // passed in cartellaBase and marks the source flag.
            if (ClsElencoParametriValori.GetValore(
                                                    ClsParametriPersonalizzazioni.Paramtri.BCI_CartellaBase,
                                                    ditta,
                                                    utente,
                                                    out sValore))
            {
                // in questo caso forziamo a restituire la cartella comunque prelevata dal registro di BF.
                cartellaBase = sValore;
                bCartellaBaseDaRegistroBF = true;
                result = true;
            }

            // usato per leggere la configurazione generale se non legge i parametri dal registro di BF
            ClsUtenti c = new ClsUtenti();
            // GetUtente writes its result back into c, replacing the instance just created. On
            // failure the method returns early with result, skipping the profile fallback.
            if (!c.GetUtente(utente, out c))
                return result;

            if (c != null)
            {

                // Cartella base
                if (String.IsNullOrEmpty(cartellaBase))
                {
                    // Only empty folders are filled from the profile. A value read from the
                    // registry, or a non-empty value the caller already held, is kept. For
                    // example, if the registry yields "X" for the base folder and nothing for
                    // input-split, the base folder stays "X" and input-split takes the profile's
                    // value with its flag still false.
                    cartellaBase = c.Barcode_CartellaBase;
                }
                if (String.IsNullOrEmpty(cartellaSpezzamento))
                {
                    cartellaSpezzamento = c.Barcode_CartellaInputSpezzamento;
                }
            }
            // Returns true after a successful user lookup even if both folders end up empty, so
            // callers must test the strings themselves rather than rely on the bool.
            return true;

        }

        /// <summary>
        /// Prende le categorie da controllare per il barcode
        /// </summary>
        public bool ImpostaRicercaBarcodeCategAgg(out string elencoCateg, ref string strErrori)
        {
            // Uses ClsFramework's current ditta and login rather than caller-supplied values.
            // strErrori is left exactly as passed; only elencoCateg and the returned bool come
            // from GetValore.
            return ClsElencoParametriValori.GetValore(
                                                            ClsParametriPersonalizzazioni.Paramtri.Barcode_CategCollegabili,
                                                            ClsFramework.CodiceDitta,
                                                            ClsFramework.Login,
                                                            out elencoCateg);
        }

        /// <summary>
        /// Prende le caselle Email per inviare notifica di mancato inserimento
        /// </summary>
        public bool GetDestinatariEmailProblemiArchBarcode(
                                                string utente,
                                                string ditta,
                                                out string destinatari
                                                )
        {

            // Cleared up front so that a missing parameter leaves an empty string rather than
            // whatever the caller held.
            destinatari = "";
            string sValore = "";
            if (ClsElencoParametriValori.GetValore(
                                                    ClsParametriPersonalizzazioni.Paramtri.DESTINATARI_EMAIL_PROB_ARCH_BARCODE,
                                                    ditta,
                                                    utente,
                                                    out sValore))
            {
                destinatari = sValore;
                return true;
            }
            // Both paths return true, so an absent parameter can be distinguished only by
            // destinatari still being empty.
            return true;
        }



        /// <summary>
        /// 
        /// In caso di errore(es. utente non censito) ritorna falso
        /// 
        /// </summary>
        /// <returns>False in caso di errore o se l'utente è vuoto in quanto DEVE inserire valori in profilo utente non vuoti</returns>
        public bool AssociaCartellePerBarcodeAUtente(
                                                    string utenteInteressato,
                                                    bool bPerUtente,
                                                    bool bPerUtenteDitta,
                                                    string ditta,
                                                    string cartellaBase,
                                                    string cartellaSpezzamento
                                                    )
        {

            ClsUtenti u = new ClsUtenti();
            // A fresh ClsUtenti is created on each call, and every check on the user and folders
            // is left to its method of the same name; this wrapper adds no validation of its own.
            return u.AssociaCartellePerBarcodeAUtente(
                                                            utenteInteressato,
                                                            bPerUtente,
                                                            bPerUtenteDitta,
                                                            ditta,
                                                            cartellaBase,
                                                            cartellaSpezzamento
                                                             );
        }




        #region metodi di util per Files da esporre all'esterno (I/O)
        /// <summary>
        /// Builds a local "day/month/year  hour:minute:second" string from DateTime.Now, with two
        /// spaces between date and time.
        /// </summary>
        public static bool GetDataEstesa(ref string dataEstesa, ref string msgErrore)
        {
            try
            {
                // No zero padding is applied. Day 5, month 3 gives "5/3/" followed by the
                // four-digit year, and hour 9, minute 7, second 3 gives "9:7:3", so the string
                // length varies and is not meant for sorting or parsing.
                dataEstesa = DateTime.Now.Day.ToString()
                           + "/"
                           + DateTime.Now.Month.ToString()
                           + "/"
                           + DateTime.Now.Year.ToString()
                           + "  "
                           + DateTime.Now.Hour.ToString()
                           + ":"
                           + DateTime.Now.Minute.ToString()
                           + ":"
                           + DateTime.Now.Second.ToString() ;

                return true;
            }
            catch (Exception ex)
            {
                // On an exception the full exception text, including stack trace, goes into
                // msgErrore; dataEstesa keeps whatever value it had on entry.
                msgErrore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Overload that passes creaFile on. Its behaviour and any folder handling belong to
        /// ClsGestoreFiles.ScriviFile.
        /// </summary>
        public static bool ScriviFile(string cartella, string nomeFile, string text, bool bApriFile, bool creaFile, ref string msgErrore)
        {
            return ClsGestoreFiles.ScriviFile
                                      (
                                         cartella,
                                         nomeFile,
                                         text,
                                         bApriFile,
                                         creaFile,
                                         ref msgErrore
                                      );
        }

        /// <summary>
        /// Overload without creaFile; which default ClsGestoreFiles applies in that case is decided
        /// there, not here.
        /// </summary>
        public static bool ScriviFile(string cartella, string nomeFile, string text, bool bApriFile, ref string msgErrore)
        {
            return ClsGestoreFiles.ScriviFile
                                     (
                                        cartella,
                                        nomeFile,
                                        text,
                                        bApriFile,
                                        ref msgErrore
                                     );
        }


        #endregion


        /// <summary>
        /// Static pass-through so SDK callers get ClsFramework's formatted system date without
        /// referencing ClsFramework directly.
        /// </summary>
        public static string GetDataSistemaFormattata()
        {
            return ClsFramework.GetDataSistemaFormattata();
        }

        #region Logica RecognizeDocuments

        /// <summary>
        /// Read on every access from ClsFramework; nothing is cached in this class.
        /// </summary>
        public static string PathApplicazione
        {
            get
            {
                return ClsFramework.PathApplicazione;
            }
        }

        /// <summary>
        /// Like PathApplicazione, re-read from ClsFramework on each get.
        /// </summary>
        public static string GetCartellaLog
        {
            get
            {
                return ClsFramework.GetCartellaLog;
            }
        }

        /// <summary>
        /// The tolerance comes back as a double through the ref argument; its scale and range are
        /// decided by ClsBarcodeUtility.GetPercentualeTolleranza.
        /// </summary>
        public bool GetPercentualeTolleranzaBarcode(ref double percTolleranza, ref string strErrori)
        {
            return ClsBarcodeUtility.GetPercentualeTolleranza(ref percTolleranza, ref strErrori);
        }

        /// <summary>
        /// Separate tolerance for blank-page detection, read through its own ClsBarcodeUtility
        /// method.
        /// </summary>
        public bool GetPercentualeTolleranzaPaginaBianca(ref double percTolleranza, ref string strErrori)
        {
            return ClsBarcodeUtility.GetPercentualeTolleranzaPaginaBianca(ref percTolleranza, ref strErrori);
        }

        /// <summary>
        /// Maximum page count as a short through a ref argument, with errors in strErrori.
        /// </summary>
        public bool GetNumeroMassimoPagine(ref short numeroMaxPagine, ref string strErrori)
        {
            return ClsBarcodeUtility.GetNumeroMassimoPagine(ref numeroMaxPagine, ref strErrori);
        }

        /// <summary>
        /// The out value is preset to 0 before the call; the returned bool and final count come
        /// from ClsBarcodeUtility.
        /// </summary>
        public bool GetNumeroBarcodePrevisti(out short numeroBarcodePrevisti, ref string strErrori)
        {
            numeroBarcodePrevisti = 0;
            return ClsBarcodeUtility.GetNumeroBarcodePrevisti(out numeroBarcodePrevisti, ref strErrori);
        }

        /// <summary>
        /// Scan interval as a short out value, preset to 0 and then supplied by ClsBarcodeUtility.
        /// </summary>
        public bool GetIntervalloScansione(out short intervalloScansione, ref string strErrori)
        {
            intervalloScansione = 0;
            return ClsBarcodeUtility.GetIntervalloScansione(out intervalloScansione, ref strErrori);
        }

        /// <summary>
        /// Delegates the in-use check entirely to ClsGestoreFiles; no exception handling is added
        /// here.
        /// </summary>
        public bool IsFileInUso(string fileName)
        {
            return ClsGestoreFiles.IsFileInUso(fileName);
        }

        /// <summary>
        /// Copy variant that reports only through msgErrore and the bool, as its name and the
        /// forwarded arguments indicate.
        /// </summary>
        public bool CopiaFileNoMsgVideo(string file, string pathDestinazione, ref string msgErrore)
        {
            return ClsGestoreFiles.CopiaFileNoMsgVideo(file, pathDestinazione, ref msgErrore);
        }

        /// <summary>
        /// Plain move with no pre-clean of the destination; see the overload below for that.
        /// </summary>
        public bool SpostaFile(string file, string cartellaDestinazione, ref string msgErrore)
        {
            return ClsGestoreFiles.SpostaFile(file, cartellaDestinazione, ref msgErrore);
        }


        public bool SpostaFile(string file, string cartellaDest, bool eliminaDest, ref string msgErrore)
        {
            // The target deleted is the destination folder joined with the source's file name. For
            // example, file "C:\in\a.pdf" and cartellaDest "D:\out" delete "D:\out\a.pdf" before
            // moving.
            if (eliminaDest)
            {
                //aggiunta cancellazione file nella cartella destinazione prima dello spostamento
                CancellaFile(Path.Combine(cartellaDest, Path.GetFileName(file)), ref msgErrore);
            }
            // The delete's bool does not gate the move. msgErrore passes by ref through both
            // calls, so what it holds at the end depends on what each ClsGestoreFiles method
            // writes.
            return ClsGestoreFiles.SpostaFile(file, cartellaDest, ref msgErrore);
        }

        /// <summary>
        /// Returns the same fixed literal on every call, with no lookup or parameter.
        /// </summary>
        public static string GetIntestazioneBarcodeVELTADEX
        {
            get
            {
                return "NTSP";
            }
        }

        /// <summary>
        /// Thin pass-through also used by the SpostaFile overload above to clear the destination.
        /// </summary>
        public bool CancellaFile(string file, ref string msgErrore)
        {
            return ClsGestoreFiles.CancellaFile(file, ref msgErrore);
        }

        public bool GetCodiceOggettoGestionaleDatoCodiceBarcode(string codiceBarcode, ref string codiceOggettoBus, ref bool bTrovato)
        {
            // Unlike the static ClsBarcodeUtility calls above, this lookup goes through a new
            // instance created on each call. codiceOggettoBus and bTrovato are both set by that
            // instance.
            ClsBarcodeUtility b = new ClsBarcodeUtility();
            return b.GetCodiceOggettoGestionaleDatoCodiceBarcode(codiceBarcode, ref codiceOggettoBus, ref bTrovato);
        }

        // ******************************************************
        //  ROUTINE BARCODE
        //
        public bool SDK_BAR_TipologiaOggettoAnagrafeClientiFornitori(string codditt, Int32 conto, ref string tipoOggetto, ref string msgErrore)
        {
            ClsAnagra a = new ClsAnagra();
            // The if/else only maps the callee's bool to the same bool. The SDK_BAR_ wrappers
            // below repeat this shape around different business classes.
            if (!a.TipologiaOggettoAnagrafeClientiFornitori(codditt, conto, ref tipoOggetto, ref msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_TipologiaOggettoPrimaNota(string codditt, DateTime dataReg, Int32 numReg, ref string tipoOggetto, ref string msgErrore)
        {
            ClsPrinot p = new ClsPrinot();
            if (!p.TipologiaOggettoPrimaNota(codditt, dataReg, numReg, ref tipoOggetto, ref msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_DocMag_RiferimentiPN(string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                                                ref Int32 numeroReg, ref DateTime dataReg, ref string msgErrore)
        {
            // Returns the prima nota registration number and date linked to the warehouse document
            // through the two ref arguments.
            ClsTestmag t = new ClsTestmag();
            if (!t.DocMag_RiferimentiPN(codditt, tipork, anno, serie, numero, ref numeroReg, ref dataReg, ref msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_DocMag_DistinctArticoli(bool IsFatturaDifferita, string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                                                out DataTable dtArticoli, ref string msgErrore)
        {
            // The table is created and the message cleared before branching, because the
            // ClsTestmag branch takes them by ref and so receives a non-null table and an empty
            // message.
            dtArticoli = new DataTable();
            msgErrore = String.Empty;
            // IsFatturaDifferita chooses the source class. ClsMovmag returns the table and message
            // through out parameters, replacing the preset ones, while ClsTestmag fills them
            // through ref.
            if (IsFatturaDifferita)
            {
                ClsMovmag mv = new ClsMovmag();
                if (!mv.DocMag_DistinctArticoli(codditt, tipork, anno, serie, numero, out dtArticoli, out msgErrore))
                    return false;
            }
            else
            {
                ClsTestmag t = new ClsTestmag();
                if (!t.DocMag_DistinctArticoli(codditt, tipork, anno, serie, numero, ref dtArticoli, ref msgErrore))
                    return false;
            }
            return true;
        }

        public bool SDK_BAR_DocMag_ClienteFornitore(string codditt, string tipork, Int32 anno, string serie, Int32 numero, bool bNotePrelievo,
                                                                                out Int32 conto, out string msgErrore)
        {
            ClsTestmag t = new ClsTestmag();
            // bNotePrelievo is forwarded to ClsTestmag; conto and msgErrore are out values set
            // only by that method.
            if (!t.DocMag_ClienteFornitore(codditt, tipork, anno, serie, numero, bNotePrelievo, out conto, out msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_DocMag_Destinazione(string codditt, string tipork, Int32 anno, string serie, Int32 numero, bool bNotePrelievo,
                                                                                out Int32 codDest, out string msgErrore)
        {
            ClsTestmag t = new ClsTestmag();
            // Same signature pattern as the customer/supplier lookup, returning the destination
            // code instead of the account.
            if (!t.DocMag_Destinazione(codditt, tipork, anno, serie, numero, bNotePrelievo, out codDest, out msgErrore))
                return false;
            else
                return true;
        }

        public bool SDK_BAR_DocMag_DistinctCommesse(bool IsFatturaDifferita, string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                                                out DataTable dtCommesse, ref string msgErrore)
        {
            // Preset for the same reason as in DocMag_DistinctArticoli: the non-deferred branch
            // passes dtCommesse and msgErrore by ref.
            dtCommesse = new DataTable();
            msgErrore = String.Empty;
            // Deferred invoices read commesse through ClsMovmag with out arguments; other
            // documents read them through ClsTestmag with ref arguments.
            if (IsFatturaDifferita)
            {
                ClsMovmag mv = new ClsMovmag();
                if (!mv.DocMag_DistinctCommesse(codditt, tipork, anno, serie, numero, out dtCommesse, out msgErrore))
                    return false;
            }
            else
            {
                ClsTestmag t = new ClsTestmag();
                if (!t.DocMag_DistinctCommesse(codditt, tipork, anno, serie, numero, ref dtCommesse, ref msgErrore))
                    return false;
            }
            return true;
        }
        public DataTable SDK_BAR_DocMagRighe_GetByPkDT(string codditt, string tipork, Int32 anno, string serie, Int32 numero, Int32 riga, out string msgErrore)
        {
            // grazie a questa wraooer esclusivamente per l'utilizzo nell''sdk sarà possibile lavorare anche con dattaable non tipizzate
            // utili per poter effettuare delle query veloci su specifiche colonne in custom proce
            ClsMovmag m = new ClsMovmag();
            // Returns an untyped DataTable for one document row, so SDK scripts can query columns
            // by name. The DataTable is the result and the error is an out string, unlike the
            // bool-returning wrappers.
            return m.DocMag_GetByPkDB(codditt, tipork, anno, serie, numero, riga, out msgErrore);
            
        }
        public bool SDK_BAR_DocMag_DistinctCentri(bool IsFatturaDifferita, string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                                                out DataTable dtCentri, ref string msgErrore)
        {
            // Same preset-then-branch pattern as for articoli and commesse, here for cost centres.
            dtCentri = new DataTable();
            msgErrore = String.Empty;
            // The deferred-invoice flag again picks ClsMovmag (out) or ClsTestmag (ref) as the
            // source.
            if (IsFatturaDifferita)
            {
                ClsMovmag mv = new ClsMovmag();
                if (!mv.DocMag_DistinctCentri(codditt, tipork, anno, serie, numero, out dtCentri, out msgErrore))
                    return false;
            }
            else
            {
                ClsTestmag t = new ClsTestmag();
                if (!t.DocMag_DistinctCentri(codditt, tipork, anno, serie, numero, ref dtCentri, ref msgErrore))
                    return false;
            }
            return true;
        }
        public bool SDK_BAR_Ordini_ClienteFornitore(string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                                                out Int32 conto, ref string msgErrore)
        {
            // conto is preset to 0 before being passed on as out to ClsTestord.
            conto = 0;
            ClsTestord t = new ClsTestord();
            if (!t.Ordini_ClienteFornitore(codditt, tipork, anno, serie, numero, out conto, ref msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_COLLAUDO_GetDocumento(string codditt, Int32 annoColl, Int32 numeroColl,
                                                                                out DataTable dt, out string err)
        {
            ClsTestmag t = new ClsTestmag();
            // Both the table and the error string are out parameters set by
            // ClsTestmag.DocMag_Collaudi, keyed by ditta, collaudo year and number.
            if (!t.DocMag_Collaudi(codditt, annoColl, numeroColl, out dt, out err))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_CS_Matricole_GetConto(string codditt, string codart, string codmat,
                                                                                            out Int32 conto, ref string msgError)
        {
            // Looks up the account tied to an article code and codmat pair through ClsTestord.
            conto = 0;
            ClsTestord t = new ClsTestord();
            if (!t.GetByPK_FOR_CS_Matricole(codditt, codart, codmat, out conto, ref msgError))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_CS_Contratti_ClienteFornitore_Commessa(string codditt, Int32 numero,
                                                                                out Int32 conto, out Int32 commessa, ref string msgErrore)
        {
            conto = 0;
            // Both outputs are preset to 0 and then set together by one ClsTestord call keyed only
            // by ditta and contract number.
            commessa = 0;
            ClsTestord t = new ClsTestord();
            if (!t.CS_Contratti_ClienteFornitoreCommessa(codditt, numero, out conto, out commessa, ref msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_Ordini_Destinazione(string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                                                out Int32 codDest, ref string msgErrore)
        {
            // Order destination code, preset to 0 and returned through an out parameter.
            codDest = 0;
            ClsTestord t = new ClsTestord();
            if (!t.Ordini_Destinazione(codditt, tipork, anno, serie, numero, out codDest, ref msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_Ordini_DistinctArticoli(string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                                        ref DataTable dtArticoli, ref string msgErrore)
        {
            ClsMovord m = new ClsMovord();
            // The caller's ref table and message are passed on as out, so whatever the caller put
            // in them is replaced by ClsMovord rather than added to.
            if (!m.Ordini_DistinctArticoli(codditt, tipork, anno, serie, numero, out dtArticoli, out msgErrore))
                return false;
            else
                return true;
        }

        public bool SDK_BAR_Ordini_RigheGetInfoRiga(string codditt, string tipork, Int32 anno, string serie, Int32 numero, Int32 numRiga,
                                                        ref string codArticolo, ref Int32 codCommessa, ref Int32 codCentro, ref string msgErrore)
        {
            ClsMovord m = new ClsMovord();
            // Returns three fields of one order row, article, commessa and centre, through ref
            // arguments, keyed by document key plus numRiga.
            if (!m.Ordini_RigheGetInfoRiga(codditt, tipork, anno, serie, numero, numRiga, ref codArticolo, ref codCommessa, ref codCentro, ref msgErrore))
                return false;
            else
                return true;
        }

        public bool SDK_BAR_CS_Contratti_DistinctArticoli(string codditt, Int32 numero,
                                                                        ref DataTable dtArticoli, ref string msgErrore)
        {
            ClsMovord m = new ClsMovord();
            // Contract articles are filled by ref, so ClsMovord receives the caller's table
            // instance.
            if (!m.CS_Contratti_DistinctArticoliDistinctArticoli(codditt, numero, ref dtArticoli, ref msgErrore))
                return false;
            else
                return true;
        }

        public bool SDK_BAR_Ordini_DistinctCommesse(string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                                        ref DataTable dtCommesse, ref string msgErrore)
        {
            ClsMovord m = new ClsMovord();
            // As with order articles, the ref table and message are forwarded as out and therefore
            // replaced.
            if (!m.Ordini_DistinctCommesse(codditt, tipork, anno, serie, numero, out dtCommesse, out msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_Ordini_DistinctCentri(string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                                        ref DataTable dtCentri, ref string msgErrore)
        {
            ClsMovord m = new ClsMovord();
            // Same replace-through-out forwarding as the other order Distinct wrappers, here for
            // centres.
            if (!m.Ordini_DistinctCentri(codditt, tipork, anno, serie, numero, out dtCentri, out msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_PrimaNota_GetClientiFornitori(string codditt,
                                                            DateTime dataReg, Int32 numReg,
                                                            ref DataTable dtClientiFornitori, ref string msgErrore)
        {
            ClsPrinot m = new ClsPrinot();
            // Customers and suppliers of a prima nota registration come back in a table passed by
            // ref.
            if (!m.PrimaNota_GetClientiFornitori(codditt, dataReg, numReg,
                                                  ref dtClientiFornitori, ref msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_SerieRegistroPrimaNota(string codditt, System.DateTime dataReg, int numReg,
                                                       ref DataTable dtPrimaNota, ref string msgErrore)
        {

            ClsPrinot m = new ClsPrinot();
            // Returns ClsPrinot's bool directly instead of the if/else mapping used elsewhere; the
            // result is the same.
            return m.SerieRegistroPrimaNota(codditt, dataReg, numReg,
                                                  ref dtPrimaNota, ref msgErrore);

        }


        


        public bool SDK_BAR_PrimaNota_GetDocumentiDiMagazzino(string codditt,
                                                            DateTime dataReg, Int32 numReg,
                                                            out DataTable dtDocMag, out string msgErrore)
        {
            ClsTestmag m = new ClsTestmag();
            // Warehouse documents linked to a prima nota registration, returned through out
            // parameters.
            if (!m.PrimaNota_GetDocumentiDiMagazzino(codditt, dataReg, numReg,
                                                  out dtDocMag, out msgErrore))
                return false;
            else
                return true;
        }

        public bool SDK_GetLeadsFromClieForn(string codditt, Int32 contoCliForn, Int32 codDest, ref Int32 codLeads, ref string msgErrore)
        {
            ClsLeads l = new ClsLeads();
            // Resolves the lead for a customer or supplier account plus destination code; codLeads
            // is set only by ClsLeads.
            if (!l.GetLeadsFromClieForn(codditt, contoCliForn, codDest, ref codLeads, ref msgErrore))
                return false;
            else
                return true;

        }

        public bool SDK_GetClienteAssociatoALead(string codditt, Int32 codiceLead, ref Int32 codCliForn, ref string msgErrore)
        {
            ClsLeads l = new ClsLeads();
            // The reverse lookup of the method above, returning the account associated with a
            // lead.
            return l.GetClienteAssociatoALead(codditt, codiceLead, ref codCliForn, ref msgErrore);
        }




        public bool SDK_BAR_PrimaNota_GetLeads(string codditt,
                                                            DateTime dataReg, Int32 numReg,
                                                            out List<Int32> ltLeads, ref string msgErrore)
        {
            // The list is created here but then replaced, since GetLeadsPrimaNota receives it as
            // out.
            ltLeads = new List<Int32>();
            ClsPrinot p = new ClsPrinot();
            if (!p.GetLeadsPrimaNota(codditt, dataReg, numReg, out ltLeads, ref msgErrore))
                return false;
            else
                return true;

        }            

        public bool SDK_BAR_Vettori_GetFornitore(string codditt,
                                                    Int32 codVettore, out Int32 conto, ref string msgErrore)
        {
            conto = 0;
            // Maps a carrier code to its supplier account through ClsTabvett, with conto preset to
            // 0.
            ClsTabvett t = new ClsTabvett();
            if (!t.Vettori_Fornitore(codditt, codVettore, out conto, ref msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_CRM_Offerte_Lead(string codditt, string tipork, Int32 anno, string serie, Int32 numero,
                                                    Int32 versione, out Int32 lead, ref string msgErrore)
        {
            lead = 0;
            // The offer key includes versione, so each version of an offer resolves its lead
            // separately.
            ClsTestOff t = new ClsTestOff();
            if (!t.CRM_Offerte_Lead(codditt, tipork, anno, serie, numero, versione, out lead, ref msgErrore))
                return false;
            else
                return true;

        }
        public bool SDK_BAR_CRM_Offerte_DistinctArticoli(string codditt, string tipork, Int32 anno, string serie,
                                                                        Int32 numero, Int32 versione, 
                                                                        ref DataTable dtArticoli, ref string msgErrore)
        {
            ClsMovoff m = new ClsMovoff();
            // Offer articles are forwarded as out, so the caller's ref table and message are
            // replaced.
            if (!m.Offerte_DistinctArticoli(codditt, tipork, anno, serie, numero, versione, 
                                             out dtArticoli, out msgErrore))
                return false;
            else
                return true;
        }
        public bool SDK_BAR_CRM_Opportunita_Lead(string codditt, Int32 opportunita, out Int32 lead, ref string msgErrore)
        {
            lead = 0;
            ClsOpportun o = new ClsOpportun();
            // The lead linked to an opportunity, preset to 0 before ClsOpportun sets it.
            if (!o.Opportunita_Lead(codditt, opportunita, out lead, ref msgErrore))
                return false;
            else
                return true;

        }
        public bool SDK_BAR_CRM_Opportunita_Articolo(string codditt, Int32 opportunita, out string codArt, ref string msgErrore)
        {
            codArt = String.Empty;
            ClsOpportun o = new ClsOpportun();
            // The article code of an opportunity, preset to an empty string before the call.
            if (!o.Opportunita_Articolo(codditt, opportunita, out codArt, ref msgErrore))
                return false;
            else
                return true;
        }

        public bool SDK_BAR_CRM_Attivita_Lead(string codditt, Int32 attivita, out Int32 lead, ref string msgErrore)
        {
            lead = 0;
            ClsAttivita a = new ClsAttivita();
            // Unlike the other CRM lookups, ClsAttivita takes lead by ref, which is why lead is
            // assigned 0 first: C# needs the out parameter set before it can be passed by ref.
            if (!a.Attivita_Lead(codditt, attivita, ref lead, ref msgErrore))
                return false;
            else
                return true;

        }

        #endregion

        #region Barcode Personalizzati

        /// <summary>
        /// Implemento questo tipo di metodi integrati in SDK per avere della logica separata da quello che è il legame con gli SDK
        /// e deve funzionare anche esternamente al SALVA come per lo scarico da scanner
        /// 
        /// ne si ritorna id archvista le funzionalità internne per ramli recuperare all'eterno se necessario
        /// </summary>
        public bool SDK_GetCategoriaBarcodePersonalizzati
                                                                (
                                                                    string nomeUtenteBus,
                                                                    string AziendaBus,
                                                                    string DittaBUS,
                                                                    string barcode,
                                                                    out Int32 CodCategoria,
                                                                    out Int32 CodMappaturaBarcode,
                                                                    out string DescrizioneCategoria,
                                                                    ref string MsgError
                                                                )
        {
            // -1 and an empty description mean no category matched yet. The loop also tests
            // CodCategoria against -1 to detect a second match.
            CodCategoria = -1;
            CodMappaturaBarcode = -1;
            DescrizioneCategoria = string.Empty;

            // Records whether any category granted write rights, so the final message can tell
            // missing rights apart from an unmatched barcode.
            bool ARCHIVIO_VISIBILE = false;
            
            // Categories are scanned in description order, so when only one category matches, the
            // description order does not change the result; it only decides which match is found
            // first.
            List<TestaCategoria> categorie = ClsCategoria.GetTestateOrderBy("Descrizione");
            for (int i = 0; i < categorie.Count ; i++)
            {
                ClsDirittiDitta ClsDir = new ClsDirittiDitta();
                // Rights are read for ClsFramework's current ditta and the category code with the
                // "C" argument. A null result is treated the same as no write right.
                ClsDir = ClsDir.GetByPK(
                                                        ClsFramework.CodiceDitta, 
                                                       categorie[i].Codice, 
                                                       "C");


                // Se non ho la scrittura non vado oltre
                if (ClsDir != null && ClsDir.Scrittura)
                {
                    // Reached only for categories with write rights. Categories without them are
                    // never checked against the barcode.
                    ARCHIVIO_VISIBILE = true;

                    // A null collection means the category has no mapping headers, so it is
                    // skipped without affecting the result.
                    TestaMappaturaBarcode_Collection TestMappa_Coll = TestaMappaturaBarcode.GetByCategoria((Int32)categorie[i].Codice);

                    // Se la collezione non è presente, non faccio nessuna corrispondenza con barcode e salto alla successiva categoria
                    if (TestMappa_Coll == null)
                        continue;

                    foreach (TestaMappaturaBarcode testMappatura in TestMappa_Coll)
                    {
                        // A new ClsDocumento bound to this instance is created and disposed for
                        // every mapping header checked.
                        ClsDocumento c = new ClsDocumento(this);
                        using (c)
                        {
                            CorpoMappaturaBarcode_Collection corpoMapp_Coll = new CorpoMappaturaBarcode_Collection();
                            // Loads the mapping body lines for this category and header; these
                            // lines are what VerificaMappaturaBarcode tests the barcode against.
                            corpoMapp_Coll = CorpoMappaturaBarcode.GetByCategoriaTestata((Int32)categorie[i].Codice, (Int32)testMappatura.Codice);
                            // The final false is passed as is to the static check; a true result
                            // counts as one match for this category/header pair.
                            if (ClsDocumento.VerificaMappaturaBarcode((Int32)categorie[i].Codice, (Int32)testMappatura.Codice, corpoMapp_Coll, barcode, false))
                            {
                                // The first match fills all three outputs. For example, if
                                // category B's second header matches and no other does, the method
                                // returns true with B's code, mapping 2 and B's description.
                                if (CodCategoria == -1)
                                {
                                    CodCategoria = (Int32)categorie[i].Codice;
                                    CodMappaturaBarcode = (Int32)testMappatura.Codice;
                                    DescrizioneCategoria = categorie[i].Descrizione;
                                }
                                else
                                {
                                    // Indicando di interrompere il processo, lo script di chiamata bloccherà l'import sul SALVA con divesso messaggio
                                    MsgError = clsErrori.GetErrorDescription(enumErrore.errore_osservazioni_barcode_personalizzato);
                                    // A second match in any category or header aborts with the
                                    // ambiguity error. The outputs still hold the first match's
                                    // values, so callers must check the bool before using them.
                                    return false;
                                }
                            }
                        }
                    }
                }
            }

            //Inserito controllo valorizzazione CodCategoria per indicare il blocco automatico delle attività di routine per Task Processo LET
            //in caso di codici barcode una categoria finale non identificata
            if (CodCategoria != -1)
                return true;

            // No category with write rights was found for the current ditta.
            if ( ARCHIVIO_VISIBILE == false )
                MsgError = "La ditta corrente "
                         + ClsFramework.CodiceDitta
                         + " non ha i diritti di scrittura sulla categoria impostata per l'archiviazione dei barcode personalizzati.";

            // At this point CodCategoria is always -1, so this message applies whenever some
            // category was writable but none accepted the barcode.
            if      (ARCHIVIO_VISIBILE == true && CodCategoria == -1 )
                MsgError = "Nessuna categoria esaminata ha validato il barcode personalizzato. Verificare la mappatura barcode e i diritti di scrittura nella categoria di riferimento.";

            // Every path without exactly one match ends here with false and MsgError set by one of
            // the two branches above.
            return false;
        }

        /// <summary>
        /// Overload that forwards to the fuller version and fixes the two extra arguments to false
        /// and sdkOpzioniArchSeFilePresente.AGGIUNGI_FILE. codCagoria and codMappatura are normally
        /// the values returned by SDK_GetCategoriaBarcodePersonalizzati.
        /// </summary>
        public bool SDK_ArchiviaDocumentoInCategoriaDaBarcode
                                                                (
                                                                    string nomeUtenteBus,
                                                                    string AziendaBus,
                                                                    string DittaBUS,
                                                                    Int32 codCagoria,
                                                                    Int32 codMappatura,
                                                                    string barcode,
                                                                    string PathFile,
                                                                    bool MantieniFile,
                                                                    out Int32 idDoc,
                                                                    out string MsgError
                                                                )
        {
            // siccome questa è un customizzazione dove ogni cliente può apportare le modifiche dellastruttura della categoria
            // imposto che il metodo per archiviare i documenti abbia opzioni standard di Add / Update per il file

            return SDK_ArchiviaDocumentoInCategoriaDaBarcode(nomeUtenteBus, AziendaBus, DittaBUS, codCagoria, codMappatura,
                                                             barcode, PathFile, MantieniFile,
                                                             false, sdkOpzioniArchSeFilePresente.AGGIUNGI_FILE , out idDoc, out MsgError);

        }






        #endregion
    }



}

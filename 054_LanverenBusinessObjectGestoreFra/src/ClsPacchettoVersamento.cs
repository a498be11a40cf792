/*
 * Builds the versamento package for a lot and carries it through archiviazione, receipt storage
 * and index storage. Crea drives the run: it rejects open or signed lots, validates closure and
 * builds the package. As bAttivaNuovaConservazione selects, it uses either the IdC index
 * (CreaPacchettoVersamento) or the PIndex index (CreaPacchettoVersamento2022), and then updates
 * the lot. Both builders copy each lot document and any linked notification into a work folder,
 * hash it, attach metadata, serialize the index, fill its search-index placeholders and sign it to
 * .p7m. Per-file problems pile up in the shared Errore text and bret flag instead of stopping the
 * loop, and later failures in Crea undo earlier steps.
 */
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Xml;
using System.Xml.Schema;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Holds only static members and draws on the inherited ClsPacchettoConservazione members for
    /// shared helpers, constants (tag markers, file names, outcome codes) and the
    /// SaveElaborazioneStato progress reporter.
    /// </summary>
    public class ClsPacchettoVersamento : ClsPacchettoConservazione
    {
        // Namespace dello schema dei metadati: null lo prende dal targetNamespace dello schema stesso.
        private const string XMLSCHEMA = null;

        /// <summary>
        /// Rollback helper for Crea that removes both the versamento and the archiviazione work
        /// folders. Either path may still be an empty string if the step that fills it never ran,
        /// and DeletePath skips those.
        /// </summary>
        private static void Termina(string PathPacchettoVersamento, string PathPacchettoArchiviazione)
        {
            DeletePath(PathPacchettoVersamento);
            DeletePath(PathPacchettoArchiviazione);
        }

        /// <summary>
        /// Deletes a folder tree only when the path is not the empty string and the folder exists.
        /// A path that was never set, or a folder already removed, leads to no deletion.
        /// </summary>
        private static void DeletePath(string Path)
        {
            if (Path != string.Empty && ClsGestoreFiles.EsistenzaCartella(Path, true))
            {
                ClsGestoreFiles.DeleteDirectory(Path, true);
            }

        }
        /// <summary>
        /// Checks that the three roles stored on the ditta record (RespConserv, TitContab,
        /// AutorizedSigned) have the identity fields their subject type needs and an uploaded
        /// relevant document. Each failed check appends its own line to Errore, so the caller sees
        /// every gap at once, and bRet turns false if any check failed. An exception, such as Trim
        /// on a null field, replaces Errore with the exception text and returns false.
        /// </summary>
        protected static bool bControlloFormali(ClsASZalveNixAnagrafiDitte objDitta, string codfiscaleFirma, ref string Errore)
        {
            Errore = "";
            bool bRet = true;
            try
            {
                // Subject type "G" is handled as a legal subject, and for RespConserv only the
                // tax-code field is required. Any other value is treated as a natural person, who
                // needs a tax code, a first name and a last name.
                if (objDitta.RespConserv_TipoSoggetto == "G")
                {
                    if (objDitta.RespConserv_CodFiscale.Trim() == "")
                    {
                        bRet = false;
                        Errore = "Responsabile conservazione senza la corretta valorizzazione del campo 'Partita iva / Codice fiscale' " + Environment.NewLine;
                    }
                }
                else
                {
                    if (objDitta.RespConserv_CodFiscale.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Responsabile conservazione senza la corretta valorizzazione del campo 'Partita iva / Codice fiscale' " + Environment.NewLine;
                    }
                    if (objDitta.RespConserv_Nome.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Responsabile conservazione senza la corretta valorizzazione del campo 'Nome' " + Environment.NewLine;
                    }
                    if (objDitta.RespConserv_Cognome.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Responsabile conservazione senza la corretta valorizzazione del campo 'Cognome' " + Environment.NewLine;
                    }
                }
                // The relevant document is required for every subject type because
                // ValorizzaSezionePrincipale2022 later writes it into the package and hashes it
                // through GetRelevantDoc.
                if (objDitta.RespConserv_RelevantDocument == null || objDitta.RespConserv_RelevantDocument.ToString() == "")
                {
                    //il file caricato NON esiste
                    bRet = false;
                    Errore = Errore + "Responsabile conservazione senza la corretta valorizzazione del 'Relevant document' " + Environment.NewLine;
                }
                //---------------
                // controlli dei TitContab
                //--------------
                if (objDitta.TitContab_TipoSoggetto == "G")
                {
                    // For TitContab the legal-subject branch checks PartitaIva and Denominazione,
                    // while the natural-person branch checks CodFiscale, Cognome and Nome. The
                    // same split decides which fields become the holder agent in the PIndex
                    // header.
                    if (objDitta.TitContab_PartitaIva.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Titolare contabilità senza la corretta valorizzazione del campo 'Partita iva'" + Environment.NewLine;
                    }
                    if (objDitta.TitContab_Denominazione.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Titolare contabilità senza la corretta valorizzazione del campo 'Denominazione'" + Environment.NewLine;
                    }
                }
                else
                {
                    if (objDitta.TitContab_CodFiscale.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Titolare contabilità senza la corretta valorizzazione del campo 'Codice fiscale'" + Environment.NewLine;
                    }
                    if (objDitta.TitContab_Cognome.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Titolare contabilità senza la corretta valorizzazione del campo 'Cognome'" + Environment.NewLine;
                    }
                    if (objDitta.TitContab_Nome.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Titolare contabilità senza la corretta valorizzazione del campo 'Nome' " + Environment.NewLine;
                    }
                }
                if (objDitta.TitContab_RelevantDocument == null || objDitta.TitContab_RelevantDocument.ToString() == "")
                {
                    //il file caricato NON esiste
                    bRet = false;
                    Errore = Errore + "Titolare contabilità  senza la corretta valorizzazione del 'Relevant document' " + Environment.NewLine;
                }
                //---------------
                // controlli dei AutorizedSigned
                //--------------
                if (objDitta.AutorizedSigned_TipoSoggetto == "G")
                {
                    // AutorizedSigned uses a single tax-code field for both subject types, and
                    // both branches word the message as 'Partita iva'.
                    if (objDitta.AutorizedSigned_CodFiscale.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Autorized Signed senza la corretta valorizzazione del campo 'Partita iva'" + Environment.NewLine;
                    }
                    if (objDitta.AutorizedSigned_Denominazione.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Autorized Signed senza la corretta valorizzazione del campo 'Denominazione'" + Environment.NewLine;
                    }
                }
                else
                {
                    if (objDitta.AutorizedSigned_CodFiscale.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Autorized Signed senza la corretta valorizzazione del campo 'Partita iva'" + Environment.NewLine;
                    }
                    if (objDitta.AutorizedSigned_Cognome.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Autorized Signed senza la corretta valorizzazione del campo 'Cognome'" + Environment.NewLine;
                    }
                    if (objDitta.AutorizedSigned_Nome.Trim() == "")
                    {
                        bRet = false;
                        Errore = Errore + "Autorized Signed senza la corretta valorizzazione del campo 'Nome'" + Environment.NewLine;
                    }
                }
                if (objDitta.AutorizedSigned_RelevantDocument == null || objDitta.AutorizedSigned_RelevantDocument.ToString() == "")
                {
                    //il file caricato NON esiste
                    bRet = false;
                    Errore = Errore + "Autorized Signed senza la corretta valorizzazione del 'Relevant document' " + Environment.NewLine;
                }
                // Returns true only when no check appended a message. For example, a
                // natural-person RespConserv that lacks only Nome, with everything else filled,
                // returns false with exactly one line in Errore.
                return bRet;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// procedura che si occupa di effettuare: <br />
        /// - la creazione del pdv <br />
        /// - la le operazione di firma e marcatura <br />
        /// - la creazione di pda <br />
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="_objDigitalSign"></param>
        /// <param name="idCertificatoFirma"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public static bool Crea(int CodLotto, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, bool bApplicaMarcheTemporali, ref string Errore)
        {
            // Entry point for sending a closed lot into preservation. It returns true only after
            // the package, the archiviazione package, the receipt, the search indices and the lot
            // update have all succeeded. On false, Errore carries the reason, and the steps after
            // package creation undo themselves (folders deleted, receipt and index rows removed)
            // before returning. On success the versamento folder is removed and the archiviazione
            // folder is kept.
            string nomeFile = "";
            List<Utility.Documento> Documenti = new List<Utility.Documento>();

            ClsASLottiTestata testata = ClsASLottiTestata.GetByPk(CodLotto);
            // Any ElaborazioneLotto progress events the lot raises during the calls below are
            // forwarded to SaveElaborazioneStato through lotto_ElaborazioneLotto.
            testata.ElaborazioneLotto += lotto_ElaborazioneLotto;

            // State "A" (open) and state "F" (signed) both stop the run before any file or record
            // is created. The comparison trims and upper-cases the state, so " a " also matches.
            if (testata.Stato.ToUpper().Trim() == "A")
            {
                Errore = "Il lotto: '" + testata.CodDescrittivo + "' risulta aperto. Impossibile inviare in conservazione.";
                SaveElaborazioneStato(0, 0, "Inizio chiusura lotto");
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "Lotto", Errore, "");
                return false;
            }
            if (testata.Stato.ToUpper().Trim() == "F")
            {
                Errore = "Il lotto: '" + testata.CodDescrittivo + "' risulta Firmato. Impossibile inviare in conservazione.";
                SaveElaborazioneStato(0, 0, "Inizio chiusura lotto");
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "Lotto", Errore, "");
                return false;
            }
            // The ditta record is loaded once here and shared by every later step: the formal
            // checks, the agent sections of the index, the receipt and the lot fields.
            ClsASZalveNixAnagrafiDitte objDitta = ClsASZalveNixAnagrafiDitte.GetByPk(testata.CodiceAnagraficaDittaZalveNix);
            SaveElaborazioneStato(0, 0, "Controllo coerenza Notifiche collegate");
            // Notification coherence is checked before closure validation. A failure is logged and
            // returned with Errore filled through the out parameter.
            if (!testata.VerificaCoerenzaNotifiche(CodLotto, out Errore))
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "Lotto", Errore, "");
                return false;
            }
            if (testata.Stato.ToUpper().Trim() != "F")
            {
                if (testata.Stato.ToUpper().Trim() == "A")
                {
                    SaveElaborazioneStato(0, 0, "Inizio Chiusura Lotto");
                    if (!testata.ChiudiLotto(out Documenti, ref nomeFile, out Errore))
                    {
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "Lotto", Errore);
                        return false;
                    }
                }
                else
                {
                    SaveElaborazioneStato(0, 0, "Inizio verifica Chiusura Lotto");
                    // Validates that the lot can be closed, using the fixed flag values false,
                    // true, true. A failure is only logged, because no work folder exists yet that
                    // would need removing.
                    if (!testata.ValidaChiusuraLotto(out Documenti, false, true, true, ref nomeFile, out Errore))
                    {
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "Lotto", Errore);
                        return false;
                    }
                }

            }
            // From here on the lot counts as verified, and this log entry is written before any
            // package work starts.
            SaveElaborazioneStato(0, 0, "Verifica lotto superata");
            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.Verifica, RisultatoOperazione.Effettuato, "Lotto", "Verifica lotto superata");
            RapportoDiVersamento objRapportoDiVersamento = null;

            // These are filled by the package builder and then read by the archiviazione step and
            // by Termina. They start empty so that Termina can skip any folder that was never
            // created.
            string PathPacchettoVersamento = "";
            string PathPacchettoArchiviazione = "";
            string NomeFileIPdV = "";

            List<string> ElencofileXsd = new List<string>();
            SaveElaborazioneStato(0, 0, "Crea Pacchetto Versamento");
            // The flag selects the package format: false builds the IdC index with per-lot XSD
            // files, and true builds the PIndex index with the shared 2022 schema. Both builders
            // delete their own folder when they fail, so no Termina call is made on these
            // branches.
            if (!ClsPacchettoConservazione.bAttivaNuovaConservazione)
            {
                if (!CreaPacchettoVersamento(testata, TipoPacchetto.PacchettoVersamento, _objDigitalSign,
                                     idCertificatoFirma, bApplicaMarcheTemporali,
                                     objDitta, ref ElencofileXsd, ref objRapportoDiVersamento,
                                     ref PathPacchettoVersamento, ref NomeFileIPdV, ref Errore))
                {
                    return false;
                }
            }
            else
            {
                if (!CreaPacchettoVersamento2022(testata, TipoPacchetto.PacchettoVersamento, _objDigitalSign,
                    idCertificatoFirma, bApplicaMarcheTemporali,
                    objDitta, ref ElencofileXsd, ref objRapportoDiVersamento,
                    ref PathPacchettoVersamento, ref NomeFileIPdV, ref Errore))
                {
                    return false;
                }
            }


            SaveElaborazioneStato(0, 0, "Crea Pacchetto Archiviazione");
            string idPDA = "";
            // The archiviazione package is built from the finished versamento folder, the signed
            // index file name and the XSD list collected by the builder. idPDA comes back so that
            // it can be stored on the lot for v2.
            if (!ClsPachettoArchiviazione.Crea(testata.Codice.Value, _objDigitalSign,
                idCertificatoFirma, PathPacchettoVersamento,
                NomeFileIPdV, testata, ElencofileXsd,
                ref PathPacchettoArchiviazione, ref idPDA, ref Errore))
            {
                // From this step on both folders may exist, so every failure below calls Termina.
                Termina(PathPacchettoVersamento, PathPacchettoArchiviazione);
                return false;
            }
            SaveElaborazioneStato(0, 0, "Archiviazione Rapporto di versamento e file Indice del versamento");

            // The report is marked as versato only now, after archiviazione has succeeded. The
            // responsible name follows the subject type: "F" joins Nome and Cognome, and any other
            // type uses Denominazione.
            objRapportoDiVersamento.DatiGenerali.EsitoVersamento = C_ESITO_VERSATO_OK;
            if (objDitta.RespConserv_TipoSoggetto == "F")
            {
                objRapportoDiVersamento.DatiGenerali.ResponsabileConservazioneNomeCognome = objDitta.RespConserv_Nome + " " + objDitta.RespConserv_Cognome;
            }
            else
            {
                objRapportoDiVersamento.DatiGenerali.ResponsabileConservazioneNomeCognome = objDitta.RespConserv_Denominazione;
            }
            objRapportoDiVersamento.DatiGenerali.ResponsabileConservazioneCodFiscale = objDitta.RespConserv_CodFiscale;

            ClsAS_RicevutePacchetti ric = null;
            // Stores the signed receipt built from the report. ric is kept so that the receipt can
            // be deleted again if a later step fails.
            if (!ClsAS_RicevutePacchetti.InsertRicevutaVersamento(objRapportoDiVersamento, _objDigitalSign, idCertificatoFirma,
                TipoRicevuta.RicevutaVersamento.ToString(), CodLotto, ref ric, ref Errore))
            {
                Termina(PathPacchettoVersamento, PathPacchettoArchiviazione);
                return false;
            }
            SaveElaborazioneStato(0, 0, "Aggiornamento Indici di ricerca");
            ClsAS_IndiciPacchetti indici = new ClsAS_IndiciPacchetti();

            // Registers the signed index file among the package indices. On failure the receipt
            // just inserted is deleted, so the lot keeps no half-written records, and the error
            // text returned by Delete is ignored.
            if (!ClsAS_IndiciPacchetti.InsertIndice(NomeFileIPdV, testata, ClsAS_IndiciPacchetti.TipoDoc.IPdV, ref indici, ref Errore))
            {
                Termina(PathPacchettoVersamento, PathPacchettoArchiviazione);
                string eMsg = "";
                ric.Delete(true, out eMsg);
                return false;
            }

            // This is the last step that can fail. On failure both the receipt and the index row
            // are removed before the folders are deleted.
            if (!AS_IndiciConser.AggiornaDatiIndici(ref Errore))
            {
                string eMsg = "";
                ric.Delete(true, out eMsg);
                indici.Delete(true, out eMsg);
                Termina(PathPacchettoVersamento, PathPacchettoArchiviazione);
                return false;
            }

            SaveElaborazioneStato(0, 0, "Aggiornamento stato del lotto");
            // le seguenti istruzioni aggiornano il lotto che ci dice se il 
            //  lotto e' gia' in conservazione o meno
            testata.PDV_Codice = CodLotto.ToString();
            // The PDV fields below mark the lot as already in preservation. PDV_Codice reuses the
            // lot code, and the creation date is the report's DataVersamento, not the current
            // clock.
            testata.PDV_DataCreazione = objRapportoDiVersamento.DatiGenerali.DataVersamento;

            //---
            testata.PDV_Destinatario_CodFiscale = objDitta.RespConserv_CodFiscale;
            if (objDitta.RespConserv_TipoSoggetto == "F")
            {
                testata.PDV_Destinatario_Nome = objDitta.RespConserv_Nome + " " + objDitta.RespConserv_Cognome;
            }
            else
            {
                testata.PDV_Destinatario_Nome = objDitta.RespConserv_Denominazione;
            }
            //---
            testata.PDV_Stato = StatoPacchettoVersato.PacchettoVersato.ToString();
            testata.PDV_ProduttoreSoftware = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Producer;
            testata.PDV_VersioneSoftware = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Version;
            //---
            testata.PDV_Produttore_Nome = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Name;
            testata.PDV_utente = ClsFramework.Login;
            // Stores the signer tax code without its label: a value of "TINIT-X1" is stored as
            // "X1", and values without that prefix are only trimmed.
            testata.PDV_Produttore_CodFiscale = objRapportoDiVersamento.DatiGenerali.Firma.CodFiscale.ToString().Replace("TINIT-", "").Trim();


            // The PDA fields repeat the same data for the archiviazione package with state
            // PacchettoArchiviato, and DataUltimaVerificaIntegrita also starts at the versamento
            // date.
            testata.PDA_Codice = CodLotto.ToString();
            testata.PDA_DataCreazione = objRapportoDiVersamento.DatiGenerali.DataVersamento;
            testata.PDV_Destinatario_CodFiscale = objDitta.RespConserv_CodFiscale;
            if (objDitta.RespConserv_TipoSoggetto == "F")
            {
                testata.PDA_ResponsabileConservazione_Nome = objDitta.RespConserv_Nome + " " + objDitta.RespConserv_Cognome;
            }
            else
            {
                testata.PDA_ResponsabileConservazione_Nome = objDitta.RespConserv_Denominazione;
            }
            testata.PDA_Stato = StatoPacchettoVersato.PacchettoArchiviato.ToString();
            testata.PDA_ProduttoreSoftware = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Producer;
            testata.PDA_VersioneSoftware = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Version;
            // The manager name is read again from the report, where it was set to the same value.
            testata.PDA_ResponsabileConservazione_Nome = objRapportoDiVersamento.DatiGenerali.ResponsabileConservazioneNomeCognome;
            testata.PDA_utente = ClsFramework.Login;
            testata.PDA_PDA_ResponsabileConservazione_CodFiscale = objRapportoDiVersamento.DatiGenerali.Firma.CodFiscale.ToString().Replace("TINIT-", "").Trim();
            testata.DataUltimaVerificaIntegrita = objRapportoDiVersamento.DatiGenerali.DataVersamento;

            // The version tag decides how a later LUL lot references this one. For "v2",
            // CreaPacchettoVersamento2022 reads PDA_ID and PDA_NomeFilePIndex; otherwise it
            // rebuilds the reference from the lot code.
            if (!ClsPacchettoConservazione.bAttivaNuovaConservazione)
            {
                testata.PDA_Versione = "v1";
            }
            else
            {
                testata.PDA_Versione = "v2";
                testata.PDA_ID = idPDA;
                testata.PDA_NomeFilePIndex = Path.GetFileName(NomeFileIPdV);
            }
            // The lot is saved only after every record exists. The versamento work folder is then
            // removed, while the archiviazione folder stays in place.
            testata.Update();
            DeletePath(PathPacchettoVersamento);
            // The outcome of the certificate-expiry update does not change the return value of
            // Crea; it can only write into Errore.
            Lanveren.Model.DB.AS_CheckScadenzaCertificato.AggiornaScadenzaCertificatoByLotto(CodLotto, ref Errore);
            return true;
        }

        /// <summary>
        /// Adapts the lot's ElaborazioneLotto event to the shared progress reporter. It expects e
        /// to be an EventArgsElaborazione, and any other EventArgs type makes the cast throw.
        /// </summary>
        private static void lotto_ElaborazioneLotto(object sender, EventArgs e)
        {
            EventArgsElaborazione a = (EventArgsElaborazione)e;
            SaveElaborazioneStato(a.TotaleDaElaborare, a.NumeroElaborati, a.DescrizioneFase);
        }

        /// <summary>
        ///  Metodo per creare il pacchetto di versamento
        /// </summary>
        /// <param name="_lotto"></param>
        /// <param name="_tipoPacchetto"></param>
        /// <param name="_objDigitalSign"></param>
        /// <param name="_objRapportoDiVersamento"></param>
        /// <param name="idCertificatoFirma"></param>
        /// <returns></returns>
        public static bool CreaPacchettoVersamento(ClsASLottiTestata _lotto, TipoPacchetto _tipoPacchetto,
                        ClsDigitalSign _objDigitalSign, int idCertificatoFirma, bool bApplicaMarcheTemporali,
                        ClsASZalveNixAnagrafiDitte objDitta, ref List<string> ElencofileXsd,
                        ref RapportoDiVersamento _objRapportoDiVersamento, ref string PathPacchettoVersamento,
                        ref string NomeFileIPdV, ref string Errore
                        )
        {
            // Builds the IdC-format package. The request is logged first, the checks run, and then
            // the work folder is created; after that, every failure deletes the folder before
            // returning false. On success PathPacchettoVersamento, NomeFileIPdV, ElencofileXsd and
            // the report are filled for Crea.
            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_RichiestaCreazione, RisultatoOperazione.Richiesta, _lotto.Codice.Value.ToString(), clsErrori.GetErrorDescription(enumErrore.PDV_RichiestaVersamento, new string[] { _lotto.Codice.Value.ToString()}));
            SaveElaborazioneStato(0, 0, "Controlli iniziali PDV");
            // A fresh, empty ditta record is passed to the checks. With byConservazione2020 false,
            // bControlloFormali is skipped, so on this path the objDitta passed in is not checked
            // for formal data.
            ClsASZalveNixAnagrafiDitte objDittaImpInf = new ClsASZalveNixAnagrafiDitte();
            string firma = "";
            if (!ControlliInizialiPDV(_lotto.Codice.Value, false, objDittaImpInf, firma, ref Errore))
            {
                return false;
            }
            SaveElaborazioneStato(0, 0, "Creazione cartelle PDV");

            ClsTipoDocumento obj;
            obj = new ClsTipoDocumento(null);
            // The document type drives the index-table structure, the XSD fields, the report
            // header and the LUL flag used for the index header.
            obj.ValorizzaClasseTipoDocumentoByCodice(_lotto.TipoDocumento);

            string sPathPacchettoVersamento = "";

            // faccio tutte le verifiche e le elaborazioni di competenza del lotto 
            //  e costruisco il pacchetto di versamento necessario a tutti i processo di validazione successivi
            // creo una cartella dedicata nel path di produzione che verrà ripulito in fase di finalizzazione dell’invio al conservatore

            if (!ClsPacchettoConservazione.CreaCartellaPacchetto(_lotto.Codice.Value, _tipoPacchetto, ref sPathPacchettoVersamento, ref Errore))
            {
                return false;
            }
            // The folder path is handed to the caller right after creation, so Crea knows where
            // the package was built.
            PathPacchettoVersamento = sPathPacchettoVersamento;

            SaveElaborazioneStato(0, 0, "Aggiorna struttura tabella indici conservazione");
            // Updates the search-index table structure for this document type before any file is
            // copied. The folder is removed if the update fails.
            if (!ClsPacchettoConservazione.AggiornaStruturaTabellaIndiciConservazione(obj.TestaTipoDocumento.Codice.Value, ref Errore))
            {
                ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                return false;
            }

            SaveElaborazioneStato(0, 0, "Inizializzazione ricevuta di versamento");
            // InitRicevuta creates the report that the copy helpers fill with per-file outcomes
            // and that Crea later stores as the receipt.
            _objRapportoDiVersamento = ClsPacchettoConservazione.InitRicevuta(_objDigitalSign, _lotto, obj);
            try
            {
                string pathschema = "";
                string PathSchemaNotifiche = "";
                int idtipodocumento = 0;
                bool bFinNotifiche = false;
                SaveElaborazioneStato(0, 0, "Creazione XSD per i metadati del documento");
                // Writes the metadata XSD into the folder. It returns the schema file name, an
                // optional notification XSD name, the document type id and whether notifications
                // exist. Both names go into ElencofileXsd for the archiviazione step, the second
                // one only when it was created.
                if (!CreaXSDMoreInfoDocumento(_lotto.Codice.Value, sPathPacchettoVersamento, ref pathschema, ref PathSchemaNotifiche, ref idtipodocumento, ref bFinNotifiche, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }
                ElencofileXsd.Add(pathschema);
                if (PathSchemaNotifiche != string.Empty)
                {
                    ElencofileXsd.Add(PathSchemaNotifiche);
                }

                // l'oggetto in questione conterrà l'insieme di tutti i file da mettere in conservazione
                sincro.FileGroup obj2;
                // This first file group holds every document of the lot body. CopiaFileGetInfo
                // replaces obj2 with its own new instance through the ref parameter.
                obj2 = new sincro.FileGroup();
                List<string> ElencoTagXmlReplace = new List<string>();

                // Builds the name for the report's signer field: "F" joins Nome and Cognome, and
                // any other subject type uses Denominazione.
                string NomeCognomeResponsabile = objDitta.RespConserv_Nome + " " + objDitta.RespConserv_Cognome;
                if (objDitta.RespConserv_TipoSoggetto != "F")
                {
                    NomeCognomeResponsabile = objDitta.RespConserv_Denominazione;
                }

                if (!CopiaFileGetInfo(_lotto.Codice.Value, sPathPacchettoVersamento, pathschema, obj.TestaTipoDocumento.Descrizione, objDitta.RespConserv_CodFiscale, NomeCognomeResponsabile, _objDigitalSign, idCertificatoFirma, ref _objRapportoDiVersamento, ref ElencoTagXmlReplace, ref obj2, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }
                // creo lista GroupFile root
                List<sincro.FileGroup> lstFileGroup = new List<sincro.FileGroup>();
                lstFileGroup.Add(obj2);


                // The notification group is built after the document group because
                // CopiaFileGetInfoNotifiche prepends the report entries that CopiaFileGetInfo
                // already recorded. Its type description is prefixed with
                // C_TIPO_DOCUMENTO_NTIFICHE.
                if (bFinNotifiche)
                {
                    sincro.FileGroup obj3 = new sincro.FileGroup();

                    string NomeCognomeResponsabileNotifiche = objDitta.RespConserv_Nome + " " + objDitta.RespConserv_Cognome;
                    if (objDitta.RespConserv_TipoSoggetto != "F")
                    {
                        NomeCognomeResponsabileNotifiche = objDitta.RespConserv_Denominazione;
                    }

                    if (!CopiaFileGetInfoNotifiche(_lotto.Codice.Value, sPathPacchettoVersamento, PathSchemaNotifiche, C_TIPO_DOCUMENTO_NTIFICHE + obj.TestaTipoDocumento.Descrizione, objDitta.RespConserv_CodFiscale, NomeCognomeResponsabileNotifiche, _objDigitalSign, idCertificatoFirma, ref _objRapportoDiVersamento, ref ElencoTagXmlReplace, ref obj3, ref Errore))
                    {
                        _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                        ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                        return false;
                    }
                    lstFileGroup.Add(obj3);

                }

                // chiamiamo la funzione che genera il file xml di indice del versamento
                SaveElaborazioneStato(0, 0, "Generazione file indice");

                sincro.IdC objIndice = new sincro.IdC();
                // Fills the header (self description, volume, agent, time reference) and, for LUL
                // types, a reference to the previous lot. The file groups are attached only after
                // this returns.
                if (!GetIndicePrincipale(_lotto.Codice.Value, obj.TestaTipoDocumento.LUL, pathschema, ref objIndice, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }
                objIndice.FileGroup = lstFileGroup.ToArray();
                string FileXmlWrite = "";
                // Serializes the IdC object to an in-memory string; nothing reaches the disk until
                // ReadAndReplace runs.
                if (!GeneraIndice(objIndice, ref FileXmlWrite, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }

                // ReadAndReplace swaps each placeholder left by CreaMetadati for the real
                // search-index XML and writes the result into the folder. Documents whose index
                // lookup fails are marked KO in the report instead of failing the package.
                SaveElaborazioneStato(0, 0, "Valorizzazione indice di ricerca");
                // chiamiamo la funzione che ripesca tutti i “responsi dell’identificazione” e valorizza il file di indice del versamento
                if (!ReadAndReplace(FileXmlWrite, sPathPacchettoVersamento, ElencoTagXmlReplace, idtipodocumento.ToString(), "", ref _objRapportoDiVersamento, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }
                //-----------------------
                // apponiamo la firma dell’IPDV e generiamo il file esteso .p7m
                SaveElaborazioneStato(0, 0, "Firmo il file indice");

                // The unsigned index written by ReadAndReplace is the input here. The signed
                // output is named from GetIdPacchetto plus "_IPdV.xml.p7m" and becomes
                // NomeFileIPdV for the archiviazione step.
                string sCompletePath = Path.Combine(sPathPacchettoVersamento, NOME_FILE_INDICE);

                string pathNomeFile = Path.Combine(sPathPacchettoVersamento, GetIdPacchetto(_lotto.Codice.Value) + "_IPdV.xml.p7m");
                NomeFileIPdV = pathNomeFile;
                if (!ClsPacchettoConservazione.FirmaFileIndice(sPathPacchettoVersamento, _objDigitalSign, idCertificatoFirma, false, _lotto.Codice.Value, sCompletePath, pathNomeFile, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                // An unexpected exception is logged with the lot code and the folder is removed,
                // matching the explicit failure branches above.
                Errore = ex.ToString();
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaPacchettoVersamento" + _lotto.Codice.Value.ToString(), ex.ToString());
                ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                return false;
            }
        }
        /// <summary>
        /// Fills the IdC header for the old index format, using the lot code as both the
        /// self-description ID and the volume ID. When bInsRiferimentoPrecdenteLUL is true and a
        /// previous lot is found, the volume gets a MoreInfo note naming that lot's code; otherwise
        /// no MoreInfo is set. The single agent is built from the TitContab fields. Exceptions are
        /// logged and returned as false.
        /// </summary>
        private static bool GetIndicePrincipale(int CodLotto, bool bInsRiferimentoPrecdenteLUL, string nomeXsd, ref sincro.IdC obj, ref string Errore)
        {
            try
            {
                ClsASLottiTestata objLotto = ClsASLottiTestata.GetByPk(CodLotto);
                ClsASZalveNixAnagrafiDitte objAnagraficaDitte = ClsASZalveNixAnagrafiDitte.GetByPk(objLotto.CodiceAnagraficaDittaZalveNix);
                obj.SelfDescription = new sincro.SelfDescription();
                obj.SelfDescription.ID = new sincro.Identifier();
                obj.SelfDescription.ID.Value = CodLotto.ToString();
                obj.SelfDescription.ID.scheme = TAG_SCHEMA_ID;
                obj.SelfDescription.CreatingApplication = new sincro.CreatingApplication();
                obj.SelfDescription.CreatingApplication.Version = ClsParametri.GetVersionedbCompleta().ToString();
                obj.SelfDescription.CreatingApplication.Producer = ClsParametri.getProduttoSoftware();
                obj.SelfDescription.CreatingApplication.Name = ClsParametri.getNomeSoftware();
                obj.VdC = new sincro.VdC();
                obj.VdC.ID = new sincro.Identifier();
                obj.VdC.ID.scheme = TAG_SCHEMA_ID;
                obj.VdC.ID.Value = CodLotto.ToString();
                if (bInsRiferimentoPrecdenteLUL)
                {
                    int CodLottoantecedente = 0;
                    if (AS_Lotti_Testata.bGetLottoAntecedente(CodLotto, ref CodLottoantecedente))
                    {
                        obj.VdC.MoreInfo = new sincro.MoreInfo();
                        obj.VdC.MoreInfo.XMLScheme = TAG_SCHEMA_ID;
                        MoreInfoBase MoreInfo = new MoreInfoBase();
                        MoreInfo.MetadatiIndici = new MoreInfoBaseMetadatiIndici();
                        MoreInfo.MetadatiIndici.Metadati = new MoreInfoBaseMetadatiIndiciMetadati();
                        MoreInfo.MetadatiIndici.Metadati.Oggetto = "Riferimento versamento precedente:" + CodLottoantecedente.ToString();
                        obj.VdC.MoreInfo.Item = MoreInfo;
                    }
                }

                obj.Process = new sincro.Process();
                sincro.Agent objAgent = new sincro.Agent();
                sincro.AgentName Name = new sincro.AgentName();
                sincro.Agent_ID AgentId = new sincro.Agent_ID();
                // Subject type "G" gives an organization agent identified by PartitaIva. Any other
                // value gives a person agent identified by CodFiscale, with a first and last name.
                if (objAnagraficaDitte.TitContab_TipoSoggetto == "G")
                {
                    objAgent.type = sincro.AgentType.organization;
                    objAgent.role = sincro.AgentRole.PreservationManager;
                    Name.Item = objAnagraficaDitte.TitContab_Denominazione;
                    AgentId.scheme = sincro.Agent_IDScheme.VATRegistrationNumber;
                    string ittCodicefiscale = objAnagraficaDitte.TitContab_PartitaIva.Trim();
                    // Adds an "IT:" prefix unless the value already starts with IT in any case:
                    // "12345678901" becomes "IT:12345678901", while "it123" is kept. The value
                    // needs at least two characters, otherwise Substring throws and the catch
                    // returns false.
                    if (ittCodicefiscale.Substring(0, 2).ToLower() != "IT".ToLower())
                    {
                        ittCodicefiscale = "IT" + ":" + ittCodicefiscale;
                    }
                    AgentId.Value = ittCodicefiscale;
                }
                else
                {
                    sincro.NameAndSurname rgdd = new sincro.NameAndSurname();
                    objAgent.type = sincro.AgentType.person;
                    objAgent.role = sincro.AgentRole.PreservationManager;
                    rgdd.FirstName = objAnagraficaDitte.TitContab_Nome;
                    rgdd.LastName = objAnagraficaDitte.TitContab_Cognome;
                    Name.Item = rgdd;
                    AgentId.scheme = sincro.Agent_IDScheme.NationalHealthCareAuthority;
                    string ittCodicefiscale = objAnagraficaDitte.TitContab_CodFiscale.Trim();
                    // The person branch prefixes only values longer than two characters, so a
                    // value of two characters or fewer is stored unchanged.
                    if (ittCodicefiscale.Length > 2)
                        if (ittCodicefiscale.Substring(0, 2).ToLower() != "IT".ToLower())
                        {
                            ittCodicefiscale = "IT" + ":" + ittCodicefiscale;
                        }
                    AgentId.Value = ittCodicefiscale;
                }
                objAgent.AgentName = Name;
                List<sincro.Agent_ID> lstAgentName = new List<sincro.Agent_ID>();
                lstAgentName.Add(AgentId);
                objAgent.Agent_ID = lstAgentName.ToArray();
                List<sincro.Agent> lstAgent = new List<sincro.Agent>();
                lstAgent.Add(objAgent);
                obj.Process.Agent = lstAgent.ToArray();
                obj.Process.TimeReference = new sincro.TimeReference();
                // The time reference is the local clock at the moment the index is built, not the
                // lot date or the report date.
                DateTime DataAttuale = DateTime.Now;
                obj.Process.TimeReference.Item = DataAttuale;
                obj.Process.LawAndRegulations = new sincro.LawAndRegulations();
                // A fixed regulatory reference text is written into the index's LawAndRegulations
                // element.
                obj.Process.LawAndRegulations.Value = "DPCM 3 dicembre 2013 - DMEF 17 giugno 2014  ";

                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "GetIndicePrincipale", ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Counts the occurrences of val in str, overlapping ones included, because the search
        /// restarts one character after each match; for example, Occurences("aaa", "aa") returns 2.
        /// ReadAndReplace uses the count only as its progress total.
        /// </summary>
        public static int Occurences(string str, string val)
        {
            int occurrences = 0;
            int startindex = 0;

            while ((startindex = str.IndexOf(val, startindex)) >= 0)
            {
                occurrences++;
                startindex++;
            }
            return occurrences;
        }

        /// <summary>
        /// Fills the index text and writes it to disk. Each span from TAG_REPLACE_INIZIO to the
        /// next TAG_REPLACE_FINE is cut out, its key is sent to GetIndiciRicerca, and every copy of
        /// that span is replaced by the returned XML, so the loop ends once no start tag remains.
        /// Text with no start tags is written unchanged. The file name falls back to
        /// NOME_FILE_INDICE when NomeFileIndice is empty.
        /// </summary>
        private static bool ReadAndReplace(string FileXmlWrite, string PathFileWrite, List<string> _FileGroup, string idtipodcumento, string NomeFileIndice, ref RapportoDiVersamento _objRapportoDiVersamento, ref string Errore)
        {
            try
            {
                string strXmlRead = FileXmlWrite;
                // numRec only sizes the progress bar, and nvars counts the spans handled so far.
                int numRec = Occurences(strXmlRead, TAG_REPLACE_INIZIO);
                SaveElaborazioneStato(numRec, 0, "Valorizzazione indice di ricerca");
                int iCurrPos = 0;
                int end = 0, nvars = 0;
                while (iCurrPos < strXmlRead.Length && strXmlRead.Contains(TAG_REPLACE_INIZIO))
                {
                    if (strXmlRead.Contains(TAG_REPLACE_INIZIO))
                    {
                        //trovato record
                        nvars = nvars + 1;
                        SaveElaborazioneStato(numRec, nvars, "Valorizzazione indice di ricerca");
                        // Each handled span disappears from the text through the replace below, so
                        // searching again from iCurrPos finds the next remaining start tag.
                        iCurrPos = strXmlRead.IndexOf(TAG_REPLACE_INIZIO, iCurrPos);
                        if (strXmlRead.Contains(TAG_REPLACE_FINE))
                        {
                            // The end index covers the whole closing tag, so strData includes both
                            // markers. If the text has no closing tag at all, the method stops
                            // with an error.
                            end = strXmlRead.IndexOf(TAG_REPLACE_FINE, iCurrPos);
                            end = end + TAG_REPLACE_FINE.Length;
                        }
                        else
                        {
                            Errore = "Errore nel file indice generato: previto tag chisura: '</TAG_XML_REPLACE>'";
                            return false;
                        }

                        string strData = strXmlRead.Substring(iCurrPos, end - iCurrPos);

                        string xmlIndiciRicerca = "";
                        // When the lookup fails, the span is still replaced with whatever
                        // xmlIndiciRicerca holds, and the matching report entry is marked KO with
                        // the error text; the rest of the index still gets processed.
                        if (!GetIndiciRicerca(strData.Replace(TAG_REPLACE_FINE, "").Replace(TAG_REPLACE_INIZIO, ""), idtipodcumento, ref xmlIndiciRicerca, ref Errore))
                        {
                            // marco il documento come non andato in conservazione
                            var splitIndice = strData.Replace(TAG_REPLACE_INIZIO, "").Replace(TAG_REPLACE_FINE, "").Replace(TAG_REPLACE_XML_KEY, "").Split('_');
                            // Once the markers and TAG_REPLACE_XML_KEY are removed, the key is
                            // split on '_', and its third and fourth parts are read as the
                            // category and the document id of the report entry. First throws if no
                            // entry matches, and the outer catch turns that into false.
                            string codcategoria = splitIndice[2].ToString();
                            string IdDocumento = splitIndice[3].ToString();
                            var sel = _objRapportoDiVersamento.RiepilogoDocumentiVersati.First(x => x.Categoria.Trim().ToLower() == codcategoria.Trim().ToLower()
                                                        && x.idCampo.Trim().ToLower() == IdDocumento.Trim().ToLower());
                            sel.EsitoVersamento = C_ESITO_VERSATO_KO;
                            sel.NoteVersamento = Errore;

                        }

                        // sostituisco la stringa dell'indice con il contenuto dell'indice di ricerca
                        strXmlRead = strXmlRead.Replace(strData, xmlIndiciRicerca);
                    }
                }
                var prova = strXmlRead.Substring(0, 1);
                if (NomeFileIndice == "")
                {
                    NomeFileIndice = NOME_FILE_INDICE;
                }

                // The text is written as UTF-8 into the package folder, under the name that the
                // caller later passes to FirmaFileIndice for signing.
                ClsGestoreFiles.FileWriteAllTextEncoding(Path.Combine(PathFileWrite, NomeFileIndice), strXmlRead, System.Text.Encoding.UTF8, true);
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ReadAndReplace", ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Resolves one placeholder key to its search-index XML. The key's last two '_'-separated
        /// parts are the category and the document id: for "TAGXMLREPLACE_D1_5_42" they are "5" and
        /// "42", whatever prefix TAG_REPLACE_XML_KEY removes first. The method returns true
        /// whenever GetXmlIndiciRicera completes without throwing; an exception is logged and
        /// appended to Errore.
        /// </summary>
        private static bool GetIndiciRicerca(string Keyxml, string idtipodcumento, ref string IndiciRicercaXML, ref string Errore)
        {
            // acquisisco il records di interesse 
            try
            {
                Keyxml = Keyxml.Replace(TAG_REPLACE_XML_KEY, "");
                string[] arrayCampi = Keyxml.Split('_');
                int idcampo = arrayCampi.Length - 1;
                int idcategoria = arrayCampi.Length - 2;
                string categoria = arrayCampi[idcategoria];
                string id_documento = arrayCampi[idcampo];

                EntityDinamica.GetXmlIndiciRicera(idtipodcumento, ClsFramework.CodiceDitta, categoria, id_documento, ref IndiciRicercaXML, ref Errore);
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "GetIndiciRicerca", ex.ToString());
                Errore += ex.ToString();
                return false;
            }
        }
        /// <summary>
        ///     Generare un file Xml indice del versamento, dovrà serializzare la classe
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="FileXmlWrite"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        private static bool GeneraIndice(sincro.IdC obj, ref string FileXmlWrite, ref string Errore)
        {
            // serializes the object in memory and returns the serialized xml
            return ClsPacchettoConservazione.SerializizerObjectToString(obj, typeof(sincro.IdC), ref FileXmlWrite, ref Errore);
        }

        /// <summary>
        /// funzione che carica i documenti all'interno del pacchetto
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="PathPacchetto"></param>
        /// <param name="nomeSchema"></param>
        /// <param name="tipoDocumento"></param>
        /// <param name="RespConserv_CodFiscale"></param>
        /// <param name="RespConserv_Cognome"></param>
        /// <param name="objRapportoDiVersamento"></param>
        /// <param name="ElncoTagXmlReplace"></param>
        /// <param name="FileGroup"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        private static bool CopiaFileGetInfo(int CodLotto, string PathPacchetto, string nomeSchema, string tipoDocumento,
                        string RespConserv_CodFiscale, string RespConserv_Cognome,
                        ClsDigitalSign _objDigitalSign, int idCertificatoFirma,
                        ref RapportoDiVersamento objRapportoDiVersamento, ref List<string> ElncoTagXmlReplace,
                        ref sincro.FileGroup FileGroup, ref string Errore)
        {
            // Builds the document file group for the IdC format, with one sincro.File and one
            // report entry per lot-body row, in lot order. A failing document does not stop the
            // loop: it clears bret and adds its messages to Errore, so the method returns false if
            // any document failed.
            try
            {
                SaveElaborazioneStato(0, 0, "Copia file e valorizzazione Metadati fondamentali");
                FileGroup = new sincro.FileGroup();
                List<sincro.File> filesList = new List<sincro.File>();

                ClsASLottiCorpo_Collection lstdoc = ClsASLottiCorpo.GetByLotto(CodLotto);
                bool bret = true;
                string errorInterno = "";

                List<RapportoDiVersamentoFile> lstVersamentoFile = new List<RapportoDiVersamentoFile>();
                int Tot = 0;
                if (lstdoc != null)
                {
                    Tot = lstdoc.Count();
                    SaveElaborazioneStato(Tot, 0, "Copia file e valorizzazione Metadati fondamentali");
                }

                int nRec = 0;
                foreach (ClsASLottiCorpo doc in lstdoc)
                {
                    nRec++;
                    SaveElaborazioneStato(Tot, nRec, "Copia file e valorizzazione Metadati fondamentali");
                    // The helper resets errorInterno on entry, so the check below reports only
                    // this document's latest message.
                    CopiaFileGetInfoDocumento(CodLotto, PathPacchetto, nomeSchema, tipoDocumento,
                        RespConserv_CodFiscale, RespConserv_Cognome, false, _objDigitalSign, idCertificatoFirma,
            ref ElncoTagXmlReplace, ref Errore, filesList, ref bret, ref errorInterno, lstVersamentoFile, doc.CodCategoria.Value, doc.CodCampo.Value);
                    // la funzione assegna già i metadati fondamentali
                    if (errorInterno != string.Empty)
                    {
                        SaveElaborazioneStato(Tot, nRec, "Attenzione anomalia nel file: categoria = " + doc.CodCategoria.Value.ToString() + " CodCampo= " + doc.CodCampo.Value.ToString() + " Segnalazione =" + errorInterno);
                    }
                }

                // The report's document list is replaced rather than merged, so this must run
                // before CopiaFileGetInfoNotifiche adds its own entries.
                FileGroup.File = filesList.ToArray();
                // andremo ad inserire il riepilogo dei documenti versati.
                objRapportoDiVersamento.RiepilogoDocumentiVersati = lstVersamentoFile.ToArray();
                return bret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CopiaFileGetInfo - Lotto" + CodLotto.ToString(), ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// funzione che carica le notifiche all'interno del pacchetto
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="PathPacchetto"></param>
        /// <param name="nomeSchema"></param>
        /// <param name="tipoDocumento"></param>
        /// <param name="RespConserv_CodFiscale"></param>
        /// <param name="RespConserv_Cognome"></param>
        /// <param name="objRapportoDiVersamento"></param>
        /// <param name="ElncoTagXmlReplace"></param>
        /// <param name="FileGroup"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        private static bool CopiaFileGetInfoNotifiche(int CodLotto, string PathPacchetto, string nomeSchema, string tipoDocumento,
            string RespConserv_CodFiscale, string RespConserv_Cognome,
            ClsDigitalSign _objDigitalSign, int idCertificatoFirma,
            ref RapportoDiVersamento objRapportoDiVersamento, ref List<string> ElncoTagXmlReplace, 
            ref sincro.FileGroup FileGroup, ref string Errore)
        {
            // Builds the notification file group for the IdC format from the rows of
            // NotificheFattureElettronicheInLotto. Each row's CodCategoria and idCampo are read
            // with TryParse, so a missing or non-numeric value becomes 0 instead of throwing.
            // Every notification goes through the same per-file helper with bNotifica set to true.
            try
            {
                FileGroup = new sincro.FileGroup();
                List<sincro.File> filesList = new List<sincro.File>();
                DataTable dt = AS_Lotti_Testata.NotificheFattureElettronicheInLotto(CodLotto);
                bool bret = true;
                string errorInterno = "";

                List<RapportoDiVersamentoFile> lstVersamentoFile = new List<RapportoDiVersamentoFile>();
                SaveElaborazioneStato(0, 0, "Copia File notifiche e valorizzazione metadati fondamentali");
                if (dt != null)
                {
                    if (dt.Rows.Count > 0)
                    {
                        int Tot = dt.Rows.Count;
                        int nRec = 0;
                        foreach (DataRow dr in dt.Rows)
                        {
                            nRec++;
                            SaveElaborazioneStato(Tot, nRec, "Copia File notifiche e valorizzazione metadati fondamentali");
                            // per ogni record leggo il documento
                            string str_CodCategoria = dr["CodCategoria"].ToString();
                            int CodCategoria = 0;
                            int.TryParse(str_CodCategoria, out CodCategoria);
                            int CodCampo = 0;
                            int.TryParse(dr["idCampo"].ToString(), out CodCampo);


                            CopiaFileGetInfoDocumento(CodLotto, PathPacchetto, nomeSchema, tipoDocumento,
                                RespConserv_CodFiscale, RespConserv_Cognome, true, _objDigitalSign, idCertificatoFirma,
                        ref ElncoTagXmlReplace, ref Errore, filesList, ref bret, ref errorInterno, lstVersamentoFile, CodCategoria, CodCampo);

                        }
                    }
                }

                FileGroup.File = filesList.ToArray();
                int i = 0;
                // Keeps the document entries first: each existing entry is inserted at the next
                // position counting from 0, so documents [d1, d2] and notifications [n1] end as
                // [d1, d2, n1].
                foreach (RapportoDiVersamentoFile RevVersamento in objRapportoDiVersamento.RiepilogoDocumentiVersati)
                {
                    lstVersamentoFile.Insert(i, RevVersamento);
                    i++;
                }

                // andremo ad inserire il riepilogo dei documenti versati.
                objRapportoDiVersamento.RiepilogoDocumentiVersati = lstVersamentoFile.ToArray();


                return bret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CopiaFileGetInfo - Lotto" + CodLotto.ToString(), ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Copies one lot file into the IdC package and records it. It picks the source file: the
        /// stored signed file, or, for a notification, its XML written out and signed if needed. It
        /// then checks for a duplicate, copies and hashes the file, builds the sincro.File with ID,
        /// name, hash and metadata, and appends both the file and a report entry to the caller's
        /// lists. Errors clear bret and extend Errore without stopping the steps; only a failed
        /// hash returns early, leaving neither file nor report entry.
        /// </summary>
        private static void CopiaFileGetInfoDocumento(int CodLotto, string PathPacchetto, string nomeSchema, string tipoDocumento,
            string RespConserv_CodFiscale, string RespConserv_Cognome, bool bNotifica, ClsDigitalSign _objDigitalSign, int idCertificatoFirma,
            ref List<string> ElncoTagXmlReplace, ref string Errore,  List<sincro.File> filesList, ref bool bret, ref string errorInterno,  List<RapportoDiVersamentoFile> lstVersamentoFile,
            int CodCategoria, int CodCampo)
        {
            bool bolMetaData = true;

            ClsDocumento doc2 = ClsDocumento.GetDocumentoById(CodCategoria, CodCampo, false);
            string strError = "";
            errorInterno = "";
            string InPathFile = "";
            if (!ClsGestoreFiles.EsistenzaFile(doc2.PathCompletoFile, true))
            {
                errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileInesistente, new string[] {  doc2.IdDocumento.ToString(), doc2.PathCompletoFile});
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                Errore = Errore + errorInterno + Environment.NewLine;
                bret = false;
            }
            // Non-notification files must be marked as signed, and the signed copy must exist.
            // Both checks can fire, in which case errorInterno keeps only the last message.
            if (bNotifica == false)
            {
                // non stiamo parlando di una notifica perchè...
                if (doc2.IsFirmato == false)
                {
                    // il documento deve essere firmato e al momento non lo è
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileNonFirmato, new string[] {   doc2.IdDocumento.ToString(), doc2.PathCompletoFile});
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                }
                if (!ClsGestoreFiles.EsistenzaFile(doc2.PathCompletoFileFirmato, true))
                {
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileInesistente, new string[] {  doc2.IdDocumento.ToString(), doc2.PathCompletoFileFirmato});
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                }
            }


            // ottengo il nome del file di partenza (con il path assoluto)
            InPathFile = doc2.PathCompletoFileFirmato;

            // ottengo il nome file da utilizzare per scriverlo sul disco del path del pacchetto
            // estraggo solo la porzione di nome del file
            string nomefile = Path.GetFileName(InPathFile);
            // The package file name is the signed file's name passed through GetFileWithoutENCR,
            // placed directly in the package folder.
            nomefile = ClsUtilityCrypt.GetFileWithoutENCR(nomefile);
            // compongo il path del percorso del pacchetto su cui effettuare la copia del documento
            string pathOutFile = Path.Combine(PathPacchetto, nomefile);

            string pathRalative = InPathFile;

            // A notification is taken from its stored XML instead of a file on disk, with the
            // record looked up by category and document id. A missing record or missing FileXml
            // clears bolMetaData, so no hash or metadata is produced for it, but the copy below
            // still runs.
            if (bNotifica == true)
            {
                ClsFE_Consolle_Notifiche doc = ClsFE_Consolle_Notifiche.GetByodiceCategoriaChiaveRecordCategoria(doc2.IdCategoria, doc2.IdDocumento, true);
                if (doc == null)
                {
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_NotificaFileInesistente, new string[] { doc2.GetNomeFileOriginale(), doc2.IdDocumento.ToString() });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), errorInterno);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                    bolMetaData = false;
                }
                else if (doc.FileXml == null)
                {
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_NotificaFileInesistente, new string[] { doc2.GetNomeFileOriginale(), doc2.IdDocumento.ToString() });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), errorInterno);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                    bolMetaData = false;
                }
                else
                {
                    string isMessageid = "";
                    // The upper-case Contains is only a quick pre-check. The element lookup itself
                    // matches the exact name MessageId, and the loop keeps the text of the last
                    // such element.
                    if (doc.FileXml.ToUpper().Contains("<MESSAGEID>"))
                    {
                        XmlDocument docxml = new XmlDocument();
                        docxml.XmlResolver = null;

                        docxml.LoadXml(doc.FileXml);

                        var messageIdElements = docxml.GetElementsByTagName("MessageId");

                        foreach (var messageIdElement in messageIdElements)
                        {
                            isMessageid = ((XmlNode)messageIdElement).InnerText;
                        }

                    }
                    // For example, notification 7 with MessageId 99 is written as "7_99.xml";
                    // without a MessageId it becomes "7_.xml".
                    string fileXMLName = doc.Id_Notifica.ToString() + "_" + isMessageid + ".xml";

                    // The XML is first written into the App folder under the application path and
                    // then copied into the package from there.
                    pathRalative = Path.Combine(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App"), fileXMLName);

                    string ContentFile = doc.FileXml;

                    try
                    {
                        // If FileXml64 holds base64 text, its decoded content replaces FileXml.
                        // Any decode or read error is swallowed, and FileXml is used instead.
                        if (!String.IsNullOrEmpty(doc.FileXml64))
                        {
                            MemoryStream stream = new MemoryStream(Convert.FromBase64String(doc.FileXml64));
                            StreamReader reader = new StreamReader(stream);
                            string text = reader.ReadToEnd();
                            reader.Dispose();
                            ContentFile = text;
                        }
                    }
                    catch { }

                    using (StreamWriter w = new StreamWriter(pathRalative))
                    {
                        w.Write(ContentFile);
                    }
                    string xx = "";
                    pathOutFile = Path.Combine(PathPacchetto, fileXMLName);
                    //fare le stesse verifiche di firma e marca, una volta scritto il file.
                    if (!ClsDigitalSign.ChekFileFirmatoXML(pathRalative, false, ref xx))
                    {
                        // An XML that is not already signed is signed into a sibling .p7m file.
                        // Both the source path and the package path then point to the .p7m, even
                        // when signing reported a failure.
                        _objDigitalSign.DebugMsg = pathRalative;
                        if (!_objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, pathRalative, pathRalative + ".p7m", false,false))
                        {
                            errorInterno = "Inizializza Firma File non effettuata";
                            bret = false;
                            Errore = Errore + errorInterno + Environment.NewLine;
                        }
                        // l'estensione del file sarà .p7m
                        pathRalative = pathRalative + ".p7m";
                        pathOutFile = pathOutFile + ".p7m";
                    }
                }


            }

            // test sulla presenza sul disco
            if (ClsGestoreFiles.EsistenzaFile(pathOutFile, true))
            {
                // A file already present at the target means two lot entries map to the same
                // package name. The entry is reported KO, but the copy is still attempted.
                errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileFirmatoDuplicato, new string[] { doc2.IdDocumento.ToString(), doc2.PathCompletoFileFirmato });
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                bret = false;
                Errore = Errore + errorInterno + Environment.NewLine;
            }
            // effettua la copia dal path di origine al path di destinazione
            TipoImpersonator LocalOrNetDrive = TipoImpersonator.Tutto;
            // Notifications are hashed with bForBack false, while both branches use
            // TipoImpersonator.Tutto for the copy.
            bool bForBack = true;
            if (bNotifica == true)
            {
                LocalOrNetDrive = TipoImpersonator.Tutto;
                bForBack = false;
            }
            // The copy reads from pathRalative, which is the signed document path, or the
            // App-folder XML (or its .p7m) for notifications.
            if (!ClsGestoreFiles.CopiaFile(pathRalative, pathOutFile, LocalOrNetDrive))
            {
                errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileFirmatoNonCopiato, new string[] { doc2.IdDocumento.ToString(), pathRalative });
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                bret = false;
                Errore = Errore + errorInterno + Environment.NewLine;
            }
            // Any message raised so far is carried into strError, which later marks the report
            // entry KO, even though the file is still added to the group.
            if (errorInterno != string.Empty)
            {
                strError = errorInterno + Environment.NewLine;
            }
            // leggo il file e vado a calcolare l'hash 
            string strHash = "";
            if (bolMetaData == true)
            {
                // Hashes the source file through TrovaImprontaFile. An error or a null result ends
                // the method before the file is listed, so the document is missing from both the
                // group and the report.
                object objHash = doc2.TrovaImprontaFile(pathRalative, out errorInterno, bForBack);
                if (errorInterno != string.Empty || objHash == null)
                {
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                    strError = strError + errorInterno + Environment.NewLine;
                    return;
                }

                // BitConverter writes the bytes as "0A-FF", and removing the dashes gives
                // upper-case hex "0AFF", which is labelled SHA-256 below.
                strHash = BitConverter.ToString((byte[])objHash).Replace("-", "").Replace(" ", "");
            }

            // creiamo un oggetto di tipo: file
            sincro.File _file = new sincro.File();
            // The format is xml only for a .xml extension in any case; everything else, including
            // .p7m files, keeps the PKCS#7 MIME type.
            _file.format = "application/pkcs7-mime";
            if (Path.GetExtension(pathRalative).ToLower() == ".xml".ToLower())
                _file.format = "xml";

            // il tag <ID>
            _file.ID = new sincro.Identifier();
            // The file ID joins CodiceDitta, the category and the document id with underscores,
            // such as "D1_5_42", and the report entry reuses the same ID.
            _file.ID.Value = ClsFramework.CodiceDitta + "_" + doc2.IdCategoria.Value.ToString() + "_" + doc2.IdDocumento.Value.ToString();

            // il tag <PATH>
            _file.Path = ClsUtilityCrypt.GetFileWithoutENCR(Path.GetFileName(pathRalative));

            // il tag <Hash>
            _file.Hash = new sincro.Hash();
            // The report entry repeats the same hex digest, which stays empty when bolMetaData was
            // cleared and no hash was computed.
            _file.Hash.Value = strHash;
            _file.Hash.function = "SHA-256";

            _file.MoreInfo = new sincro.MoreInfo();
            _file.MoreInfo.XMLScheme = nomeSchema;
            string infoxmlReplace = "";
            MoreInfoBase moreInfos = new MoreInfoBase();
            RapportoDiVersamentoFile versamentoFile = new RapportoDiVersamentoFile();
            versamentoFile.ID = _file.ID.Value;

            versamentoFile.ditta = ClsFramework.CodiceDitta;
            versamentoFile.Categoria = doc2.IdCategoria.Value.ToString();
            versamentoFile.idCampo = doc2.IdDocumento.Value.ToString();
            versamentoFile.NomeFile = _file.Path;
            versamentoFile.Oggetto = tipoDocumento;
            versamentoFile.Hash = new RapportoDiVersamentoFileHash();
            versamentoFile.Hash.Value = strHash;
            versamentoFile.Hash.function = "SHA-256";
            // Metadata are built only when the source was resolved. A failure leaves MoreInfo
            // without an Item and marks the entry KO through strError.
            if (bolMetaData == true)
            {
                // valorizzo la sezione dei metadati per il documento corrente
                if (!CreaMetadati(doc2, pathRalative, CodLotto, tipoDocumento, RespConserv_CodFiscale, RespConserv_Cognome, bNotifica, ref infoxmlReplace, ref moreInfos, ref ElncoTagXmlReplace, ref errorInterno))
                {
                    // non ho valorizzato i metadati e quindi segnalo l'errore
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                    strError = strError + errorInterno + Environment.NewLine;
                }
                else
                {
                    _file.MoreInfo.Item = moreInfos;
                }

            }
            // aggiungo alla lista di altri file
            filesList.Add(_file);


            versamentoFile.Firma = new RapportoDiVersamentoFileFirma();

            // The signer fields carry the name and tax code passed in by the caller, which built
            // the name from the RespConserv fields.
            versamentoFile.Firma.NomeCognome = RespConserv_Cognome;
            versamentoFile.Firma.CodFiscale = RespConserv_CodFiscale;

            if (strError != string.Empty)
            {
                // ho riscontrato un errore e pertanto segnalo il file come non versato
                versamentoFile.EsitoVersamento = C_ESITO_VERSATO_KO;
                versamentoFile.NoteVersamento = strError;

            }
            else
            {
                versamentoFile.EsitoVersamento = C_ESITO_VERSATO_OK;
            }

            // Entries are appended in call order, which for documents is the lot-body order.
            lstVersamentoFile.Add(versamentoFile);
        }
        /// <summary>
        /// Builds a document's MoreInfo. The essential metadata come from CreaMetadatiEssenziali,
        /// and the search-index section gets a placeholder key that ReadAndReplace later replaces
        /// with the real index XML. The key is also added to ElncoTagXmlReplace. The method returns
        /// the essential-metadata result, and the placeholder is set even when that result is
        /// false.
        /// </summary>
        private static bool CreaMetadati(ClsDocumento doc, string sPathCompletoFile,
                                            int codLotto, string tipoDocumento,
                                            string RespConserv_CodFiscale, string RespConserv_Cognome,
                                            bool bnotifica,
                                            ref string _Metadati, ref MoreInfoBase info, ref List<string> ElncoTagXmlReplace, ref string Errore)
        {
            try
            {
                info = new MoreInfoBase();
                info.MetadatiIndici = new MoreInfoBaseMetadatiIndici();

                bool bolRicevuta = ClsPacchettoConservazione.CreaMetadatiEssenziali(doc, tipoDocumento, sPathCompletoFile, RespConserv_CodFiscale, RespConserv_Cognome, info, bnotifica, ref Errore);

                info.MetadatiIndici.IndiciRicerca = new MoreInfoBaseMetadatiIndiciIndiciRicerca();
                // For example, ditta "D1", category 5 and document 42 give
                // "TAGXMLREPLACE_D1_5_42", and GetIndiciRicerca later reads the last two parts
                // back as category and document.
                string textxml = "TAGXMLREPLACE_" + ClsFramework.CodiceDitta+"_" + doc.IdCategoria.ToString() + "_" + doc.IdDocumento.ToString();
                info.MetadatiIndici.IndiciRicerca.TAG_XML_REPLACE = textxml;
                ElncoTagXmlReplace.Add(textxml);

                return bolRicevuta;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaMetadati ", ex.ToString());
                Errore = ex.ToString();
                return false;
            }


        }

        /// <summary>
        /// Makes sure every field of the lot's document type has an AttributoConservazione tag
        /// before the 2022 package is built. A missing tag is derived from the field description
        /// with GetTagFormattato and saved. If another field of the same type already holds that
        /// tag, the method stops with PDV_AttributoDuplicato. Fields that already had a tag are
        /// left untouched.
        /// </summary>
        private static bool CreaTAGInfoDocumento(int CodLotto, ref string Errore)
        {
            try
            {

                ClsASLottiTestata lotto = ClsASLottiTestata.GetByPk(CodLotto);
                ClsTipoDocumento objTipoDocumento = new ClsTipoDocumento(null);
                objTipoDocumento.ValorizzaClasseTipoDocumentoByCodice(lotto.TipoDocumento);

                // loop sui campi che compongono il documento: se il tag non è valorizzato lo formatto in automatico
                foreach (CorpoTipoDocumento corpoTipoDoc in objTipoDocumento.CorpoTipoDocumento)
                {
                    string attributeNameXSD = "";
                    if (corpoTipoDoc.AttributoConservazione == null || corpoTipoDoc.AttributoConservazione == string.Empty)
                    {
                        attributeNameXSD = GetTagFormattato(corpoTipoDoc.Descrizione);
                        corpoTipoDoc.AttributoConservazione = attributeNameXSD;
                        // se esistente vado in errore perchè l'operatore ha inserito manualmente il tag e un duplicato altro noto
                        if (CorpoTipoDocumento.GetByCodTipoDocumentoAttributoConservazione(lotto.TipoDocumento, attributeNameXSD) != null)
                        {
                            // The lookup runs before Update, so a match comes from a field already
                            // stored with that tag, including fields saved earlier in this same
                            // loop. For example, descriptions "Data Doc" and "data-doc" both
                            // become "datadoc", so the second one fails.
                            Errore = Errore + clsErrori.GetErrorDescription(enumErrore.PDV_AttributoDuplicato, new string[] { corpoTipoDoc.Descrizione});
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaXSDMoreInfoDocumento - Lotto: " + CodLotto.ToString(), Errore);
                            return false;
                        }
                        corpoTipoDoc.Update();

                    }

                }
                return true;

            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaXSDMoreInfoDocumento - Lotto: " + CodLotto.ToString(), ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Builds the metadata XSD files for the IdC format. Each document-type field becomes an
        /// XSD element named by its AttributoConservazione (derived and saved when empty) and typed
        /// from its Tipo code. CreaFileXSD inserts these elements into a copy of the base schema
        /// and writes it to the package. If the lot has linked notifications, five more elements
        /// are appended to the same list and a second XSD is written, so the notification schema
        /// holds all the document fields plus those five.
        /// </summary>
        private static bool CreaXSDMoreInfoDocumento(int CodLotto, string PathPacchetto,
                                     ref string PathSchema,
                                     ref string PathSchemaNotifiche,
                                     ref int idtipodocumento, 
                                     ref bool bFinNotifiche,
                                     ref string Errore)
        {
            // per ogni campo del tipo documento del lotto si costruisce l'elemento dello schema degli indici di ricerca
            try
            {
                ClsASLottiTestata lotto = ClsASLottiTestata.GetByPk(CodLotto);            
                ClsTipoDocumento objTipoDocumento = new ClsTipoDocumento(null);
                objTipoDocumento.ValorizzaClasseTipoDocumentoByCodice(lotto.TipoDocumento);

                // idtipodocumento goes back to the caller, which passes it to ReadAndReplace for
                // the search-index lookup.
                idtipodocumento = (int)lotto.TipoDocumento;

                List<XmlSchemaElement> elencoIndiciRicerca = new List<XmlSchemaElement>();
                // loop sui campi che compongono il documento, su questi determiniamo i campi che verrano
                //  prelevati in fase di elaborazione di ogni singolo lotto!
                foreach (CorpoTipoDocumento corpoTipoDoc in objTipoDocumento.CorpoTipoDocumento)
                {
                    XmlSchemaElement xse = new XmlSchemaElement();

                    // se TAG non valorizzato lo formatto inserendolo in automatico
                    string attributeNameXSD = "";
                    // Fields with an existing tag keep it, and the tag becomes the XSD element
                    // name as it stands.
                    if (corpoTipoDoc.AttributoConservazione != null && corpoTipoDoc.AttributoConservazione != string.Empty)
                    {
                        attributeNameXSD = corpoTipoDoc.AttributoConservazione;
                    }
                    else
                    {
                        attributeNameXSD = GetTagFormattato(corpoTipoDoc.Descrizione);
                        corpoTipoDoc.AttributoConservazione = attributeNameXSD;
                        // se esistente vado in errore perchè l'operatore ha inserito manualmente il tag e un duplicato altro noto
                        if (CorpoTipoDocumento.GetByCodTipoDocumentoAttributoConservazione(lotto.TipoDocumento, attributeNameXSD) != null)
                        {
                            Errore = Errore + clsErrori.GetErrorDescription(enumErrore.PDV_AttributoDuplicato, new string[] { corpoTipoDoc.Descrizione});
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaXSDMoreInfoDocumento - Lotto: " + CodLotto.ToString(), Errore);
                            return false;
                        }
                        corpoTipoDoc.Update();
                    }

                    xse.Name = attributeNameXSD;

                    // Tipo maps to XSD types as follows: A to string, N to integer, D to dateTime
                    // and V to decimal. Any other code leaves SchemaTypeName unset.
                    switch (corpoTipoDoc.Tipo)
                    {
                        case "A":
                            xse.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                            break;
                        case "N":
                            xse.SchemaTypeName = new XmlQualifiedName("integer", "http://www.w3.org/2001/XMLSchema");
                            break;
                        case "D":
                            xse.SchemaTypeName = new XmlQualifiedName("dateTime", "http://www.w3.org/2001/XMLSchema");
                            break;
                        case "V":
                            xse.SchemaTypeName = new XmlQualifiedName("decimal", "http://www.w3.org/2001/XMLSchema");
                            break;
                        
                    }
                    
                    elencoIndiciRicerca.Add(xse);
                }

                // scriviamo l'xsd per il more info del documento
                PathSchema = GetIdPacchetto(CodLotto) + "_MoreInfo_" + objTipoDocumento.TestaTipoDocumento.Descrizione + ".xsd";
                // PathSchema holds only a file name of the form id plus "_MoreInfo_" plus type
                // description plus ".xsd". The base schema is read from the Xsd folder under the
                // application path.
                string XsdPathBase = Path.Combine(ClsFramework.PathApplicazione, Path.Combine("Xsd", NOME_FILE_SCHEMA_BASE));


                bool bRet = CreaFileXSD(PathPacchetto, PathSchema, ref Errore, elencoIndiciRicerca, XsdPathBase);



                if (bRet == true)
                {
                    // verifica che ci sono notifiche collegate
                    bool bnoti = false;
                    // If the notification check itself fails, bRet becomes false, and the whole
                    // method then fails even for a lot without notifications.
                    bRet = lotto.bLottoConFattureElettronicheConNotificheSDI(ref bnoti, ref Errore);

                    if (bRet & bnoti)
                    {
                        bFinNotifiche = true;

                        XmlSchemaElement xse = new XmlSchemaElement();
                        xse.Name = "datanotifica";
                        xse.SchemaTypeName = new XmlQualifiedName("dateTime", "http://www.w3.org/2001/XMLSchema");
                        elencoIndiciRicerca.Add(xse);

                        xse = new XmlSchemaElement();
                        xse.Name = "tiponotifica";
                        xse.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                        elencoIndiciRicerca.Add(xse);


                        xse = new XmlSchemaElement();
                        xse.Name = "identificativonotifica";
                        xse.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                        elencoIndiciRicerca.Add(xse);

                        xse = new XmlSchemaElement();
                        xse.Name = "messaggeid";
                        xse.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                        elencoIndiciRicerca.Add(xse);

                        xse = new XmlSchemaElement();
                        xse.Name = "iddocumentopadre";
                        xse.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                        elencoIndiciRicerca.Add(xse);

                        PathSchemaNotifiche = GetIdPacchetto(CodLotto) + "_MoreInfo_Notifiche_" + objTipoDocumento.TestaTipoDocumento.Descrizione + ".xsd";
                        string XsdPathBasex = Path.Combine(ClsFramework.PathApplicazione, Path.Combine("Xsd", NOME_FILE_SCHEMA_BASE));

                        // The second schema reuses the same element objects plus the five
                        // notification fields. Its file name is what the caller adds to
                        // ElencofileXsd.
                        bRet = CreaFileXSD(PathPacchetto, PathSchemaNotifiche, ref Errore, elencoIndiciRicerca, XsdPathBasex); 
                      
                    }
                }
                return bRet;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaXSDMoreInfoDocumento - Lotto: " + CodLotto.ToString(), ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }
        // Siccome c'è un limite di 30 caratteri questa funzione riduce il nome del tag eliminando
        // - delimitatori di parole
        // - tutti caratteri accentati
        public static string GetTagFormattato(string Descrizione)
        {
            // Lower-cases the description and removes or replaces separators, accented vowels and
            // a few symbols. For example, "Data Documento" becomes "datadocumento" and "Città
            // (prov.)" becomes "cittaprov". The result is not shortened, and characters outside
            // this list pass through unchanged.
            return Descrizione.ToLower().Replace(" ", "").Replace("_", "").Replace("-", "").Replace("à", "a").Replace("è", "e").Replace("ì", "i").Replace("ò", "o").Replace("ù", "u").Replace("£", "l").Replace(@"\", "").Replace("|", "").Replace("!", "").Replace("$", "s").Replace("%", "").Replace("(", "").Replace(")", "").Replace(".", "");
        }
        /// <summary>
        /// Produces a per-lot XSD from the base schema. It loads and compiles the base file, finds
        /// the global element MetadatiIndici, and inside the IndiciRicerca element of its sequence
        /// removes the element named TAG_REPLACE and appends the given elements. The edited schema
        /// is then reprocessed, compiled again and written to PathPacchetto under the name
        /// PathSchema.
        /// </summary>
        private static bool CreaFileXSD(string PathPacchetto, string PathSchema, ref string Errore, List<XmlSchemaElement> elencoIndiciRicerca, string xsdPath)
        {

            //ottengo la definizione dello schema di base (utilizzato nella marca e firma del lotto)
            // è quello di default che posizioniamo nella directory <work area>/Xsd
            XmlSchemaSet schemaSet = new XmlSchemaSet();

            schemaSet.Add(XMLSCHEMA, xsdPath);

            // Compile must run before the loops below, because ElementSchemaType and
            // ContentTypeParticle are only filled in after schema compilation.
            schemaSet.Compile();

            XmlSchema schema = null;
            // The loop leaves schema pointing to the last schema that the set enumerates.
            foreach (var item in schemaSet.Schemas())
            {
                schema = (XmlSchema)item;
            }

            foreach (XmlSchemaElement element in schema.Elements.Values)
            {
                if (element.QualifiedName.Name.Equals("MetadatiIndici"))
                {
                    // The outer sequence is reached through the compiled content particle, while
                    // the IndiciRicerca sequence is taken from its type's declared Particle, and
                    // that declared sequence is the one edited.
                    XmlSchemaComplexType complexType = element.ElementSchemaType as XmlSchemaComplexType;
                    if (complexType != null)
                    {
                        XmlSchemaSequence sequence = complexType.ContentTypeParticle as XmlSchemaSequence;
                        if (sequence != null)
                        {
                            foreach (XmlSchemaObject subItem in sequence.Items)
                            {
                                XmlSchemaElement subElement = (XmlSchemaElement)subItem;
                                // aggiungiamo i campi alla fine della sequence IndiciRicerca
                                // dopo aver eliminato il campo TAG_XML_REPLACE esistente

                                if (subElement.QualifiedName.Name.ToLower().Equals("IndiciRicerca".ToLower()))
                                {
                                    XmlSchemaComplexType subComplexType = subElement.ElementSchemaType as XmlSchemaComplexType;
                                    XmlSchemaSequence subSequence = subComplexType.Particle as XmlSchemaSequence;

                                    // eliminiamo il campo TAG_XML_REPLACE
                                    XmlSchemaElement toRemove = null;
                                    // Only the last element named TAG_REPLACE is recorded and
                                    // removed. If none exists, the new elements are still
                                    // appended.
                                    foreach (XmlSchemaObject subItemx in subSequence.Items)
                                    {
                                        XmlSchemaElement subElementx = (XmlSchemaElement)subItemx;
                                        if (subElementx.QualifiedName.Name.Equals(TAG_REPLACE))
                                        {

                                            toRemove = subElementx;
                                        }

                                    }

                                    if (toRemove != null)
                                    {
                                        subSequence.Items.Remove(toRemove);
                                    }

                                    foreach (var elementAdd in elencoIndiciRicerca)
                                    {
                                        subSequence.Items.Add(elementAdd);
                                    }
                                }
                            }



                        }
                    }
                }
            }

            // Reprocess and the second Compile validate the edited schema. An invalid element
            // throws here, and with no catch in this method the exception reaches the caller's
            // catch.
            schemaSet.Reprocess(schema);
            schemaSet.Compile();

            // scrivo fisicamente il file
            return ClsGestoreFiles.ScriviXsd(PathPacchetto, PathSchema, schema, true, ref Errore);
        }
        /// <summary>
        ///     Function to check command prerequisites before generating the rapporto di versamento
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <returns></returns>

        private static bool ControlliInizialiPDV(int CodLotto, bool byConservazione2020,
            ClsASZalveNixAnagrafiDitte objDitta, string codfiscaleFirma, ref string Errore)
        {
            // Runs the shared pre-checks for both package builders: the base lot checks, a
            // configured group code, the user's right to sign lots and the user's membership in
            // that group. Each failure logs its message as PDV_NonVersato and returns false. The
            // ditta's formal data are checked with bControlloFormali only when byConservazione2020
            // is true.
            try
            {
                // controlli iniziali di coerenza sul lotto
                if (!ClsPacchettoConservazione.ControlliIniziali(CodLotto, ref Errore))
                {
                    // ho riscontrato un problema interno
                    return false;
                }
                ClsASFDParametri parametri = new ClsASFDParametri(null);

                // The instance created just above is replaced by the stored parameter record.
                parametri = ClsASFDParametri.GetRecordParametri();

                // controlli su gruppo e ditta
                if (String.IsNullOrEmpty(parametri.CodGruppo))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.PDV_GruppoGestoreLottiNonCensito);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }
                // The message from IsUtenteAbilitatoFirmaLotti is overwritten by a fixed catalogue
                // message.
                if (!ClsUtenti.IsUtenteAbilitatoFirmaLotti(out Errore))
                {
                    Errore = clsErrori.GetErrorDescription((enumErrore)2543);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }

                //individuo l'utente di riferimento per l'associazione con il gruppo
                var User = Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);
                // Membership means the current login has at least one group association whose
                // CodGruppo equals the configured group.
                var UserCurrent = User.FindAll(x => x.CodGruppo == parametri.CodGruppo).ToList();
                if (UserCurrent == null | UserCurrent.Count == 0)
                {
                    // L'utente non risulta associato alla ditta che effettua la conservazione
                    Errore = clsErrori.GetErrorDescription(enumErrore.PDV_UtenteNonAbilitato, new string[] { parametri.CodGruppo});
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }
                if (byConservazione2020)
                {
                    // questi controlli vengono fatti solo in caso del nuovo metodo di conservazione
                    return bControlloFormali(objDitta, codfiscaleFirma, ref Errore);
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ControlliIniziali. Lotto: " + CodLotto.ToString(), ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        ///  Metodo per creare il pacchetto di versamento
        /// </summary>
        /// <param name="_lotto"></param>
        /// <param name="_tipoPacchetto"></param>
        /// <param name="_objDigitalSign"></param>
        /// <param name="_objRapportoDiVersamento"></param>
        /// <param name="idCertificatoFirma"></param>
        /// <returns></returns>
        public static bool CreaPacchettoVersamento2022(ClsASLottiTestata _lotto, TipoPacchetto _tipoPacchetto,
                       ClsDigitalSign _objDigitalSign, int idCertificatoFirma, bool bApplicaMarcheTemporali,
                       ClsASZalveNixAnagrafiDitte objDitta, ref List<string> ElencofileXsd,
                       ref RapportoDiVersamento _objRapportoDiVersamento, ref string PathPacchettoVersamento,
                       ref string NomeFileIPdV, ref string Errore
                        )
        {
            // Builds the PIndex-format package. Unlike CreaPacchettoVersamento, it checks the
            // ditta's formal data, blocks on an unpreserved previous LUL lot, and writes no
            // per-lot XSD, copying the shared 2022 schema file instead. It also numbers the file
            // groups from the PIndex ID and names the index through GetNomefilePIndex. Once the
            // folder exists, every failure deletes it before returning false.
            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_RichiestaCreazione, RisultatoOperazione.Richiesta, _lotto.Codice.Value.ToString(), clsErrori.GetErrorDescription(enumErrore.PDV_RichiestaVersamento, new string[] { _lotto.Codice.Value.ToString() }));
            SaveElaborazioneStato(0, 0, "Controlli iniziali PDV");
            string firma = "";
            if (!ControlliInizialiPDV(_lotto.Codice.Value, true, objDitta, firma, ref Errore))
            {
                return false;
            }
            SaveElaborazioneStato(0, 0, "Creazione cartelle PDV");

            string sPathPacchettoVersamento = "";

            // creo una cartella dedicata nel path di produzione che verrà ripulito in fase di finalizzazione dell’invio al conservatore
            if (!ClsPacchettoConservazione.CreaCartellaPacchetto(_lotto.Codice.Value, _tipoPacchetto, ref sPathPacchettoVersamento, ref Errore))
            {
                return false;
            }
            PathPacchettoVersamento = sPathPacchettoVersamento;

            ClsTipoDocumento obj;
            obj = new ClsTipoDocumento(null);
            obj.ValorizzaClasseTipoDocumentoByCodice(_lotto.TipoDocumento);

            int codLulPrecedente = 0;
            sincro2022.PVolumeSource volumeLul = null;

            // For LUL document types the previous lot, if any, must already be preserved. Its
            // identity is then carried into the index as a PVolumeSource.
            if (obj.TestaTipoDocumento.LUL)
            {
                // per il LUL si verifica se c'è un eventuale precedente LUL da indicare
                if (AS_Lotti_Testata.bGetLottoAntecedente(_lotto.Codice.Value, ref codLulPrecedente))
                {
                    if (codLulPrecedente > 0)
                    {
                        // il lotto va in errore se il precedente non è conservato
                        ClsASLottiTestata lottoprecedente = ClsASLottiTestata.GetByPk(codLulPrecedente);
                        // The previous lot blocks the run only when it has an empty PDA_Stato and
                        // a state other than "F"; either a PDA_Stato or state "F" is enough to
                        // continue.
                        if ((lottoprecedente.PDA_Stato.Trim() == "") && (lottoprecedente.Stato != "F"))
                        {
                            Errore = "Attenzione il lotto: '" + _lotto.CodDescrittivo + "'ha un lotto precedente non conservato.";
                            ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                            return false;
                        }

                        volumeLul = new sincro2022.PVolumeSource();
                        volumeLul.ID = new sincro2022.ID();
                        volumeLul.PIndexID = new sincro2022.PIndexID();

                        volumeLul.ID.scheme = TAG_SCHEMA_ID;
                        volumeLul.PIndexID.scheme = TAG_SCHEMA_ID;
                        // Lots preserved before v2 are referenced by lot code and the name from
                        // GetNomeIndicePdA, while v2 lots are referenced by the PDA_ID and index
                        // file name that Crea saved on them.
                        if (lottoprecedente.PDA_Versione.Trim().ToLower() != "v2")
                        {
                            volumeLul.ID.Value = lottoprecedente.Codice.ToString();
                            volumeLul.PIndexID.Value = ClsPacchettoConservazione.GetNomeIndicePdA(lottoprecedente.Codice.Value);
                        }
                        else
                        {
                            volumeLul.ID.Value = lottoprecedente.PDA_ID;
                            volumeLul.PIndexID.Value = lottoprecedente.PDA_NomeFilePIndex;
                        }
                    }
                }
            }
            ClsPacchettoConservazione.SaveElaborazioneStato(0, 0, "Aggiorna struttura tabella indici conservazione");
            if (!ClsPacchettoConservazione.AggiornaStruturaTabellaIndiciConservazione(obj.TestaTipoDocumento.Codice.Value, ref Errore))
            {
                ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                return false;
            }

            SaveElaborazioneStato(0, 0, "Inizializzazione ricevuta di versamento");
            _objRapportoDiVersamento = ClsPacchettoConservazione.InitRicevuta(_objDigitalSign, _lotto, obj);
            try
            {
                // Fills in any missing field tags before the metadata for the files are built.
                if (!CreaTAGInfoDocumento(_lotto.Codice.Value, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }

                int iprogrStruttura = 0;
                bool bFinNotifiche = false;
                string strID_PIndex = "";
                // strID_PIndex identifies the PIndex, and the file groups are numbered from it:
                // with ID "P1" the document group is "P1_1" and the notification group "P1_2".
                strID_PIndex = ClsPacchettoConservazione.GetID_PIndex(objDitta, _lotto, strID_PIndex);

                // l'oggetto in questione conterrà l'insieme di tutti i file da mettere in conservazione
                sincro2022.FileGroup objFileGroup = new sincro2022.FileGroup();

                if (!CreaFileGroup(_lotto, sPathPacchettoVersamento, obj, objDitta, _objDigitalSign, idCertificatoFirma, ref _objRapportoDiVersamento, ref objFileGroup, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }
                // creo lista GroupFile root
                List<sincro2022.FileGroup> lstFileGroup = new List<sincro2022.FileGroup>();
                objFileGroup.ID = new sincro2022.ID();
                objFileGroup.ID.Value = strID_PIndex + "_" + (iprogrStruttura + 1).ToString();
                objFileGroup.ID.scheme = TAG_SCHEMA_ID;

                lstFileGroup.Add(objFileGroup);



                // Only the notifications flag from this call is used, and its return value does
                // not stop the run.
                _lotto.bLottoConFattureElettronicheConNotificheSDI(ref bFinNotifiche, ref Errore);
                if (bFinNotifiche)
                {
                    sincro2022.FileGroup obj3 = new sincro2022.FileGroup();

                    // objFileGroup is passed so that each notification can find its parent
                    // invoice's file entry, which is why the document group must be complete
                    // first.
                    if (!CopiaFileGetInfoNotifiche2022(objDitta, _lotto, sPathPacchettoVersamento, obj, C_TIPO_DOCUMENTO_NTIFICHE + obj.TestaTipoDocumento.Descrizione, _objDigitalSign, idCertificatoFirma, objFileGroup, ref _objRapportoDiVersamento, ref obj3, ref Errore))
                    {
                        _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                        ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                        return false;
                    }
                    obj3.ID = new sincro2022.ID();
                    obj3.ID.Value = strID_PIndex + "_" + (iprogrStruttura + 2).ToString();
                    obj3.ID.scheme = TAG_SCHEMA_ID;
                    lstFileGroup.Add(obj3);

                }

                // chiamiamo la funzione che genera il file xml di indice del versamento
                SaveElaborazioneStato(0, 0, "Generazione file indice");

                sincro2022.PIndex objPIndex = new sincro2022.PIndex();
                // Building the header also writes the three relevant documents into the folder
                // through GetRelevantDoc.
                if (!ValorizzaSezionePrincipale2022(_lotto, objDitta, obj.TestaTipoDocumento.LUL, strID_PIndex, ref objPIndex, sPathPacchettoVersamento, volumeLul, codLulPrecedente, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }

                objPIndex.FileGroup = lstFileGroup.ToArray();
                string FileXmlWrite = "";
                if (!GeneraIndice2022(objPIndex, ref FileXmlWrite, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }
                // oltre al file indice si copia nel pacchetto l'XSD che indica come leggere il documento PIndex
                string schemaBase = Path.Combine(ClsFramework.PathApplicazione, Path.Combine("Xsd", NOME_FILE_SCHEMA_BASE_2022));
                // The shared 2022 schema file is copied next to the index and carries the name
                // that each file's MoreInfo xmlSchema refers to.
                string schemaFile = Path.Combine(sPathPacchettoVersamento, NOME_FILE_SCHEMA_BASE_2022);
                // lo sposto nel path di versamento
                ClsGestoreFiles.CopiaFile(schemaBase, schemaFile, TipoImpersonator.Tutto);

                SaveElaborazioneStato(0, 0, "Valorizzazione indice di ricerca");
                // No placeholder list is passed, and iprogrStruttura ("0") goes in as the
                // document-type id. The index is written under the GetNomefilePIndex name,
                // unchanged if the serialized PIndex holds no start tags.
                if (!ReadAndReplace(FileXmlWrite, sPathPacchettoVersamento, null, iprogrStruttura.ToString(), ClsPacchettoConservazione.GetNomefilePIndex(objDitta, _lotto), ref _objRapportoDiVersamento, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }
                //-----------------------
                // apponiamo la firma dell’IPDV e generiamo il file esteso .p7m
                SaveElaborazioneStato(0, 0, "Firmo il file indice");

                string sCompletePathDoc = Path.Combine(sPathPacchettoVersamento, ClsPacchettoConservazione.GetNomefilePIndex(objDitta, _lotto));

                // The extra true argument gives the name used for the signed output, which becomes
                // NomeFileIPdV for Crea and the archiviazione step.
                string pathNomeFile = Path.Combine(sPathPacchettoVersamento, ClsPacchettoConservazione.GetNomefilePIndex(objDitta, _lotto, true));
                NomeFileIPdV = pathNomeFile;
                if (!ClsPacchettoConservazione.FirmaFileIndice(sPathPacchettoVersamento, _objDigitalSign, idCertificatoFirma, false, _lotto.Codice.Value, sCompletePathDoc, pathNomeFile, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaPacchettoVersamento" + _lotto.Codice.Value.ToString(), ex.ToString());
                ClsGestoreFiles.DeleteDirectory(sPathPacchettoVersamento, true);
                return false;
            }
        }
        /// <summary>
        /// Adds a country label to a tax identifier: the prefix is "TINIT-" when BcodFiscale is
        /// true and "VATIT-" otherwise. A value starting with "IT-" gets only "TIN" or "VAT" in
        /// front; a value starting with "IT" has those two characters replaced by the full prefix;
        /// any other value gets the full prefix too. So "IT-123", "IT123" and "123" all become
        /// "TINIT-123". The checks ignore case but keep the input's letters, so "it-123" becomes
        /// "TINit-123". Values shorter than three characters make Substring throw.
        /// </summary>
        private static string GetcodiceFiscalePIVA(string sValore, bool BcodFiscale)
        {
            string strRitorno = "";
            // CASO ETICHETTA CF: TINIT-xxxxxxxxxxx
            // CASO ETICHETTA VAT: VATIT-xxxxxxxxxxx
            if (BcodFiscale)
            {
                if (sValore.Substring(0, 3).ToLower() == "IT-".ToLower())
                {
                    strRitorno = "TIN" + sValore;
                }
                else if (sValore.Substring(0, 2).ToLower() == "IT".ToLower())
                {
                    strRitorno = "TINIT" + "-" + sValore.Substring(2);
                }
                else
                {
                    strRitorno = "TINIT" + "-" + sValore;
                }
            }
            else
            {
                if (sValore.Substring(0, 3).ToLower() == "IT-".ToLower())
                {
                    strRitorno = "VAT" + sValore;
                }
                else if (sValore.Substring(0, 2).ToLower() == "IT".ToLower())
                {
                    strRitorno = "VATIT" + "-" + sValore.Substring(2);
                }
                else
                {
                    strRitorno = "VATIT" + "-" + sValore;
                }
            }
            return strRitorno;
        }
        /// <summary>
        /// Fills the PIndex header. The self description and the volume share idVolume, the volume
        /// description joins CodDescrittivo and AnnoImpostaZalveNix with '_', and for LUL lots a
        /// label, plus a source volume when available, points to the previous lot. The process
        /// section names RespConserv as submitter, TitContab as holder and AutorizedSigned as
        /// authorized signer, plus one extra signer per valid delegate. Each agent's relevant
        /// document is written into the package folder and hashed.
        /// </summary>
        private static bool ValorizzaSezionePrincipale2022(ClsASLottiTestata lotto, ClsASZalveNixAnagrafiDitte objDitta, bool bInsRiferimentoPrecdenteLUL, string idVolume, ref sincro2022.PIndex obj, string PathPacchetto, sincro2022.PVolumeSource volumeLul, int codLulPrecedente, ref string Errore)
        {

            try
            {
                string strCodFiscale = "";
                string strPartitaIVA = "";

                obj.SelfDescription = new sincro2022.SelfDescription();
                obj.SelfDescription.ID = new sincro2022.ID();
                obj.SelfDescription.ID.Value = idVolume;
                obj.SelfDescription.ID.scheme = TAG_SCHEMA_ID;
                obj.SelfDescription.CreatingApplication = new sincro2022.CreatingApplication();
                obj.SelfDescription.CreatingApplication.Version = ClsParametri.GetVersionedbCompleta().ToString();
                obj.SelfDescription.CreatingApplication.Producer = ClsParametri.getProduttoSoftware();
                obj.SelfDescription.CreatingApplication.Name = ClsParametri.getNomeSoftware();
                obj.PVolume = new sincro2022.PVolume();
                obj.PVolume.ID = new sincro2022.ID();
                obj.PVolume.ID.scheme = TAG_SCHEMA_ID;
                obj.PVolume.ID.Value = idVolume;

                // Description example: a lot with CodDescrittivo "L1" and AnnoImpostaZalveNix 2
                // gets "L1_2".
                obj.PVolume.Description = lotto.CodDescrittivo + "_" + lotto.AnnoImpostaZalveNix.ToString();
                if (bInsRiferimentoPrecdenteLUL)
                {
                    if (volumeLul != null)
                    {
                        obj.PVolume.PVolumeSource = new sincro2022.PVolumeSource[1];
                        obj.PVolume.PVolumeSource[0] = volumeLul;
                        obj.PVolume.Label = "Riferimento versamento precedente:" + volumeLul.ID.Value.ToString();
                    }
                    else
                    {
                        obj.PVolume.Label = "Riferimento versamento precedente:" + codLulPrecedente.ToString();
                    }
                }
                obj.Process = new sincro2022.Process();
                obj.Process.Submitter = new sincro2022.Agent();
                obj.Process.Submitter.AgentID = new sincro2022.AgentID[1];
                obj.Process.Submitter.AgentID[0] = new sincro2022.AgentID();
                obj.Process.Submitter.AgentName = new sincro2022.AgentName();
                // Subject type "G" gives a legal person with a VATIT- identifier. Any other value
                // gives a natural person with a TINIT- identifier, a registration-authority name,
                // and a first and last name. The same rule repeats for the holder, the signer and
                // the delegates.
                if (objDitta.RespConserv_TipoSoggetto == "G")
                {
                    // soggetto giuridico
                    obj.Process.Submitter.agentType = sincro2022.AgentAgentType.legalperson;
                    strPartitaIVA = GetcodiceFiscalePIVA(objDitta.RespConserv_CodFiscale.Trim(), false);
                    obj.Process.Submitter.AgentID[0].Value = strPartitaIVA;
                    obj.Process.Submitter.AgentName.Item = objDitta.RespConserv_Denominazione;
                }
                else
                {
                    obj.Process.Submitter.agentType = sincro2022.AgentAgentType.naturalperson;
                    strCodFiscale = GetcodiceFiscalePIVA(objDitta.RespConserv_CodFiscale.Trim(), true);
                    obj.Process.Submitter.AgentID[0].Value = strCodFiscale;
                    obj.Process.Submitter.AgentID[0].nameRegistrationAuthority = "Agenzia delle Entrate";

                    sincro2022.NameAndSurname rgdd = new sincro2022.NameAndSurname();
                    rgdd.FirstName = objDitta.RespConserv_Nome;
                    rgdd.LastName = objDitta.RespConserv_Cognome;
                    obj.Process.Submitter.AgentName.Item = rgdd;
                }
                List<sincro2022.RelevantDocument> lstSubmitter = new List<sincro2022.RelevantDocument>();
                // The file is written as "Submitter_" plus the stored file name, while the holder
                // and the signer use "Holder_" and "AuthorizedSigner_", so the three never collide
                // even with the same stored name.
                lstSubmitter.Add(GetRelevantDoc(objDitta.RespConserv_RelevantDocument, "Submitter_" + objDitta.RespConserv_RelevantDocument_NomeFile, PathPacchetto));
                obj.Process.Submitter.RelevantDocument = lstSubmitter.ToArray();

                sincro2022.ProcessHolder objHolder = new sincro2022.ProcessHolder();
                objHolder.AgentID = new sincro2022.AgentID[1];
                objHolder.AgentID[0] = new sincro2022.AgentID();
                objHolder.AgentName = new sincro2022.AgentName();
                // The holder uses PartitaIva for legal subjects and CodFiscale for natural
                // persons, matching the checks in bControlloFormali.
                if (objDitta.TitContab_TipoSoggetto == "G")
                {
                    // soggetto giuridico
                    objHolder.agentType = sincro2022.AgentAgentType.legalperson;
                    strPartitaIVA = GetcodiceFiscalePIVA(objDitta.TitContab_PartitaIva.Trim(), false);
                    objHolder.AgentID[0].Value = strPartitaIVA;
                    objHolder.AgentName.Item = objDitta.TitContab_Denominazione;
                }
                else
                {
                    objHolder.agentType = sincro2022.AgentAgentType.naturalperson;
                    strCodFiscale = GetcodiceFiscalePIVA(objDitta.TitContab_CodFiscale.Trim(), true);
                    objHolder.AgentID[0].Value = strCodFiscale;
                    objHolder.AgentID[0].nameRegistrationAuthority = "Agenzia delle Entrate";

                    sincro2022.NameAndSurname rgdd = new sincro2022.NameAndSurname();
                    rgdd.FirstName = objDitta.TitContab_Nome;
                    rgdd.LastName = objDitta.TitContab_Cognome;

                    objHolder.AgentName.Item = rgdd;
                }
                List<sincro2022.RelevantDocument> lstRelDocHolder = new List<sincro2022.RelevantDocument>();
                lstRelDocHolder.Add(GetRelevantDoc(objDitta.TitContab_RelevantDocument, "Holder_" + objDitta.TitContab_RelevantDocument_NomeFile, PathPacchetto));

                objHolder.RelevantDocument = lstRelDocHolder.ToArray();
                objHolder.holderRole = sincro2022.ProcessHolderHolderRole.soggettoproprietario;
                obj.Process.Holder = new sincro2022.ProcessHolder[1];
                obj.Process.Holder[0] = objHolder;

                sincro2022.ProcessAuthorizedSigner objAuthorizedSigner = new sincro2022.ProcessAuthorizedSigner();
                objAuthorizedSigner.AgentID = new sincro2022.AgentID[1];
                objAuthorizedSigner.AgentID[0] = new sincro2022.AgentID();
                objAuthorizedSigner.AgentName = new sincro2022.AgentName();
                if (objDitta.AutorizedSigned_TipoSoggetto == "G")
                {
                    // soggetto giuridico
                    objAuthorizedSigner.agentType = sincro2022.AgentAgentType.legalperson;
                    strPartitaIVA = GetcodiceFiscalePIVA(objDitta.AutorizedSigned_CodFiscale.Trim(), false);
                    objAuthorizedSigner.AgentID[0].Value = strPartitaIVA;
                    objAuthorizedSigner.AgentName.Item = objDitta.AutorizedSigned_Denominazione;
                }
                else
                {
                    objAuthorizedSigner.agentType = sincro2022.AgentAgentType.naturalperson;
                    strCodFiscale = GetcodiceFiscalePIVA(objDitta.AutorizedSigned_CodFiscale.Trim(), true);

                    objAuthorizedSigner.AgentID[0].Value = strCodFiscale;
                    objAuthorizedSigner.AgentID[0].nameRegistrationAuthority = "Agenzia delle Entrate";
                    sincro2022.NameAndSurname rgdd = new sincro2022.NameAndSurname();
                    rgdd.LastName = objDitta.AutorizedSigned_Cognome;
                    rgdd.FirstName = objDitta.AutorizedSigned_Nome;
                    objAuthorizedSigner.AgentName.Item = rgdd;
                }

                List<sincro2022.RelevantDocument> lstRelDoctAuth = new List<sincro2022.RelevantDocument>();
                lstRelDoctAuth.Add(GetRelevantDoc(objDitta.AutorizedSigned_RelevantDocument, "AuthorizedSigner_" + objDitta.AutorizedSigned_RelevantDocument_NomeFile, PathPacchetto));

                objAuthorizedSigner.RelevantDocument = lstRelDoctAuth.ToArray();
                // The main signer has the role PreservationManager, while the delegates added
                // below get "Delegate".
                objAuthorizedSigner.signerRole = "PreservationManager";
                List<sincro2022.ProcessAuthorizedSigner> ListaAutorizzati = new List<sincro2022.ProcessAuthorizedSigner>();
                ListaAutorizzati.Add(objAuthorizedSigner);
                // Each valid delegate of the ditta adds a signer with its own identity but the
                // same relevant-document entry as the main signer, so no extra file is written for
                // delegates.
                foreach (ClsAsZalveNixDelegati anagraficaDelega in ClsAsZalveNixDelegati.GetAllValidiByCodDittaImprInf(objDitta.Codice))
                {
                    sincro2022.ProcessAuthorizedSigner objAuthorizedSignerDelegati = new sincro2022.ProcessAuthorizedSigner();
                    objAuthorizedSignerDelegati.AgentID = new sincro2022.AgentID[1];
                    objAuthorizedSignerDelegati.AgentID[0] = new sincro2022.AgentID();
                    objAuthorizedSignerDelegati.AgentName = new sincro2022.AgentName();
                    if (anagraficaDelega.TipoSoggetto == "G")
                    {
                        // soggetto giuridico
                        objAuthorizedSignerDelegati.agentType = sincro2022.AgentAgentType.legalperson;
                        strPartitaIVA = GetcodiceFiscalePIVA(anagraficaDelega.CodFiscale.Trim(), false);
                        objAuthorizedSignerDelegati.AgentID[0].Value = strPartitaIVA;
                        objAuthorizedSignerDelegati.AgentName.Item = anagraficaDelega.Denominazione;
                    }
                    else
                    {
                        objAuthorizedSignerDelegati.agentType = sincro2022.AgentAgentType.naturalperson;

                        strCodFiscale = GetcodiceFiscalePIVA(anagraficaDelega.CodFiscale.Trim(), true);
                        objAuthorizedSignerDelegati.AgentID[0].Value = strCodFiscale;
                        objAuthorizedSignerDelegati.AgentID[0].nameRegistrationAuthority = "Agenzia delle Entrate";
                        sincro2022.NameAndSurname rgdd = new sincro2022.NameAndSurname();
                        rgdd.LastName = anagraficaDelega.Cognome;
                        rgdd.FirstName = anagraficaDelega.Nome;
                        objAuthorizedSignerDelegati.AgentName.Item = rgdd;
                    }
                    objAuthorizedSignerDelegati.RelevantDocument = lstRelDoctAuth.ToArray();
                    objAuthorizedSignerDelegati.signerRole = "Delegate";

                    ListaAutorizzati.Add(objAuthorizedSignerDelegati);
                }

                obj.Process.AuthorizedSigner = ListaAutorizzati.ToArray();
                obj.Process.TimeReference = new sincro2022.TimeReference();
                DateTime DataAttuale = DateTime.Now;
                sincro2022.TimeInfo tim = new sincro2022.TimeInfo();
                tim.Value = DataAttuale;
                // The time reference is the local clock, with attachedTimeStamp set to true.
                tim.attachedTimeStamp = true;
                obj.Process.TimeReference.Item = tim;
                obj.Process.LawsAndRegulations = "Linee guida sulla formazione, gestione e conservazione dei documenti informatici, emanate da Agid con determinazione dirigenziale n 407 del 09 / 09 / 2020, DMEF 17 / 06 / 2014 ";

                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "GetIndicePrincipale", ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }
        private static bool GeneraIndice2022(sincro2022.PIndex obj, ref string FileXmlWrite, ref string Errore)
        {
            // serializes the object in memory and returns the serialized xml
            return ClsPacchettoConservazione.SerializizerObjectToString_2022(obj, typeof(sincro2022.PIndex), ref FileXmlWrite, ref Errore);
        }

        /// <summary>
        /// Writes one relevant document into the package under NomeFile and returns its index entry
        /// with the SHA-256 digest of the bytes. A null document throws when the MemoryStream is
        /// built, and the caller's catch turns that into false.
        /// </summary>
        private static sincro2022.RelevantDocument GetRelevantDoc(byte[] document, string NomeFile, string PathPacchetto)
        {
            string ErroreScrittura = "";
            sincro2022.RelevantDocument relevantDoc = new sincro2022.RelevantDocument();
            relevantDoc.Value = NomeFile;
            // scrivo il documento nel pacchetto e ne calcolo l'impronta SHA256
            ClsGestoreFiles.FileWriteAllBytes(document, Path.Combine(PathPacchetto, NomeFile), true, ref ErroreScrittura);
            using (SHA256 sha = SHA256.Create())
            {
                using (MemoryStream stream = new MemoryStream(document))
                {
                    string hash = "";
                    // Each byte becomes two lower-case hex digits, so bytes 0x0A, 0xFF give
                    // "0aff". Unlike the upper-case file hashes from BitConverter, this digest is
                    // labelled "SHA256" without a dash.
                    foreach (byte b in sha.ComputeHash(stream))
                    {
                        hash += b.ToString("x2");
                    }
                    relevantDoc.docHash = hash;
                    relevantDoc.hashFunction = "SHA256";
                }
            }
            return relevantDoc;
        }

        /// <summary>
        /// Builds the document file group for the PIndex format. It looks up the tipologia
        /// description once, then runs the per-file helper for each lot-body row without parent
        /// data. Failures do not stop the loop, and bret ends false if any file failed. The
        /// report's document list is replaced by this group's entries.
        /// </summary>
        private static bool CreaFileGroup(ClsASLottiTestata objLotto, string PathPacchetto, ClsTipoDocumento tipoDocumento,
            ClsASZalveNixAnagrafiDitte objDittaImpInf, ClsDigitalSign _objDigitalSign, int idCertificatoFirma,
            ref RapportoDiVersamento objRapportoDiVersamento, ref sincro2022.FileGroup FileGroup, ref string Errore)
        {
            try
            {
                string Tipologiadocumentale = "";

                // A missing tipologia record leaves the description empty rather than failing the
                // group.
                ClsAS_TipologiaDocumento TipologiadocumentoRecord = ClsAS_TipologiaDocumento.GetByPk(tipoDocumento.TestaTipoDocumento.TipologiaDocumentale);
                if (TipologiadocumentoRecord != null)
                {
                    Tipologiadocumentale = TipologiadocumentoRecord.Descrizione;
                }

                int CodLotto = objLotto.Codice.Value;
                SaveElaborazioneStato(0, 0, "Copia file e valorizzazione Metadati fondamentali");
                FileGroup = new sincro2022.FileGroup();
                List<sincro2022.File> filesList = new List<sincro2022.File>();

                ClsASLottiCorpo_Collection lstdoc = ClsASLottiCorpo.GetByLotto(CodLotto);
                bool bret = true;
                string errorInterno = "";

                List<RapportoDiVersamentoFile> lstVersamentoFile = new List<RapportoDiVersamentoFile>();
                int Tot = 0;
                if (lstdoc != null)
                {
                    Tot = lstdoc.Count();
                    SaveElaborazioneStato(Tot, 0, "Copia file e valorizzazione Metadati fondamentali");
                }

                int nRec = 0;
                foreach (ClsASLottiCorpo doc in lstdoc)
                {
                    nRec = nRec + 1;
                    SaveElaborazioneStato(Tot, nRec, "Copia file e valorizzazione Metadati fondamentali");
                    // An empty tagPadre and KeyPadre and a null ImprontaPadre mark a file with no
                    // parent; only notifications pass parent data.
                    CopiaFile_And_GetMetadatiDocumentoInformatico(objDittaImpInf, objLotto, PathPacchetto, tipoDocumento, Tipologiadocumentale, false, _objDigitalSign, idCertificatoFirma,
                                                                  ref Errore, filesList, ref bret, ref errorInterno, lstVersamentoFile, doc.CodCategoria.Value, doc.CodCampo.Value, "", "", null, ref objRapportoDiVersamento);
                    // la funzione assegna già i metadati fondamentali
                    if (errorInterno != string.Empty)
                    {
                        SaveElaborazioneStato(Tot, nRec, "Attenzione anomalia nel file: categoria = " + doc.CodCategoria.Value.ToString() + " CodCampo= " + doc.CodCampo.Value.ToString() + " Segnalazione =" + errorInterno);
                    }
                }

                FileGroup.File = filesList.ToArray();
                // andremo ad inserire il riepilogo dei documenti versati.
                objRapportoDiVersamento.RiepilogoDocumentiVersati = lstVersamentoFile.ToArray();
                return bret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CopiaFileGetInfo - Lotto" + objLotto.Codice.Value.ToString(), ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }



        /// <summary>
        /// Builds the notification file group for the PIndex format. For each notification row it
        /// looks for the parent invoice in the document group built earlier by comparing the
        /// GetID_Documento result with each file's ID, then hands that file's package path,
        /// identifier and digest to the per-file helper. The helper places the notification in the
        /// parent's folder, or at the package root when no parent matched. Report entries from the
        /// document group stay ahead of the new ones, as in the IdC version.
        /// </summary>
        private static bool CopiaFileGetInfoNotifiche2022(ClsASZalveNixAnagrafiDitte objDittaImpInf, ClsASLottiTestata objLotto, string PathPacchetto, ClsTipoDocumento tipoDocumento,
            string Tipologiadocumentale,
            ClsDigitalSign _objDigitalSign, int idCertificatoFirma, sincro2022.FileGroup FileGroupParent,
            ref RapportoDiVersamento objRapportoDiVersamento, ref sincro2022.FileGroup FileGroup, ref string Errore)
        {
            try
            {
                FileGroup = new sincro2022.FileGroup();
                List<sincro2022.File> filesList = new List<sincro2022.File>();
                System.Nullable<int> iri = objLotto.Codice;
                DataTable dt = AS_Lotti_Testata.NotificheFattureElettronicheInLotto(iri.Value);
                bool bret = true;
                string errorInterno = "";

                List<RapportoDiVersamentoFile> lstVersamentoFile = new List<RapportoDiVersamentoFile>();
                SaveElaborazioneStato(0, 0, "Copia File notifiche e valorizzazione metadati fondamentali");
                if (dt != null)
                {
                    if (dt.Rows.Count > 0)
                    {
                        int Tot = dt.Rows.Count;
                        int nRec = 0;
                        foreach (DataRow dr in dt.Rows)
                        {
                            nRec = nRec + 1;
                            SaveElaborazioneStato(Tot, nRec, "Copia File notifiche e valorizzazione metadati fondamentali");
                            // per ogni record leggo il documento
                            string str_CodCategoria = dr["CodCategoria"].ToString();
                            int CodCategoria = 0;
                            int.TryParse(str_CodCategoria, out CodCategoria);
                            int CodCampo = 0;
                            int.TryParse(dr["idCampo"].ToString(), out CodCampo);

                            // The parent invoice's ditta, category and document id come from the
                            // columns codittaFE, CategoriaFE and idCampoFE, and unparsable numbers
                            // become 0.
                            string codittaFE = Convert.ToString(dr["codittaFE"]);
                            int FEcategoria = 0;
                            int FEcodcampo = 0;

                            int.TryParse(Convert.ToString(dr["CategoriaFE"]), out FEcategoria);
                            int.TryParse(Convert.ToString(dr["idCampoFE"]), out FEcodcampo);

                            // recupero il documento padre (fattura) già inserito nel pacchetto
                            string geKPadre = GetID_Documento(codittaFE, FEcategoria, FEcodcampo);
                            string path = "";
                            string KeyPadre = "";
                            byte[] ImprontaPadre = null;

                            // FirstOrDefault returns null when no parent matches, leaving path,
                            // KeyPadre and ImprontaPadre at their empty defaults.
                            sincro2022.File FileDocumentoPadre = FileGroupParent.File.FirstOrDefault(x => x.ID.Value == geKPadre);
                            if (FileDocumentoPadre != null)
                            {
                                path = FileDocumentoPadre.Path;
                                KeyPadre = FileDocumentoPadre.MoreInfo.Item.IdDoc.Identificativo;
                                ImprontaPadre = FileDocumentoPadre.MoreInfo.Item.IdDoc.ImprontaCrittograficaDelDocumento.Impronta;
                            }



                            CopiaFile_And_GetMetadatiDocumentoInformatico(objDittaImpInf, objLotto, PathPacchetto, tipoDocumento,
                                Tipologiadocumentale, true, _objDigitalSign, idCertificatoFirma,
                                        ref Errore, filesList, ref bret, ref errorInterno, lstVersamentoFile, CodCategoria, CodCampo, path, KeyPadre, ImprontaPadre, ref objRapportoDiVersamento);

                        }
                    }
                }

                FileGroup.File = filesList.ToArray();
                int i = 0;
                foreach (RapportoDiVersamentoFile RevVersamento in objRapportoDiVersamento.RiepilogoDocumentiVersati)
                {
                    lstVersamentoFile.Insert(i, RevVersamento);
                    i++;
                }

                // andremo ad inserire il riepilogo dei documenti versati.
                objRapportoDiVersamento.RiepilogoDocumentiVersati = lstVersamentoFile.ToArray();


                return bret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CopiaFileGetInfo - Lotto" + objLotto.Codice.Value.ToString(), ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }





        private static void CopiaFile_And_GetMetadatiDocumentoInformatico(ClsASZalveNixAnagrafiDitte objDittaImpInf, ClsASLottiTestata objLotto, string PathPacchetto, ClsTipoDocumento tipoDocumento,
            string Tipologiadocumentale, bool bNotifica, ClsDigitalSign _objDigitalSign, int idCertificatoFirma,
            ref string Errore, List<sincro2022.File> filesList, ref bool bret, ref string errorInterno, List<RapportoDiVersamentoFile> lstVersamentoFile,
            int CodCategoria, int CodCampo, string tagPadre, string KeyPadre, byte[] ImprontaPadre,
            ref RapportoDiVersamento objRapportoDiVersamento)
        {
            bool bolMetaData = true;

            ClsDocumento doc2 = ClsDocumento.GetDocumentoById(CodCategoria, CodCampo, false);
            string strError = "";
            errorInterno = "";

            string pathRalative = "";
            if (!ClsGestoreFiles.EsistenzaFile(doc2.PathCompletoFile, true))
            {
                errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileInesistente, new string[] { doc2.IdDocumento.ToString(), doc2.PathCompletoFile });
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, objLotto.Codice.Value.ToString(), Errore);
                Errore = Errore + errorInterno + Environment.NewLine;
                bret = false;
            }
            // Same signed-file checks as the IdC version: documents must be marked signed and the
            // signed copy must exist, while notifications skip these checks.
            if (bNotifica == false)
            {
                // non stiamo parlando di una notifica perchè...
                if (doc2.IsFirmato == false)
                {
                    // il documento deve essere firmato e al momento non lo è
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileNonFirmato, new string[] { doc2.IdDocumento.ToString(), doc2.PathCompletoFile });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, objLotto.Codice.Value.ToString(), Errore);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                }
                if (!ClsGestoreFiles.EsistenzaFile(doc2.PathCompletoFileFirmato, true))
                {
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileInesistente, new string[] { doc2.IdDocumento.ToString(), doc2.PathCompletoFileFirmato });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, objLotto.Codice.Value.ToString(), Errore);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                }
            }




            // ottengo il nome del file di partenza (con il path assoluto)
            pathRalative = doc2.PathCompletoFileFirmato;

            // ottengo il nome file da utilizzare per scriverlo sul disco del path del pacchetto
            // estraggo solo la porzione di nome del file
            string nomefile = Path.GetFileName(pathRalative);
            nomefile = ClsUtilityCrypt.GetFileWithoutENCR(nomefile);
            // compongo il path del percorso del pacchetto su cui effettuare la copia del documento
            string pathOutFile = Path.Combine(PathPacchetto, nomefile);

            // path relativo del file all'interno del pacchetto
            string filenameref = "";

            // The folder number is the count of files already in the group plus one, so the first
            // document goes into "1", the next into "2", and so on.
            if (bNotifica == false)
            {
                // ogni documento viene copiato in una sottocartella numerata del pacchetto
                string nomeCartella = (filesList.Count + 1).ToString();
                if (!ClsGestoreFiles.CreaCartellaSeInesistente(PathPacchetto, nomeCartella, true))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.PDV_SottodirettoriNonCreata, new string[] { nomeCartella });
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileInesistente, new string[] { doc2.IdDocumento.ToString(), doc2.PathCompletoFileFirmato });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, objLotto.Codice.Value.ToString(), Errore);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                }
                pathOutFile = Path.Combine(PathPacchetto, nomeCartella);
                string estensione = Path.GetExtension(pathRalative);
                nomefile = doc2.GetNomeFileOriginale();
                // The original name gets the signed file's extension when its own differs. For
                // example, original "fattura.pdf" with signed file "x.pdf.p7m" becomes
                // "fattura.pdf.p7m", referenced as "1/fattura.pdf.p7m" in the first folder.
                if (Path.GetExtension(nomefile).Trim().ToLower() != estensione)
                {
                    nomefile = nomefile + estensione;
                }
                filenameref = nomeCartella + "/" + nomefile;
                pathOutFile = Path.Combine(pathOutFile, nomefile);
            }

            if (bNotifica == true)
            {
                ClsFE_Consolle_Notifiche doc = ClsFE_Consolle_Notifiche.GetByodiceCategoriaChiaveRecordCategoria(doc2.IdCategoria, doc2.IdDocumento, true);
                // A missing notification record still continues with the document's signed file,
                // but without hash or metadata. Missing XML content or a missing original name
                // return at once instead.
                if (doc == null)
                {
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_NotificaFileInesistente, new string[] { doc2.GetNomeFileOriginale(), doc2.IdDocumento.ToString() });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, objLotto.Codice.Value.ToString(), errorInterno);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                    bolMetaData = false;
                }
                else if (doc.FileXml == null)
                {
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_NotificaFileInesistente, new string[] { doc2.GetNomeFileOriginale(), doc2.IdDocumento.ToString() });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, objLotto.Codice.Value.ToString(), errorInterno);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                    bolMetaData = false;
                    return;
                }
                else if (doc.NomeFileOriginale == "" || doc.NomeFileOriginale == null)
                {
                    errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_NotificaFileInesistente, new string[] { doc2.GetNomeFileOriginale(), doc2.IdDocumento.ToString() });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, objLotto.Codice.Value.ToString(), errorInterno);
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                    return;
                }
                else
                {
                    string isMessageid = "";
                    if (doc.FileXml.ToUpper().Contains("<MESSAGEID>"))
                    {
                        XmlDocument docxml = new XmlDocument();
                        docxml.XmlResolver = null;

                        docxml.LoadXml(doc.FileXml);

                        var messageIdElements = docxml.GetElementsByTagName("MessageId");

                        foreach (var messageIdElement in messageIdElements)
                        {
                            isMessageid = ((XmlNode)messageIdElement).InnerText;
                        }
                    }
                    // Unlike the IdC version, the notification keeps its stored original file name
                    // rather than a name built from its id.
                    string fileXMLName = doc.NomeFileOriginale;

                    pathRalative = Path.Combine(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App"), fileXMLName);
                    string ContentFile = doc.FileXml;

                    // As in the IdC version, decoded FileXml64 content is preferred, and any
                    // decode error is swallowed so that FileXml is used.
                    try
                    {
                        if (!String.IsNullOrEmpty(doc.FileXml64))
                        {
                            MemoryStream stream = new MemoryStream(Convert.FromBase64String(doc.FileXml64));
                            StreamReader reader = new StreamReader(stream);
                            string text = reader.ReadToEnd();
                            reader.Dispose();
                            ContentFile = text;
                        }
                    }
                    catch { }
                    using (StreamWriter w = new StreamWriter(pathRalative))
                    {
                        w.Write(ContentFile);
                    }

                    string xx = "";
                    // la notifica viene messa nella stessa cartella del documento padre
                    string cartellaPadre = tagPadre;
                    if (!string.IsNullOrEmpty(tagPadre) && Path.GetDirectoryName(tagPadre).Length >= 6)
                    {
                        cartellaPadre = Path.GetDirectoryName(tagPadre).Substring(6);
                    }
                    pathOutFile = Path.Combine(Path.Combine(PathPacchetto, cartellaPadre), fileXMLName);
                    filenameref = cartellaPadre + "/" + Path.GetFileName(pathOutFile);
                    //fare le stesse verifiche di firma e marca, una volta scritto il file.
                    if (!ClsDigitalSign.ChekFileFirmatoXML(pathRalative, false, ref xx))
                    {
                        _objDigitalSign.DebugMsg = pathRalative;
                        if (!_objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, pathRalative, pathRalative + ".p7m", false, false))
                        {

                            errorInterno = "Inizializza Firma File non effettuata";
                            bret = false;
                            Errore = Errore + errorInterno + Environment.NewLine;

                        }
                        // l'estensione del file sarà .p7m
                        pathRalative = pathRalative + ".p7m";
                        pathOutFile = pathOutFile + ".p7m";
                        filenameref = filenameref + ".p7m";
                    }
                }

            }

            // test sulla presenza sul disco
            if (ClsGestoreFiles.EsistenzaFile(pathOutFile, true))
            {

                // Same duplicate rule as the IdC version: an existing target marks the entry KO,
                // but the copy is still attempted.
                errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileFirmatoDuplicato, new string[] { doc2.IdDocumento.ToString(), doc2.PathCompletoFileFirmato });
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, objLotto.Codice.Value.ToString(), Errore);
                bret = false;
                Errore = Errore + errorInterno + Environment.NewLine;

            }
            // effettua la copia dal path di origine al path di destinazione
            TipoImpersonator LocalOrNetDrive = TipoImpersonator.Tutto;
            bool bForBack = true;
            if (bNotifica == true)
            {
                LocalOrNetDrive = TipoImpersonator.Tutto;
                bForBack = false;
            }
            // Documents are copied from the signed file into their numbered folder, and
            // notifications from the App-folder XML or its .p7m.
            if (!ClsGestoreFiles.CopiaFile(pathRalative, pathOutFile, LocalOrNetDrive))
            {

                errorInterno = clsErrori.GetErrorDescription(enumErrore.PDV_FileFirmatoNonCopiato, new string[] { doc2.IdDocumento.ToString(), pathRalative });
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, objLotto.Codice.Value.ToString(), Errore);
                bret = false;
                Errore = Errore + errorInterno + Environment.NewLine;

            }
            if (errorInterno != string.Empty)
            {
                strError = errorInterno + Environment.NewLine;
            }
            // leggo il file e vado a calcolare l'hash 
            string strHash = "";
            byte[] binary = null;
            if (bolMetaData == true)
            {
                // A failed or null hash returns before the file, the report entry and the totals
                // are updated.
                object objHash = doc2.TrovaImprontaFile(pathRalative, out errorInterno, bForBack);
                if (errorInterno != string.Empty || objHash == null)
                {
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                    strError = strError + errorInterno + Environment.NewLine;
                    return;
                }

                // Upper-case hex digest as in the IdC version, labelled "SHA-256" on both the file
                // and the report entry.
                strHash = BitConverter.ToString((byte[])objHash).Replace("-", "").Replace(" ", "");
                // The metadata take the digest's own bytes (written as base64), not the hex text.
                binary = (byte[])objHash;
            }

            // creiamo un oggetto di tipo: file
            sincro2022.File _file = new sincro2022.File();
            _file.format = "application/pkcs7-mime";
            if (Path.GetExtension(pathRalative).ToLower() == ".xml".ToLower())
                _file.format = "xml";

            // il tag <ID>
            _file.ID = new sincro2022.ID();
            // The ID comes from an overload of GetID_Documento, which
            // CopiaFileGetInfoNotifiche2022 compares against when looking for a notification's
            // parent.
            _file.ID.Value = GetID_Documento(doc2);
            _file.ID.scheme = TAG_SCHEMA_ID;

            // il tag <PATH>
            _file.Path = "file://" + filenameref;

            // il tag <Hash>
            _file.Hash = new sincro2022.Hash();
            _file.Hash.Value = strHash;
            _file.Hash.hashFunction = "SHA-256";

            _file.MoreInfo = new sincro2022.MoreInfo();
            // Every file's MoreInfo names the shared 2022 schema file that the builder copies into
            // the package.
            _file.MoreInfo.xmlSchema = NOME_FILE_SCHEMA_BASE_2022;
            DocumentoInformaticoType moreInfos = new DocumentoInformaticoType();
            RapportoDiVersamentoFile versamentoFile = new RapportoDiVersamentoFile();
            versamentoFile.ID = _file.ID.Value;

            versamentoFile.ditta = ClsFramework.CodiceDitta;
            versamentoFile.Categoria = doc2.IdCategoria.Value.ToString();
            versamentoFile.idCampo = doc2.IdDocumento.Value.ToString();

            versamentoFile.NomeFile = _file.Path;
            versamentoFile.Oggetto = tipoDocumento.TestaTipoDocumento.Descrizione;
            versamentoFile.Hash = new RapportoDiVersamentoFileHash();
            versamentoFile.Hash.Value = strHash;
            versamentoFile.Hash.function = "SHA-256";
            if (bolMetaData == true)
            {
                // CreaMetadatiDocumentoInformatico receives the raw digest bytes, the parent's
                // identifier and digest (empty for documents) and the path inside the package. A
                // failure leaves MoreInfo without an Item and marks the entry KO.
                moreInfos = new DocumentoInformaticoType();
                // valorizzo la sezione dei metadati per il documento corrente
                if (!ClsPacchettoConservazione.CreaMetadatiDocumentoInformatico(objDittaImpInf, objLotto, doc2, binary, tipoDocumento, pathRalative, ref moreInfos, Tipologiadocumentale, KeyPadre, ImprontaPadre, filenameref, ref Errore))
                {
                    bret = false;
                    Errore = Errore + errorInterno + Environment.NewLine;
                    strError = strError + errorInterno + Environment.NewLine;
                }
                else
                {
                    _file.MoreInfo.Item = moreInfos;
                }

            }
            // aggiungo alla lista di altri file
            filesList.Add(_file);

            versamentoFile.Firma = new RapportoDiVersamentoFileFirma();

            // Totals count every entry that reaches this point: TotaleFile always, plus either
            // TotaleFileError or TotaleFileOK. Starting from zero, three files of which one failed
            // end with 3, 1 and 2.
            objRapportoDiVersamento.TotaleFile = objRapportoDiVersamento.TotaleFile + 1;
            if (strError != string.Empty)
            {
                // ho riscontrato un errore e pertanto segnalo il file come non versato
                objRapportoDiVersamento.TotaleFileError = objRapportoDiVersamento.TotaleFileError + 1;
                versamentoFile.EsitoVersamento = C_ESITO_VERSATO_2022_KO;
                versamentoFile.NoteVersamento = strError;

            }
            else
            {
                objRapportoDiVersamento.TotaleFileOK = objRapportoDiVersamento.TotaleFileOK + 1;
                versamentoFile.EsitoVersamento = C_ESITO_VERSATO_2022_OK;
            }
            // Entries are appended in call order, and CopiaFileGetInfoNotifiche2022 later puts the
            // document entries ahead of the notification entries.
            lstVersamentoFile.Add(versamentoFile);
        }



    }

}

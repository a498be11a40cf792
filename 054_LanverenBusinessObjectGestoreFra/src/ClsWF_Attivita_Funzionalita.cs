/*
 * Manages the life cycle of workflow activities tied to a dossier (fascicolo). It can open the
 * first activity of a flow, close an activity and open its successors, send an activity back to
 * its parent's task, reassign its group, and close into a different flow. The closing entry points
 * follow one pattern. They load the flow header (clsWF_MTesta) and the task definition
 * (clsWF_MCorpo), run ValidaChiusura, create the successor activities, and only then mark the
 * current activity closed through ChiudiTask, so a failure while creating successors leaves it
 * open. When an activity is created or handed to another group, InvioEmail notifies the task's
 * address or the group's users, with text filled by GetTesto's @placeholder@ substitution. Most
 * methods report failure through a bool result plus an out error string from clsErrori, and a
 * separate warning string often collects problems that do not block the operation.
 */
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Net.Mail;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Static class with no state of its own; each call reads the logged-in user and company for
    /// new or closed activities from ClsFramework.
    /// </summary>
    public static class ClsWF_Attivita_Funzionalita
    {


        #region APERTURA

        /// <summary>
        /// Genera la prima attività di un determinato flusso
        /// </summary>
        /// <param name="idWorkFlow"></param>
        /// <param name="idFascicolo"></param>
        /// <returns>errore in caso di errore in relazione all'apertura della prima attivita di un WorkFlow</returns>
        public static bool GeneraPrimaAttivita(int idWorkFlow, int idFascicolo, out string Errore)
        {
            // Placeholders for the extra out values of the fuller overload; their values are
            // thrown away.
            int iddummy = 0;
            string dummystring;
            return GeneraPrimaAttivita(idWorkFlow, idFascicolo, out iddummy, out dummystring, out Errore);
        }

        /// <summary>
        /// Genera la prima attività di un determinato flusso
        /// </summary>
        /// <param name="idWorkFlow"></param>
        /// <param name="idFascicolo"></param>
        /// <returns>errore in caso di errore in relazione all'apertura della prima attivita di un WorkFlow</returns>
        public static bool GeneraPrimaAttivita(int idWorkFlow, int idFascicolo, out int idAttivitaWf, out string nomeStoreWmc, out string Errore)
        {

            // Out parameters are set first so every return path, including the catch, leaves them
            // defined; idAttivitaWf stays 0 unless the insert succeeds.
            Errore = "";
            nomeStoreWmc = "";
            idAttivitaWf = 0;
            try
            {
                // The caller must be enabled for the WFL module; otherwise nothing is read or
                // written.
                if (!new ClsSecurity(null).IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.WFL, false))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002250);
                    return false;
                }
                // The starting task comes from the flow definition; a flow with no first task
                // gives Err000022.
                clsWF_MCorpo attivitaWF = clsWF_MCorpo.GetPrimaAttivitaByPk(idWorkFlow);
                if (attivitaWF == null)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err000022);
                    return false;
                }
                // No parent activity and no parent code are passed, so ValorizzaAttivita uses the
                // task's own code as wmc_CodicePadre and this activity becomes the root of the
                // chain; notes are empty.
                ClsWF_Attivita nuovaAttivita = ValorizzaAttivita(idWorkFlow, null, null, idFascicolo, "", attivitaWF);
                // Any Insert result of zero or more counts as success.
                if (nuovaAttivita.Insert() >= 0)
                {
                    // The id and store name are read back after Insert and handed to the caller.
                    idAttivitaWf = nuovaAttivita.IdAttivitaWorkFlow;
                    nomeStoreWmc = nuovaAttivita.NomeStoreWmc;
                    ClsWF_Email emailObj = ClsWF_Email.GetByPk(attivitaWF.wmc_CodiceEmail);
                    // The notification result becomes the method result, so false here can come
                    // with the activity already saved; idAttivitaWf tells whether it exists.
                    return InvioEmail(nuovaAttivita, attivitaWF, emailObj.Testo, emailObj.Corpo, out Errore);
                }
                else
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002352);
                    return false;
                }
            }
            catch (Exception exc)
            {
                // The error text carries the flow id, the dossier id and the full exception.
                Errore = clsErrori.GetErrorDescription(enumErrore.Err000814, idWorkFlow.ToString(), idFascicolo.ToString(), exc.ToString());
                return false;
            }
        }

        #endregion

        #region CHIUSURA CON NUOVO FLUSSO
        /// <summary>
        /// Permette di chiudere una attività corrente ed aprire un nuovo flusso alla successiva selezionata
        /// </summary>
        /// <param name="attivitaCorrente"></param>
        /// <param name="CodiceFlussoNew"></param>
        /// <param name="CodiceAttivitaNew"></param>        
        /// <param name="Errore"></param>
        /// <param name="strAvviso"></param>
        /// <returns></returns>
        public static bool ChiudiAttivitaApriNuovaDaFlusso(ClsWF_Attivita attivitaCorrente, int CodiceFlussoNew, int CodiceAttivitaNew, bool bForzaChiusura, string sNote, out string Errore, out string strAvviso)
        {
            Errore = "";
            strAvviso = "";
            try
            {
                // Both the flow header and the task definition of the current activity are
                // required; if either is missing, the method stops before any write.
                clsWF_MTesta flussoCorrente = clsWF_MTesta.GetByPk(attivitaCorrente.wmt_Codice);
                if (flussoCorrente == null)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002498);
                    return false;
                }

                clsWF_MCorpo taskFlusso = clsWF_MCorpo.GetByPk_cod(attivitaCorrente.wmc_codice.Value);
                if (taskFlusso == null)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002551);
                    return false;
                }

                // A task marked as closing ends its flow, so it cannot hand over to another flow
                // (Err002368).
                if (taskFlusso.flgChiusura)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002368);
                    return false;
                }

                // A failed validation can be overridden only when the user is a workflow
                // super-user and bForzaChiusura is true; the validation message is then kept as a
                // warning instead of stopping the close.
                if (!ValidaChiusura(attivitaCorrente, flussoCorrente, taskFlusso, out Errore))
                {
                    string erroreSuperUtente = "";
                    bool isSuperUser = false;
                    ClsUtenti.IsSuperUtenteWorkFlow(out isSuperUser, out erroreSuperUtente);
                    if (isSuperUser & bForzaChiusura)
                    {
                        strAvviso = Errore;
                    }
                    else
                    {
                        return false;
                    }
                }


                // Every activity still open in the same flow and dossier, the current one
                // included, so each is validated here and closed at the end.
                ClsWF_Attivita_Collection clsAttAperteSolo = ClsWF_Attivita.GetAperteByCodFascicoloCodFlusso(attivitaCorrente.wmt_Codice, attivitaCorrente.codiceFascicolo);
                if (clsAttAperteSolo != null)
                {
                    foreach (ClsWF_Attivita clsWF_Attivita in clsAttAperteSolo)
                    {
                        // Each open activity is checked against the current activity's flow and
                        // task definition, not its own; the override rule is the same as above,
                        // and the last failing message is the one kept as warning.
                        if (!ValidaChiusura(clsWF_Attivita, flussoCorrente, taskFlusso, out Errore))
                        {
                            string erroreSuperUtente = "";
                            bool isSuperUser = false;
                            ClsUtenti.IsSuperUtenteWorkFlow(out isSuperUser, out erroreSuperUtente);
                            if (isSuperUser & bForzaChiusura)
                            {
                                strAvviso = Errore;
                            }
                            else
                            {
                                return false;
                            }
                        }
                    }
                }

                // The activity in the new flow is created before anything is closed, so if
                // creation fails the old flow stays open as it was.
                if (!GeneraAttivitaSuccessiveNewFlusso(CodiceFlussoNew, attivitaCorrente.codiceFascicolo.Value, CodiceAttivitaNew, sNote, out Errore, out strAvviso))
                {
                    return false;
                }

                //CHIUDO TUTTE LE ATTIVITA APERTE NEL FLUSSO - compreso quella appena chiusa
                if (clsAttAperteSolo != null)
                {
                    // A close failure stops the loop: activities earlier in the list stay closed,
                    // later ones stay open, and the new flow's activity is already inserted.
                    foreach (ClsWF_Attivita clsWF_Attivita in clsAttAperteSolo)
                    {
                        if (!ChiudiTask(clsWF_Attivita, out Errore))
                        {
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception exc)
            {
                // Any unexpected exception is reported as Err002816 with its full text.
                Errore = clsErrori.GetErrorDescription(enumErrore.Err002816, exc.ToString());
                return false;
            }
        }
        #endregion

        #region CHIUSURA CON APERTURA LIBERA
        /// <summary>
        /// Permette di chiudere un'attività contrassegnata come RIENTRO e di aprire le attività necessarie trma vengono scelte tramite Libera Apertura
        /// </summary>
        /// <param name="attivitaCorrente">ClsWF_Attivita ( attivita da chiudere)</param>
        /// <param name="idAttivitaLibera">Int32         ( idWkFlMCorpo dell' attività successiva </param>
        /// <param name="Errore">string            ( stringa di errore restituita</param>
        /// <returns bool>        Se il valore restituito è true , l'esito è andato a buon fine, altrimenti è avvenuto un errore </returns>
        public static bool ChiudiAttivitaApriLibera(ClsWF_Attivita attivitaCorrente, int idAttivitaLibera, string Note, bool bForzaChiusura, out string Errore, out string strAvviso)
        {
            Errore = "";
            strAvviso = "";
            try
            {
                // Same preconditions as the other closing paths: the flow header and the task
                // definition must both exist.
                clsWF_MTesta flussoCorrente = clsWF_MTesta.GetByPk(attivitaCorrente.wmt_Codice);
                if (flussoCorrente == null)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002498);
                    return false;
                }

                clsWF_MCorpo taskFlusso = clsWF_MCorpo.GetByPk_cod(attivitaCorrente.wmc_codice.Value);
                if (taskFlusso == null)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002551);
                    return false;
                }

                // A closing task cannot use free opening; this path reports Err002180 instead of
                // the new-flow path's Err002368.
                if (taskFlusso.flgChiusura)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002180);
                    return false;
                }

                // Only a workflow super-user with bForzaChiusura set may close despite a failed
                // validation; the message then becomes a warning.
                if (!ValidaChiusura(attivitaCorrente, flussoCorrente, taskFlusso, out Errore))
                {
                    string erroreSuperUtente = "";
                    bool isSuperUser = false;
                    ClsUtenti.IsSuperUtenteWorkFlow(out isSuperUser, out erroreSuperUtente);
                    if (isSuperUser & bForzaChiusura)
                    {
                        strAvviso = Errore;
                    }
                    else
                    {
                        return false;
                    }
                }

                //CREAZIONE NUOVA ATTIVITA SUCCESSIVE - IN CASO DI ERRORE NON IMPOSTA LA CHIUSURA DELL'ATTIVITA
                if (!GeneraAttivitaSuccessive(attivitaCorrente.wmt_Codice.Value, attivitaCorrente.IdAttivitaWorkFlow, attivitaCorrente.codiceFascicolo.Value, attivitaCorrente.wmc_CodicePadre.Value, idAttivitaLibera, Note, false, out Errore, out strAvviso))
                {
                    return false;
                }
                // The close comes after the successor exists, so a failed generation leaves the
                // current activity open.
                if (!ChiudiTask(attivitaCorrente, out Errore))
                {
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                Errore = clsErrori.GetErrorDescription(enumErrore.Err002816, exc.ToString());
                return false;
            }
        }
        #endregion

        #region RINVIA A

        /// <summary>
        /// Permette di rinviare un'attività ad un gruppo specificato dall utente
        /// </summary>
        /// <param name="attivitaCorrente"></param>
        /// <param name="Note"></param>
        /// <param name="stringErrore"></param>
        /// <returns></returns>
        public static bool RinviaAttivita(ClsWF_Attivita attivitaCorrente, string Note, bool annullaTuttiFratelli, out string stringErrore, out string strAvviso)
        {            
            stringErrore = "";
            strAvviso = "";
            try
            {
                //PRENDO IL TASK wkt_corpo relativo all'attività attuale
                if (clsWF_MCorpo.GetByPk_cod(attivitaCorrente.wmc_codice.Value) == null)
                {
                    // The current task code must still have a definition; the loaded record is
                    // only checked for existence.
                    stringErrore = clsErrori.GetErrorDescription(enumErrore.Err002551);
                    return false;
                }

                //PRENDO LA DATI DELL'ATTIVITà PADRE E DEL TASK DELL'ATTIVITA PADRE
                if (attivitaCorrente.IdAttivitaWorkFlowPadre == null)
                {
                    // Sending back needs a parent activity; a root activity with no
                    // IdAttivitaWorkFlowPadre cannot be sent back.
                    stringErrore = clsErrori.GetErrorDescription(enumErrore.Err000315);
                    return false;
                }

                // All changes go into this collection and are written together by InsertUpdateAll
                // at the end, so the early returns save nothing.
                ClsWF_Attivita_Collection coll = new ClsWF_Attivita_Collection();

                //PRENDO LA ATTIVITÀ CORRENTE - CAMBIO LO STATO E L'AGGIUNGO ALLA COLLECTION DA SALVARE
                attivitaCorrente.Stato = statoAttivita.R.ToString();
                // State R marks the activity as sent back; closing date and user are recorded as
                // for a normal close, but only in memory until the final save.
                attivitaCorrente.dataChiusura = DateTime.Now;
                attivitaCorrente.UtenteChiusura = ClsFramework.Login;
                // IsNew is set on every item before it enters coll because the final save is
                // mixed: this row already exists, while an activity re-created below is new.
                attivitaCorrente.IsNew = false;
                coll.Add(attivitaCorrente);



                //PRENDO L'ATTIVITà PADRE
                ClsWF_Attivita padreAttivita = ClsWF_Attivita.GetByPk(attivitaCorrente.IdAttivitaWorkFlowPadre.Value);
                if (padreAttivita == null)
                {
                    stringErrore = clsErrori.GetErrorDescription(enumErrore.Err000315);
                    return false;
                }


                // The work goes back to the parent's task, whose definition supplies the group,
                // the email template and the estimated days for the reopened activity.
                clsWF_MCorpo taskFlussoAttivitaPadre = clsWF_MCorpo.GetByPk_cod(padreAttivita.wmc_codice);
                // The parent's own parent code is reused so a re-created activity keeps its place
                // in the chain.
                int? wmc_CodicePadreDell_Attivitapadre = padreAttivita.wmc_CodicePadre;
                bool existAttivitàFratello = false;
                bool esistenoUltimi = false;

                ClsWF_Attivita attivita = null;
                // Open activities on the parent's task for the same flow and dossier are reused
                // instead of duplicated.
                ClsWF_Attivita_Collection aperteCollection = ClsWF_Attivita.GetAperteByCodFascicoloCodFlussoCodAttivita(padreAttivita.wmt_Codice, padreAttivita.codiceFascicolo, padreAttivita.wmc_codice);
                if (aperteCollection != null && aperteCollection.Count > 0)
                {
                    // Both flags are set together, so when an open activity exists no new one is
                    // created and the general notification below is skipped; only reassigned
                    // activities get a mail, inside the loop.
                    existAttivitàFratello = true;
                    esistenoUltimi = true;

                    foreach (ClsWF_Attivita attivitaFratello in aperteCollection)
                    {
                        //VERIFICO CHE IL GRUPPO IN ESAME SIA DIVERSO DA QUELLO GIA' PRESENTE, ALTRIMENTI EVITO DI FARE DELLE OPERAZIONI
                        if (taskFlussoAttivitaPadre.codGruppo != attivitaFratello.CodGruppoInCarico)
                        {
                            // An open activity already held by the task's group is left untouched;
                            // one held by another group is moved back to the task's group, queued
                            // for update and notified.
                            attivita = attivitaFratello;
                            attivita.CodGruppoInCarico = taskFlussoAttivitaPadre.codGruppo;
                            attivita.IsNew = false;
                            coll.Add(attivita);


                            ClsWF_Email emailObj = ClsWF_Email.GetByPk(taskFlussoAttivitaPadre.wmc_CodiceEmail);
                            string strErrore = "";
                            // A mail failure only adds to the warning; the send-back still goes
                            // on.
                            if (!InvioEmail(attivita, taskFlussoAttivitaPadre, emailObj.Testo, emailObj.Corpo, out strErrore))
                            {
                                strAvviso = strAvviso + strErrore;
                            }
                        }
                    }
                }

                if (!existAttivitàFratello)
                {
                    // With no open activity on the parent's task, a fresh one is built from that
                    // task, parented like the original parent and carrying the notes.
                    attivita = ValorizzaAttivita(padreAttivita.wmt_Codice.Value, padreAttivita.IdAttivitaWorkFlowPadre, wmc_CodicePadreDell_Attivitapadre, padreAttivita.codiceFascicolo.Value, Note, taskFlussoAttivitaPadre);
                    attivita.IsNew = true;
                    coll.Add(attivita);
                }
                if(!esistenoUltimi)
                {
                    // Reached only when the activity was just built above, since the two flags
                    // always change together.
                    ClsWF_Email emailObj = ClsWF_Email.GetByPk(taskFlussoAttivitaPadre.wmc_CodiceEmail);
                    string strErrore = "";
                    if (!InvioEmail(attivita, taskFlussoAttivitaPadre, emailObj.Testo, emailObj.Corpo, out strErrore))
                    {
                        strAvviso = strAvviso + strErrore;
                    }
                }


                // One save covers the sent-back activity, any reassigned siblings and any new
                // activity; its error text becomes the method's.
                return coll.InsertUpdateAll(out stringErrore);
            }
            catch (Exception exc)
            {
                stringErrore = clsErrori.GetErrorDescription(enumErrore.Err003010, exc.ToString());
                return false;
            }
        }

        #endregion

        #region CAMBIA

        /// <summary>
        /// Moves the activity to the new group and saves it at once; no validation runs and no
        /// notification is sent.
        /// </summary>
        public static bool CambiaGruppo(ClsWF_Attivita attivitaCorrente, ClsGruppi newGruppo, out string Errore)
        {
            Errore = "";
            try
            {
                attivitaCorrente.CodGruppoInCarico = newGruppo.CodGruppo;
                return attivitaCorrente.Update(ref Errore);
            }
            catch (Exception exc)
            {
                // An exception during assignment or save is reported as Err000886 with its full
                // text.
                Errore = clsErrori.GetErrorDescription(enumErrore.Err000886, exc.ToString());
                return false;
            }
        }

        #endregion

        #region CHIUSURA

        /// <summary>
        /// Permette di chiudere un'attività del work flow
        /// </summary>
        /// <param name="attivitaCorrente"></param>
        /// <param name="Note"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public static bool ChiudiAttivita(ClsWF_Attivita attivitaCorrente, string Note, bool bResetGtuppo, bool bForzaChiusura, out string Errore, out string strAvviso)
        {
            Errore = "";
            strAvviso = "";

            try
            {
                
                // The flow header and the task definition must both exist before anything is
                // checked or written.
                clsWF_MTesta flussoCorrente = clsWF_MTesta.GetByPk(attivitaCorrente.wmt_Codice);
                if (flussoCorrente == null)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002498);
                    return false;
                }

                clsWF_MCorpo taskFlusso = clsWF_MCorpo.GetByPk_cod(attivitaCorrente.wmc_codice.Value);
                if (taskFlusso == null)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002551);
                    return false;
                }

                // Here the force flag alone lets a failed validation through, with no super-user
                // check; the message is added to the warning.
                if (!ValidaChiusura(attivitaCorrente, flussoCorrente, taskFlusso, out Errore))
                {
                    if (!bForzaChiusura)
                    {
                        return false;
                    }
                    strAvviso = strAvviso + Errore;
                }

                //CREAZIONE NUOVA ATTIVITA SUCCESSIVE - IN CASO DI ERRORE NON IMPOSTA LA CHIUSURA DELL'ATTIVITA
                if (!GeneraAttivitaSuccessive(attivitaCorrente.wmt_Codice.Value, attivitaCorrente.IdAttivitaWorkFlow, attivitaCorrente.codiceFascicolo.Value, attivitaCorrente.wmc_CodicePadre.Value, null, Note, bResetGtuppo, out Errore, out strAvviso))
                {
                    return false;
                }
                if (!ChiudiTask(attivitaCorrente, out Errore))
                {
                    return false;
                }

                // Closing a task flagged as closing completes the dossier: DataChiusura and
                // Completo are set, and Blocco as well when the flow has flgBloccoDoc.
                if (taskFlusso.flgChiusura)
                {
                    //Controllo se devo chiudere il fascicolo
                    TestaFascicolo fascicolo = TestaFascicolo.GetByPk(attivitaCorrente.codiceFascicolo.Value);

                    if (flussoCorrente.flgBloccoDoc)
                    {
                        fascicolo.Blocco = true;
                    }
                    fascicolo.DataChiusura = DateTime.Now;
                    fascicolo.Completo = true;
                    fascicolo.Update();

                    // The extra update runs only with the installation's customization active,
                    // only for tasks flagged flgDocuFull, and only when the linked record has an
                    // item code.
                    if (Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia())
                    {
                        if (taskFlusso.flgDocuFull)
                        {
                            try
                            {
                                BUS_FascicoliAutomatici busFascicolo = BUS_FascicoliAutomatici.GetByPk(attivitaCorrente.codiceFascicolo.Value);
                                if (busFascicolo != null && !string.IsNullOrEmpty(busFascicolo.ar_codart))
                                {
                                    filtro.updateDocCompleta(busFascicolo.AziendaBusiness, busFascicolo.codditt, busFascicolo.ar_codart);
                                }
                            }
                            catch (Exception)
                            {
                                // A failure updating the external record becomes a warning; the
                                // activity close and the dossier update are already saved.
                                strAvviso = "Attenzione il campo doc completa in business non è stato aggiornato.";
                            }

                            

                        }                        
                    }
                }

                return true;
            }
            catch (Exception exc)
            {
                // Any other exception, including one after the activity was closed, is reported as
                // Err002816.
                Errore = clsErrori.GetErrorDescription(enumErrore.Err002816, exc.ToString());
                return false;
            }
        }

        /// <summary>
        /// Permette di mandare la mail al gruppo
        /// </summary>
        /// <param name="AttivitaWF">oattività</param>
        /// <param name="Body">testo della mail</param>
        /// <param name="Errore">se reistuisce false riempe la stringa di errore</param>
        /// <returns> se false errore, TRUE OK</returns>
        public static bool InvioEmail(ClsWF_Attivita AttivitaWF, clsWF_MCorpo task, string Subject, string Body, out string Errore)
        {
            Errore = "";
            try
            {
                // Recipients are collected first; the client and the message are built only once
                // at least one address exists.
                List<string> ListEmail = new List<string>();

                // An address on the task definition takes priority; only when it is blank are the
                // users of the group in charge mailed.
                if (string.IsNullOrEmpty(task.email.Trim()))
                {
                    //PRENDO LA MAIL DI TUTTI GLI UTENTI APARTENENTI AL GRUPPO

                    if (!string.IsNullOrEmpty(AttivitaWF.CodGruppoInCarico))
                    {
                        // Users with a null or blank address are skipped, so a group whose users
                        // have no addresses yields an empty list.
                        List<ClsUtenti> Utenti = ClsUtenti.GetUtentiByGruppo(AttivitaWF.CodGruppoInCarico);
                        if (Utenti != null)
                        {
                            foreach (ClsUtenti Utente in Utenti)
                            {
                                if (Utente.Email != null && !string.IsNullOrEmpty(Utente.Email.Trim()))
                                {
                                    ListEmail.Add(Utente.Email.Trim());
                                }
                            }

                        }
                    }
                }
                else
                {
                    //PRENDO LA MAIL DELL'ATTIVITA 

                    ListEmail.Add(task.email.Trim());
                }

                // No recipients is an error (Err002605); the callers that only collect warnings
                // carry on without a mail.
                if (ListEmail.Count == 0)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002605);
                    return false;
                }


                // The SMTP host and the sender come from the parameters record; if either is
                // missing, the method stops before any client is created.
                ClsParametri parmObj = ClsParametri.GetRecordParametri();
                if (string.IsNullOrEmpty(parmObj.SmtpHost))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002625);
                    return false;
                }


                if (string.IsNullOrEmpty(parmObj.SmtpEmailFrom))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err000137);
                    return false;
                }

                // The SMTP client is configured from the parameter record: default credentials
                // unless a username is set, and SSL switched on when a username is set or the
                // configured port is exactly 587; a port string that does not parse as an integer
                // keeps the client's default port.
                using (SmtpClient client = new SmtpClient(parmObj.SmtpHost))
                {
                    client.EnableSsl = false;
                    client.UseDefaultCredentials = true;
                    if (!string.IsNullOrEmpty(parmObj.SmtpUsername))
                    {
                        client.UseDefaultCredentials = false;
                        client.Credentials = new System.Net.NetworkCredential(parmObj.SmtpUsername, parmObj.SmtpPassword);
                        client.EnableSsl = true;
                    }
                    int intPorta;
                    if (!string.IsNullOrEmpty(parmObj.SmtpPorta))
                    {
                        if (int.TryParse(parmObj.SmtpPorta, out intPorta))
                        {
                            if (intPorta == 587)
                            {
                                client.EnableSsl = true;
                            }

                            client.Port = intPorta;
                        }
                    }
                    string errorMsg = string.Empty;
                    try
                    {
                        // One message goes to all recipients together, and its subject and body
                        // pass through GetTesto, which returns an empty string instead of throwing
                        // when substitution fails.
                        using (MailMessage msgObj = new MailMessage())
                        {
                            foreach (string email in ListEmail)
                            {
                                msgObj.To.Add(email);
                            }
                            msgObj.Subject = GetTesto(AttivitaWF, Subject);
                            msgObj.Body = GetTesto(AttivitaWF, Body);
                            msgObj.From = new MailAddress(parmObj.SmtpEmailFrom);
                            // The body is marked as HTML, so the template text is read by mail
                            // clients as markup.
                            msgObj.IsBodyHtml = true;
                            client.Send(msgObj);
                        }
                    }
                    catch (Exception exc)
                    {
                        errorMsg = errorMsg + exc.ToString() + Environment.NewLine;

                    }
                }


                return true;
            }
            catch (Exception exc)
            {
                // Failures outside the send block, such as reading parameters or users, are
                // reported as Err002162.
                Errore = clsErrori.GetErrorDescription(enumErrore.Err002162, exc.ToString());
                return false;
            }
        }


        /// <summary>
        /// Dato un testo di ingresso effettua la sostituzione dei parametri in funzione dell'attività passata
        /// </summary>
        /// <param name="AttivitaWF">oggetto dell'attività</param>
        /// <param name="testoConParametri">testo con i parametri</param>
        /// <returns></returns>
        private static string GetTesto(ClsWF_Attivita AttivitaWF, string testoConParametri)
        {
            try
            {

                // Every property of ClsWF_Attivita becomes a column of a one-row table, typed by
                // its underlying type so nullable values fit; a null value is stored as DBNull.
                PropertyDescriptorCollection props = TypeDescriptor.GetProperties(typeof(ClsWF_Attivita));
                // Add a DataTable column for each property.                
                DataTable table = new DataTable();
                foreach (PropertyDescriptor prop in props)
                {
                    table.Columns.Add(prop.Name, Nullable.GetUnderlyingType(prop.PropertyType) ?? prop.PropertyType);
                }
                // Add a DataTable row.
                DataRow row = table.NewRow();

                // Iterate the properties and add each property to the DataTable row.
                foreach (PropertyDescriptor prop in props)
                {
                    row[prop.Name] = prop.GetValue(AttivitaWF) ?? DBNull.Value;
                }
                table.Rows.Add(row);

                string Value = "";
                Value = testoConParametri;
                // Each property fills a lowercase placeholder: the property CodGruppoInCarico
                // fills @codgruppoincarico@. Replace is case-sensitive, so a placeholder written
                // with capitals stays as is, and a null value becomes an empty string.
                foreach (DataColumn item in table.Columns)
                {
                    Value = Value.Replace("@" + item.ColumnName.ToLower() + "@", table.Rows[0][item.ColumnName].ToString());
                }



                // The _desc placeholders need extra lookups, each done only when the text contains
                // it; a missing record leaves the placeholder in the text.
                if (Value.Contains("@wmt_codice_desc@"))
                {
                    clsWF_MTesta oFlussoWF = clsWF_MTesta.GetByPk(AttivitaWF.wmt_Codice.Value);                    
                    if (oFlussoWF != null)
                    {
                        Value = Value.Replace("@wmt_codice_desc@", oFlussoWF.Descrizione);
                    }
                }

                if (Value.Contains("@wmc_codice_desc@"))
                {
                    clsWF_MCorpo oTaskFlusso = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                    if (oTaskFlusso != null)
                    {
                        Value = Value.Replace("@wmc_codice_desc@", oTaskFlusso.descrAtt);
                    }
                }

                // The dossier description is looked up only when the activity has a dossier code.
                if (Value.Contains("@codicefascicolo_desc@"))
                {
                    if (AttivitaWF.codiceFascicolo.HasValue)
                    {
                        TestaFascicolo oFascicolo = TestaFascicolo.GetByPk(AttivitaWF.codiceFascicolo.Value);
                        if (oFascicolo != null)
                        {
                            Value = Value.Replace("@codicefascicolo_desc@", oFascicolo.Descrizione);
                        }
                    }
                }

                // The check ignores case, but only the two spellings shown are replaced.
                if (Value.ToLower().Contains(("@wmc_codgruppo@").ToLower()))
                {
                    Value = Value.Replace("@wmc_codgruppo@", AttivitaWF.CodGruppoInCarico);
                    Value = Value.Replace("@wmc_CodGruppo@", AttivitaWF.CodGruppoInCarico);
                }

                // ggStima is the task's estimated number of days, the same value ValorizzaAttivita
                // uses for the due date.
                if (Value.ToLower().Contains(("@wmc_ggstima@").ToLower()))
                {
                    if (AttivitaWF.wmc_codice.HasValue)
                    {
                        clsWF_MCorpo wmc_corpoWF = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                        Value = Value.Replace("@wmc_ggstima@", wmc_corpoWF.ggStima.ToString());
                        Value = Value.Replace("@wmc_ggStima@", wmc_corpoWF.ggStima.ToString());
                    }
                }

                if (Value.Contains("@wmc_nome@"))
                {
                    if (AttivitaWF.wmc_codice.HasValue)
                    {
                        clsWF_MCorpo wmc_corpoWF = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                        Value = Value.Replace("@wmc_nome@", wmc_corpoWF.nome.ToString());
                    }
                }

                if (Value.Contains("@wmc_codice@"))
                {
                    if (AttivitaWF.wmc_codice.HasValue)
                    {
                        clsWF_MCorpo wmc_corpoWF = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                        Value = Value.Replace("@wmc_nome@", wmc_corpoWF.ggStima.ToString());
                    }
                }

                // The flow code of the task definition is inserted through its ToString form.
                if (Value.Contains("@wmc_codicewmt@"))
                {
                    if (AttivitaWF.wmc_codice.HasValue)
                    {
                        clsWF_MCorpo wmc_corpoWF = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                        Value = Value.Replace("@wmc_codicewmt@", wmc_corpoWF.CodiceWmt.ToString());
                    }
                }

                return Value;
            }
            catch (Exception)
            {
                // Any exception gives an empty string, which InvioEmail then sends as subject or
                // body.
                return "";
            }
        }

        /// <summary>
        /// Permette di valorizzare un'attività di un determinato flusso
        /// </summary>
        /// <param name="idWorkFlow">ID del Workflow a cui appartiene</param>
        /// <param name="AttivitaWF">oggetto attività dell WorkFlow</param>
        /// <returns></returns>
        private static ClsWF_Attivita ValorizzaAttivita(int idWorkFlow, int? IdAttivitaWorkFlowPadre, int? wmc_CodicePadre, int idFascicolo, string NoteRespintaApertura, clsWF_MCorpo AttivitaWF)
        {

            // Builds an unsaved activity; the caller decides when and how it is inserted.
            ClsWF_Attivita objRet = new ClsWF_Attivita();

            // The group in charge starts as the task's configured group.
            objRet.CodGruppoInCarico = AttivitaWF.codGruppo;
            objRet.CodiceDitta = ClsFramework.CodiceDitta;
            objRet.codiceFascicolo = idFascicolo;
            objRet.dataCreazione = DateTime.Now;
            // A due date is set only for a positive estimate: ggStima 5 with creation at 10:00 on
            // day D gives 10:00 on D+5, while 0 leaves it empty.
            if (AttivitaWF.ggStima > 0)
            {
                objRet.dataPrevistaChiusura = objRet.dataCreazione.Value.AddDays(AttivitaWF.ggStima);
            }
            objRet.wmt_Codice = idWorkFlow;
            // State A marks the activity as open, which is what the open-activity lookups
            // elsewhere in this class rely on.
            objRet.Stato = statoAttivita.A.ToString();
            objRet.wmc_codice = AttivitaWF.codice;
            objRet.UtenteApertura = ClsFramework.Login;
            if (IdAttivitaWorkFlowPadre != null)
            {
                objRet.IdAttivitaWorkFlowPadre = IdAttivitaWorkFlowPadre.Value;
            }

            // Without an explicit parent code the activity points to its own task code, so task 12
            // gets wmc_CodicePadre 12; first activities and defined successors are created this
            // way.
            if (wmc_CodicePadre != null)
            {
                objRet.wmc_CodicePadre = wmc_CodicePadre.Value;
            }
            else
            {
                objRet.wmc_CodicePadre = objRet.wmc_codice;
            }

            // The notes passed by the caller, such as the closing or send-back notes, travel with
            // the new activity.
            objRet.NotePerRespinta = NoteRespintaApertura;

            return objRet;
        }

        /// <summary>
        /// Permette di chiudere una attività del flusso
        /// </summary>
        /// <param name="attivitaCorrente">Attività corrente</param>
        /// <param name="Errore">Errore da Ritornare</param>
        /// <returns></returns>
        private static bool ChiudiTask(ClsWF_Attivita attivitaCorrente, out string Errore)
        {
            Errore = "";

            try
            {
                // State C with closing date and user, saved at once by Update, unlike the
                // send-back path, which batches its writes.
                attivitaCorrente.dataChiusura = DateTime.Now;
                attivitaCorrente.Stato = statoAttivita.C.ToString();
                attivitaCorrente.UtenteChiusura = ClsFramework.Login;
                attivitaCorrente.Update();
                return true;
            }
            catch (Exception exc)
            {
                Errore = clsErrori.GetErrorDescription(enumErrore.Err002816, exc.ToString());
                return false;
            }
        }

        /// <summary>
        /// Permette di effettuare la validazione dell'attività prima della chiusura
        /// </summary>
        /// <param name="attivitaCorrente"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        private static bool ValidaChiusura(ClsWF_Attivita attivitaCorrente, clsWF_MTesta WorkFlow, clsWF_MCorpo taskFlusso, out string Errore)
        {
            Errore = "";
            try
            {
                //CHECK DELLE CATEGORIE
                CorpoFascicoli_Collection corpoFasc = CorpoFascicolo.GetByCodice(attivitaCorrente.codiceFascicolo, ClsFramework.CodiceDitta);
                clsWF_MTesta_Categorie_Collection idCategorieWorkFlow = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(WorkFlow.Codice);

                // When flgBloccoFascCat is false, every dossier row must belong to a category
                // enabled on the flow; the first row that does not stops the check, and the
                // message names its category and key.
                if (!WorkFlow.flgBloccoFascCat)
                {
                    // A flow with no category list fails outright when this check applies.
                    if (idCategorieWorkFlow == null)
                    {
                        Errore = clsErrori.GetErrorDescription(enumErrore.Err002183, WorkFlow.Descrizione);
                        return false;
                    }
                    foreach (CorpoFascicolo item in corpoFasc)
                    {
                        List<clsWF_MTesta_Categorie> itemCWFs = idCategorieWorkFlow.FindAll(delegate (clsWF_MTesta_Categorie x)
                        {
                            return x.CodiceTp == item.CodCategoria.Value;
                        });
                        if (itemCWFs == null || itemCWFs.Count == 0)
                        {
                            Errore = Errore + clsErrori.GetErrorDescription(enumErrore.Err002066, WorkFlow.Descrizione, ClsCategoria.TrovaNomeCategoria(item.CodCategoria.Value), item.ChiaveProspettiva.ToString());
                            return false;
                        }
                    }
                }

                // Task categories flagged mandatory must each appear in at least one dossier row;
                // the loaded list is also stored on taskFlusso.oCorpo_Cat.
                taskFlusso.oCorpo_Cat = clsWF_MCorpo_Categorie.GetByPk(taskFlusso.codice);
                if (taskFlusso.oCorpo_Cat != null)
                {
                    foreach (clsWF_MCorpo_Categorie categorieTask in taskFlusso.oCorpo_Cat)
                    {
                        if (categorieTask.flgObblig)
                        {
                            List<CorpoFascicolo> listCorpoCategoria = corpoFasc.FindAll(x => x.CodCategoria == categorieTask.codiceTp);
                            if (listCorpoCategoria == null || listCorpoCategoria.Count == 0)
                            {
                                Errore = clsErrori.GetErrorDescription(enumErrore.Err002890, ClsCategoria.TrovaNomeCategoria(categorieTask.codiceTp));
                                return false;
                            }
                        }
                    }
                }


                // A closing task has two further checks, because closing it ends the flow.
                if (taskFlusso.flgChiusura)
                {
                    //CHECK SE CI SONO ALTRE ATTIVITA' APERTE NON CHIUDIBILI
                    if (ClsWF_Attivita.GetAperteByCodFascicoloCodFlusso(WorkFlow.Codice, attivitaCorrente.codiceFascicolo).Count > 1)
                    {
                        Errore = clsErrori.GetErrorDescription(enumErrore.Err001062);
                        return false;
                    }

                    //CHECK SULLE CATEGORIE CHE DEVONO ESSERE CHIUSE
                    if (idCategorieWorkFlow != null)
                    foreach (clsWF_MTesta_Categorie item in idCategorieWorkFlow)
                    {
                        // Flow categories flagged mandatory must also be present in the dossier
                        // before the flow can end.
                        if (item.flgObblig)
                        {

                            List<CorpoFascicolo> listCorpoCategoria = corpoFasc.FindAll(x => x.CodCategoria == item.CodiceTp);
                            if (listCorpoCategoria == null || listCorpoCategoria.Count == 0)
                            {
                                Errore = clsErrori.GetErrorDescription(enumErrore.Err002890, ClsCategoria.TrovaNomeCategoria(item.CodiceTp));
                                return false;
                            }
                        }
                    }


                }

                return true;
            }
            catch (Exception exc)
            {
                // An exception during validation is returned as a failed validation with
                // Err002816, which the force rules of the callers then treat like any other
                // failure.
                Errore = clsErrori.GetErrorDescription(enumErrore.Err002816, exc.ToString());
                return false;
            }
        }

        /// <summary>
        /// For each successor task of idAttivitaPadre, finds open activities held by a group other
        /// than the task's own; returns true if any exists and writes one line per mismatch into
        /// strAvviso.
        /// </summary>
        public static bool CheckEsistenzaAttivitaSuccessivePerGruppo(int idWF, int idFascicolo, int idAttivitaPadre, out string strAvviso)
        {
            strAvviso = "";
            bool eseroAttivita = false;
            try
            {
                clsWF_MCorpo_Collection taskCollection = clsWF_MCorpo.GetAttivitaSuccessive(idWF, idAttivitaPadre);
                if (taskCollection != null)
                {
                    foreach (clsWF_MCorpo task in taskCollection)
                    {
                        ClsWF_Attivita_Collection clsAttApert = ClsWF_Attivita.GetAperteByCodFascicoloCodFlussoCodAttivita(idWF, idFascicolo, task.codice);
                        if (clsAttApert != null && clsAttApert.Count > 0)
                        {
                            foreach (ClsWF_Attivita attivitaFratello in clsAttApert)
                            {
                                if (task.codGruppo != attivitaFratello.CodGruppoInCarico)
                                {
                                    eseroAttivita = true;
                                    strAvviso = strAvviso + "Esiste un attività aperta " + task.descrAtt + " assegnata al gruppo: " +  attivitaFratello.CodGruppoInCarico + ", mentre l'attività all'interno del flusso prevede l'assegnazione al gruppo: " + task.codGruppo + Environment.NewLine;
                                }
                            }
                        }
                    }
                }
                return eseroAttivita;
            }
            catch
            {
                // On any exception the result is false with a generic warning, so false alone does
                // not prove there is no mismatch.
                strAvviso = "Attenzione errore in fase di controllo chiusura dell'attività";
                return false;
            }
        }

        /// <summary>
        /// Genera le attività successive 
        /// </summary>
        /// <param name="idWF"></param>
        /// <param name="idWFPadre"></param>
        /// <param name="idFascicolo"></param>
        /// <param name="idAttivitaPadre"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        private static bool GeneraAttivitaSuccessive(int idWF, int idWFPadre, int idFascicolo, int idAttivitaPadre, int? idAttitaLibera, string Note, bool bResetGtuppo, out string Errore, out string strAvviso)
        {
            strAvviso = "";
            Errore = "";
            try
            {
                clsWF_MCorpo_Collection taskCollection = null;
                // Without a free task the successors come from the flow definition; with one, only
                // that task is used, wrapped in a one-item collection.
                if (idAttitaLibera == null)
                {
                    taskCollection = clsWF_MCorpo.GetAttivitaSuccessive(idWF, idAttivitaPadre);
                }
                else
                {
                    clsWF_MCorpo task = clsWF_MCorpo.GetByPk_cod(idAttitaLibera.Value);
                    taskCollection = new clsWF_MCorpo_Collection();
                    taskCollection.Add(task);
                }

                // A null collection means the last activity was reached: Errore carries Err002617
                // as information but the result is true, so the caller goes on to close the task.
                if (taskCollection == null)
                {
                    // ultima attività raggiunta.
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002617);
                    return true;
                }

                // Only brand-new activities are collected here for a single InsertAll; existing
                // ones that are reassigned are saved one at a time with Update inside the loop.
                ClsWF_Attivita_Collection clsAttivita = new ClsWF_Attivita_Collection();
                foreach (clsWF_MCorpo task in taskCollection)
                {                    
                    int? wmc_CodicePadre = null;
                    // For a free task the new activity inherits the parent code passed by the
                    // caller; otherwise ValorizzaAttivita falls back to the task's own code.
                    if (idAttitaLibera != null) { wmc_CodicePadre = idAttivitaPadre; }
                    bool existAttivitàFratello = false;
                    bool esistenoUltimi = false;
                    
                    ClsWF_Attivita attivita = null;
                    // An already open activity on the same task, flow and dossier prevents a
                    // duplicate; if its group differs from the task's, it is moved to that group
                    // and notified.
                    ClsWF_Attivita_Collection clsAttApert =  ClsWF_Attivita.GetAperteByCodFascicoloCodFlussoCodAttivita(idWF, idFascicolo, task.codice);
                    if (clsAttApert != null && clsAttApert.Count > 0)
                    {
                        existAttivitàFratello = true;
                        esistenoUltimi = true;
                        
                        foreach (ClsWF_Attivita attivitaFratello in clsAttApert)
                        {
                            //VERIFICO CHE IL GRUPPO IN ESAME SIA DIVERSO DA QUELLO GIA' PRESENTE, ALTRIMENTI EVITO DI FARE DELLE OPERAZIONI
                            if (task.codGruppo != attivitaFratello.CodGruppoInCarico)
                            {
                                attivita = attivitaFratello;
                                attivita.CodGruppoInCarico = task.codGruppo;
                                attivita.Update();

                                ClsWF_Email emailObj = ClsWF_Email.GetByPk(task.wmc_CodiceEmail);
                                string strErrore = "";
                                if (!InvioEmail(attivita, task, emailObj.Testo, emailObj.Corpo, out strErrore))
                                {
                                    strAvviso = strAvviso + strErrore;
                                }
                            }
                        }
                    }


                    //SE NON ESISTE L'ATTIVITÀ QUINDI SI GENERALA NUOVA ATTIVITÀ
                    if (!existAttivitàFratello)
                    {
                        // The new activity is parented to the activity being closed (idWFPadre)
                        // and carries the closing notes.
                        attivita = ValorizzaAttivita(idWF, idWFPadre, wmc_CodicePadre, idFascicolo, Note, task);
                        clsAttivita.Add(attivita);
                    }
                    //VERIFICATO CHE L'ATTIVITÀ ESISTE E NON SONO IN PRESENZA DI ATTIVITÀ FRATELLO CON STESSO CODICE
                    
                    if (!esistenoUltimi)
                    {
                        // Runs only for a newly built activity, and the mail is sent before
                        // InsertAll saves it.
                        ClsWF_Email emailObj = ClsWF_Email.GetByPk(task.wmc_CodiceEmail);
                        string strErrore = "";
                        if (!InvioEmail(attivita, task, emailObj.Testo, emailObj.Corpo, out strErrore))
                        {
                            strAvviso = strAvviso + strErrore;
                        }
                    }
                    
                }

                // If InsertAll fails the caller leaves the current activity open, while
                // reassignments made above are already saved.
                if (!clsAttivita.InsertAll(out Errore))
                {
                    return false;
                }

                return true;
            }
            catch (Exception exc)
            {
                Errore = clsErrori.GetErrorDescription(enumErrore.Err002816, exc.ToString());
                return false;
            }
        }


        /// <summary>
        /// Opens one activity of task idAttivita in flow idWF as a new root, with no parent
        /// activity and a parent code equal to its own task code.
        /// </summary>
        private static bool GeneraAttivitaSuccessiveNewFlusso(int idWF, int idFascicolo, int idAttivita, string Note, out string Errore, out string strAvviso)
        {
            strAvviso = "";
            Errore = "";
            try
            {
                // The target task must exist in the definitions, otherwise Err002551 and nothing
                // is inserted.
                clsWF_MCorpo task = clsWF_MCorpo.GetByPk_cod(idAttivita);

                if (task == null)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002551);
                    return false;
                }
                ClsWF_Attivita attivita = ValorizzaAttivita(idWF, null, null, idFascicolo, Note, task);
                if (attivita.Insert() >= 0)
                {
                    ClsWF_Email emailObj = ClsWF_Email.GetByPk(task.wmc_CodiceEmail);
                    // The notification outcome only fills Errore; once the insert has succeeded
                    // the method returns true regardless.
                    InvioEmail(attivita, task, emailObj.Testo, emailObj.Corpo, out Errore);
                    return true;
                }
                else
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.Err002352);
                    return false;
                }
            }
            catch (Exception exc)
            {
                Errore = clsErrori.GetErrorDescription(enumErrore.Err002816, exc.ToString());
                return false;
            }
        }

        #endregion
    }
}

/*
 * Checks whether the installed database version and each active business connection's release
 * match the integration data, and then applies an integration update. The static checks load the
 * standard integration XML, from disk or from a passed document, plus an optional custom one. They
 * pick the entry for the database version and turn every active connection into a
 * ClsIntegrazioneBF_BUS item that is marked compatible, custom or blocked, with details. The
 * instance update method runs those checks and extracts the shipped zip archives. For each item it
 * copies DLLs, images, scripts and reports, then updates connections, counters, version files and
 * menus. Script edits keep custom reference blocks and switch a block of DLLMAPEX.INI on or off by
 * adding or removing leading apostrophes, and progress goes to the ElaborazioneIntegrazione event
 * and the activity log.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using Lanveren.BusinessObject.GestoreFiles;
    using Lanveren.Model.DB;
    using Utility = Lanveren.BusinessObject.Utilities.Utility;

    /// <summary>
    /// <para>Nome Classe: <b>ClsBusIntegra</b></para>
    /// <para>Descrizione: Classe per effettuare le verifiche sull'integrazione di Business File.</para>
    /// </summary>
    public class ClsBusIntegra
    {
        // Constants for aggoirnamento ArcProc
        private const string C_VELTADEX_INIMOD_CLASS_T = "'VELTADEX_INIMOD_CLASS_T";
        /// <summary>
        /// Start and end markers of the block that EliminaClasse_T comments out. Both markers begin
        /// with an apostrophe, the same character the code prefixes to comment a line out, so only
        /// the commented form of each marker is matched.
        /// </summary>
        private const string C_VELTADEX_FINEMOD_CLASS_T = "'VELTADEX_FINEMOD_CLASS_T";
        /// <summary>
        /// Delimit a custom block in the existing scripts. ReadScriptEsistenti saves the text from
        /// the start-marker line up to the line before the end marker, and replaceReference puts it
        /// back where an apostrophe followed by the start marker appears.
        /// </summary>
        private const string C_VELTADEX_PERS_REFERENCE_INIZIO = "VELTADEX_PERS_REFERENCE_INIZIO";
        private const string C_VELTADEX_PERS_REFERENCE_FINE = "VELTADEX_PERS_REFERENCE_FINE";
        /// <summary>
        /// Delimit the block of DLLMAPEX.INI whose lines are switched on or off by adding or
        /// removing a leading apostrophe. Both ReadScriptBus_FE_Attiva overloads use the last line
        /// that contains each marker.
        /// </summary>
        private const string C_VELTADEX_FE_BUS_INIZIO = "VELTADEX_FE_BUS_INIZIO";
        private const string C_VELTADEX_FE_BUS_FINE = "VELTADEX_FE_BUS_FINE";
        
        /// <summary>
        /// Lowest build part of BNFECONS.DLL, read through FileVersionInfo.FileBuildPart, for which
        /// Verifica_FEBUS sets its flag. The comparison is inclusive, so a build part equal to this
        /// value qualifies.
        /// </summary>
        private const int C_VELTADEX_VERSIONE_FE_BUS_MIN = 1061;

        #region Event

        /// <summary>
        /// <para>Evento lanciato durante l'aggiornamento degli archproc per aggiornare i dati relativi all'Event Log.</para>
        /// </summary>
        public event EventHandler ElaborazioneIntegrazione;

        /// <summary>
        /// <para>Metodo per lanciare l'evento <b>ElaborazioneIntegrazione</b>.</para>
        /// </summary>
        /// <param name="e">Dati inerenti alla scrittura sul log</param>
        protected virtual void OnElaborazioneIntegrazione( EventArgsElaborazione e )
        {
            // Check to see if there's any event attached
            if (ElaborazioneIntegrazione != null)
            {
                // Yeah, fire the event
                ElaborazioneIntegrazione(this, e);
            }
        }

        #endregion
        
        #region METODI STATICI

        /// <summary>
        /// <para>Metodo per ottenere l'elenco dei compatibilità contenute nell'installazione.</para>
        /// </summary>
        /// <returns>Andamento dell'operazione</returns>
        public static bool GetElencoCompatibilita(System.Xml.XmlDocument XMLIntegrazioniSt, ref System.Data.DataTable dt, ref string strErrore)
        {
            // Builds a fresh table with three string columns and fills it from the integration
            // entry that matches the current database version. Standard releases are tagged "S";
            // if a custom integration file exists, its releases follow and are tagged "N". Any
            // failure returns false, and an exception's text is appended to whatever strErrore
            // already holds.
            try
            {
                dt = new DataTable();
                dt.Columns.Add("ID Rilascio", typeof(System.String));
                dt.Columns.Add("Versione Business", typeof(System.String));
                dt.Columns.Add("Standard", typeof(System.String));

                IntegrazioniBusinessFile objIntegrazioneVerBF = null;
                IntegrazioniBusinessFile objIntegrazioneVerBF_PERS = null;

                Double versioneDatabase = 0;

                // The database version selects which BusinessFile entry of the standard XML
                // applies, and GetCompatibilita requires an exact match.
                if (!ClsFramework.TrovaVersioneDatabase(out versioneDatabase))
                {
                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN106);
                    return false;
                }

                // A null document makes GetCompatibilita read the standard XML from the
                // application folder. When it fails, it has already written its own message into
                // strErrore.
                if (!GetCompatibilita(XMLIntegrazioniSt, versioneDatabase, ref objIntegrazioneVerBF, ref objIntegrazioneVerBF_PERS, ref strErrore))
                {
                    return false;
                }

                // BusCube releases are added before BusNet ones, so within each tag the table
                // lists them in that order.
                AddRowToCompatibilita(dt, "S", objIntegrazioneVerBF);

                // Custom data is optional. GetCompatibilita leaves this null when no custom
                // integration file exists, and then only "S" rows appear.
                if (objIntegrazioneVerBF_PERS != null)
                {
                    AddRowToCompatibilita(dt, "N", objIntegrazioneVerBF_PERS);
                }

                objIntegrazioneVerBF_PERS = null;
                objIntegrazioneVerBF = null;
                return true;

            }
            catch (Exception ex)
            {
                // Appending instead of replacing keeps any message written before the exception,
                // such as one from GetCompatibilita.
                strErrore = strErrore + ex.ToString() + Environment.NewLine;
                return false;
            }
        }

        /// <summary>
        /// <para>Metodo per verificare la compatibilità tra i dati del database e le dlls del Business File.</para>
        /// </summary>
        /// <param name="collIntegrazioni">Collezione contenente l'andamento delle verifiche effettuate sui Business installati.</param>
        /// <param name="strErrore">Stringa contenente il descrizione dell'errore eventualmente presente.</param>
        /// <returns>Andamento dell'operazione</returns>
        public static bool VerificaCompatibilitaPreIstallazione(System.Xml.XmlDocument XMLIntegrazioniSt, double versioneDatabase, ref List<ClsIntegrazioneBF_BUS> collIntegrazioni, ref string strErrore)
        {
            // Starts with an empty list so that the loop below sees no items if GetCompatibilita
            // fails before the private overload builds its own list. The caller therefore always
            // gets a non-null collection.
            collIntegrazioni = new List<ClsIntegrazioneBF_BUS>();

            // The version here is supplied by the caller instead of read from the database, so the
            // check can run against any version the caller chooses.
            bool bRet = VerificaCompatibilita(XMLIntegrazioniSt, versioneDatabase, ref collIntegrazioni, ref strErrore);
            
            foreach (ClsIntegrazioneBF_BUS itm in collIntegrazioni)
            {
                // An incompatible item also becomes blocked. It gets a default detail only when no
                // earlier check wrote one, so an item with an empty Dettaglio ends up with
                // "Database non compatibile".
                if (itm.Compatibile == false)
                {
                    bRet = false;
                    itm.AggiornamentoBloccato = true;

                    if (string.IsNullOrEmpty(itm.Dettaglio))
                        itm.Dettaglio = "Database non compatibile";
                }

                // A blocked item fails the whole check even when it is compatible, which happens
                // when a path or connection check flagged it.
                if (itm.AggiornamentoBloccato)
                    bRet = false;
            }

            return bRet;
        }

        /// <summary>
        /// <para>Metodo per verificare la compatibilità tra i dati del database e le dlls del Business File.</para>
        /// </summary>
        /// <param name="collIntegrazioni">Collezione contenente l'andamento delle verifiche effettuate sui Business installati.</param>
        /// <param name="strErrore">Stringa contenente il descrizione dell'errore eventualmente presente.</param>
        /// <returns>Andamento dell'operazione</returns>
        public static bool VerificaCompatibilita(ref List<ClsIntegrazioneBF_BUS> collIntegrazioni, ref string strErrore)
        {
            // Reads the version from the database and passes a null document, so the standard
            // integration XML is loaded from disk. If the version cannot be read, the method
            // returns false with IGN106 and the ref list keeps its incoming value.
            Double versioneDatabase = 0;

            if (!ClsFramework.TrovaVersioneDatabase(out versioneDatabase))
            {
                strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN106);
                return false;
            }

            return VerificaCompatibilita(null, versioneDatabase, ref collIntegrazioni, ref strErrore);
        }

        public static bool VerificaCompatibilita(System.Xml.XmlDocument XMLIntegrazioniSt, double versioneBF, ref List<ClsIntegrazioneBF_BUS> collIntegrazioni, ref string strErrore)
        {
            // Resolves the standard entry and the optional custom entry for the given version,
            // then builds and validates one item per active connection. If the lookup fails, the
            // method returns false before the ref list is replaced.
            IntegrazioniBusinessFile objIntegrazioneVerBF_ST = null;
            IntegrazioniBusinessFile objIntegrazioneVerBF_PERS = null;

            if (!GetCompatibilita(XMLIntegrazioniSt, versioneBF, ref objIntegrazioneVerBF_ST, ref objIntegrazioneVerBF_PERS, ref strErrore))
            {
                return false;
            }

            // The private overload replaces collIntegrazioni with a new list, so any items the
            // caller passed in are discarded.
            return VerificaCompatibilita(objIntegrazioneVerBF_ST, objIntegrazioneVerBF_PERS, ref collIntegrazioni, ref strErrore);
        }

        /// <summary>
        /// <para>Metodo per ottenere l'elenco degli archproc sul quale eseguire l'aggiornamento.</para>
        /// </summary>
        public static DataTable GetLogAggiornamentoIntegrazioneBus(int id_Inizio, int id_Fine)
        {
            // The two ids match the kind that AggiornaIntegrazionBF returns through id_Inizio_log
            // and id_Fine_log.
            return Model.DB.LOG_ATTIVITA_BUSINESSFILE.GetLogAggiornamentoIntegrazioneBus(id_Inizio, id_Fine);
        }
        
        #endregion

        /// <summary>
        /// <para>Metodo per aggiornare le integrazioni business.</para>
        /// <para>Parametri di output:</para>
        /// <para>1. <b>baggiornamentoEffettuato</b>: indica se le intergrazioni sono state aggiornate.</para>
        /// <para>2. <b>id_Inizio_log</b>: indica il numero di riferimento dell'inizio log.</para>
        /// <para>3. <b>id_Fine_log</b>: indica il numero di riferimento della fine log.</para>
        /// <para>4. <b>strErrore</b>: descrizione dell'errore eventualmente presente.</para>
        /// </summary>
        /// <returns>Booleano di esito.</returns>
        public bool AggiornaIntegrazionBF(ref bool baggiornamentoEffettuato, ref int id_Inizio_log, ref int id_Fine_log, ref string strErrore)
        {
           // A full update: DLLs and images are copied as well as scripts and reports, because
           // aggiornaSoloScript is false.
           return AggiornaIntegrazionBF(ref baggiornamentoEffettuato, ref id_Inizio_log, ref id_Fine_log, false,  ref strErrore);
        }

        /// <summary>
        /// <para>Metodo per aggiornare le integrazioni business.</para>
        /// <para>Parametri di output:</para>
        /// <para>1. <b>baggiornamentoEffettuato</b>: indica se le intergrazioni sono state aggiornate.</para>
        /// <para>2. <b>id_Inizio_log</b>: indica il numero di riferimento dell'inizio log.</para>
        /// <para>3. <b>id_Fine_log</b>: indica il numero di riferimento della fine log.</para>
        /// <para>4. <b>strErrore</b>: descrizione dell'errore eventualmente presente.</para>
        /// </summary>
        /// <returns>Booleano di esito.</returns>
        public bool AggiornaIntegrazionBF(ref bool baggiornamentoEffettuato, ref int id_Inizio_log, ref int id_Fine_log, bool aggiornaSoloScript, ref string strErrore)
        {
            // Both flags are reset for every item in the loop below. freeportIsRun comes from the
            // version check of the item's DLL, and bFeBusAttiva comes from the existing
            // DLLMAPEX.INI.
            bool freeportIsRun = false;
            bool bFeBusAttiva = false;
            string sDump = "";

            // The return value and the flag mean different things. True with
            // baggiornamentoEffettuato false means the update was not attempted, for example
            // because an item was incompatible or extraction failed. False means a step of the
            // update itself failed or an exception occurred.
            baggiornamentoEffettuato = false;
            strErrore = "";
            id_Inizio_log = 0;
            id_Fine_log = 0;

            try
            {
                // nFase numbers the progress events. It grows by one per phase and per item, so
                // subscribers can show the step count.
                int nFase = 1;
                string strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN297);
                this.OnElaborazioneIntegrazione(new EventArgsElaborazione(nFase, strMessaggioElaborazione));

                // The first log entry fills id_Inizio_log. Every later entry passes id_Fine_log by
                // reference, so its final value is whatever the last LogAttivita call left in it.
                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Inizio_log, ref sDump);

                List<ClsIntegrazioneBF_BUS> collIntegrazioni = null;

                // A compatibility failure is not treated as an error of this method. It returns
                // true with no update, and the messages from the checks stay in strErrore.
                if (!VerificaCompatibilita(ref collIntegrazioni, ref strErrore))
                {
                    baggiornamentoEffettuato = false;
                    return true;
                }

                bool bProceed = false;
                bool bEntitaPersonalizzate = false;

                // The loop records two facts. The first is whether any item matched only the
                // custom integration, which decides whether the custom archive must be extracted.
                // The second is whether any item is blocked or incompatible; in that case its
                // detail is added to strErrore and the method stops before touching any file.
                foreach (ClsIntegrazioneBF_BUS itm in collIntegrazioni)
                {
                    if (itm.Personalizzato)
                        bEntitaPersonalizzate = true;

                    if (!itm.Compatibile || itm.AggiornamentoBloccato)
                    {
                        strErrore = strErrore + itm.Dettaglio + Environment.NewLine;
                        bProceed = true;
                    }
                }

                if (bProceed)
                {
                    baggiornamentoEffettuato = false;
                    return true;
                }

                // Both log entries below write into id_Fine_log. From this point on, id_Inizio_log
                // keeps the id of the first entry only.
                strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN162);
                this.OnElaborazioneIntegrazione(new EventArgsElaborazione(nFase, strMessaggioElaborazione));

                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN376);

                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);


                // The standard archive sits in the INTEGRAZIONE folder under the application path.
                // EstraiFileToPath returns the extraction folder through PathEstr, and the code
                // then reads from its IntegrazioneBusStd subfolder.
                string zippedFileIntBus = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE");
                zippedFileIntBus = Path.Combine(zippedFileIntBus, "IntegrazioneBusStd.zip");
                string PathEstr = "";

                // An extraction failure, like the failures before it, returns true with
                // baggiornamentoEffettuato false, and the extraction message stays in strErrore.
                if (!ClsZip.EstraiFileToPath(zippedFileIntBus, ref PathEstr, ref strErrore))
                {
                    baggiornamentoEffettuato = false;
                    return true;
                }

                strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN350, new string[] { zippedFileIntBus, PathEstr });

                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.RemoveDirectoryReadOnly(PathEstr, ref strErrore))
                {
                    baggiornamentoEffettuato = false;
                    return true;
                }

                // Every zip-relative path chosen by FindVersione (PathDllZip, PathImgZip,
                // PathRptZip, PathScriptZip) is combined with this root, except scripts of custom
                // items.
                string PathOrigenWithPath = Path.Combine(PathEstr, "IntegrazioneBusStd");

                //verifico gli archproc personalizzati
                string PathPersIntBus = "";
                string PathEstrPers = "";
                string PathOrigenWithPathPers = "";
                // The custom archive is extracted only when at least one item matched a release in
                // the custom integration. Otherwise PathOrigenWithPathPers stays empty, and the
                // script step reads it only for such items.
                if (bEntitaPersonalizzate)
                {
                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN475);

                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                    PathPersIntBus = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS");
                    PathPersIntBus = Path.Combine(PathPersIntBus, "IntegrazioneBusPers.zip");

                    if (!ClsZip.EstraiFileToPath(PathPersIntBus, ref PathEstrPers, ref strErrore))
                    {
                        baggiornamentoEffettuato = false;
                        return true;
                    }

                    // Custom archive content is read from its IntegrazioneBusPers subfolder, in
                    // the same way as the standard one.
                    PathOrigenWithPathPers = Path.Combine(PathEstrPers, "IntegrazioneBusPers");

                    if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.RemoveDirectoryReadOnly(PathEstrPers, ref strErrore))
                    {
                        baggiornamentoEffettuato = false;
                        return true;
                    }

                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN480, new string[] { PathPersIntBus, PathEstrPers });

                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                }

                bool bErrore = false;
                string strErrori = "";

                nFase++;
                strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN3);
                this.OnElaborazioneIntegrazione(new EventArgsElaborazione(nFase, strMessaggioElaborazione));

                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                // This is the per-item pipeline: DLLs, images, NTS scripts and reports, in that
                // order. Once bErrore is set, every later step of this and all remaining items is
                // skipped, but the loop keeps running through the items.
                foreach (ClsIntegrazioneBF_BUS objInt in collIntegrazioni)
                {
                    freeportIsRun = false;
                    bFeBusAttiva = false;

                    if (!bErrore)
                    {
                        strErrori = "";
                        nFase++;

                        strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN643, new string[] { objInt.ArcProc });
                        this.OnElaborazioneIntegrazione(new EventArgsElaborazione(nFase, strMessaggioElaborazione));

                        Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                    }

                    // DLL and image copies are skipped in scripts-only mode. Scripts and reports
                    // are still refreshed.
                    if (!bErrore && !aggiornaSoloScript)
                    {
                        // The target is the item's PathAgg. When that folder has a Pers subfolder,
                        // the files are copied into Pers instead.
                        string pathOrigenDll = Path.Combine(PathOrigenWithPath, objInt.PathDllZip);
                        string pathDestDll = objInt.PathAgg;

                        //Copio la cartella Pers se esiste nella cartella origen
                        if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(Path.Combine(pathDestDll,"Pers"), false))
                        {
                            pathDestDll = Path.Combine(pathDestDll, "Pers");
                        }
                        
                        //Copio tutti i file xdll
                        if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CopiaDirectory(pathOrigenDll, pathDestDll, true, ref strErrori, false, true))
                        {

                            // The message carries the ArcProc, the target folder and
                            // CopiaDirectory's own error text. It goes both to strErrore and to
                            // the log.
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN195, new string[] { objInt.ArcProc, objInt.PathAgg, strErrori });
                            strErrore = strErrore + strMessaggioElaborazione + Environment.NewLine;
                            bErrore = true;

                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                        }
                        else
                        {
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN196, new string[] { objInt.ArcProc, objInt.PathAgg });

                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                        }

                        //aggiorno Bus_FE in funzione dei freeport
                        string err = "";
                        freeportIsRun = false;

                        // Checks BNFECONS.DLL in PathAgg itself, not in the Pers subfolder chosen
                        // above. A qualifying build sets freeportIsRun, which later forces the
                        // DLLMAPEX.INI block on.
                        Verifica_FEBUS(objInt.PathAgg, ref freeportIsRun, ref err);

                    }
                    //Copio le immagini se sono presenti
                    if (!bErrore && !aggiornaSoloScript)
                    { 
                        // The image source uses PathImgZip, which FindVersione sets from the
                        // section default or from the release's own value.
                        string pathOrigenImmag = Path.Combine(PathOrigenWithPath, objInt.PathImgZip);
                        string pathDestImmag = objInt.PathAgg;

                        //Copio la cartella Pers se esiste nella cartella origen
                        if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(Path.Combine(pathDestImmag, "Pers"), false))
                        {
                            pathDestImmag = Path.Combine(pathDestImmag, "Pers");
                        }

                        // Like the DLL copy, a failed image copy stops all further processing
                        // through bErrore.
                        if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CopiaDirectory(pathOrigenImmag, pathDestImmag, true, ref strErrori, false, true))
                        {
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN337, new string[] { objInt.ArcProc, objInt.PathAgg, strErrori });
                            strErrore = strErrore + strMessaggioElaborazione + Environment.NewLine;

                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                            // A second, plainer line with the same ArcProc and error text follows
                            // the IGN337 message in strErrore.
                            strErrore = strErrore + "Aggiornamento ArcProc in corso. Arc Proc: '" + objInt.ArcProc + "' Errore: " + strErrori + Environment.NewLine;
                            bErrore = true;
                        }
                        else
                        {

                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN501, new string[] { objInt.ArcProc, objInt.PathAgg });

                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                        }
                    }

                    if (!bErrore)
                    {
                        //Aggiorno NTS
                        string pathOrigenNTS = Path.Combine(PathOrigenWithPath, objInt.PathScriptZip);

                        // Items found only in the custom integration take their scripts from the
                        // custom extraction. PathScriptZip is relative to whichever root is
                        // chosen.
                        if (objInt.Personalizzato)
                        {
                            //Aggiorno NTS Personalizzati
                            pathOrigenNTS = Path.Combine(PathOrigenWithPathPers, objInt.PathScriptZip);
                        }

                        // Scripts live in a Script folder beside the report folder. For a PathRpt
                        // of C:\Bus\Report, the destination is C:\Bus\Script.
                        string pathScripDestinazione = Path.GetDirectoryName(objInt.PathRpt);
                        pathScripDestinazione = Path.Combine(pathScripDestinazione, "Script");

                        List<Script> ElencodScriptPersonalizzati = new List<Script>();
                        // Custom reference blocks are read from the current scripts before the new
                        // ones overwrite them, so replaceReference can put them back afterwards.
                        if (!ReadScriptEsistenti(pathScripDestinazione, ref ElencodScriptPersonalizzati, ref strErrori))
                        {
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN185, new string[] { objInt.ArcProc, pathScripDestinazione, strErrori });
                            strErrore = strErrore + strMessaggioElaborazione + Environment.NewLine;

                            bErrore = true;
                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                        }
                        // The block state is also read from the existing DLLMAPEX.INI before that
                        // file is replaced. With no file, or no lines between the markers, it
                        // stays false.
                        bFeBusAttiva = false;
                        if (!ReadScriptBus_FE_Attiva(pathScripDestinazione, ref bFeBusAttiva, ref strErrori)){
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN185, new string[] { objInt.ArcProc, pathScripDestinazione, strErrori });
                            strErrore = strErrore + strMessaggioElaborazione + Environment.NewLine;

                            bErrore = true;
                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                        }
                        if (!bErrore)
                        {

                            // The previous backup is deleted and the current scripts are copied
                            // into SCRIPT_BACKUP before the new scripts are copied over them. The
                            // backup therefore holds the state just before this update.
                            string SCRIPTBACKUP = Path.Combine(pathScripDestinazione, "SCRIPT_BACKUP");
                            bool IsNtsLoop = false;
                            if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(SCRIPTBACKUP, false))
                            {
                                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CancellaAttributiFile(SCRIPTBACKUP);
                                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.DeleteDirectory(SCRIPTBACKUP, IsNtsLoop);
                            }

                            // If the backup copy fails, the new scripts are not copied, so the
                            // destination keeps its current content.
                            if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CopiaDirectory(pathScripDestinazione, SCRIPTBACKUP, IsNtsLoop, ref strErrori, false, true))
                            {
                                strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN185, new string[] { objInt.ArcProc, pathScripDestinazione, strErrori });
                                strErrore = strErrore + strMessaggioElaborazione + Environment.NewLine;

                                bErrore = true;
                                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                            }
                            if (!bErrore)
                            {   
                                // The new scripts overwrite the destination. The edits below run
                                // only after this copy succeeds.
                                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CopiaDirectory(pathOrigenNTS, pathScripDestinazione, IsNtsLoop, ref strErrori, false, true))
                                {
                                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN185, new string[] { objInt.ArcProc, pathScripDestinazione, strErrori });
                                    strErrore = strErrore + strMessaggioElaborazione + Environment.NewLine;

                                    bErrore = true;
                                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                                }
                                else
                                {
                                    string err = "";
                                    // The _T block is commented out in every .nts file, except for
                                    // items whose connection is flagged IsSBC.
                                    if (!objInt.IsSBC)
                                    {
                                        if (!EliminaClasse_T(pathScripDestinazione, ref err))
                                        {
                                            strErrore = strErrore + err + Environment.NewLine;

                                            bErrore = true;
                                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, err, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                                        }
                                    }

                                    // Restores the saved custom blocks into the freshly copied
                                    // scripts. The err variable is shared with EliminaClasse_T, so
                                    // a message left from there can reappear here.
                                    if (!replaceReference(pathScripDestinazione, ElencodScriptPersonalizzati, ref err))
                                    {
                                        strErrore = strErrore + err + Environment.NewLine;

                                        bErrore = true;
                                        Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, err, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                                    }
                                    // If either the DLL build or the previous DLLMAPEX.INI had the
                                    // block active, the block in the new file is switched on.
                                    // Otherwise the new file keeps the state it shipped with.
                                    if (freeportIsRun | bFeBusAttiva)
                                    {
                                        string errFeBus = "";
                                        ReadScriptBus_FE_Attiva(pathScripDestinazione, true, ref errFeBus);
                                    }

                                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN352, new string[] { objInt.ArcProc, pathScripDestinazione });

                                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                                }
                            }
                        }
                    }

                    if (!bErrore)
                    {
                        // Reports go into the Pers subfolder of PathRpt. This step also runs in
                        // scripts-only mode.
                        strErrori = "";
                        //Aggiorno report
                        string pathOrigenRpt = Path.Combine(PathOrigenWithPath, objInt.PathRptZip);
                        string DestinazioneScrittura  = Path.Combine(objInt.PathRpt, "Pers");


                        // The report copy is attempted only when every earlier step for this item
                        // and for the items before it succeeded.
                        if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CopiaDirectory(pathOrigenRpt, DestinazioneScrittura, true, ref strErrori, false, true))
                        {
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN90, new string[] { objInt.ArcProc, DestinazioneScrittura, strErrori });
                            strErrore = strErrore + strMessaggioElaborazione + Environment.NewLine;
                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                            bErrore = true;
                        }
                        else
                        {
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN508, new string[] { objInt.ArcProc, DestinazioneScrittura });

                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                        }

                    }

                }

                // The same connection object serves both connection phases below.
                ClsBusConnessioni objConnessione = new ClsBusConnessioni();

                //Aggiorno le connection strings
                if (!bErrore)
                {
                    // Two phase messages are logged and raised one after the other, each with its
                    // own nFase value.
                    nFase++;
                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN509);

                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                    this.OnElaborazioneIntegrazione(new EventArgsElaborazione(nFase, strMessaggioElaborazione));

                    nFase++;
                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN506);

                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                    this.OnElaborazioneIntegrazione(new EventArgsElaborazione(nFase, strMessaggioElaborazione));

                    // getVal is true only when the parameters record exists and the days value has
                    // never been set. The first ArcProc whose value can be read and parsed fills
                    // it, and getVal is then cleared so the record is written only once.
                    bool getVal = false;

                    ClsParametri cls = ClsParametri.GetRecordParametri();
                    
                    if (cls != null && (!cls.NumeroGiorniRecuperoEmailFePassive.HasValue))
                        getVal = true; 

                    // collIntegrazioni holds one item per active connection, so this pass touches
                    // only the active ones.
                    foreach (ClsIntegrazioneBF_BUS objInt in collIntegrazioni)
                    {
                        sDump = "";
                        if (!bErrore)
                        {
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN267, new string[] { objInt.ArcProc });

                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                            // Refreshes the connection for this ArcProc with the second argument
                            // false and the third true. On failure its dump is appended to
                            // strErrore, and the remaining ArcProcs are skipped.
                            if (objConnessione.AggiornamentoBusiness(objInt.ArcProc, false, true, ref sDump))
                            {
                                strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN147, new string[] { objInt.ArcProc });

                                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                                if (getVal)
                                {
                                    string Rvalore = "";
                                    string Dump = "";
                                    if (ClsBusConnessioni.BusGetValoreGGMaxGiorniFAEP(objInt.ArcProc, ref Rvalore, ref Dump))
                                    {

                                        // An empty value falls back to 30, so Rvalore "" is saved
                                        // as 30. A non-numeric value leaves getVal set, so the
                                        // next ArcProc is tried.
                                        if (string.IsNullOrEmpty(Rvalore))
                                            Rvalore = "30";

                                        if (!string.IsNullOrEmpty(Rvalore))
                                        {
                                            int val = 0;

                                            if (Int32.TryParse(Rvalore, out val))
                                            {
                                                cls.NumeroGiorniRecuperoEmailFePassive = val;
                                                cls.Update();
                                                getVal = false;
                                            }
                                        }

                                    }   
                                }
                                

                            }
                            else
                            {
                                // The logged IGN508 message carries the whole of strErrore
                                // accumulated so far, not just this dump.
                                strErrore = strErrore + sDump + Environment.NewLine;

                                strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN508, new string[] { objInt.ArcProc, strErrore });
                                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                                bErrore = true;
                            }

                        }

                    }
                }

                // Controllo se il nome della connection è uguale per tutte le connection del BF in caso di errroe metto vuoto
                if (!bErrore)
                {
                    // This second pass covers every connection, active or not, and passes false as
                    // the third argument, unlike the per-ArcProc pass above. The loop does not
                    // stop after a failure.
                    foreach (var tempObjCol in objConnessione.GetAllCollection(false))
                    {
                        sDump = "";
                        strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN138, new string[] { tempObjCol.AziendaBusiness });

                        Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                        if (objConnessione.AggiornamentoBusiness(tempObjCol.AziendaBusiness, false, false, ref sDump))
                        {
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN153, new string[] { tempObjCol.AziendaBusiness });

                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                        }
                        else
                        {
                            strErrore = strErrore + sDump + Environment.NewLine;
                            bErrore = true;
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN251, new string[] { tempObjCol.AziendaBusiness, strErrore });

                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                        }


                        // The object is only constructed, with this instance passed in, and is not
                        // kept.
                        new ClsTestaAssociazioneCategoriaGestionale(this);

                        var colOggettiCategorie = BUS_LinkOggettiCategorie.GetAllCollection(tempObjCol.AziendaBusiness);
                        var colOggettiTabGest = BUS_LinkTabBaseTabGestionale.GetAllCollection(tempObjCol.AziendaBusiness);

                        // Links are created only when the company has neither table links nor
                        // object-category links. If either collection has entries, nothing is
                        // done.
                        if (colOggettiTabGest == null || colOggettiTabGest.Count == 0)
                        {

                            if (colOggettiCategorie == null || colOggettiCategorie.Count == 0)
                            {

                                // On failure the message reuses sDump from the
                                // AggiornamentoBusiness call above, because
                                // CreaCollegamentiDatabaseBusiness takes no dump argument.
                                if (objConnessione.CreaCollegamentiDatabaseBusiness(tempObjCol.AziendaBusiness))
                                {
                                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN126, new string[] { tempObjCol.AziendaBusiness });

                                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                                }
                                else
                                {
                                    strErrore = strErrore + sDump + Environment.NewLine;
                                    bErrore = true;
                                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN183, new string[] { tempObjCol.AziendaBusiness, strErrore });

                                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                                }

                            }
                        }
                    }
                }

                if (!bErrore && !aggiornaSoloScript)
                {
                    // The counter and version files are updated only in full mode and only when
                    // every earlier phase succeeded.
                    nFase++;
                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN226);
                    this.OnElaborazioneIntegrazione(new EventArgsElaborazione(nFase, strMessaggioElaborazione));

                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                    //Aggiorno NTS Generico per Banner 
                    foreach (ClsIntegrazioneBF_BUS objInt in collIntegrazioni)
                    {
                        try
                        {
                            // Increments the leading number of the update counter file and keeps
                            // the rest. "41.2" splits at the first non-digit into "41" and ".2"
                            // and is written back as "42.2", while "41" alone becomes "42".
                            // PathFileAggNumber is set for every item reaching here, because a
                            // missing Aggnumber.txt blocks the item during the checks.
                            string sValVers = System.IO.File.ReadAllText(objInt.PathFileAggNumber);
                            sValVers = sValVers.Trim();
                            int pos = 0;
                            //verifico il primo numero
                            foreach (char ch in sValVers)
                            {
                                int val = 0;
                                if (!Int32.TryParse(ch.ToString(), out val))
                                {
                                    // IndexOf returns the first occurrence of ch, which is this
                                    // position because every earlier character is a digit.
                                    pos = sValVers.IndexOf(ch); break;
                                }
                            }
                            string Parte1 = "";
                            string Parte2 = "";
                            // pos stays 0 both when every character is a digit and when the first
                            // one is not. In both cases the whole string is parsed, so text such
                            // as "v41" fails and is reported with IGN97.
                            if (pos > 0)
                            {
                                Parte1 = sValVers.Substring(0, pos);
                                Parte2 = sValVers.Substring(pos);

                            }
                            else
                            {
                                Parte1 = sValVers;
                            }

                            //Calcolo prima parte
                            int val1 = 0;
                            if (Int32.TryParse(Parte1, out val1))
                            {
                                val1 = val1 + 1;
                                sValVers = val1.ToString() + Parte2;

                                File.WriteAllText(objInt.PathFileAggNumber, sValVers);
                                nFase++;
                                strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN199, new string[] { objInt.PathFileAggNumber });

                                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                            }
                            else
                            {

                                // A counter that cannot be parsed sets bErrore, but the loop does
                                // not check it, so the remaining items are still processed.
                                strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN97, new string[] { objInt.PathFileAggNumber, "" });
                                strErrore = strErrore + strMessaggioElaborazione + Environment.NewLine;
                                bErrore = true;

                                Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                            }

                        }
                        catch (Exception ex)
                        {
                            // Read or write errors on the counter file are caught here per item,
                            // and processing moves on to the version file.
                            strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN97, new string[] { objInt.PathFileAggNumber, ex.ToString() });
                            strErrore = strErrore + strMessaggioElaborazione + Environment.NewLine;
                            bErrore = true;

                            Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                        }

                        //Scrivo il file che contiene la versione della relase scaricata
                        string PathVrsInit = Path.GetDirectoryName(objInt.PathRpt);
                        // Rewrites Script\IntegrazioneBusFile.txt beside the reports with a single
                        // line: "BF:" followed by the database version, formatted with the current
                        // culture by Double.ToString. This runs outside the inner try, so a file
                        // error here reaches the outer catch.
                        PathVrsInit = Path.Combine(PathVrsInit, "Script");
                        PathVrsInit = Path.Combine(PathVrsInit, "IntegrazioneBusFile.txt");

                        //verifico se esiste già se si cancello il file e lo ricreo
                        if (File.Exists(PathVrsInit))
                            File.Delete(PathVrsInit);

                        Double valV = 0;

                        // When the version cannot be read, the old file has already been deleted
                        // and no new one is written.
                        if (ClsFramework.TrovaVersioneDatabase(out valV))
                        {
                            string val = "BF:" + valV.ToString() + Environment.NewLine;
                            File.WriteAllText(PathVrsInit, val);
                        }
                        
                    }


                }

                if (!bErrore)
                {
                    ClsBusConnessioni objCon1 = new ClsBusConnessioni();
                    foreach (ClsBusConnessioni objInt in objCon1.GetAllCollection(true))
                    {
                        string strErroreBusiness = "";
                        // Menus are created only for active connections that have a menu position.
                        // A failure is recorded, and the remaining connections are still
                        // processed.
                        if (!string.IsNullOrEmpty(objInt.PosMenuFeBus))
                            if (!Lanveren.Model.DB.QueryCustom.BusCreaMenuFE(objInt.PosMenuFeBus, objInt.AziendaBusiness, ref strErroreBusiness))
                            {
                                bErrore = true;
                                strErrore = strErrore + "Errore in fase di creazione dei menu, nel database :'" + objInt.AziendaBusiness + "' Errore: '" + strErroreBusiness + "' " + Environment.NewLine;
                            }
                    }                        

                }


                // The extracted folders are deleted whether or not bErrore is set. The early
                // returns above and the outer catch do not reach this cleanup.
                ClsGestoreFiles.DeleteDirectory(PathEstr, false);

                if (PathEstrPers != "")
                    ClsGestoreFiles.DeleteDirectory(PathEstrPers, false);

                if (!bErrore)
                {
                    baggiornamentoEffettuato = true;

                    // This is the only path that sets baggiornamentoEffettuato to true.
                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN191);
                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);

                    return true;
                }
                else
                {
                    // The final log entry carries every message gathered in strErrore.
                    strMessaggioElaborazione = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN72, new string[] { strErrore });
                    Model.DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, Model.DB.LOG_TIPO_OPERAZIONE.LOG_INIZIO, strMessaggioElaborazione, "", Model.DB.LOG_CLIENTE.CLIENTE.ToString(), ref id_Fine_log, ref sDump);
                }

                return false;
            }
            catch (Exception ex)
            {
                // Any exception returns false with no update and appends its text to the messages
                // gathered so far. Cleanup of the extracted folders is skipped.
                strErrore = strErrore + ex.ToString() + Environment.NewLine;
                baggiornamentoEffettuato = false;
                return false;
            }
        }

        /// <summary>
        /// Sets bAttivaFEBUSVerificata only when BNFECONS.DLL exists in PathDest and its build part
        /// is at least C_VELTADEX_VERSIONE_FE_BUS_MIN. A missing file returns true with the flag
        /// false.
        /// </summary>
        private static bool Verifica_FEBUS(string PathDest, ref bool bAttivaFEBUSVerificata, ref string Err)
        {
            try
            {
                bAttivaFEBUSVerificata = false;

                string pathDLL = Path.Combine(PathDest, "BNFECONS.DLL");

                if (File.Exists(pathDLL))
                {

                    // For a file version 5.2.1100.0, the build part is 1100.
                    string strVersionDevFrameWork = FileVersionInfo.GetVersionInfo(pathDLL).FileBuildPart.ToString();
                    int valVers = 0;

                    if (Int32.TryParse(strVersionDevFrameWork, out valVers))
                    {
                        if (valVers >= C_VELTADEX_VERSIONE_FE_BUS_MIN)
                        {
                            bAttivaFEBUSVerificata = true;
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                Err = ex.ToString();
                bAttivaFEBUSVerificata = false;
                return false;
            }
        }

        private bool ReadScriptBus_FE_Attiva(string pathScripDestinazione, bool bFeBusAttiva, ref string err)
        {
            try
            {
                // Switches the marked block of DLLMAPEX.INI on or off. With bFeBusAttiva true,
                // lines starting with an apostrophe lose it. With false, every line whose first
                // character is not an apostrophe gets one prepended. The file is written only if a
                // line changed, and a missing file or a block with no lines between the markers
                // leaves it untouched.
                string pathScriptNts = Path.Combine(pathScripDestinazione, "DLLMAPEX.INI");

                if (File.Exists(pathScriptNts))
                {
                    bool isMod = false;

                    // Marker positions are 1-based and taken from the last matching line, so with
                    // repeated markers only the last pair counts.
                    string[] lines = File.ReadAllLines(pathScriptNts);

                    int startLine = -1;

                    // Now read your lines through this anonymous type:
                    foreach (var x in lines.Select((text, index) => new { text, lineNumber = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_FE_BUS_INIZIO)))
                    {
                        startLine = x.lineNumber;
                    }

                    int stopLine = -1;

                    // Now read your lines through this anonymous type:
                    foreach (var x in lines.Select((text, index) => new { text, lineNumber = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_FE_BUS_FINE)))
                    {
                        stopLine = x.lineNumber;
                    }

                    if (stopLine > startLine + 1)
                    {

                        for (int i = startLine; i < stopLine - 1; i++)
                        {

                            int pos = -1;
                            if (lines[i].Contains("'"))
                            {
                                pos = lines[i].IndexOf("'");
                            }

                            // pos is -1 when the line has no apostrophe and positive when one
                            // appears later. Both cases count as active and are commented out when
                            // bFeBusAttiva is false.
                            if (pos != 0 & !bFeBusAttiva)
                            {
                                lines[i] = "'" + lines[i];
                                isMod = true;
                            }

                            if (pos == 0 & bFeBusAttiva)
                            {
                                // The apostrophe is already the first character here, so Trim only
                                // removes trailing whitespace before the first character is cut
                                // off.
                                lines[i] = lines[i].Trim().Substring(1);
                                isMod = true;
                            }
                        }

                        // Writing only when something changed leaves the file's timestamp alone
                        // when the block already has the requested state.
                        if (isMod)
                            File.WriteAllLines(pathScriptNts, lines);


                    }

                  
                }

                return true;
            }
            catch (Exception ex)
            {
                err = "Errore nella lettura dei file .Nts Path: '" + pathScripDestinazione + "'. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public bool ReadScriptBus_FE_Attiva(string pathScripDestinazione, ref bool bFeBusAttiva, ref string err)
        {
            try
            {
                // Reports the block as inactive if any line between the markers contains an
                // apostrophe anywhere, and as active only when none does. When the file is absent,
                // or no line lies between the markers, bFeBusAttiva keeps the value the caller
                // set; AggiornaIntegrazionBF sets it to false first.
                string pathScriptNts = Path.Combine(pathScripDestinazione, "DLLMAPEX.INI");


                if (File.Exists(pathScriptNts))
                {
                    

                    string[] lines = File.ReadAllLines(pathScriptNts);

                    int startLine = -1;

                    // Now read your lines through this anonymous type:
                    foreach (var x in lines.Select((text, index) => new { text, lineNumber = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_FE_BUS_INIZIO)))
                    {
                        startLine = x.lineNumber;
                    }

                    int stopLine = -1;

                    // Now read your lines through this anonymous type:
                    foreach (var x in lines.Select((text, index) => new { text, lineNumber = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_FE_BUS_FINE)))
                    {
                        stopLine = x.lineNumber;
                    }

                    if (stopLine > startLine + 1)
                    {

                        for (int i = startLine; i < stopLine - 1; i++)
                        {

                            // One apostrophe anywhere in the block, even after some text, is
                            // enough to return false.
                            if (lines[i].Contains("'"))
                            {
                                bFeBusAttiva = false;
                                return true;
                            }
                        }

                        bFeBusAttiva = true;
                        return true;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = "Errore nella lettura dei file .Nts Path: '" + pathScripDestinazione + "'. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// <para>Private Metodo to get array Text tra delimiter</para>
        /// </summary>
        /// <param name="pathScripDestinazione"></param>
        /// <param name="ElencodScriptPersonalizzati"></param>
        private bool ReadScriptEsistenti(string pathScripDestinazione, ref List<Script> ElencodScriptPersonalizzati, ref string err)
        {
            try
            {
                // Scans every file in the script folder, not only .nts files. For each file that
                // contains the custom start marker, it saves the text from the start-marker line
                // through the line before the end marker under the file name. A missing folder
                // ends in the catch, and an empty folder returns true with an empty list.
                ElencodScriptPersonalizzati = new List<Script>();
                DirectoryInfo dir = new DirectoryInfo(pathScripDestinazione);

                foreach (FileInfo file in dir.GetFiles())
                {
                    string sToAdd = "";

                    // Files without the start marker are skipped after one read. Matching files
                    // are read a second time below.
                    if (File.ReadAllLines(file.FullName).Any(line => line.Contains(C_VELTADEX_PERS_REFERENCE_INIZIO)))
	                {
                        string[] lines = File.ReadAllLines(file.FullName);

                        int startLine = -1;

                        // Now read your lines through this anonymous type:
                        foreach (var x in lines.Select((text, index) => new { text, lineNumber = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_PERS_REFERENCE_INIZIO)))
                        {
                            startLine = x.lineNumber;
                        }

                        int stopLine = -1;

                        // Now read your lines through this anonymous type:
                        foreach (var x in lines.Select((text, index) => new { text, lineNumber = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_PERS_REFERENCE_FINE)))
                        {
                            stopLine = x.lineNumber;
                        }

                        if (stopLine > startLine + 1)
                        {
                            for (int j = startLine - 1; j < stopLine - 1; j++)
                            {
                                if (sToAdd != "")
                                    sToAdd = sToAdd + Environment.NewLine;

                                sToAdd = sToAdd + lines[j];
                            }

                        }

                        // A file whose end marker is missing, or comes before the start marker,
                        // yields an empty sToAdd and is not saved.
                        if (sToAdd.ToString().Trim() != "")
                        {
                            // Only the file name is kept. replaceReference later looks the file up
                            // again in the destination folder by that name.
                            ElencodScriptPersonalizzati.Add(new Script(file.Name, sToAdd));

                        }


	                }
                }

                return true;
            }
            catch (Exception ex)
            {
                err = "Errore nella lettura dei file .Nts Path: '" + pathScripDestinazione + "'. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// <para>Metodo per commentare le righe della classe _T negli script .nts</para>
        /// </summary>
        /// <param name="pathScripDestinazione"></param>
        private bool EliminaClasse_T(string pathScripDestinazione, ref string err)
        {

            try
            {


                DirectoryInfo dir = new DirectoryInfo(pathScripDestinazione);

                foreach (FileInfo file in dir.GetFiles("*.nts"))
                {
                    if (File.ReadAllLines(file.FullName).Any(line => line.Contains(C_VELTADEX_INIMOD_CLASS_T)))
                    {
                        string[] lines = File.ReadAllLines(file.FullName);

                        int startLine = -1;

                        // Now read your lines through this anonymous type:
                        foreach (var x in lines.Select((text, index) => new { text, lineNumber = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_INIMOD_CLASS_T)))
                        {
                            startLine = x.lineNumber;
                        }

                        int stopLine = -1;

                        // Now read your lines through this anonymous type:
                        foreach (var x in lines.Select((text, index) => new { text, lineNumber = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_FINEMOD_CLASS_T)))
                        {
                            stopLine = x.lineNumber;
                        }

                        if (stopLine > startLine)
                        {

                            for (int j = startLine - 1; j < stopLine; j++)
                            {
                                // Each call adds another apostrophe. Because the marker lines keep
                                // their commented form inside the added prefix, a file that
                                // matched once matches again on every later run.
                                lines[j] = "'" + lines[j];
                            }

                            File.WriteAllLines(file.FullName, lines);
                        }


                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                err = "Errore nella modifica dei file.nts per la classe _T in '" + pathScripDestinazione + "'. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <param name="pathScripDestinazione"></param>
        /// <param name="ElencodScriptPersonalizzati"></param>
        private bool replaceReference(string pathScripDestinazione, List<Script> ElencodScriptPersonalizzati, ref string err)
        {
            try
            {
                // For each saved block, replaces every occurrence of an apostrophe followed by the
                // custom start marker in the new copy of that script with the saved block, which
                // itself starts with the old marker line. A saved file that no longer exists in
                // the destination makes ReadAllText throw, and the method returns false.
                if (ElencodScriptPersonalizzati != null)
                {
                    if (ElencodScriptPersonalizzati.Count > 0)
                    {
                        foreach (Script script in ElencodScriptPersonalizzati)
	                    {
                            string FileFullname = Path.Combine(pathScripDestinazione, script.NomeScript);
                            string scrit = File.ReadAllText(FileFullname);

                            string startStr = "'" + C_VELTADEX_PERS_REFERENCE_INIZIO;

                            // When the new file already contains the saved text, no replacement is
                            // made, so running this twice does not duplicate the block.
                            if (!scrit.Contains(script.Personalizzazione))
	                        {
                                // Example: the new file has a line holding just the apostrophe and
                                // the marker, and the saved block is that marker line followed by
                                // one custom line. The result is the marker line, then the custom
                                // line, then whatever followed in the new file, such as its end
                                // marker.
                                scrit = scrit.Replace(startStr, script.Personalizzazione);
	                        }
                
                            // The file is written back even when nothing was replaced.
                            File.WriteAllText(FileFullname, scrit);
	                    }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                err = "Errore nella modifica dei file.nts per la classe _T in '" + pathScripDestinazione + "'. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        #region METODI STATICI

        /// <summary>
        /// <para>Metodo per trovare la versione approppriata</para>
        /// </summary>
        /// <returns>Esito della ricerca.</returns>
        private static bool FindVersione(IntegrazioniBusinessFile objIntegrazioneVerBF, IntegrazioniBusinessFile objIntegrazioneVerBF_PERS, ref ClsIntegrazioneBF_BUS objInt, ref string errore)
        {
            try
            {
                // Looks up the item's release id in the standard entry's BusNet and BusCube lists.
                // It falls back to the custom entry only when neither standard list has the id,
                // and a match found only there marks the item Personalizzato.
                int idBusInetgrazione = objInt.ID_Rilascio;

                IntegrazioniBusinessFileBusNetBus objBus = null;
                IntegrazioniBusinessFileBusCubeBus objBusCube = null;

                if (objIntegrazioneVerBF != null)
                {

                    if (objIntegrazioneVerBF.BusNet != null && objIntegrazioneVerBF.BusNet.Bus != null)
                    {
                        objBus = objIntegrazioneVerBF.BusNet.Bus.FirstOrDefault(x => x.ID_RILASCIO == idBusInetgrazione);
                    }

                    if (objIntegrazioneVerBF.BusCube != null && objIntegrazioneVerBF.BusCube.Bus != null)
                    {
                        objBusCube = objIntegrazioneVerBF.BusCube.Bus.FirstOrDefault(x => x.ID_RILASCIO == idBusInetgrazione);
                    }
                }

                //Se non esiste la versione nel file base verifico nella versione degli Archproc personalizzati
                if (objBus == null && objBusCube == null)
                {
                    if (objIntegrazioneVerBF_PERS != null)
                    {
                        if (objIntegrazioneVerBF_PERS.BusNet != null && objIntegrazioneVerBF_PERS.BusNet.Bus != null)
                        {
                            objBus = objIntegrazioneVerBF_PERS.BusNet.Bus.FirstOrDefault(x => x.ID_RILASCIO == idBusInetgrazione);
                        }
                            
                        
                        if (objIntegrazioneVerBF_PERS.BusCube != null && objIntegrazioneVerBF_PERS.BusCube.Bus != null)
                        {
                            objBusCube = objIntegrazioneVerBF_PERS.BusCube.Bus.FirstOrDefault(x => x.ID_RILASCIO == idBusInetgrazione);
                        }
                    }

                    if (objBus != null || objBusCube != null)
                    {
                        objInt.Personalizzato = true;
                    }
                }

                // The default zip paths come from the standard entry's section even when the
                // release was found in the custom entry, and non-empty release values then
                // override them. PathScriptZip has no section default and keeps its previous value
                // unless the release sets it.
                if (objBus != null)
                {
                    //Imposto i path relativi standard
                    objInt.PathDllZip = objIntegrazioneVerBF.BusNet.PathRelativoDll.Trim();
                    objInt.PathImgZip = objIntegrazioneVerBF.BusNet.PathRelativoImg.Trim();
                    objInt.PathRptZip = objIntegrazioneVerBF.BusNet.PathRelativoReport.Trim();

                    //Se trovato path specifici imposto i path specifici
                    if (!string.IsNullOrEmpty(objBus.PathRelativoDll))
                    {
                        objInt.PathDllZip = objBus.PathRelativoDll.Trim();
                    }
                    if (!string.IsNullOrEmpty(objBus.PathRelativoImg))
                    {
                        objInt.PathImgZip = objBus.PathRelativoImg.Trim();
                    }
                    if (!string.IsNullOrEmpty(objBus.PathRelativoReport))
                    {
                        objInt.PathRptZip = objBus.PathRelativoReport.Trim();
                    }

                    if (!string.IsNullOrEmpty(objBus.PathRelativoScript))
                    {
                        objInt.PathScriptZip = objBus.PathRelativoScript.Trim();
                    }

                    objInt.VersioneBusiness = objBus.NOME;
                    objInt.Compatibile = true;
                }

                // When the id appears in both lists, the BusCube values are applied last and win.
                if (objBusCube != null)
                {
                    //Imposto i path relativi standard
                    objInt.PathDllZip = objIntegrazioneVerBF.BusCube.PathRelativoDll.Trim();
                    objInt.PathImgZip = objIntegrazioneVerBF.BusCube.PathRelativoImg.Trim();
                    objInt.PathRptZip = objIntegrazioneVerBF.BusCube.PathRelativoReport.Trim();

                    //Se trovato path specifici imposto i path specifici
                    if (!string.IsNullOrEmpty(objBusCube.PathRelativoDll))
                    {
                        objInt.PathDllZip = objBusCube.PathRelativoDll.Trim();
                    }
                    if (!string.IsNullOrEmpty(objBusCube.PathRelativoImg))
                    {
                        objInt.PathImgZip = objBusCube.PathRelativoImg.Trim();
                    }
                    if (!string.IsNullOrEmpty(objBusCube.PathRelativoReport))
                    {
                        objInt.PathRptZip = objBusCube.PathRelativoReport.Trim();
                    }

                    if (!string.IsNullOrEmpty(objBusCube.PathRelativoScript))
                    {
                        objInt.PathScriptZip = objBusCube.PathRelativoScript.Trim();
                    }

                    objInt.VersioneBusiness = objBusCube.NOME;
                    objInt.Compatibile = true;
                }

                // An id found in neither entry leaves Compatibile as it was and blocks the item.
                // The method still returns true, because false is kept for exceptions.
                if (!objInt.Compatibile)
                {
                    objInt.AggiornamentoBloccato = true;
                    objInt.Dettaglio = objInt.Dettaglio + "Versione non compatibile." + Environment.NewLine;
                }


                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// <para>Metodo per verificare se la versione sia valida.</para>
        /// <para>Parametri di output:</para>
        /// <para><b>collIntegrazioni</b>: collezione contenente l'elenco delle verifiche di versione sul database.</para>
        /// </summary>
        /// <returns>Esito della ricerca.</returns>
        private static bool VerificaCompatibilita(IntegrazioniBusinessFile objIntegrazioneVerBF, IntegrazioniBusinessFile objIntegrazioneVerBF_PERS, ref List<ClsIntegrazioneBF_BUS> collIntegrazioni, ref string strErrore)
        {
            // Builds one item per active connection. It returns true only when there is at least
            // one item, no item is blocked or incompatible, and every connection validates,
            // whether active or not. Missing active connections or missing connections stop the
            // check at once; other problems are recorded on the items or appended to strErrore
            // without ending the scan.
            try
            {
                // Inizializzazione della Collezione contenente l'andamento dell'aggiornamento Business
                collIntegrazioni = new List<ClsIntegrazioneBF_BUS>();

                // Inizializzazione della collezione Business 
                ClsBusConnessioni objCon = new ClsBusConnessioni();

                //Trovo le Connection Attive Sui Database Business, se non ne trovo nessuna mi fermo.
                ClsBusConnessioni.BUS_Connessioni_Collection objConCollAttive = objCon.GetAllCollection(true); // Trovo le Connessioni attive
                if (objConCollAttive == null || objConCollAttive.Count == 0)
                {
                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN128);
                    return false;
                }

                //Ottengo tutte le connessioni ai database Business
                ClsBusConnessioni.BUS_Connessioni_Collection objConColl = objCon.GetAllCollection(false); // Trovo Tutte le connessioni ai database Business
                if (objConColl == null || objConColl.Count == 0)
                {
                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN261);
                    return false;
                }

                bool bConOK = true;

                //Verifico che ad ogni con 
                foreach (ClsBusConnessioni objInt in objConColl)
                {
                    // Every connection is validated, not only active ones. A failure here adds a
                    // message and clears bConOK but does not block any item.
                    if (!objInt.ValidaConnessione())
                    {
                        strErrore = strErrore + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN243, new string[] { objInt.AziendaBusiness }) + Environment.NewLine;
                        bConOK = false;
                    }
                }

                // Ciclo ad ogni ArcProc su cui dovrò eseguire l'aggiornamento
                ClsIntegrazioneBF_BUS objInt1 = new ClsIntegrazioneBF_BUS();
                // Only active connections become items, so AggiornaIntegrazionBF updates just
                // those.
                foreach (ClsBusConnessioni obj in objConCollAttive)
                {
                    //Reset delle variabili
                    objInt1 = new ClsIntegrazioneBF_BUS();
                    objInt1.ArcProc = obj.AziendaBusiness;
                    objInt1.PathRpt = obj.PathRpt;
                    objInt1.PathAgg = obj.PathAgg;
                    objInt1.IsSBC = obj.IsSBC;


                    //Verifico che le connessioni a Database Business siano valide
                    if (!obj.ValidaConnessione())
                    {
                        // Each active connection is validated again here, and a failure blocks its
                        // own item.
                        objInt1.AggiornamentoBloccato = true;
                        objInt1.Dettaglio = objInt1.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN21) + Environment.NewLine;
                    }

                    //Verifico la presenza della cartella presente nel path di aggiornamento e dell'avviatore già indicati dalla connessione
                    string pathCheckAgg = "";
                    // pathCheckAgg stays non-empty only when the update folder is usable and both
                    // busaggserver.txt and Aggnumber.txt exist. The release lookup below depends
                    // on it.
                    if (VerificaPath(obj.PathAgg, true, ref objInt1))
                    {
                        pathCheckAgg = Path.Combine(obj.PathAgg, "busaggserver.txt");
                        if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathCheckAgg, false))
                        {
                            
                            objInt1.AggiornamentoBloccato = true;                            
                            objInt1.Dettaglio = objInt1.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN250, new string[] { pathCheckAgg });

                            // reset path per errore
                            pathCheckAgg = "";
                        }

                        //Controllo che sia presente il file Aggnumber.txt
                        var pathCheckAggnumber = Path.Combine(obj.PathAgg, "Aggnumber.txt");
                        if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathCheckAggnumber, false))
                        {
                            objInt1.AggiornamentoBloccato = true;
                            objInt1.Dettaglio = objInt1.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN94, new string[] { pathCheckAggnumber });
                            
                            pathCheckAgg = "";
                        }
                        else
                        {
                            // This path is what AggiornaIntegrazionBF later reads and increments.
                            objInt1.PathFileAggNumber = pathCheckAggnumber;
                        }
                    }

                    //Verifico la presenza della cartella presente nel path dei report
                    if (VerificaPath(obj.PathRpt, false, ref objInt1))
                    {
                        // The script folder is looked for next to the report folder. A root path
                        // such as C:\ has no parent and blocks the item.
                        DirectoryInfo pDir = Directory.GetParent(obj.PathRpt);

                        if (pDir == null)
                        {
                            objInt1.AggiornamentoBloccato = true;
                            objInt1.Dettaglio = objInt1.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN1) + Environment.NewLine;
                        }
                        else
                        {
                            //Controllo la presenza del path degli script
                            string scriptPath = Path.Combine(Directory.GetParent(obj.PathRpt).FullName, "SCRIPT");
                            // The result is not needed, because VerificaPath already blocks the
                            // item on failure.
                            VerificaPath(scriptPath, false, ref objInt1);
                        }
                    }

                    //Verifico che se il path agg sia stato inserito nel modo corretto, se è tutto ok trovo la versione del database
                    if (!string.IsNullOrEmpty(pathCheckAgg))
                    {
                        string err = "";
                        string VersioneBus = "";


                        // Convert.ToInt32 on a non-numeric FRAM value throws. The catch then turns
                        // the whole check into false and replaces strErrore with the exception
                        // text.
                        if (!getVersioneBUS(pathCheckAgg, ref VersioneBus, ref err))
                        {
                            objInt1.AggiornamentoBloccato = true;
                            objInt1.Dettaglio = objInt1.Dettaglio + err;
                        }
                        else
                        {
                            //versione ok
                            objInt1.ID_Rilascio = Convert.ToInt32(VersioneBus);

                            if (!FindVersione(objIntegrazioneVerBF, objIntegrazioneVerBF_PERS, ref objInt1, ref err))
                            {
                                objInt1.Dettaglio = objInt1.Dettaglio + err;
                                objInt1.AggiornamentoBloccato = true;
                            }
                        }

                    }

                    // Items are added even when blocked, so callers can show each item's detail.
                    collIntegrazioni.Add(objInt1);
                }

                // Imposto il ritorno della funzione
                bool esitoFunzione = true;

                // An empty list also counts as a failure.
                if (collIntegrazioni != null && collIntegrazioni.Count > 0)
                {
                    foreach (ClsIntegrazioneBF_BUS objInt in collIntegrazioni)
                    {
                        if (objInt.AggiornamentoBloccato || !objInt.Compatibile)
                        {
                            esitoFunzione = false;
                        }
                    }
                }
                else
                {
                    esitoFunzione = false;
                }

                // Invalid connections fail the check even when every item is fine.
                if (esitoFunzione && !bConOK)
                    esitoFunzione = false;

                return esitoFunzione;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// <para>Metodo per ottenere la versione del business installata.</para>
        /// <para>Parametri di input:</para>
        /// <para>1. <b>pathFileVersioneBF</b>: il path del file busaggserver.txt.</para>
        /// <para>Parametri di output:</para>
        /// <para>2. <b>versioneBus</b>: la versione ottenuta.</para>
        /// <para>3. <b>errore</b>: descrizione dell'eventuale errore.</para>
        /// </summary>
        /// <returns>Booleano di esito.</returns>
        private static bool getVersioneBUS(string pathFileVersioneBF, ref string versioneBus, ref string errore)
        {
            try
            {
                // Takes the first line containing FRAM= anywhere and removes every FRAM= from it,
                // keeping any other text on that line. "FRAM=12" gives "12". Without such a line,
                // the method returns false with IGN112.
                versioneBus = "";
                string[] lines = File.ReadAllLines(pathFileVersioneBF);

                var foundValue = lines.ToList().FirstOrDefault(stringToCheck => stringToCheck.Contains("FRAM="));

                if (foundValue != null)
                {
                    versioneBus = foundValue.ToString().Replace("FRAM=", "");
                }
                else
                {
                    errore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN112, new string[] { pathFileVersioneBF }) + Environment.NewLine;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

        /// <param name="PathVerificare"></param>
        /// <param name="bAgg"></param>
        /// <param name="objInt"></param>
        private static bool VerificaPath(string PathVerificare, bool bAgg, ref ClsIntegrazioneBF_BUS objInt)
        {

            // Checks emptiness, then existence, then writability, stopping at the first failure.
            // Each failure blocks the item and appends one message, and for an empty path bAgg
            // chooses IGN92 instead of IGN1.
            bool bRet = true;

            if (string.IsNullOrEmpty(PathVerificare))
            {
                objInt.AggiornamentoBloccato = true;
                bRet = false;
                if (bAgg)
                {
                    objInt.Dettaglio = objInt.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN92) + Environment.NewLine;
                }
                else
                {
                    objInt.Dettaglio = objInt.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN1) + Environment.NewLine;
                }

            }
            else if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(PathVerificare, false))
            {
                bRet = false;
                objInt.AggiornamentoBloccato = true;
                objInt.Dettaglio = objInt.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN152, new string[] { PathVerificare }) + Environment.NewLine;
            }
            else if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.IsDirectoryWritable(PathVerificare))
            {
                bRet = false;
                objInt.AggiornamentoBloccato = true;
                objInt.Dettaglio = objInt.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN296, new string[] { PathVerificare }) + Environment.NewLine;
            }
            return bRet;
        }

        /// <summary>
        /// <para>Metodo per aggiungere le righe di compatibilità.</para>
        /// </summary>
        private static void AddRowToCompatibilita(DataTable dt, string Standart, IntegrazioniBusinessFile objIntegrazioneVerBF)
        {
            // Adds one row per release with its id, its name and the given tag. BusNet names are
            // trimmed, while BusCube names are added as read.
            if (objIntegrazioneVerBF.BusCube != null)
            {
                foreach (IntegrazioniBusinessFileBusCubeBus obj in objIntegrazioneVerBF.BusCube.Bus)
                {
                    dt.Rows.Add(obj.ID_RILASCIO, obj.NOME, Standart);
                }
            }

            if (objIntegrazioneVerBF.BusNet != null)
            {
                foreach (IntegrazioniBusinessFileBusNetBus obj in objIntegrazioneVerBF.BusNet.Bus)
                {
                    dt.Rows.Add(obj.ID_RILASCIO, obj.NOME.Trim(), Standart);
                }
            }
        }

        /// <summary>
        /// <para>Metodo per leggere il file di integrazione Std.</para>
        /// </summary>
        /// <returns>Esito dell'operazione.</returns>
        private static bool ReadFileCompatibilitaST(ref Integrazioni objBusIntegrazioni, ref string strErrore)
        {
            try
            {
                // Reads INTEGRAZIONE\IntegrazioneBusStd.xml under the application path. Unlike the
                // custom file, its absence is an error and returns false with IGN281.
                string pathIntegrazioneStandard = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE");
                pathIntegrazioneStandard = Path.Combine(pathIntegrazioneStandard, "IntegrazioneBusStd.xml");

                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathIntegrazioneStandard, false))
                {
                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN281);
                    return false;
                }

                objBusIntegrazioni = (Integrazioni)Utility.ClsUtilityXml.DeSerializeFromFile(pathIntegrazioneStandard, typeof(Integrazioni));
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// <para>Metodo per leggere il file di integrazione Std.</para>
        /// </summary>
        /// <returns>Esito dell'operazione.</returns>
        private static bool ReadFileCompatibilitaSTByStream(System.Xml.XmlDocument XMLIntegrazioniSt, ref Integrazioni objBusIntegrazioni, ref string strErrore)
        {
            try
            {
                // Used when the caller already holds the standard integration as an XML document,
                // so no file is read.
                objBusIntegrazioni = Utility.ClsUtilityXml.Deserialize<Integrazioni>(XMLIntegrazioniSt, typeof(Integrazioni));
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

       
        /// <summary>
        /// <para>Metodo per leggere il file di integrazione pers.</para>
        /// </summary>
        /// <returns>Esito dell'operazione.</returns>
        private static bool ReadFileCompatibilitaPERS(ref Integrazioni objBusIntegrazioni, ref string strErrore)
        {
            try
            {
                // The custom file is optional. When it is absent, the method still returns true
                // and objBusIntegrazioni keeps its incoming value, which GetCompatibilita sets to
                // null.
                string pathIntegrazioneStandard = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS");
                pathIntegrazioneStandard = Path.Combine(pathIntegrazioneStandard, "IntegrazioneBusPers.xml");

                if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathIntegrazioneStandard, false))
                {
                    objBusIntegrazioni = (Integrazioni)Utility.ClsUtilityXml.DeSerializeFromFile(pathIntegrazioneStandard, typeof(Integrazioni));
                }

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// <para>Metodo per ottenere le informazioni inerenti il database ed verificare se sia il database sia in
        /// compatibilità con le dlls contenute nei Business.</para>
        /// <para>Parametri di output:</para>
        /// <para><b>strErrore</b>: descrizione dell'errore eventualmente presente.</para>
        /// </summary>
        /// <returns>Esito dell'operazione.</returns>
        private static bool GetCompatibilita(System.Xml.XmlDocument XMLIntegrazioniSt, Double versione, ref IntegrazioniBusinessFile objIntegrazioneVerBF_ST, ref IntegrazioniBusinessFile objIntegrazioneVerBF_PERS, ref string strErrore)
        {
            // Picks the standard BusinessFile entry whose vers converts to a double exactly equal
            // to the requested version, and fails with IGN55 if none does. The custom file, if
            // present, contributes its first BusinessFile entry without any version check.
            Integrazioni objIntegrazione = null;
            
            //Se la stream è nullo carico il fil ST da disco fisso altrimenti carico la stram inviata come parametro
            if (XMLIntegrazioniSt == null)
            {
                if (!ReadFileCompatibilitaST(ref objIntegrazione, ref strErrore))
                {
                    objIntegrazione = null;
                    return false;
                }
            }
            else
            {
                if (!ReadFileCompatibilitaSTByStream(XMLIntegrazioniSt, ref objIntegrazione, ref strErrore))
                {
                    objIntegrazione = null;
                    return false;
                }
            }

            //Imposto le informazioni di compatibilità per integrazioni Std.
            objIntegrazioneVerBF_ST = objIntegrazione.BusinessFile.FirstOrDefault(x => Convert.ToDouble(x.vers) == versione);

            if (objIntegrazioneVerBF_ST == null)
            {
                objIntegrazioneVerBF_ST = null;
                strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.IGN55);
                return false;
            }

            //Leggo il file Personalizzato
            objIntegrazione = null;
            // objIntegrazione is cleared first, so a missing custom file leaves it null and
            // objIntegrazioneVerBF_PERS keeps the caller's value. Every caller in this class
            // passes null.
            if (!ReadFileCompatibilitaPERS(ref objIntegrazione, ref strErrore))
            {
                return false;
            }

            //Ottengo le infomazioni inerenti all'integrazione personalizzata
            if (objIntegrazione != null)
            {
                objIntegrazioneVerBF_PERS = objIntegrazione.BusinessFile.FirstOrDefault();
            }
            objIntegrazione = null;
            return true;
        }

        #endregion
    }
}

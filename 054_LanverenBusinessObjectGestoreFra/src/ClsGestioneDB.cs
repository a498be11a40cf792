/*
 * Sets up, upgrades, creates and backs up the application's database. Folder checks store working
 * paths on the Admin user record and on the first Parametri record. Each database operation first
 * validates its inputs and tests the connection, then switches the shared connection settings in
 * TnetSql and ClsFramework. The upgrade path runs from AggiornaDatabase through ControlliIniziali,
 * which checks the script files and the current version and chooses an index range.
 * LanciaScriptAggiornamento then runs the XML scripts in that range, plus any password-reset
 * commands, before categories and base tables are rebuilt. Public methods report problems through
 * ClsException.GestException and return false instead of throwing.
 */
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Declares no instance fields of its own. The connection and timeout settings it changes are
    /// static members of TnetSql and ClsFramework, so one call affects every later query in the
    /// process.
    /// </summary>
    public class ClsGestioneDB : Cls_Base
    {
        private const string NomeClasse = "ClsGestioneDB";
        /// <summary>
        /// Names of the four working subfolders. The root overload of SalvaImpostazioniIniziali
        /// creates them, and SalvaImpostazioniInizialiCartelleDb stores root plus backslash plus
        /// these names. Both rely on the same values, so the stored paths point at the folders that
        /// were created.
        /// </summary>
        private const string CARTELLA_SORGENTI     = "Sorgente";
        private const string CARTELLA_SCOLLEGATI   = "Scollegati";
        private const string CARTELLA_REINDICIZZATI = "Reindicizzati";
        private const string CARTELLA_MODIFICATI = "Modificati";



        public static object senderStatico;
        /// <summary>
        /// Used by BackupDb, which creates a short-lived instance only to call SetDbBackUp.
        /// </summary>
        public ClsGestioneDB()
        {

        }

        public ClsGestioneDB(object sender) : base(sender)
        {
        }

        /// <summary>
        /// Creates any missing working subfolders under an existing root, checks the indexed-files
        /// folder and the updates folder, and then writes an update-number file into the updates
        /// folder. An argument that is blank after trimming skips its own check, so three empty
        /// strings return true without doing anything. A null argument makes Trim throw, and the
        /// catch reports it and returns false. Nothing is saved to the database here.
        /// </summary>
        public bool SalvaImpostazioniIniziali(string cartellaRoot, string cartellaBaseFileIndicizzati, string cartellaAggiornamenti)
        {
            try
            {
                if (cartellaRoot.Trim() != "")
                {
                    // Controllo che la cartella root esista 
                    if (ClsGestoreFiles.EsistenzaCartella(cartellaRoot))
                    {
                        //creo i sottoamcrtelle se non esistono
                        if (!ClsGestoreFiles.EsistenzaCartella(cartellaRoot + "\\" + CARTELLA_SORGENTI))
                        {
                            bool res = false;
                            ClsGestoreFiles.CreaCartellaSeInesistente(cartellaRoot, CARTELLA_SORGENTI, res);                            
                        }

                        if (!ClsGestoreFiles.EsistenzaCartella(cartellaRoot + "\\" + CARTELLA_SCOLLEGATI))
                        {
                            bool res = false;
                            ClsGestoreFiles.CreaCartellaSeInesistente(cartellaRoot, CARTELLA_SCOLLEGATI, res);
                        }

                        if (!ClsGestoreFiles.EsistenzaCartella(cartellaRoot + "\\" + CARTELLA_REINDICIZZATI))
                        {
                            bool res = false;
                            ClsGestoreFiles.CreaCartellaSeInesistente(cartellaRoot, CARTELLA_REINDICIZZATI, res);
                        }

                        if (!ClsGestoreFiles.EsistenzaCartella(cartellaRoot + "\\" + CARTELLA_MODIFICATI))
                        {
                            bool res = false;
                            ClsGestoreFiles.CreaCartellaSeInesistente(cartellaRoot, CARTELLA_MODIFICATI, res);
                        }                        
                    }
                    else
                    {
                        // A missing root is reported with a free-text message. Execution then
                        // continues to the other two folder checks, and the method can still
                        // return true.
                        ClsException.GestException("La cartella " + cartellaRoot + " è inesistente", enumErrorType.ERRORE, "SalvaImpostazioniIniziali");
                    }
                }

                // The indexed-files folder only has to exist. It is not required to be empty,
                // unlike the updates folder.
                if (cartellaBaseFileIndicizzati.Trim() != "")
                {
					// Controllo che la cartella  esista 
					if (!ClsGestoreFiles.EsistenzaCartella(cartellaBaseFileIndicizzati))
					{
						ClsException.GestException(enumErrore.ERR_1368, enumErrorType.ERRORE , cartellaBaseFileIndicizzati);
						return false;
					}
				}

				// The updates folder is checked for existence first and for emptiness second. The
				// first failure returns false before anything is written.
				if (cartellaAggiornamenti.Trim() != "")
				{
					// Controllo che la cartella  esista 
					if (!ClsGestoreFiles.EsistenzaCartella(cartellaAggiornamenti))
					{
						ClsException.GestException(enumErrore.ERR_1567, enumErrorType.ERRORE, cartellaAggiornamenti);
						return false;
					}

					//Controllo che la cartella sia vuota
					if (!ClsGestoreFiles.IsCartellaVuota(cartellaAggiornamenti))
					{						
						// The emptiness check runs before ScriviNuovoFileAggNumber writes into
						// this same folder, so the new file cannot make its own check fail.
						ClsException.GestException(enumErrore.ERR_2124, enumErrorType.ERRORE, cartellaAggiornamenti);
						return false;
					}
                    // Creo il file di numero aggiornamento
                    ClsFramework.ScriviNuovoFileAggNumber(cartellaAggiornamenti);
                }
                return true;
                
            
                
                
            }
            catch (Exception ex)
            {
                // Any exception, including a NullReferenceException from Trim on a null argument,
                // is reported with its full text and turned into false.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SalvaImpostazioniIniziali");
                return false;
            }
        }

        /// <summary>
        /// Checks six folders given one by one, skipping blank ones, and saves them only when every
        /// non-blank one passes. The four working folders go to the Admin user record. The updates
        /// folder and the indexed-files path go to the first Parametri record. Unlike the root
        /// overload, it creates no folders and writes no update-number file.
        /// </summary>
        public bool SalvaImpostazioniIniziali(string cartellaSorgenti, string cartellaScollegati, string cartellaReindicizzati,
                                                string cartellaModificati, string cartellaBaseFileIndicizzati, string cartellaAggiornamenti)
        {
            try
            {
				// The checks stop at the first missing folder, so later folders are not examined.
				// Each folder has its own error code, which tells the user which path failed.
				if (cartellaSorgenti.Trim() != "")
				{
					// Controllo che la cartella esista
					if (!ClsGestoreFiles.EsistenzaCartella(cartellaSorgenti))
					{						
						ClsException.GestException(enumErrore.ERR_1940, enumErrorType.ERRORE , cartellaSorgenti);
						return false;
					}
				}
				if (cartellaScollegati.Trim() != "")
                {
					// Controllo che la cartella esista
					if (!ClsGestoreFiles.EsistenzaCartella(cartellaScollegati))
					{
						ClsException.GestException(enumErrore.ERR_698, enumErrorType.ERRORE , cartellaScollegati);
						return false;
					}
				}

				if (cartellaReindicizzati.Trim() != "")
                {
					// Controllo che la cartella esista
					if (!ClsGestoreFiles.EsistenzaCartella(cartellaReindicizzati))
					{						
						ClsException.GestException(enumErrore.ERR_2627, enumErrorType.ERRORE , cartellaReindicizzati);
						return false;
					}
				}

				if (cartellaModificati.Trim() != "")
                {
					// Controllo che la cartella esista
					if (!ClsGestoreFiles.EsistenzaCartella(cartellaModificati))
					{						
						ClsException.GestException(enumErrore.ERR_671, enumErrorType.ERRORE , cartellaModificati);
						return false;
					}
				}
                if (cartellaBaseFileIndicizzati.Trim() != "")
                {
					// Controllo che la cartella  esista 
					if (!ClsGestoreFiles.EsistenzaCartella(cartellaBaseFileIndicizzati))
					{
						ClsException.GestException(enumErrore.ERR_1368 , enumErrorType.ERRORE, cartellaBaseFileIndicizzati);
						return false;
					}
				}

				if (cartellaAggiornamenti.Trim() != "")
				{
					// Controllo che la cartella  esista 
					if (!ClsGestoreFiles.EsistenzaCartella(cartellaAggiornamenti))
					{						
						ClsException.GestException(enumErrore.ERR_1567, enumErrorType.ERRORE, cartellaAggiornamenti);
						return false;
					}

					//Controllo che la cartella sia vuota
					if (!ClsGestoreFiles.IsCartellaVuota(cartellaAggiornamenti))
					{						
						ClsException.GestException(enumErrore.ERR_2124, enumErrorType.ERRORE, cartellaAggiornamenti);
						return false;
					}
				}

				// Settings live on the user record with key Admin. If that record is absent,
				// BF_NOAUTO is reported and nothing is written, not even the Parametri fields.
				Utenti ut = Utenti.GetByPk("Admin");
                if (ut == null)
                {
					ClsException.GestException(enumErrore.BF_NOAUTO, enumErrorType.ERRORE);
                    return false;
                }

                // Assignment does not depend on the earlier blank test, so a folder skipped as
                // blank is stored as an empty or whitespace string.
                ut.CartellaSorgente = cartellaSorgenti;
                ut.CartellaScollegati = cartellaScollegati;
                ut.CartellaReindicizzati = cartellaReindicizzati;
                ut.CartellaModificati = cartellaModificati;

                // Update takes the output string by reference, and it starts empty here.
                string output = "";
                ut.Update(ref output);

                // Only the first record in the Parametri collection is changed. With no records
                // the two paths are not stored anywhere, yet the method still returns true.
                Parametri_Collection coll =  Parametri.GetAllCollection();
                if (coll.Count > 0)
                {
                    coll[0].CartellaAggiornamenti = cartellaAggiornamenti;
                    coll[0].PathBaseFileIndicizzati = cartellaBaseFileIndicizzati;
                    coll[0].Update();
                }

                return true;


               
            }
            catch (Exception ex)
            {
                // Exceptions from the database updates end here as well, and any changes already
                // saved by the user update stay in place.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SalvaImpostazioniIniziali");
                return false;
            }
        }

        /// <summary>
        /// Stores the working-folder paths derived from a root, without checking that any folder
        /// exists. The root overload of SalvaImpostazioniIniziali is the one that creates these
        /// folders. It also writes the updates and indexed-files paths to the first Parametri
        /// record.
        /// </summary>
        public bool SalvaImpostazioniInizialiCartelleDb(string cartellaRoot, string cartellaBaseFileIndicizzati, string cartellaAggiornamenti)
        {
            try
            {                
                Utenti ut = Utenti.GetByPk("Admin");
                if (ut == null)
                {
                    ClsException.GestException(enumErrore.BF_NOAUTO, enumErrorType.ERRORE);
                    return false;
                }

                // Example: a root of D:\Dati gives D:\Dati\Sorgente, D:\Dati\Scollegati,
                // D:\Dati\Reindicizzati and D:\Dati\Modificati. A root ending in a backslash gives
                // a doubled separator.
                ut.CartellaSorgente = cartellaRoot + "\\" + CARTELLA_SORGENTI ;
                ut.CartellaScollegati = cartellaRoot + "\\" + CARTELLA_SCOLLEGATI ;
                ut.CartellaReindicizzati = cartellaRoot + "\\" + CARTELLA_REINDICIZZATI ;
                ut.CartellaModificati = cartellaRoot + "\\" + CARTELLA_MODIFICATI ;

                string output = "";
                ut.Update(ref output);

                Parametri_Collection coll = Parametri.GetAllCollection();
                if (coll.Count > 0)
                {
                    coll[0].CartellaAggiornamenti = cartellaAggiornamenti;
                    // This overload also switches automatic updates on by writing "S", which the
                    // six-argument overload does not do.
                    coll[0].AggiornamentiAutomatici = "S";
                    coll[0].PathBaseFileIndicizzati = cartellaBaseFileIndicizzati;
                    coll[0].Update();
                }

                return true;



            }
            catch (Exception ex)
            {
                // The catch does not return, so control falls through to the final return false.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SalvaImpostazioniInizialiCartelleDb");
            }
            return false;
        }

        /// <summary>
        /// Rebuilds every category on a given database. It validates the inputs and tests the
        /// connection. It then clears the previous in-memory connection string and sets the new
        /// parameters, in that order, before any query runs. It requires the database version to
        /// match the application version exactly and then saves each category again. It returns
        /// true once the rebuild loop has run, even if some categories failed; failures appear only
        /// in the summary message.
        /// </summary>
        public bool AggiornaCategorie(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            try
            {
                //controllo input
                if (nomeServer.Trim() == "")
                {
                    ClsException.GestException("Nome del Server obbligatorio.", enumErrorType.ERRORE, "AggiornaCategorie");
                    return false;
                }
                // A user name is required only when tipoDb is exactly "SQLSERVER". The comparison
                // is case-sensitive, so any other type string, such as one for integrated
                // security, may leave it empty.
                if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                {
                    ClsException.GestException("Nome utente obbligatorio.", enumErrorType.ERRORE, "AggiornaCategorie");
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsException.GestException("Nome database obbligatorio.", enumErrorType.ERRORE, "AggiornaCategorie");
                    return false;
                }

                //controllo connessione
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out bool isOk);
                // The connection result comes back only through isOk. A failed test returns before
                // the shared connection state is reset or replaced, so the previous connection
                // stays in use.
                if (!isOk)
                {
                    ClsException.GestException("Connessione al database non valida, controllare i parametri.", enumErrorType.ERRORE, "AggiornaCategorie");
                    return false;
                }

                //reset in memoria parametri di connessione precedenti
                global::TnetSql.ResetStringaConnessione();

                //setto in memoria i parametri per la connessione in uso
                ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);

                //controllo esistenza db e corrispondenza versione db con applicazione
                if (!ClsFramework.TrovaVersioneDatabase(out double curr_dbVer))
                {
                    // Returns false without a message of its own when TrovaVersioneDatabase
                    // reports failure.
                    return false;
                }

                // Compares doubles for exact equality. A database older than the application and
                // one newer than it are both refused with the same message.
                if (curr_dbVer != ClsFramework.Versione_Double())
                {
                    ClsException.GestException("Il database non è aggiornato alla versione 9.1.0" + System.Environment.NewLine +
                        " Aggiornare il database prima di aggiornare le categorie.",
                     enumErrorType.ERRORE, "AggiornaCategorie");
                    return false;
                }

                string strlistaAggiornate = string.Empty;
                string strlistaErrate = string.Empty;

                // The two lists start empty and collect one line per category. The summary is
                // shown inside AggiornaCategorieApriChiude, and the lists are not used here
                // afterwards.
                AggiornaCategorieApriChiude("AggiornaCategorie", ref strlistaAggiornate, ref strlistaErrate);

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaCategorie");
                return false;
            }
        }

        /// <summary>
        /// Follows the same validation, connection-switch and exact-version gate as
        /// AggiornaCategorie. It then rebuilds the base tables instead of the categories and
        /// returns true regardless of individual table failures.
        /// </summary>
        public bool AggiornaTabelleBase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            try
            {
                //controllo input
                if (nomeServer.Trim() == "")
                {
                    ClsException.GestException("Nome del Server obbligatorio.", enumErrorType.ERRORE, "AggiornaTabelleBase");
                    return false;
                }
                if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                {
                    ClsException.GestException("Nome utente obbligatorio.", enumErrorType.ERRORE, "AggiornaTabelleBase");
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsException.GestException("Nome database obbligatorio.", enumErrorType.ERRORE, "AggiornaTabelleBase");
                    return false;
                }

                //controllo connessione
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out bool isOk);
                if (!isOk)
                {
                    ClsException.GestException("Connessione al database non valida, controllare i parametri.", enumErrorType.ERRORE, "AggiornaTabelleBase");
                    return false;
                }

                //reset in memoria parametri di connessione precedenti
                global::TnetSql.ResetStringaConnessione();

                //setto in memoria i parametri per la connessione in uso
                ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);

                //controllo esistenza db e corrispondenza versione db con applicazione
                if (!ClsFramework.TrovaVersioneDatabase(out double curr_dbVer))
                {
                    return false;
                }
                if (curr_dbVer != ClsFramework.Versione_Double())
                {
                    ClsException.GestException("Il database non è aggiornato alla versione 9.1.0" + System.Environment.NewLine +
                        " Aggiornare il database prima di aggiornare le categorie.",
                     enumErrorType.ERRORE, "AggiornaTabelleBase");
                    return false;
                }

                string strlistaAggiornate = string.Empty;
                string strlistaErrate = string.Empty;

                // The caller's name is passed along, and the outcome of each table goes only into
                // the summary message shown at the end of AggiornaTabelleApriChiude.
                AggiornaTabelleApriChiude("AggiornaTabelleBase", ref strlistaAggiornate, ref strlistaErrate);

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaTabelleBase");
                return false;
            }
        }

        /// <summary>
        /// Converts char and varchar columns to their Unicode types on the named database after the
        /// usual input checks, connection test and connection switch. No version check is made, so
        /// it runs on a database of any version. The result is reported as a message listing what
        /// was converted.
        /// </summary>
        public bool ConversioneCharToNvarCharSuDatabase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            try
            {
                if (nomeServer.Trim() == "")
                {
                    ClsException.GestException("Nome del Server obbligatorio.", enumErrorType.ERRORE, "ConversioneCharToNvarCharSuDatabase");
                    return false;
                }
                if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                {
                    ClsException.GestException("Nome utente obbligatorio.", enumErrorType.ERRORE, "ConversioneCharToNvarCharSuDatabase");
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsException.GestException("Nome database obbligatorio.", enumErrorType.ERRORE, "ConversioneCharToNvarCharSuDatabase");
                    return false;
                }

                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out bool isOk);

                if (!isOk)
                {
                    ClsException.GestException("Connessione al database non valida, controllare i parametri.", enumErrorType.ERRORE, "ConversioneCharToNvarCharSuDatabase");
                    return false;
                }

                //reset in memoria parametri di connessione precedenti
                global::TnetSql.ResetStringaConnessione();
                // Lifts command timeouts in the shared TnetSql state before the conversion, which
                // can take minutes on a large database.
                global::TnetSql._bNoTimeOut = true;

                //setto in memoria i parametri per la connessione in uso
                ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);

                string listaConvertiti = "";

                // The database name given by the caller drives the conversion. listaConvertiti is
                // filled by reference and appended to the outcome message.
                bool res = ClsSecurityDB.EseguiConversioneCharToNvarCharSuDatabase(nomeDb, ref listaConvertiti);

                // Both outcomes are shown through GestException with type ERRORE. Only the text
                // tells success from failure.
                if (res)
                {
                    ClsException.GestException("Conversione effettuata." + System.Environment.NewLine + listaConvertiti, enumErrorType.ERRORE, "ConversioneCharToNvarCharSuDatabase");
                }
                else
                {
                    ClsException.GestException("Conversione non  effettuata." + System.Environment.NewLine + listaConvertiti, enumErrorType.ERRORE, "ConversioneCharToNvarCharSuDatabase");
                }

                return false;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ConversioneCharToNvarCharSuDatabase");
                return false;
            }
        }

        /// <summary>
        /// Interactive entry point. It forwards to the full overload with silent set to false, so
        /// inputs are validated, the connection is tested and switched, and the password-reset
        /// questions are asked.
        /// </summary>
        public bool AggiornaDatabase(bool bSimulazione, string nomeServer,
                                    string nomeDb, string utente, string pwd, string tipoDb, out decimal ver1,
                                    out decimal ver2, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            //chiamo la versione estesa di questo metodo, passando i parametri nel seguente ordine:
            //1) silent = false (cioè non workare in silent, quindi far visualizzare i messaggi come fa di default)
            //2) bSimulazione
            //3) nomeServer
            //4) nomeDb
            //5) utente
            //6) pwd
            //7) tipoDb
            //8) ver1
            //9) ver2
            //10) provenienza
            //11) RichiediCambioPassword
            bool silent = false;
            return AggiornaDatabase(silent, bSimulazione, nomeServer, nomeDb, utente, pwd, tipoDb, out ver1, out ver2, provenienza, ref RichiediCambioPassword);
        }

        /// <summary>
        /// Brings the connected database up to the application version and reports the stored
        /// version before (ver1) and after (ver2). With silent set, the input checks, connection
        /// test, connection switch and confirmation dialogs are all skipped, so the caller must
        /// already have set the connection. With bSimulazione set, the scripts run in simulation
        /// mode and the conversion, Admin login and rebuild steps are skipped.
        /// </summary>
        public bool AggiornaDatabase(bool silent, bool bSimulazione, string nomeServer,
                                    string nomeDb, string utente, string pwd, string tipoDb, out decimal ver1,
                                    out decimal ver2, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            // Both versions start at zero, so any early return, including one from the catch,
            // hands back 0 for both.
            ver1 = 0;
            ver2 = 0;

            try
            {
                // In silent mode nothing below is checked, and TnetSql._bNoTimeOut is not set at
                // this point.
                if (!silent)
                {
                    //controllo input
                    if (nomeServer.Trim() == "")
                    {
                        ClsException.GestException("Nome del Server obbligatorio.", enumErrorType.ERRORE, "AggiornaDatabase");
                        return false;
                    }
                    if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                    {
                        ClsException.GestException("Nome utente obbligatorio.", enumErrorType.ERRORE, "AggiornaDatabase");
                        return false;
                    }
                    if (nomeDb.Trim() == "")
                    {
                        ClsException.GestException("Nome database obbligatorio.", enumErrorType.ERRORE, "AggiornaDatabase");
                        return false;
                    }

                    //controllo connessione
                    BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out bool isOk);

                    if (!isOk)
                    {
                        ClsException.GestException("Connessione al database non valida, controllare i parametri.", enumErrorType.ERRORE, "AggiornaDatabase");
                        return false;
                    }

                    //reset in memoria parametri di connessione precedenti
                    global::TnetSql.ResetStringaConnessione();
                    // Timeouts are lifted for the long script run. Later exit paths after the
                    // scripts, and the dialog refusals, set the flag back to false.
                    global::TnetSql._bNoTimeOut = true;

                    //setto in memoria i parametri per la connessione in uso
                    ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);
                }

                //se i controlli sono andati bene, allora faccio partire l'aggiornamento (ovvero l'esecuzione di una serie di script .SQL presi da "Aggiornamento/DB")
                if (!ControlliIniziali(out var indicePartenza, out var indiceFine, out bool bResetPasswordUtenti, out bool bResetPasswordDBBus))
                {
                    // ControlliIniziali fails when an update file is missing, the version cannot
                    // be read, the database is at or above the application version, or no script
                    // range is found. Each case shows its own message.
                    return false;
                }

                // ver1 comes from ClsParametri.GetVersionedb as a decimal. The version checks
                // themselves use the double returned by TrovaVersioneDatabase.
                ver1 = ClsParametri.GetVersionedb();

                //dal db e lo confronto alla versione dei file di aggiornamento, in caso di versione superiore
                //allora l'utente può decidere di non aggiornare e fermare tutto
                double db = 0;
                // In simulation db stays 0. The conversion check that uses db runs only outside
                // simulation, so this 0 never triggers a conversion.
                if (!bSimulazione)
                {
                    // ControlliIniziali has already read the version successfully. This second
                    // read supplies the number used in the dialogs and in the conversion
                    // threshold.
                    ClsFramework.TrovaVersioneDatabase(out db);

                    if (!silent)
                    {
                        // Asked only when the version was below 40000. Answering No stops before
                        // any script runs and clears the timeout flag first.
                        if (bResetPasswordUtenti && ClsMessaggioCustom.showOptionSiNo(enumErrore.ERR_2081, new string[] { db.ToString(), ClsFramework.Versione_StringConPunto() }) == DialogResultBF.No)
                        {
                            global::TnetSql._bNoTimeOut = false;
                            return false;
                        }

                        // Asked only when the version was below 50000, so a database below 40000
                        // gets this question and the previous one.
                        if (bResetPasswordDBBus && ClsMessaggioCustom.showOptionSiNo(enumErrore.ERR_2770, new string[] { db.ToString(), ClsFramework.Versione_StringConPunto() }) == DialogResultBF.No)
                        {
                            global::TnetSql._bNoTimeOut = false;
                            return false;
                        }
                    }
                }

                // False means the script output text was not empty. The flag is cleared and no
                // conversion, login or rebuild follows.
                if (!LanciaScriptAggiornamento(indicePartenza, indiceFine, bSimulazione, bResetPasswordUtenti, bResetPasswordDBBus))
                {
                    global::TnetSql._bNoTimeOut = false;
                    return false;
                }                
                global::TnetSql._bNoTimeOut = false;

                if (!bSimulazione)
                {
                    #region Da 6.1.0, controllo se nella versione originaria(PRIMA dell'aggiornamento) era presente tra 6.10 e 6.10004
                    // Uses the version read before the scripts ran, so the decision reflects the
                    // original database. A database at 60004 is converted after the upgrade; one
                    // at 60100 is not.
                    if (db < 60100)
                    {
                        string listaConvertiti = "";
                        // Shown before the call because the conversion blocks until it finishes.
                        ClsException.GestException("Attenzione saranno convertiti i tipi dei campi del database da varchar in nvarchar. " +
                                                    System.Environment.NewLine +
                                                    "L'operazione potrà richiedere alcuni minuti. ", enumErrorType.ERRORE, "AggiornaDatabase");

                        bool res = ClsSecurityDB.EseguiConversioneCharToNvarCharSuDatabase(nomeDb, ref listaConvertiti);

                        if (res)
                        {
                            ClsException.GestException("Conversione effettuata." + System.Environment.NewLine + listaConvertiti, enumErrorType.ERRORE, "AggiornaDatabase");
                        }
                        else
                        {
                            ClsException.GestException("Conversione non  effettuata." + System.Environment.NewLine + listaConvertiti, enumErrorType.ERRORE, "AggiornaDatabase");
                        }
                    }

                    #endregion

                    string strListaAggiornate = string.Empty;
                    string strListaErrate = string.Empty;
                    // Categories and tables are rebuilt only after ImpostaDatiLogin succeeds for
                    // Admin with the given provenienza. RichiediCambioPassword is passed through
                    // by reference to the caller.
                    if (!ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, provenienza, ref RichiediCambioPassword))
                    {
                        ClsException.GestException("Aggiornamento categorie non possibile in automatico.", enumErrorType.ERRORE, "AggiornaDatabase");
                        return false;
                    }

                    AggiornaCategorieApriChiude("AggiornaDatabase", ref strListaAggiornate, ref strListaErrate);

                    // Clearing both lists keeps category lines out of the table summary that
                    // follows.
                    strListaAggiornate = string.Empty;
                    strListaErrate = string.Empty;
                    AggiornaTabelleApriChiude("AggiornaDatabase", ref strListaAggiornate, ref strListaErrate);
                    
                }

                // Read after all steps, so comparing ver1 and ver2 tells the caller whether the
                // stored version moved.
                ver2 = ClsParametri.GetVersionedb();

                return true;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaDatabase");
                return false;
            }
        }

        /// <summary>
        /// Runs the same validation, script and rebuild steps as the full AggiornaDatabase. It has
        /// no silent mode, no version outputs, no char-to-nvarchar conversion and no handling of
        /// the timeout flag.
        /// </summary>
        public bool AggiornaDatabaseOld(bool bSimulazione, string nomeServer,
                                    string nomeDb, string utente, string pwd, string tipoDb, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            try
            {
                //controllo input
                if (nomeServer.Trim() == "")
                {
                    ClsException.GestException("Nome del Server obbligatorio.", enumErrorType.ERRORE, "AggiornaDatabaseOld");
                    return false;
                }
                if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                {
                    ClsException.GestException("Nome utente obbligatorio.", enumErrorType.ERRORE, "AggiornaDatabaseOld");
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsException.GestException("Nome database obbligatorio.", enumErrorType.ERRORE, "AggiornaDatabaseOld");
                    return false;
                }

                //controllo connessione
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out bool isOk);

                if (!isOk)
                {
                    ClsException.GestException("Connessione al database non valida, controllare i parametri.", enumErrorType.ERRORE, "AggiornaDatabaseOld");
                    return false;
                }

                //reset in memoria parametri di connessione precedenti
                global::TnetSql.ResetStringaConnessione();

                //setto in memoria i parametri per la connessione in uso
                ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);


                //se i controlli sono andati bene, allora faccio partire l'aggiornamento (ovvero l'esecuzione di una serie di script .SQL presi da "Aggiornamento/DB")
                if (!ControlliIniziali(out var indicePartenza, out var indiceFine, out bool bResetPasswordUtenti, out bool bResetPasswordDBBus))
                {
                    return false;
                }

                //dal db e lo confronto alla versione dei file di aggiornamento, in caso di versione superiore
                //allora l'utente può decidere di non aggiornare e fermare tutto
                double db = 0;
                if (!bSimulazione)
                {
                    ClsFramework.TrovaVersioneDatabase(out db);

                    // Answering No here returns false before any script runs. There is no flag to
                    // clear in this method.
                    if (bResetPasswordUtenti && ClsMessaggioCustom.showOptionSiNo(enumErrore.ERR_2081, new string[] { db.ToString(), ClsFramework.Versione_StringConPunto() }) == DialogResultBF.No)
                        return false;

                    if (bResetPasswordDBBus && ClsMessaggioCustom.showOptionSiNo(enumErrore.ERR_2770, new string[] { db.ToString(), ClsFramework.Versione_StringConPunto() }) == DialogResultBF.No)
                        return false;

                }

                if (!LanciaScriptAggiornamento(indicePartenza, indiceFine, bSimulazione, bResetPasswordUtenti, bResetPasswordDBBus))
                {
                    return false;
                }

                if (!bSimulazione)
                {
                    string strListaAggiornate = string.Empty;
                    string strListaErrate = string.Empty;

                    if (!ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, provenienza, ref RichiediCambioPassword))
                    {
                        ClsException.GestException("Aggiornamento categorie non possibile in automatico.", enumErrorType.ERRORE, "AggiornaDatabaseOld");
                        return false;
                    }
                    AggiornaCategorieApriChiude("AggiornaDatabase", ref strListaAggiornate, ref strListaErrate);
                    AggiornaTabelleApriChiude("AggiornaDatabase", ref strListaAggiornate, ref strListaErrate);
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaDatabaseOld");
                return false;
            }
        }

        /// <summary>
        /// Loads every category header, builds a fresh ClsCategoria from each code and saves it
        /// back with NOPERAZIONE. Each outcome adds one line to the success or failure list. A
        /// failed load and a failed save produce the same "Non Aggiornata" line. If
        /// GetAllCollection returns null, no loop runs and no summary appears.
        /// </summary>
        private void AggiornaCategorieApriChiude(string Chiamante, ref string strlistaAggiornate, ref string strlistaErrate)
        {
            TestaCategoria_Collection testate = TestaCategoria.GetAllCollection();

            if (testate != null)
            {
                // Ciclo su tutte le categorie per aggiornarle
                foreach (TestaCategoria testa in testate)
                {
                    // A new instance per iteration means each save starts from an object loaded
                    // with only that category.
                    ClsCategoria cla_cat = new ClsCategoria(senderPerGestore);

                    if (cla_cat.ValorizzaClasseCategoriaByCodice(testa.Codice.Value))
                    {
                        if (cla_cat.SalvaCategoria(ClsStrutture.enumOperazione.NOPERAZIONE, true))
                        {
                            // Example line: "Categoria: Clienti  --> Aggiornata correttamente"
                            // followed by a newline. The lists grow by concatenation and go back
                            // to the caller through the ref parameters.
                            strlistaAggiornate = strlistaAggiornate + "Categoria: " + testa.Descrizione + "  --> Aggiornata correttamente" + System.Environment.NewLine;
                        }
                        else
                        {
                            strlistaErrate = strlistaErrate + "Categoria: " + testa.Descrizione + "  --> Non Aggiornata" + System.Environment.NewLine;
                        }
                    }
                    else
                    {
                        strlistaErrate = strlistaErrate + "Categoria: " + testa.Descrizione + "  --> Non Aggiornata" + System.Environment.NewLine;
                    }
                }

                // The summary is shown once, after all categories, with successes and failures
                // separated by dashed rules. It appears even when every category succeeded.
                ClsException.GestException("Riepilogo aggiornamento categorie: " + System.Environment.NewLine +
                    "------------------------------------------" + System.Environment.NewLine +
                    strlistaAggiornate + System.Environment.NewLine
                    + "------------------------------------------" + System.Environment.NewLine +
                    strlistaErrate, enumErrorType.ERRORE, "AggiornaCategorieApriChiude");
            }
        }

        /// <summary>
        /// Loads base-table headers ordered by Descrizione and rebuilds each one by calling
        /// ModificaTabellaBase on a ClsTabellaBase that holds all of that table's data. This is
        /// public, unlike the category counterpart. A null header collection skips both the loop
        /// and the summary.
        /// </summary>
        public void AggiornaTabelleApriChiude(string Chiamante, ref string strlistaAggiornate, ref string strlistaErrate)
        {
            TestaTabellaBase_Collection collTabelle = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");

            if (collTabelle != null)
            {
                ClsTabellaBase s = new ClsTabellaBase(null);
              
                foreach(TestaTabellaBase ut in collTabelle)
                {                    
                    // A fresh ClsTabellaBase per table keeps rows, rights and hidden rows from the
                    // previous table out of this one.
                    s = new ClsTabellaBase(null);

                    // CorpoTB is replaced by a new list before AddRange, so it holds only the
                    // non-system rows of this table's code.
                    s.CorpoTB = new List<CorpoTabellaBase>();
                    s.TestataTB = ut;
                    s.CorpoTB.AddRange(s.GetAllNoSistemaByCodice(ut.Codice.Value));
                    s.CorpoTBNonVisibili = s.GetNotVisibiliByCodice(ut.Codice.Value);
                    // Company rights are read for the current ClsFramework.CodiceDitta, so the
                    // result depends on the company active in the shared framework state.
                    s.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", ut.Codice.Value);
                    s.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", ut.Codice.Value);

                    // Success and failure lines follow the category format, with "Tabella:" and
                    // the header description.
                    if (s.ModificaTabellaBase())
                    {
                        strlistaAggiornate = strlistaAggiornate + "Tabella: " + ut.Descrizione + "  --> Aggiornata correttamente" + System.Environment.NewLine;
                    }
                    else
                    {
                        strlistaErrate = strlistaErrate + "Tabella: " + ut.Descrizione + "  --> Non Aggiornata" + System.Environment.NewLine;
                    }
                }

                // As with categories, a single summary closes the run, shown through GestException
                // with type ERRORE.
                ClsException.GestException("Riepilogo aggiornamento tabelle: " + System.Environment.NewLine +
                   "------------------------------------------" + System.Environment.NewLine +
                   strlistaAggiornate + System.Environment.NewLine
                   + "------------------------------------------" + System.Environment.NewLine +
                   strlistaErrate, enumErrorType.ERRORE, "AggiornaTabelleApriChiude");
            }
        }

        /// <summary>
        /// Collects the update files from indicePartenza to indiceFine inclusive and reads them as
        /// XML query lists. It queues any password-reset commands and passes everything to
        /// EseguiScriptSuDatabaseXML with the simulation flag. Success is judged only by the output
        /// text: empty means success. Example: indices 2 and 4 select three files, at positions 2,
        /// 3 and 4.
        /// </summary>
        private bool LanciaScriptAggiornamento(int indicePartenza, int indiceFine, bool bSimulazione, bool bResetPasswordUtenti, bool bResetPasswordDBBus)
        {
            int i;
            List<string> listaFile = new List<string>();

            // GetListaFiles is called again here, as in ControlliIniziali and
            // TrovaPosizioneFilePartenzaEFine. The indices chosen there are meaningful only if the
            // list comes back in the same order each time.
            List<Utility.FilesAggDB> lista = Utility.FilesAggDB.GetListaFiles();

            string pathFile;

            // Both bounds are inclusive. An index outside the list throws, which the calling
            // upgrade method's catch reports.
            for (i = indicePartenza; i <= indiceFine; i++)
            {
                // PATH_APPLICAZIONE is joined by plain concatenation, so it must already end with
                // a path separator.
                pathFile = ClsSecurityDB.PATH_APPLICAZIONE + lista[i].NomeFile;
                listaFile.Add(pathFile);
            }

            string[] filesAggiornamento = listaFile.ToArray();

            string Login;

            string output = string.Empty;

            List<Utility.queryXml> elencoScript = global::Lanveren.BusinessObject.Utilities.Utility.clsFile.ReadXml(filesAggiornamento);

            // Holds the extra commands that run together with the XML scripts in the single
            // EseguiScriptSuDatabaseXML call.
            global::TnetSqlCommandCollection queryCollection = new global::TnetSqlCommandCollection();

            if (bResetPasswordUtenti)
            {
                #region Pezza per far funzionare la Login con la nuova modalità di codifica delle password (utenti)

                // Every user returned by GetUtentiAggiornamento gets a password computed by
                // GetPasswordEncrypt with the login passed as both arguments.
                Utenti_Collection colUtenti = Utenti.GetUtentiAggiornamento();

                foreach (Utenti ut in colUtenti)
                {
                    Login = ut.Login;
                    ut.Password = ClsCrypt.GetPasswordEncrypt(Login, Login);

                    // The command is only queued here. Nothing reaches the database until the
                    // scripts are executed below.
                    System.Data.SqlClient.SqlCommand sqcmd = ut.GetUpdateCommandAggiornaPwd();
                    queryCollection.AddCommand(sqcmd);

                }

                // Scheduled-job entries get the same treatment as users, with their own login as
                // both arguments.
                DIFF_Schedulazione_Collection colSchedulazione = DIFF_Schedulazione.GetUtentiAggiornamento();

                foreach (DIFF_Schedulazione sch in colSchedulazione)
                {
                    Login = sch.Login;
                    sch.Password = ClsCrypt.GetPasswordEncrypt(Login, Login);

                    SqlCommand sqlcmd = sch.GetUpdateCommandAggiornaPwd();
                    queryCollection.AddCommand(sqlcmd);

                }

                #endregion Pezza per far funzionare la Login con la nuova modalità di codifica delle password (utenti)
            }

            if (bResetPasswordDBBus)
            {
                #region Pezza per far funzionare la Login con la nuova modalità di codifica delle password (dbbus)

                // Every connection returned for the update gets a password computed from two empty
                // strings and fixed TipoArcProc and DbBusiness values.
                BUS_Connessioni_Collection colDBBus = BUS_Connessioni.GetBUS_ConnessioniAggiornamento();

                foreach (BUS_Connessioni con in colDBBus)
                {
                    con.Password = ClsCrypt.GetPasswordEncrypt("", "");
                    con.TipoArcProc = "N";
                    con.DbBusiness = "S";
                    // A null or whitespace database type becomes "SQLSERVER". Any non-blank value
                    // is kept as it is.
                    if (con.TipoDatabase == null || con.TipoDatabase.Trim() == "")
                        con.TipoDatabase = "SQLSERVER";

                    System.Data.SqlClient.SqlCommand sqcmd = con.GetUpdateCommandAggiornaPwd();
                    queryCollection.AddCommand(sqcmd);
                }

                #endregion Pezza per far funzionare la Login con la nuova modalità di codifica delle password (dbbus)
            }

            // Scripts and queued commands are handed over together. output is filled by reference,
            // and an empty string is read below as no error.
            ClsSecurityDB.EseguiScriptSuDatabaseXML(elencoScript, queryCollection, bSimulazione, ref output);

            bool bOk = true;

            // The branches differ only in wording: simulation reports whether errors were found,
            // while a real run reports a completed or cancelled conversion.
            if (bSimulazione)
            {
                if (output == string.Empty)
                {
                    ClsException.GestException("La simulazione aggiornamento non ha rilevato errori.", enumErrorType.ERRORE, "LanciaScriptAggiornamento");
                    bOk = true;
                }
                else
                {
                    ClsException.GestException("La simulazione aggiornamento ha restituito il seguente errore: " + output, enumErrorType.ERRORE, "LanciaScriptAggiornamento");
                    bOk = false;
                }
            }
            else
            {
                if (output == string.Empty)
                {
                    ClsException.GestException("Conversione database correttamente effettuata!", enumErrorType.ERRORE, "LanciaScriptAggiornamento");
                    bOk = true;
                }
                else
                {
                    ClsException.GestException("Conversione database annullata, errore: " + output, enumErrorType.ERRORE, "LanciaScriptAggiornamento");
                    bOk = false;
                }
            }
            return bOk;
        }

        /// <summary>
        /// Decides whether an upgrade can run and which script range it covers. The outputs start
        /// at 0, 0, false and false, so a caller that checks the return value never uses partial
        /// results. The steps are: all update files present, database version readable, version
        /// strictly below the application version, and a non-empty script range.
        /// </summary>
        private bool ControlliIniziali(out int indicePartenza, out int indiceFine, out bool bResetPasswordUtenti, out bool bResetPasswordDBBus)
        {
            indicePartenza = 0;
            indiceFine = 0;
            bResetPasswordUtenti = false;
            bResetPasswordDBBus = false;

            try
            {
                if (!EsistenzaFilesAggiornamento(false))
                {
                    return false;
                }

                if (!ClsFramework.TrovaVersioneDatabase(out double versioneDatabase))
                {
                    return false;
                }

                // Exact comparison of doubles. Greater means the database is newer than the
                // application and is refused. Equal means there is nothing to do.
                if (versioneDatabase > ClsFramework.Versione_Double())
                {
                    ClsException.GestException("Il database è di una versione superiore rispetto alla versione d'aggiornamento!", enumErrorType.ERRORE, "ControlliIniziali");
                    return false;
                }
                else if (versioneDatabase == ClsFramework.Versione_Double())
                {
                    ClsException.GestException("Il database è già aggiornato alla versione 9.1.0", enumErrorType.ERRORE, "ControlliIniziali");
                    return false;
                }
                else
                {
                    #region controllo se chiedere cambio password a tutti gli utenti del sistema
                    // Example: version 35000 sets both reset flags, 45000 sets only the connection
                    // flag, and 55000 sets neither.
                    if (versioneDatabase < 40000)
                    {
                        bResetPasswordUtenti = true;
                    }
                    if (versioneDatabase < 50000)
                    {
                        bResetPasswordDBBus = true;
                    }
                    #endregion
                }


                // The range depends on the database version just read. The application version
                // bounds it from above inside TrovaPosizioneFilePartenzaEFine.
                if (!TrovaPosizioneFilePartenzaEFine(versioneDatabase, out var posizPartenza, out var posizFine))
                {
                    return false;
                }

                indicePartenza = posizPartenza;
                indiceFine = posizFine;

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControlliIniziali");
                return false;
            }
        }

        /// <summary>
        /// Checks every file in the update list, not only the range about to run, so one missing
        /// file blocks any upgrade. bImpersonator is passed straight to EsistenzaFile, and
        /// ControlliIniziali passes false.
        /// </summary>
        private bool EsistenzaFilesAggiornamento(bool bImpersonator)
        {
            try
            {
                List<Utility.FilesAggDB> lista = Utility.FilesAggDB.GetListaFiles();

                string listaFileNonTrovati = string.Empty;

                foreach (Utility.FilesAggDB item in lista)
                {
                    string pathFile = ClsSecurityDB.PATH_APPLICAZIONE + item.NomeFile;
                    if (!ClsGestoreFiles.EsistenzaFile(pathFile, bImpersonator))
                    {
                        // Missing paths are collected rather than stopping at the first one, so a
                        // single message lists them all, one per line.
                        listaFileNonTrovati = listaFileNonTrovati + pathFile + System.Environment.NewLine;
                    }
                }

                if (listaFileNonTrovati != string.Empty)
                {
                    ClsException.GestException("E' stata rilevata la mancanza dei " +
                                                             "seguenti file(s) d'aggiornamento: " + listaFileNonTrovati +
                                                             " Aggiornamento non effettuabile!", enumErrorType.ERRORE, "EsistenzaFilesAggiornamento");
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EsistenzaFilesAggiornamento");
                return false;
            }
        }

        /// <summary>
        /// Finds the script range for an upgrade. The start is the first index whose version is
        /// above the database version. The end is the last index whose version is at or below the
        /// application version. Example: versions 100, 200, 300, 400 with database 150 and
        /// application 300 give start 1 and end 2. The result is correct only if the list is sorted
        /// by ascending version.
        /// </summary>
        private bool TrovaPosizioneFilePartenzaEFine(double versioneDatabase, out int posizionePartenza, out int posizioneFine)
        {
            posizionePartenza = -1;
            posizioneFine = -1;

            try
            {
                List<Utility.FilesAggDB> lista = Utility.FilesAggDB.GetListaFiles();

                int i = 0;

                foreach (Utility.FilesAggDB file in lista)
                {
                    // The -1 guard keeps the first match. Later entries above the database version
                    // do not move the start.
                    if (file.VersioneDouble > versioneDatabase && posizionePartenza == -1)
                    {
                        posizionePartenza = i;
                    }

                    // There is no break, so the end keeps moving to each later entry that is still
                    // within the application version.
                    if (file.VersioneDouble <= ClsFramework.Versione_Double())
                    {
                        posizioneFine = i;
                    }
                    i++;
                }

                // Example: if every file is at or below the database version, the start stays -1
                // and this message is shown.
                if (posizionePartenza == -1 || posizioneFine == -1)
                {
                    ClsException.GestException("Non sono stati trovati aggiornamenti per il database corrente!", enumErrorType.ERRORE, "TrovaPosizioneFilePartenzaEFine");
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "TrovaPosizioneFilePartenzaEFine");
                return false;
            }
        }

        /// <summary>
        /// Convenience overload that shows the success message and passes true for
        /// bMemorizzafileIni to ClsSecurityDB.
        /// </summary>
        public bool CreaNuovoDatabase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            //chiamo la versione estesa di questo metodo, passando i parametri nel seguente ordine:
            //1) nomeServer
            //2) nomeDb
            //3) utente
            //4) pwd
            //5) tipoDb
            //6) bVisualizzaMessaggio = true (cioè visualizzi il messaggio di correttamente creato, se è andato a buon fine)
            //7) bMemorizzafileIni = true (cioè viene memorizzato il file AccessoDb.ini come da sempre ha fatto
            return CreaNuovoDatabase(nomeServer, nomeDb, utente, pwd, tipoDb, true, true);
        }
        /// <summary>
        /// Creates a database and builds its tables from a fixed SQL script in the application
        /// folder. User is required unless tipoDb is "SQLSERVER_INTSEC", which differs from the
        /// other methods that require it only for "SQLSERVER". The steps run in order: input
        /// checks, script file present, name not already reachable, database creation, script
        /// execution. The first failure returns false.
        /// </summary>
        public bool CreaNuovoDatabase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb, bool bVisualizzaMessaggio, bool bMemorizzafileIni)
        {
            try
            {
                //controllo i dati d'ingresso
                if (nomeServer.Trim() == "")
                {
                    ClsException.GestException("Nome del Server obbligatorio", enumErrorType.ERRORE, "CreaNuovoDatabase");
                    return false;
                }
                if (utente.Trim() == "" && tipoDb != "SQLSERVER_INTSEC")
                {
                    ClsException.GestException("Nome utente obbligatorio", enumErrorType.ERRORE, "CreaNuovoDatabase");
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsException.GestException("Nome database obbligatorio", enumErrorType.ERRORE, "CreaNuovoDatabase");
                    return false;
                }

                // The script file is checked before the server is touched, so a missing file
                // leaves the server unchanged.
                string pathfile = ClsFramework.PathApplicazione + "Crea database BusinessFile9_1_0.SQL";

                if (!ClsGestoreFiles.EsistenzaFile(pathfile))
                {
                    ClsException.GestException("Il file degli script " + pathfile + " non è stato trovato",Utility.enumErrorType.ERRORE, "CreaNuovoDatabase");
                    return false;
                }

                //controllo se un database con lo stesso nome è già presente nel server indicato
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out bool isConnect);
                // A successful connection is taken as proof that the name is in use. Any failed
                // connection, not only one to a missing database, lets creation go ahead.
                if (isConnect)
                {
                    ClsException.GestException("Un database con il nome " + nomeDb + " risulta già presente nel server selezionato", enumErrorType.ERRORE, "CreaNuovoDatabase");
                    return false;
                }

                //creo il nuovo database
                if (!ClsSecurityDB.CreaNuovoDatabase(nomeServer, nomeDb, utente, pwd, tipoDb, bMemorizzafileIni, out var errore))
                {
                        // errore is filled by the out parameter of CreaNuovoDatabase and reused
                        // for the script step below.
                        ClsException.GestException(errore, enumErrorType.ERRORE, "CreaNuovoDatabase");
                    return false;
                }

                //eseguo il file degli script per la costruzione delle tabelle
                if (!ClsSecurityDB.EseguiScriptSuDatabase(nomeServer, nomeDb, utente, pwd, tipoDb, pathfile, bMemorizzafileIni, out errore))
                {
                   ClsException.GestException(errore, enumErrorType.ERRORE, "CreaNuovoDatabase");
                    return false;
                }

                // Without this flag the caller gets only the true return value, with no message
                // shown.
                if (bVisualizzaMessaggio)
                {
                    ClsException.GestException("Il database è stato creato correttamente", enumErrorType.ERRORE, "CreaNuovoDatabase");
                }
                return true;
            }

            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CreaNuovoDatabase");
                return false;
            }
        }

        /// <summary>
        /// Thin wrapper over ClsSecurityDB.SetDbBackUp that reports exceptions instead of throwing
        /// them. BackupDb calls it after TnetSql.ResetConnessioneBackUp and before opening a
        /// connection on TnetSql._strConnBackUp.
        /// </summary>
        public void SetDbBackUp(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            try
            {
                ClsSecurityDB.SetDbBackUp(nomeServer, nomeDb, utente, pwd, tipoDb);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetDbBackUp");
            }

        }

        /// <summary>
        /// Wrapper over ClsSecurityDB.ResetDbBackUp. Any exception is reported through
        /// GestException and not rethrown.
        /// </summary>
        public void ResetDbBackUp()
        {
            try
            {
                ClsSecurityDB.ResetDbBackUp();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ResetDbBackUp");
            }

        }

        /// <summary>
        /// Esegue il back up del database, la directory di backup è ricavata a partire dalla
        /// configurazione del SQL Server indicato in AccessoDb.ini
        /// </summary>
        /// <param name="err">in caso di errore viene indicata nella stringa</param>
        /// <returns><code>true</code> se il back up è stato completato, <code>false</code>in caso di errore</returns>
        public static bool BackupDb(out string err) {
            // err stays null on success and holds a message or the exception text on every false
            // return.
            err = null;
            // The date stamp is taken once at the start, so the file name uses the day the method
            // was entered.
            string baseDateBck = DateTime.Now.ToString("yyyy-MM-dd");
            try {
                if (ClsFramework.GetParametriConnectionString(out string tipoServer, out string nomeServer, out string nomeDB, out string username, out string pwd)
                    && String.IsNullOrEmpty(tipoServer) && String.IsNullOrEmpty(nomeServer) && String.IsNullOrEmpty(nomeDB) && String.IsNullOrEmpty(username) && String.IsNullOrEmpty(pwd)) {
                    err = "Impossibile leggere i parametri del file AccessoDb.ini";
                    return false;
                }

                // Tests the parameters read from the connection settings before any backup work
                // begins.
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDB, username, pwd, tipoServer, out bool isconnect);
                if (!isconnect) {
                    err = "Test di connessione al database fallito! Controllare i parametri del file AccessoDb.ini";
                    return false;
                }

                // The backup connection is reset and timeouts are lifted before the long BACKUP
                // command.
                global::TnetSql.ResetConnessioneBackUp();
                global::TnetSql._bNoTimeOut = true;
                // The using block requires Cls_Base to be disposable. The instance exists only to
                // call SetDbBackUp and is disposed when the block ends.
                using (ClsGestioneDB db = new ClsGestioneDB()){
                    db.SetDbBackUp(nomeServer, nomeDB, username, pwd, tipoServer);
                    using (SqlConnection conn = new SqlConnection(TnetSql._strConnBackUp)) {
                        using (SqlCommand cmd = new SqlCommand()) {
                            string backupPath = null;

                            // xp_instance_regread reads the instance's BackupDirectory registry
                            // value. Its single row carries the value name first and the data
                            // second.
                            cmd.CommandText = @"EXEC  master.dbo.xp_instance_regread  N'HKEY_LOCAL_MACHINE', N'Software\Microsoft\MSSQLServer\MSSQLServer',N'BackupDirectory'";
                            cmd.CommandType = System.Data.CommandType.Text;
                            cmd.Connection = conn;
                            conn.Open();

                            // The reader is closed explicitly before cmd2 runs, because a
                            // SqlConnection without MARS allows only one open reader at a time.
                            SqlDataReader reader = cmd.ExecuteReader();
                            reader.Read();
                            // Index 1 takes the directory from the second column. If no row comes
                            // back, GetString throws and the catch turns the exception text into
                            // err.
                            backupPath = reader.GetString(1);
                            reader.Close();
                            if (backupPath != null) {
                                // Example: directory X:\Backup and database Prova give
                                // X:\Backup\Prova-yyyy-MM-dd.bak, with the stamp taken at the
                                // start. A second backup on the same day targets the same file,
                                // which BACKUP DATABASE without INIT appends to.
                                string fileNameBackup = backupPath + "\\" + String.Format("{0}-{1}.bak", nomeDB, baseDateBck);
                                // Database name and file path go in as parameters, which BACKUP
                                // DATABASE accepts as variables.
                                using (SqlCommand cmd2 = new SqlCommand("BACKUP DATABASE @nomeDb TO DISK = @fileBackup", conn)) {
                                    cmd2.Parameters.AddWithValue("@nomeDb", nomeDB);
                                    cmd2.Parameters.AddWithValue("@fileBackup", fileNameBackup);
                                    cmd2.ExecuteNonQuery();
                                    // Returning from inside the using blocks still disposes the
                                    // command, the connection and the helper instance.
                                    return true;
                                }

                            } else {
                                err = String.Format("Non è stato possibile recuperare il percorso di Backup del server MSSQL {0}", nomeServer);
                            }
                        }
                    }
                }
            } catch (Exception ex) {
                // Any failure, including an SQL error raised by BACKUP, ends here with the full
                // exception text.
                err = ex.ToString();
            }
            // Reached after a failed step, when no backup directory was found, or after an
            // exception.
            return false;
        }

    }
}

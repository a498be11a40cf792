/*
 * ClsRecent stores per-user remembered values in two tables. Recent is keyed by user and code and
 * holds one string; RecentValore is keyed by user, parent object name and object name. Multi-part
 * Recent values are joined with C_SEPARATORE: SetRecent writes a form's size and optional position
 * as "width#height" or "width#height#x#y", and GetRecent splits them back through
 * SpacchettaValoreRecent. AggiornaRecent and AggiornaRecentValore first require the user to exist
 * in Utenti, then update the existing row or insert a new one. Failures are logged through
 * ClsException and reported as false, null or 0 instead of being thrown.
 */
using System;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsRecent:Cls_Base
    {
        #region COSTANTI
        private const string NomeClasse = "ClsRecent";
        #endregion 
        #region COSTANTI
        /// <summary>
        /// Separatore ad usarsi in caso di più valori
        /// </summary>
        public const string C_SEPARATORE = "#";
        #endregion
        #region Fields

        /// <summary>
        /// Static, so one value is shared by every ClsRecent instance.
        /// </summary>
        public static object senderStatico = null;

        /// <summary>
        /// Utente is not filled when a record is read back through GetRecentGestitiByDB, so objects
        /// returned by GetByPK carry a null Utente.
        /// </summary>
        String utente;
        String codice;
        String valore;

       
        #endregion 

        #region Constructors

        public ClsRecent()
            : base()
        {
         
        }
        
        public ClsRecent(object sender) : base(sender)
        {
        }

        #endregion //Constructors

        #region Properties

        public String Utente
        {
            get
            {
                return this.utente;
            }
            set
            {
                this.utente = value;
            }
        }

        public String Codice
        {
            get
            {
                return this.codice;
            }
            set
            {
                this.codice = value;
            }
        }

        public String Valore
        {
            get
            {
                return this.valore;
            }
            set
            {
                this.valore = value;
            }
        }

        #endregion //Properties

        //*** BUSINESS
        #region recent generico
        /// <summary>
        /// RECUPERA IL RECENT RICHIESTO
        /// </summary>
        /// <param name="strUtente">UTENTE</param>
        /// <param name="strCodice">CODICE RECENT</param>
        /// <returns></returns>
        public ClsRecent RecuperaRecent(string strUtente, string strCodice)
        {
            try
            {
                ClsRecent recent = new ClsRecent();

                // A throwaway instance is used only to reach GetByPK. The result is null both for
                // a missing row and after a logged exception.
                recent = recent.GetByPK(strUtente, strCodice);

                if (recent != null)
                    return recent;
                else
                    return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "RecuperaRecent");
                return null;
            }
        }
        /// <summary>
        /// RECUPERA IL RECENT RICHIESTO
        /// </summary>
        /// <param name="strCodice">CODICE RECENT</param>
        /// <returns></returns>
        public ClsRecent RecuperaRecentLogin(string strCodice)
        {
            try
            {
                ClsRecent recent = new ClsRecent();

                // The lookup uses the code alone; which row comes back is decided by
                // Recent.GetByPkLogin.
                recent = recent.GetByPKLogin( strCodice);

                if (recent != null)
                    return recent;
                else
                    return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "RecuperaRecentLogin");
                return null;
            }
        }

        /// <summary>
        /// AGGIORNA IL RECENT DELL'UTENTE RICHIESTO
        /// </summary>
        /// <param name="strUtente">UTENTE</param>
        /// <param name="strCodice">CODICE RECENT</param>
        /// <param name="strValore">VALORE RECENT</param>
        /// <returns></returns>
        public bool AggiornaRecent(string strUtente, string strCodice, string strValore)
        {            
            try
            {  
                //***CONTROLLO CHE L'UTENTE E ESISTENTE (TABELLA UTENTI)
                if (Lanveren.Model.DB.Utenti.GetByPk(strUtente) == null)
                {
                    return false;
                }
                
                

                // Read-then-write in two calls: update Valore when the row exists, otherwise
                // insert a new row with all three fields.
                Lanveren.Model.DB.Recent rct = Lanveren.Model.DB.Recent.GetByPk(strUtente, strCodice);

                if (rct != null)
                {
                    rct.Valore = strValore;

                    rct.Update();
                }
                else
                {
                    rct = new Lanveren.Model.DB.Recent();

                    rct.Utente = strUtente;
                    rct.Codice = strCodice;
                    rct.Valore = strValore;

                    rct.Insert();
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaRecent");
            }

            return false;
        }
        #endregion
        #region Recent valore

        public bool AggiornaRecentValore(string login, string nomeOggettoPadre, string nomeOggetto, string valore)
        {
            try
            {  
                //***CONTROLLO CHE L'UTENTE E ESISTENTE (TABELLA UTENTI)
                if (Lanveren.Model.DB.Utenti.GetByPk(login) == null)
                {
                    return false;
                }
                
                

                Lanveren.Model.DB.RecentValore recentValore = Lanveren.Model.DB.RecentValore.GetByPk(login, nomeOggettoPadre, nomeOggetto);

                if (recentValore != null)
                {
                    recentValore.Valore = valore;

                    recentValore.Update();
                }
                else
                {
                    recentValore = new Lanveren.Model.DB.RecentValore();

                    recentValore.Utente = login;
                    recentValore.NomeOggettoPadre = nomeOggettoPadre;
                    recentValore.NomeOggetto = nomeOggetto;
                    recentValore.Valore = valore;

                    recentValore.Insert();
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaRecentValore");
            }

            return false;
        }
        #endregion Recent valore
        #region Metodi

        /// <summary>
        /// Splitta il valore del recent nei vari campi
        /// </summary>
        /// <param name="recent"></param>
        /// <returns></returns>
        public String[] SpacchettaValoreRecent(ClsRecent recent)
        {
            // Splits on "#". Example: "800#600#10#20" gives {"800", "600", "10", "20"}. A null
            // Valore throws, and there is no catch here.
            return recent.Valore.Split(C_SEPARATORE.ToCharArray());
        }
        #endregion Metodi


        public ClsRecent GetByPK(Object utente, Object codice)
        {
            try
            {
                // Returns a copy without Utente, or null when no row matches or the lookup throws.
                Lanveren.Model.DB.Recent recnt = Lanveren.Model.DB.Recent.GetByPk(utente, codice);

                if (recnt != null)
                    return GetRecentGestitiByDB(recnt);
                else
                    return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }
        public ClsRecent GetByPKLogin(Object codice)
        {
            try
            {
                Lanveren.Model.DB.Recent recnt = Lanveren.Model.DB.Recent.GetByPkLogin(codice);

                if (recnt != null)
                    return GetRecentGestitiByDB(recnt);
                else
                    return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPKLogin");
                return null;
            }
        }

        public int Insert()
        {
            try
            {
                // Returns the data layer's int result, or 0 after logging on an exception.
                return this.ValorizzaRecordRecentByDB().Insert(); ;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        public int Update()
        {
            try
            {
                return this.ValorizzaRecordRecentByDB().Update(); ;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        public int Delete()
        {
            try
            {
                // Deletes by the key built from this instance's Utente and Codice.
                return this.ValorizzaRecordRecentByDB().Delete(); ;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        private ClsRecent GetRecentGestitiByDB(Lanveren.Model.DB.Recent recent)
        {
            try
            {
                // Only Codice and Valore are copied; Utente stays null.
                return new ClsRecent()
                {                                        
                    Codice = recent.Codice,
                    Valore = recent.Valore
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetRecentGestitiByDB");
                return null;
            }
        }

        private Lanveren.Model.DB.Recent ValorizzaRecordRecentByDB()
        {
            try
            {
                // Copies the three properties into a new record; null is returned after logging if
                // this throws.
                return new Lanveren.Model.DB.Recent()
                {
                    Utente = this.Utente,
                    Codice = this.Codice,
                    Valore = this.Valore
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordRecentByDB");
            }
            return null;
        }

        public bool SetRecent(String login, String FormRecent, int width, int height)
        {
            int locationX = 0;
            int locationY = 0;
            // Position defaults to 0,0, so only "width#height" is stored, and only when both sizes
            // are at least 150.
            return SetRecent(login, FormRecent, width, height, locationX, locationY);
        }
        public bool SetRecent(String login, String FormRecent, int width, int height, int locationX, int locationY)
        {
            try
            {
                using (ClsRecent r = new ClsRecent())
                {
                    // The cases are not exclusive and are checked in sequence. Example: 800×600 at
                    // 10,20 matches the second case and stores "800#600#10#20". A size below 150,
                    // other than 1×1 or the named form, is not stored. The method still returns
                    // true, and the result of AggiornaRecent is ignored, so an unknown user also
                    // gives true.
                    if (width >= 150 && height >= 150 && locationX == 0 && locationY == 0)
                        r.AggiornaRecent(login, FormRecent, width + C_SEPARATORE + height);

                    // A negative position with the other coordinate 0 matches neither this case
                    // nor the one above, so nothing is stored for it.
                    if (width >= 150 && height >= 150 && (locationX > 0 || locationY > 0))
                        r.AggiornaRecent(login, FormRecent, width + C_SEPARATORE + height + C_SEPARATORE + locationX + C_SEPARATORE + locationY);

                    // This form name stores its size whatever the values, after any write made
                    // above.
                    if (FormRecent == "FORM_VISUALIZZATORE_MASSIMIZZATA")
                        r.AggiornaRecent(login, FormRecent, width + C_SEPARATORE + height);
                    // 1×1 is accepted even though it is below the 150 minimum.
                    if (width == 1 && height == 1)
                        r.AggiornaRecent(login, FormRecent, width + C_SEPARATORE + height);

                    return true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetRecent");
            }
            return false;
        }

        public bool GetRecent(String login, String FormRecent, out int width, out int height)
        {
            int locationX, locationY;
            // Position values are read and then discarded.
            return GetRecent(login, FormRecent, out width, out height, out locationX, out locationY);
        }
        public bool GetRecent(String login, String FormRecent, out int width, out int height, out int locationX, out int locationY)
        {
            // Outputs are zeroed first, so every failure path returns false with 0s, except where
            // parsing failed part-way.
            width = 0;
            height = 0;
            locationX = 0;
            locationY = 0;
            try
            {
                ClsRecent r = new ClsRecent();
                r = r.GetByPK(login, FormRecent);

                if (r != null)
                {
                    // A stored value without "#" is deleted and treated as missing.
                    if (!r.valore.Contains(C_SEPARATORE))
                    {
                        r.Delete();
                        r = null;
                    }
                }

                if (r != null)
                {
                    // The first two parts are width and height. Non-numeric text makes
                    // Convert.ToInt32 throw; the catch logs it and returns false.
                    string[] splitRecent = r.SpacchettaValoreRecent(r);

                    width = Convert.ToInt32(splitRecent[0]);
                    height = Convert.ToInt32(splitRecent[1]);

                    // The position is read only when there are more than two parts, and then parts
                    // 2 and 3 must both exist. Otherwise the index throws, and false is returned
                    // with width and height already filled.
                    if (splitRecent.Length > 2)
                    {
                        locationX = Convert.ToInt32(splitRecent[2]);
                        locationY = Convert.ToInt32(splitRecent[3]);
                    }
                    // Example: "800#600" gives 800, 600, position 0,0 and true. A negative width
                    // or height gives false.
                    if (width >= 0 && height >= 0)
                        return true;

                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetRecent");
            }
            return false;
        }

        #region Recent valore

        public bool SetRecentValore(string login, string nomeOggettoPadre, string nomeOggetto, string valore)
        {
            try
            {
                // With all three keys present and an empty or null valore, the existing row is
                // deleted if there is one, and true is returned.
                if (!string.IsNullOrEmpty(login)
                    && !string.IsNullOrEmpty(nomeOggettoPadre)
                    && !string.IsNullOrEmpty(nomeOggetto)
                    && string.IsNullOrEmpty(valore))
                {
                    Lanveren.Model.DB.RecentValore r = Lanveren.Model.DB.RecentValore.GetByPk(login, nomeOggettoPadre, nomeOggetto);
                    if (r != null)
                        r.Delete();

                    return true;
                }

                // A non-empty valore goes through AggiornaRecentValore, whose result is ignored,
                // so true is returned even for an unknown user. A missing key matches neither
                // branch and gives false without touching the database.
                if (!string.IsNullOrEmpty(login)
                    && !string.IsNullOrEmpty(nomeOggettoPadre)
                    && !string.IsNullOrEmpty(nomeOggetto)
                    && !string.IsNullOrEmpty(valore))
                {
                    using (ClsRecent r = new ClsRecent())
                    {
                        r.AggiornaRecentValore(login, nomeOggettoPadre, nomeOggetto, valore);

                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetRecentValore");
            }

            return false;
        }
        public string GetRecentValore(string login, string nomeOggettoPadre, string nomeOggetto)
        {

            try
            {
                // Null means either no row or a logged exception; callers cannot tell the two
                // apart.
                Lanveren.Model.DB.RecentValore r = Lanveren.Model.DB.RecentValore.GetByPk(login, nomeOggettoPadre, nomeOggetto);
                if (r != null)
                    return r.Valore;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetRecentValore");
            }
            return null;
        }
        #endregion Recent valore

    }
}

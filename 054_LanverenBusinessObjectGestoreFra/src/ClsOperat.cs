/*
 * Wraps operator records from the model layer in ClsOperat objects that carry only OpNome. Writes
 * go the other way: a fresh model record is built from that single field. Every read or write
 * failure is logged through ClsException.GestException and turned into a neutral return, either
 * null or 0. The import part reads the user rows from BUS_Connessioni.GetUtentiArcProc and creates
 * any missing Utenti records, copying folder and form settings from a master user and optionally
 * adding each new user to a group. It then links every imported login to its business user name in
 * ClsBusUtenti.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Inherits Cls_Base. The sender constructor passes its argument straight to the base, while
    /// the internal mapping uses the parameterless one.
    /// </summary>
    public class ClsOperat : Cls_Base
    {
        private const string NomeClasse = "ClsOperat";
        
        /// <summary>
        /// Operator name. It is the only data this wrapper holds, and the same value is read from
        /// and written back to the model record.
        /// </summary>
        private string opNome;

        #region Constructors

        public ClsOperat() {}

        public ClsOperat(object sender): base(sender) {}

        #endregion Constructors

        #region Properties

        public string OpNome
        {
            get { return opNome; }
            set { opNome = value; }
        }

        #endregion Properties

        #region Methods

        #region Pubbliche Statiche

        /// <summary>
        /// Gets the collection all.
        /// </summary>
        /// <param name="idDb">The id db.</param>
        /// <returns>OPERAT Collection</returns>
        public ClsOperat.OPERAT_Collection GetAllCollection(string idDb)
        {
            try
            {
                // The idDb value is handed to the model query unchanged, so the model decides
                // which database is read. The parameterless overload below leaves that choice to
                // the model's default.
                Lanveren.Model.DB.OPERAT_Collection tipiOperatsDB = Lanveren.Model.DB.OPERAT.GetAllCollection(idDb);
                ClsOperat.OPERAT_Collection tipiOperatCollectionGestiti = new ClsOperat.OPERAT_Collection();
                // Each model row becomes a new ClsOperat holding only OpNome, added in the order
                // the model collection yields them.
                foreach (Lanveren.Model.DB.OPERAT tipiOperatDB in tipiOperatsDB)
                    tipiOperatCollectionGestiti.Add(GetOperatGestitiByDB(tipiOperatDB));
                return tipiOperatCollectionGestiti;
            }
            catch (Exception Ex)
            {
                // On any exception the error is logged and null is returned instead of an empty
                // collection, so callers must check for null.
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Gets the collection all.
        /// </summary>
        /// <returns>OPERAT Collection</returns>
        public ClsOperat.OPERAT_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.OPERAT_Collection tipiOperatsDB = Lanveren.Model.DB.OPERAT.GetAllCollection();
                ClsOperat.OPERAT_Collection tipiOperatCollectionGestiti = new ClsOperat.OPERAT_Collection();
                foreach (Lanveren.Model.DB.OPERAT tipiOperatDB in tipiOperatsDB)
                    tipiOperatCollectionGestiti.Add(GetOperatGestitiByDB(tipiOperatDB));
                return tipiOperatCollectionGestiti;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Gets the by PK.
        /// </summary>
        /// <param name="OpNome">The operator name.</param>
        /// <returns>ClsOperat</returns>
        public static ClsOperat GetByPK(object OpNome)
        {
            try
            {
                // Lookup by primary key, here the operator name. A missing row and a caught
                // exception both give null, so the return value cannot tell them apart.
                Lanveren.Model.DB.OPERAT tipiOperatDB = Lanveren.Model.DB.OPERAT.GetByPk(OpNome);
                if(tipiOperatDB != null)
                    return GetOperatGestitiByDB(tipiOperatDB);
                return null;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }

        #endregion Pubbliche Statiche

        #region Pubbliche non Statiche

        /// <summary>
        /// Inserts this instance.
        /// </summary>
        /// <returns>int</returns>
        public int Insert()
        {
            try
            {
                // Builds a brand-new model record from opNome alone and inserts it. The result is
                // the model's Insert value, and 0 also means a caught exception. That includes the
                // null record that ValorizzaRecordOperatByDB returns on failure, which throws here
                // and lands in the catch.
                return this.ValorizzaRecordOperatByDB().Insert();
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        /// <summary>
        /// Updates this instance.
        /// </summary>
        /// <returns>int</returns>
        public int Update()
        {
            try
            {
                // The record is rebuilt from opNome on every call, so OpNome is the only field the
                // update sends.
                return this.ValorizzaRecordOperatByDB().Update();
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Deletes this instance.
        /// </summary>
        /// <returns>int</returns>
        public int Delete()
        {
            try
            {
                // Delete also works from a rebuilt record, so opNome is the only value the model
                // receives to pick what it deletes.
                return this.ValorizzaRecordOperatByDB().Delete();
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        #endregion Pubbliche non Statiche

        #region Provate

        /// <summary>
        /// Gets the TipiOperat gestiti by DB.
        /// </summary>
        /// <param name="tipiOperatDB">The operator record.</param>
        /// <returns>ClsOperat</returns>
        private static ClsOperat GetOperatGestitiByDB(Lanveren.Model.DB.OPERAT tipiOperatDB)
        {
            try
            {
                // Copies OpNome only, into an instance made with the parameterless constructor.
                // Any other column of the model row is dropped.
                var TipiOperatGestiti = new ClsOperat();
                TipiOperatGestiti.opNome = tipiOperatDB.OpNome;
                return TipiOperatGestiti;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetOperatGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Valorizza the record TipiOperat by DB.
        /// </summary>
        /// <returns>OPERAT</returns>
        private Lanveren.Model.DB.OPERAT ValorizzaRecordOperatByDB()
        {
            try
            {
                // Inverse of GetOperatGestitiByDB. A new model record gets OpNome, and the record
                // is never looked up first.
                Model.DB.OPERAT oOPERAT = new Model.DB.OPERAT();
                oOPERAT.OpNome = this.opNome;
                return oOPERAT;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordOperatByDB");
                return null;
            }
        }

        #endregion Provate

        #endregion Methods

        #region ImportArcProcUtenti

        /// <summary>
        /// Passing an empty group makes the import skip group membership entirely.
        /// </summary>
        public bool ImportUtenti(string idDbArcProc, string idUtenteMaster)
        {
            return this.ImportUtenti(idDbArcProc, idUtenteMaster, "");
        }

        /// <summary>
        /// Returns true when there is nothing to do: no user list, a null master id, or an unknown
        /// master. It returns false when encryption fails or an exception is caught, and users
        /// inserted before that point stay in place.
        /// </summary>
        public bool ImportUtenti(string idDbArcProc, string idUtenteMaster, string gruppo)
        {
            try
            {
                var listUtenti = Lanveren.Model.DB.BUS_Connessioni.GetUtentiArcProc(idDbArcProc);
                if (listUtenti != null)
                {
                    if (idUtenteMaster != null)
                    {
                        var utenteMaster = Model.DB.Utenti.GetByPk(idUtenteMaster);
                        if (utenteMaster != null)
                        {
                            // Only the in-memory master object is changed. New users copy
                            // AttivoWeb from it below, so each user created in this run gets "N".
                            utenteMaster.AttivoWeb = "N";
                            foreach (System.Data.DataRow rowUtente in listUtenti.Rows)
                            {



                                // The row's OpNome is used as the Utenti primary key. An existing
                                // user is left untouched, and only its business link is refreshed
                                // after this block.
                                Model.DB.Utenti utenteTarget = Lanveren.Model.DB.Utenti.GetByPk(rowUtente["OpNome"]);
                                if (utenteTarget == null)
                                {


                                    utenteTarget = new Model.DB.Utenti();
                                    // Login and initial password both start as OpNome, and the
                                    // password is replaced by its encrypted form just below.
                                    utenteTarget.Login = rowUtente["OpNome"].ToString();
                                    utenteTarget.Password = rowUtente["OpNome"].ToString();
                                    utenteTarget.Converita = 0; // in chiaro


                                    var encPwd = "";

                                    var encErr = "";
                                    // If encryption fails, the error is logged and the whole
                                    // import stops with false, even partway through the rows.
                                    if (ClsEncryptionSecurity.EncryptDataOne(rowUtente["OpNome"].ToString(), ref encPwd, ref encErr))
                                    {
                                        utenteTarget.Password = encPwd;
                                        // Converita 2 goes with the encrypted value, while 0
                                        // remains only if encryption were skipped.
                                        utenteTarget.Converita = 2;
                                    }
                                    else
                                    {
                                        ClsException.GestException(encErr.ToString(), enumErrorType.ERRORE, "ImportUtenti");
                                        return false;
                                    }

                                    // Folder paths, form title and the AttivoWeb value set above
                                    // are copied from the master, so the new user starts with the
                                    // master's configuration.
                                    utenteTarget.AttivoWeb = utenteMaster.AttivoWeb;
                                    utenteTarget.Barcode_CartellaBase = utenteMaster.Barcode_CartellaBase;
                                    utenteTarget.Barcode_CartellaInputArchDiretta = utenteMaster.Barcode_CartellaInputArchDiretta;
                                    utenteTarget.Barcode_CartellaInputSpezzamento = utenteMaster.Barcode_CartellaInputSpezzamento;
                                    utenteTarget.CartellaModificati = utenteMaster.CartellaModificati;
                                    utenteTarget.CartellaReindicizzati = utenteMaster.CartellaReindicizzati;
                                    utenteTarget.CartellaScollegati = utenteMaster.CartellaScollegati;
                                    utenteTarget.CartellaSorgente = utenteMaster.CartellaSorgente;
                                    utenteTarget.CartellaEstratti = utenteMaster.CartellaEstratti;
                                    utenteTarget.TitoloForm = utenteMaster.TitoloForm;
                                    // Every new user is flagged "S" for ObbligoCambioPwd.
                                    utenteTarget.ObbligoCambioPwd = "S";
                                    utenteTarget.Insert();
                                    // Group membership is added only for users created in this
                                    // run, and only when gruppo is non-empty. Existing users are
                                    // not added to the group.
                                    if (!string.IsNullOrEmpty(gruppo))
                                    { 
                                            var associazioneUtenteGruppo = new Model.DB.Gruppi_AssociazioneUtenti();
                                            associazioneUtenteGruppo.CodGruppo = gruppo;
                                            associazioneUtenteGruppo.Utente = utenteTarget.Login;
                                            associazioneUtenteGruppo.Insert();
                                    }
                                }
                                // Runs for every row, new or existing user, so each imported login
                                // gets or refreshes its business link.
                                string userNameBusiness = rowUtente["OpNome"].ToString();
                                this.AggiornaRifUtentiBus_Bf(utenteTarget, userNameBusiness);
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImportUtenti");
                return false;
            }
        }

        /// <summary>
        /// First looks for a link whose UtenteBed equals the login. If one is found, both names are
        /// overwritten and saved. Otherwise it looks for UtenteBusiness equal to the login and
        /// leaves any match unchanged. A link is inserted only when neither lookup finds one, e.g.
        /// login "op1" with business name "OP1" and no link inserts UtenteBed "op1", UtenteBusiness
        /// "OP1".
        /// </summary>
        public void AggiornaRifUtentiBus_Bf(Model.DB.Utenti oUtenteBf, string userNameBusiness)
        {
            // Exceptions are swallowed without logging, so a failed link never stops ImportUtenti.
            try
            {
                var busUtenti = new ClsBusUtenti();
                busUtenti = ClsBusUtenti.GetByUtenteBed(oUtenteBf.Login);
                if (busUtenti == null)
                {
                    busUtenti = ClsBusUtenti.GetByUtenteBusiness(oUtenteBf.Login);
                    if (busUtenti == null)
                    {
                        busUtenti = new ClsBusUtenti();
                        busUtenti.UtenteBed = oUtenteBf.Login;
                        busUtenti.UtenteBusiness = userNameBusiness;
                        busUtenti.Insert();
                    }
                }
                else
                {
                    busUtenti.UtenteBed = oUtenteBf.Login;
                    busUtenti.UtenteBusiness = userNameBusiness;
                    busUtenti.Update();
                }
            }
            catch
            { }
        }
        #endregion

        #region Utilities

        #region Nested Types

        /// <summary>
        /// Serializable list of wrappers. TotaleRighePerPaginazione is a plain stored int that
        /// defaults to 0 and is not set by any method here.
        /// </summary>
        [Serializable]
        public class OPERAT_Collection : System.Collections.Generic.List<ClsOperat>
        {
            #region Constants and Fields

            /// <summary>
            /// The _totale righe per paginazione.
            /// </summary>
            Int32 _totaleRighePerPaginazione;

            #endregion Constants and Fields

            #region Constructors

            /// <summary>
            /// Initializes a new instance of the <see cref="OPERAT_Collection"/> class.
            /// </summary>
            public OPERAT_Collection()
            {
            }

            #endregion Constructors

            #region Properties

            /// <summary>
            /// Gets or sets TotaleRighePerPaginazione.
            /// </summary>
            public Int32 TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }

            #endregion Properties
        }

        #endregion Nested Types

        #endregion Utilities
    }
}

/*
 * Converts parameter values between the business class ClsElencoParametriValori and the record
 * Lanveren.Model.DB.ElencoParametriValori, and resolves the value that applies to a company and
 * user pair. Each value is keyed by Ditta, Utente and IdParametro, where '*' in Ditta or Utente
 * acts as a wildcard. Valida checks the required fields and, for new objects only, rejects a key
 * that already exists. Insert and Update must pass Valida before they write. GetValore searches
 * GetAllByFiltri from the most specific key to the most general and stops at the first hit. As in
 * the rest of this layer, exceptions are caught locally and reported through
 * ClsException.GestException.
 */
#region Using

using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

#endregion

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsElencoParametriValori : Cls_Base
    {
        #region metodi statici

        public static object senderStatico;
        private const string NomeClasse = "ClsElencoParametriValori";

        #endregion

        #region variabili private

        private int _IdParametriValori;
        private string _Utente;
        private string _Ditta;
        private int _IdParametro;
        private string _ValoreParametro;
        /// <summary>
        /// Starts as true so that a freshly constructed object is treated as new; GetDB sets it to
        /// false, which lets Valida skip the duplicate check for loaded objects.
        /// </summary>
        private bool _IsNew = true;

        #endregion

        #region costruttori

        public ClsElencoParametriValori()
            : base()
        {
        }

        ///<summary>
        /// costruttore di classe
        ///</summary>
        ///<param name="senderPerGestore">oggetto chiamante la funzione per la gestione errori</param>
        public ClsElencoParametriValori(Object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        #region proprietà pubbliche

        /// <summary>
        /// IdParametriValori (COD_PK)
        /// </summary>
        public int IdParametriValori
        {
            get { return _IdParametriValori; }
            set { _IdParametriValori = value; }
        }
        /// <summary>
        /// Utente
        /// </summary>
        public string Utente
        {
            get { return _Utente; }
            set { _Utente = value; }
        }
        /// <summary>
        /// Ditta
        /// </summary>
        public string Ditta
        {
            get { return _Ditta; }
            set { _Ditta = value; }
        }
        /// <summary>
        /// IdParametro (COD)
        /// </summary>
        public int IdParametro
        {
            get { return _IdParametro; }
            set { _IdParametro = value; }
        }
        /// <summary>
        /// ValoreParametro
        /// </summary>
        public string ValoreParametro
        {
            get { return _ValoreParametro; }
            set { _ValoreParametro = value; }
        }

        ///<summary>
        /// Indica la modalità di lavoro se New (true => Inserimento, false => modifica)
        ///</summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion

        #region metodi pubblici

        public static ClsElencoParametriValori GetDB(Lanveren.Model.DB.ElencoParametriValori db)
        {
            try
            {
                // IdParametriValori and IdParametro are both read through .Value, so a null in
                // either throws, and the catch returns null.
                return new ClsElencoParametriValori()
                {
                    IdParametriValori = db.IdParametriValori.Value,
                    Utente = db.Utente,
                    Ditta = db.Ditta,
                    IdParametro = db.IdParametro.Value,
                    ValoreParametro = db.ValoreParametro,
                    IsNew = false
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// IsNew is not copied because the record has no matching field; it is used only by Valida.
        /// </summary>
        public Lanveren.Model.DB.ElencoParametriValori ValorizzaRecordByDB()
        {
            try
            {
                return new Lanveren.Model.DB.ElencoParametriValori()
                {
                    IdParametriValori = this.IdParametriValori,
                    Utente = this.Utente,
                    Ditta = this.Ditta,
                    IdParametro = this.IdParametro,
                    ValoreParametro = this.ValoreParametro
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        ///<summary>
        /// in web restituisce la stringa di output
        ///</summary>
        public bool Valida(out string error)
        {
            // error starts empty, and each failed check appends one line, so several problems are
            // reported together.
            error = "";
            try
            {
                bool outRis = true;
                // Ditta, Utente and ValoreParametro are rejected when null or empty, but '*'
                // passes as a wildcard value; IdParametro 0 counts as unset.
                if (string.IsNullOrEmpty(Ditta))
                {
                    error = "Impostare la ditta o '*'" + Environment.NewLine;
                    outRis = false;
                }
                if (this.IdParametro == 0)
                {
                    error = error + "Impostare il parametro" + Environment.NewLine;
                    outRis = false;
                }
                if (string.IsNullOrEmpty(Utente))
                {
                    error = error + "Impostare l'utente o '*'" + Environment.NewLine;
                    outRis = false;
                }
                if (string.IsNullOrEmpty(ValoreParametro))
                {
                    error = error + "Impostare il valore parametro" + Environment.NewLine;
                    outRis = false;
                }
                // The database lookup runs only when the object is new and every field check has
                // passed; for example, Ditta empty and IdParametro 0 give two error lines and
                // return false without querying.
                if (IsNew && outRis)
                {
                    // Looks for an existing row with the same company, user and parameter; finding
                    // one blocks the insert and leaves a duplicate-value message in error.
                    ClsElencoParametriValori daRicerca = ClsElencoParametriValori.GetByUtenteDittaParametro(Ditta, Utente, IdParametro);
                    if (daRicerca != null)
                    {
                        error = error + "Attenzione esiste già una valorizzazione per la ditta: '" + Ditta + "' utente: '" + Utente + "'";
                        outRis = false;
                    }
                }
                return outRis;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

        private Boolean ValidaCancellazione()
        {
            return true;
        }

        /// <summary>
        /// The error text from Valida is discarded here, so a caller that needs the message must
        /// call Valida itself first.
        /// </summary>
        public bool Insert()
        {
            try
            {
                string err;
                if (this.Valida(out err) == false)
                {
                    return false;
                }
                // The new key is the current maximum plus one; for example, when the maximum is 41
                // the record is inserted with 42. The property keeps this value even if the insert
                // then fails.
                this.IdParametriValori = Lanveren.Model.DB.ElencoParametriValori.GetMax() + 1;

                // A result of -1 from the record's Insert is treated as failure; any other count
                // counts as success.
                return (this.ValorizzaRecordByDB().Insert() != -1);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return false;
            }
        }

        /// <summary>
        /// Validation here still depends on IsNew, so an object created with new and left with
        /// IsNew true is checked for duplicates even when it is being updated.
        /// </summary>
        public bool Update()
        {
            try
            {
                string err;
                if (this.Valida(out err) == false)
                {
                    return false;
                }
                return (this.ValorizzaRecordByDB().Update() != -1);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return false;
            }
        }

        /// <summary>
        /// ValidaCancellazione returns true for every object, so this returns either the record's
        /// Delete result or -1 after an exception.
        /// </summary>
        public int Delete()
        {
            try
            {
                if (ValidaCancellazione() == false)
                {
                    return -1;
                }

                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        #endregion

        #region Select

        /// <summary>
        /// Returns null both when no row matches and when the read fails.
        /// </summary>
        public static ClsElencoParametriValori GetByUtenteDittaParametro(string par_ditta, string utente, int par_idparametro)
        {
            try
            {
                Lanveren.Model.DB.ElencoParametriValori obj = Lanveren.Model.DB.ElencoParametriValori.GetByUtenteDittaParametro(par_ditta, utente, par_idparametro);
                if (obj != null)
                {
                    return GetDB(obj);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByUtenteDittaParametro");
                return null;
            }
        }

        public static ClsElencoParametriValori GetByPk(Object Codice)
        {
            try
            {
                Lanveren.Model.DB.ElencoParametriValori obj = Lanveren.Model.DB.ElencoParametriValori.GetByPk(Codice);
                if (obj != null)
                {
                    return GetDB(obj);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Never returns null, because the output collection exists before the try; a failed read
        /// gives an empty or partly filled collection.
        /// </summary>
        public static ClsElencoParametriValori_Collection GetAllByFiltri(string ditta, string login, int idparametro)
        {
            ClsElencoParametriValori_Collection outColl = new ClsElencoParametriValori_Collection();

            try
            {
                Lanveren.Model.DB.ElencoParametriValori_Collection coll = Lanveren.Model.DB.ElencoParametriValori.GetAllByFiltri(ditta, login, idparametro);
                if (coll != null)
                {
                    foreach (var item in coll)
                    {
                        outColl.Add(GetDB(item));
                    }
                }
                return outColl;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllByFiltri");
                return outColl;
            }
        }

        /// <summary>
        /// Returns the rows in the order given by GetAllCollection, with no ordering applied here.
        /// </summary>
        public static ClsElencoParametriValori_Collection GetAll()
        {
            ClsElencoParametriValori_Collection outColl = new ClsElencoParametriValori_Collection();

            try
            {
                Lanveren.Model.DB.ElencoParametriValori_Collection coll = Lanveren.Model.DB.ElencoParametriValori.GetAllCollection();
                if (coll != null)
                {
                    foreach (var item in coll)
                    {
                        outColl.Add(GetDB(item));
                    }
                }
                return outColl;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAll");
                return outColl;
            }
        }
        #endregion

        #region Funzioni di utilita

        /// <summary>
        /// restiuisce il valore del parametro passato. Cerca prima per DittaUtente, poi per Ditta e Utente '*', poi per Utente e Ditta '*', infine per Ditta e Utente '*'
        /// </summary>
        /// <param name="p">DescrizioneParametro</param>
        /// <param name="Ditta">Codice Ditta</param>
        /// <param name="Utente">Codice Utente</param>
        /// <param name="valore">valore trovato</param>
        /// <returns> Al momento false se non trova il valore</returns>
        public static bool GetValore(ClsParametriPersonalizzazioni.Paramtri p, string Ditta, string Utente, out string valore)
        {
            // valore is empty whenever the method returns false.
            valore = "";
            try
            {
                // The enum member's numeric value is used as the IdParametro filter.
                int par_idparametro = (int)p;
                // First pass: exact company and exact user; when several rows match, only the
                // first one is used.
                ClsElencoParametriValori_Collection coll = GetAllByFiltri(Ditta, Utente, par_idparametro);
                if (coll != null && coll.Count > 0)
                {
                    valore = coll[0].ValoreParametro;
                    return true;
                }
                // Second pass: the company's value for any user.
                coll = GetAllByFiltri(Ditta, "*", par_idparametro);
                if (coll != null && coll.Count > 0)
                {
                    valore = coll[0].ValoreParametro;
                    return true;
                }
                // Third pass: the user's value for any company.
                coll = GetAllByFiltri("*", Utente, par_idparametro);
                if (coll != null && coll.Count > 0)
                {
                    valore = coll[0].ValoreParametro;
                    return true;
                }
                // Last pass: the global value stored with '*' in both keys; for example, with only
                // ('*','*') present, the three earlier searches return empty and this one supplies
                // the value.
                coll = GetAllByFiltri("*", "*", par_idparametro);
                if (coll != null && coll.Count > 0)
                {
                    valore = coll[0].ValoreParametro;
                    return true;
                }
                // None of the four searches found a row.
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetValore");
                return false;
            }
        }

        #endregion Funzioni di utilita
    }

    ///<summary>
    ///Collection class for ElencoParametriValori.
    ///</summary>
    [Serializable()]
    public class ClsElencoParametriValori_Collection : List<ClsElencoParametriValori>
    {
        /// <summary>
        /// Holds a total for paging, separate from Count; nothing shown here assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsElencoParametriValori_Collection()
            : base()
        {
        }
        /// <summary>
        /// TotaleRighePerPaginazione
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

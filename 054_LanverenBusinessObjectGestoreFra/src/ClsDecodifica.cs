/*
 * Reads code and description pairs from Decodifica records and exposes them as ClsDecodifica
 * objects. GetByPk and GetAllCollection copy each record through ValorizzaClasseByDB. On an
 * exception they report it through ClsException.GestException and return null. GetDescrizione
 * builds on GetByPk to turn a code into its description.
 */
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework {
    public class ClsDecodifica : Cls_Base {

        private string _Codice;
        private string _Descrizione;

        /// <summary>
        /// Nome Classe per la gestione delle eccezioni
        /// </summary>
        private new const string NomeClasse = "ClsDecodifica";


        #region Property

        public string Codice {
            get => _Codice;
            set => _Codice = value;
        }

        public string Descrizione {
            get => _Descrizione;
            set => _Descrizione = value;
        }
        #endregion Property

        #region Constructor

        public ClsDecodifica() : base() { }

        public ClsDecodifica(object senderPerGestore) : base(senderPerGestore) { }

        #endregion Constructor

        private Decodifica ValorizzaRecord() {
            Decodifica rec = new Decodifica();
            rec.Codice = this.Codice;
            rec.Descrizione = this.Descrizione;
            return rec;
        }

        /// <summary>
        /// Return a class
        /// </summary>
        private static ClsDecodifica ValorizzaClasseByDB(Decodifica objDb) {
            ClsDecodifica ret = new ClsDecodifica();
            ret.Codice = objDb.Codice;
            ret.Descrizione = objDb.Descrizione;
            return ret;
        }


        /// <summary>
        /// Falls back to the code itself when no row exists or the lookup failed. Example: code X1
        /// with no row returns X1; a row whose description is Alpha returns Alpha. A stored null
        /// description is still returned as null.
        /// </summary>
        public static string GetDescrizione(string codice) {
            var cls = GetByPk(codice);
            if (cls != null)
                return cls.Descrizione;
            return codice;
        }

        /// <param name="codice"></param>
        public static ClsDecodifica GetByPk(string codice) {
            try {
                Decodifica cdb = Decodifica.GetByPk(codice);
                // A missing row and an exception both end in null; only the exception is reported.
                if (cdb is null)
                    return null;
                return ValorizzaClasseByDB(cdb);
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Recupera collezione di tutte le classi
        /// </summary>
        public static ClsDecodifica_Collection GetAllCollection() {
            try {
                Decodifica_Collection DecodificaColl = Decodifica.GetAllCollection();
                ClsDecodifica_Collection ret = new ClsDecodifica_Collection();
                // A null collection from the data layer is treated as no rows; null is returned
                // only after an exception.
                if (!(DecodificaColl is null)) {
                    foreach (Decodifica Decodifica in DecodificaColl) {
                        ret.Add(ValorizzaClasseByDB(Decodifica));
                    }
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }


    }

    /// <summary>
    /// Serializable list; the paging total is kept apart from Count and starts at 0.
    /// </summary>
    [System.Serializable]
    public class ClsDecodifica_Collection : System.Collections.Generic.List<ClsDecodifica> {
        private int _totaleRighePerPaginazione;


        #region Constructor

        public ClsDecodifica_Collection() : base() { }


        #endregion Constructor

        #region Property

        public int TotaleRighePerPaginazione {
            get {
                return this._totaleRighePerPaginazione;
            }
            set {
                this._totaleRighePerPaginazione = value;
            }
        }
        #endregion Property
    }
}

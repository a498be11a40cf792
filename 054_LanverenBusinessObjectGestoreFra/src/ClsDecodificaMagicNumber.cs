/*
 * Maintains DecodificaMagicNumber rows, each with a type, hex and ISO forms, a length and a
 * system, through ClsDecodificaMagicNumber objects. Static readers fetch records by key, by type
 * or all at once, and copy each one through ValorizzaClasseByDB. Save looks up the current Id and
 * either updates that row or creates a new one, taking the next key from a raw SQL query. Delete
 * removes the row with the current Id. Public methods report exceptions via
 * ClsException.GestException; readers then return null, while Save and Delete return nothing, so
 * their failures show only in the error log.
 */
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Collections.Generic;
using System.Data;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework {
    public class ClsDecodificaMagicNumber : Cls_Base {

        /// <summary>
        /// Nome Classe per la gestione delle eccezioni
        /// </summary>
        private new const string NomeClasse = "ClsDecodificaMagicNumber";

        #region Fiels

        /// <summary>
        /// Row key. Save and Delete both use its current value to find the record, and Save may
        /// overwrite it with a newly computed key.
        /// </summary>
        private int _Id;
        private string _Tipo;
        private string _MagicNumberHex;
        private string _MagicNumberIso;
        /// <summary>
        /// Non-nullable copy of the record's nullable length; see ValorizzaClasseByDB for what
        /// happens when the stored value is null.
        /// </summary>
        private int _lunghezza;
        private string _Sistema;
        #endregion

        #region Property

        public int Id {
            get => _Id;
            set => _Id = value;
        }

        public string Tipo {
            get => _Tipo;
            set => _Tipo = value;
        }

        public string MagicNumberHex {
            get => _MagicNumberHex;
            set => _MagicNumberHex = value;
        }

        public string MagicNumberIso {
            get => _MagicNumberIso;
            set => _MagicNumberIso = value;
        }

        public int lunghezza {
            get => _lunghezza;
            set => _lunghezza = value;
        }

        public string Sistema {
            get => _Sistema;
            set => _Sistema = value;
        }

        #endregion Property

        #region Constructor

        public ClsDecodificaMagicNumber() : base() { }

        public ClsDecodificaMagicNumber(object senderPerGestore) : base(senderPerGestore) { }

        #endregion Constructor

        private DecodificaMagicNumber ValorizzaRecord() {
            DecodificaMagicNumber rec = new DecodificaMagicNumber();
            rec.Id = this.Id;
            rec.Tipo = this.Tipo;
            rec.MagicNumberHex = this.MagicNumberHex;
            rec.MagicNumberIso = this.MagicNumberIso;
            rec.lunghezza = this.lunghezza;
            rec.Sistema = this.Sistema;
            return rec;
        }

        /// <summary>
        /// Return a class
        /// </summary>
        private static ClsDecodificaMagicNumber ValorizzaClasseByDB(DecodificaMagicNumber objDb) {
            // Id and lunghezza are read with .Value, so a record with either one null throws
            // InvalidOperationException. GetByPk then reports it and returns null, and in the
            // collection readers a single such row makes the whole call return null.
            ClsDecodificaMagicNumber ret = new ClsDecodificaMagicNumber();
            ret.Id = objDb.Id.Value;
            ret.Tipo = objDb.Tipo;
            ret.MagicNumberHex = objDb.MagicNumberHex;
            ret.MagicNumberIso = objDb.MagicNumberIso;
            ret.lunghezza = objDb.lunghezza.Value;
            ret.Sistema = objDb.Sistema;
            return ret;
        }

        /// <param name="codice"></param>
        public static ClsDecodificaMagicNumber GetByPk(int codice) {
            try {
                DecodificaMagicNumber cdb = DecodificaMagicNumber.GetByPk(codice);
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
        public static ClsDecodificaMagicNumber_Collection GetAllCollection() {
            try {
                DecodificaMagicNumber_Collection DecodificaMagicNumberColl = DecodificaMagicNumber.GetAllCollection();
                ClsDecodificaMagicNumber_Collection ret = new ClsDecodificaMagicNumber_Collection();
                if (!(DecodificaMagicNumberColl is null)) {
                    foreach (DecodificaMagicNumber DecodificaMagicNumber in DecodificaMagicNumberColl) {
                        ret.Add(ValorizzaClasseByDB(DecodificaMagicNumber));
                    }
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <param name="par_Tipo"></param>
        public static ClsDecodificaMagicNumber_Collection GetByTipo(object par_Tipo) {
            try {
                // par_Tipo is passed on unchanged as object; which values it accepts is decided by
                // DecodificaMagicNumber.GetByTipo.
                DecodificaMagicNumber_Collection DecodificaMagicNumberColl = DecodificaMagicNumber.GetByTipo(par_Tipo);
                ClsDecodificaMagicNumber_Collection ret = new ClsDecodificaMagicNumber_Collection();
                if (!(DecodificaMagicNumberColl is null)) {
                    foreach (DecodificaMagicNumber DecodificaMagicNumber in DecodificaMagicNumberColl) {
                        ret.Add(ValorizzaClasseByDB(DecodificaMagicNumber));
                    }
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetByTipo");
                return null;
            }
        }


        public void Save() {
            try {
                // The lookup decides between update and insert. An Id that has a row updates that
                // row; an Id without a row, such as the default 0 when no row 0 exists, creates a
                // new one.
                DecodificaMagicNumber cdb = DecodificaMagicNumber.GetByPk(Id);
                if (cdb is null) {
                    cdb = new DecodificaMagicNumber();
                    // The new key is one more than the largest stored Id. Example: stored Ids 3
                    // and 7 give 8. On an empty table MAX returns NULL, which arrives as DBNull
                    // and becomes 1.
                    DataTable dt = TnetSql.ExecuteReader("select max(Id) + 1 as Id from DecodificaMagicNumber");
                    // If the query returns no table or no rows, Id keeps its current value and the
                    // new row is saved under it.
                    if (dt != null && dt.Rows.Count > 0) {
                        object nuovoId = dt.Rows[0]["Id"];
                        Id = nuovoId == System.DBNull.Value ? 1 : System.Convert.ToInt32(nuovoId);
                    }
                    // The computed key has also been written back to this object's Id, so after
                    // Save the object refers to the row it created.
                    cdb.Id = Id;
                }                
                // These fields are copied in both the insert and the update case; the key of an
                // existing row stays as found.
                cdb.Tipo = Tipo;
                cdb.MagicNumberHex = MagicNumberHex;
                cdb.MagicNumberIso = MagicNumberIso;
                cdb.lunghezza = lunghezza;
                cdb.Sistema = Sistema;
                // Whether this inserts or updates is left to DecodificaMagicNumber.Save.
                cdb.Save();
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "Save");
            }
        }

        public void Delete() {
            try {
                // Looks the row up by the current Id before deleting. If none exists, the call on
                // the null result throws and is reported like any other failure.
                DecodificaMagicNumber NewGeneCodiceFiscale = DecodificaMagicNumber.GetByPk(Id);
                NewGeneCodiceFiscale.Delete();
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "Delete");
            }
        }
    }

    /// <summary>
    /// Serializable list; the paging total is kept apart from Count and starts at 0.
    /// </summary>
    [System.Serializable]
    public class ClsDecodificaMagicNumber_Collection : System.Collections.Generic.List<ClsDecodificaMagicNumber> {
        private int _totaleRighePerPaginazione;


        #region Constructor

        public ClsDecodificaMagicNumber_Collection() : base() { }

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

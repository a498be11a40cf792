/*
 * Represents rows of the DIFF_log table and copies them between the business layer and the
 * DIFF_log data class. salva writes the current object as a new row and reports success as a bool.
 * GetByPk and GetByPkEsito read the rows for one company and log id, the latter also filtered by
 * outcome, and copy every column into clsDiff_log objects. GetByDataElabDistinct returns light
 * entries with a ready-made label in Note. Readers report exceptions through
 * ClsException.GestException and return null, while salva swallows them and returns false.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework {
    public class clsDiff_log : Cls_Base {

        /// <summary>
        /// Nome Classe per la gestione delle eccezioni
        /// </summary>
        new private const string NomeClasse = "clsDiff_log";

        /// <summary>
        /// Filled by the readers from DIFF_log.Id_Elab; GetByDataElabDistinct also prints it into
        /// Note.
        /// </summary>
        private int _id_Elab;
        private int _nRiga;
        private DateTime _dataElab;
        private string _tipoElab;
        private string _utente;
        private string _esito;
        private string _note;
        private int _codCategoria;
        private string _DittaBusiness;
        public static object senderStatico;

        #region Constructor

        public clsDiff_log() : base() { }

        public clsDiff_log(object sender) : base(sender) { }

        #endregion Constructor

        #region Property

        public int Id_Elab {
            get { return _id_Elab; }
            set {
                // The inequality check only guards the assignment; no other action follows a
                // change, and the same pattern holds for every setter below.
                if (_id_Elab != value) {
                    _id_Elab = value;
                }
            }
        }
        public int NRiga {
            get { return _nRiga; }
            set {
                if (_nRiga != value) {
                    _nRiga = value;
                }
            }
        }
        public DateTime DataElab {
            get { return _dataElab; }
            set {
                if (_dataElab != value) {
                    _dataElab = value;
                }
            }
        }
        public string TipoElab {
            get { return _tipoElab; }
            set {
                if (_tipoElab != value) {
                    _tipoElab = value;
                }
            }
        }
        public string Utente {
            get { return _utente; }
            set {
                if (_utente != value) {
                    _utente = value;
                }
            }
        }
        public string Esito {
            get { return _esito; }
            set {
                if (_esito != value) {
                    _esito = value;
                }
            }
        }
        public string Note {
            get { return _note; }
            set {
                if (_note != value) {
                    _note = value;
                }
            }
        }
        public int CodCategoria {
            get { return _codCategoria; }
            set {
                if (_codCategoria != value) {
                    _codCategoria = value;
                }
            }
        }
        public string DittaBusiness {
            get { return _DittaBusiness; }
            set {
                if (_DittaBusiness != value) {
                    _DittaBusiness = value;
                }
            }
        }
        #endregion Property

        #region Metodi

        /// <summary>
        /// Builds a fresh DIFF_log from the backing fields and inserts it; true means Insert
        /// reported at least one affected row. Any exception gives false without being passed to
        /// ClsException, unlike the readers below.
        /// </summary>
        public bool salva() {
            try {
                DIFF_log DiffLog = new DIFF_log {
                    CodCategoria = _codCategoria,
                    DataElab = _dataElab,
                    DittaBusiness = _DittaBusiness,
                    Esito = _esito,
                    Note = _note,
                    Utente = _utente
                };
                return DiffLog.Insert() > 0;
            } catch {
                return false;
            }
        }

        /// <summary>
        /// The arguments reach DIFF_log.GetByPk in the opposite order, idLog first and company
        /// second. The result is a collection holding every row the data layer returns; a null
        /// result gives an empty collection.
        /// </summary>
        public static clsDiff_log_Collection GetByPk(string AziendaBusiness, int idLog) {
            try {
                DIFF_log_Collection DIFF_logColl = DIFF_log.GetByPk(idLog, AziendaBusiness);
                clsDiff_log_Collection ret = new clsDiff_log_Collection();
                if (!(DIFF_logColl is null)) {
                    foreach (DIFF_log item in DIFF_logColl) {
                        // Each row is copied field by field through the property setters into a
                        // new object, so no reference to the DIFF_log row is kept.
                        clsDiff_log diffTemp = new clsDiff_log();
                        diffTemp.DittaBusiness = item.DittaBusiness;
                        diffTemp.CodCategoria = item.CodCategoria;
                        diffTemp.DataElab = item.DataElab;
                        diffTemp.Esito = item.Esito;
                        diffTemp.Id_Elab = item.Id_Elab;
                        diffTemp.Note = item.Note;
                        diffTemp.NRiga = item.NRiga;
                        diffTemp.TipoElab = item.TipoElab;
                        diffTemp.Utente = item.Utente;
                        ret.Add(diffTemp);
                    }
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        public static clsDiff_log_Collection GetByPkEsito(string AziendaBusiness, int idLog, string Esito) {
            try {
                // Same mapping as GetByPk, with Esito as an extra filter applied by
                // DIFF_log.GetByEsito; errors are logged under GetByPkEsito.
                DIFF_log_Collection DIFF_logColl = DIFF_log.GetByEsito(idLog, AziendaBusiness, Esito);
                clsDiff_log_Collection ret = new clsDiff_log_Collection();
                if (!(DIFF_logColl is null)) {
                    foreach (DIFF_log item in DIFF_logColl) {
                        clsDiff_log diffTemp = new clsDiff_log();
                        diffTemp.DittaBusiness = item.DittaBusiness;
                        diffTemp.CodCategoria = item.CodCategoria;
                        diffTemp.DataElab = item.DataElab;
                        diffTemp.Esito = item.Esito;
                        diffTemp.Id_Elab = item.Id_Elab;
                        diffTemp.Note = item.Note;
                        diffTemp.NRiga = item.NRiga;
                        diffTemp.TipoElab = item.TipoElab;
                        diffTemp.Utente = item.Utente;
                        ret.Add(diffTemp);
                    }
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPkEsito");
                return null;
            }
        }

        /// <summary>
        /// Only company, date, Id_Elab and a display label are filled; the other properties keep
        /// their defaults, null for strings and 0 for numbers.
        /// </summary>
        public static clsDiff_log_Collection GetByDataElabDistinct(string AziendaBusiness) {
            try {
                DIFF_log_Collection DIFF_logColl = DIFF_log.GetByDataElabDistinct(AziendaBusiness);
                clsDiff_log_Collection ret = new clsDiff_log_Collection();
                if (DIFF_logColl is null)
                    return ret;
                foreach (DIFF_log item in DIFF_logColl) {
                    clsDiff_log diffTemp = new clsDiff_log();
                    diffTemp.DittaBusiness = item.DittaBusiness;
                    diffTemp.DataElab = item.DataElab;
                    diffTemp.Id_Elab = item.Id_Elab;
                    // Display label: Id_Elab padded to at least four digits, a bar, then the date
                    // as two-digit day, two-digit month and four-digit year. Example: Id_Elab 42
                    // gives 0042; 12345 is not cut. The slash uses the current culture's date
                    // separator.
                    diffTemp.Note = item.Id_Elab.ToString("0000") + " | " + item.DataElab.ToString("dd/MM/yyyy");
                    ret.Add(diffTemp);
                }
                return ret;
            } catch (System.Exception exc) {
                ClsException.GestException(exc.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByDataElabDistinct");
                return null;
            }
        }
        #endregion Metodi  

        /// <summary>
        /// Nested inside clsDiff_log, so outside code names it clsDiff_log.clsDiff_log_Collection;
        /// the paging total is separate from Count and starts at 0.
        /// </summary>
        [Serializable]
        public class clsDiff_log_Collection : System.Collections.Generic.List<clsDiff_log> {
            private int _totaleRighePerPaginazione;

            public clsDiff_log_Collection() : base() { }

            public int TotaleRighePerPaginazione {
                get {
                    return this._totaleRighePerPaginazione;
                }
                set {
                    this._totaleRighePerPaginazione = value;
                }
            }
        }
    }
}

/*
 * Holds one row of the FE document type mapping: category, series, and the field numbers for date,
 * number, type, customer, company name and series. It stores the row through
 * Model.DB.FE_TipoDocumento. Each database method takes an FE_TabellaDecodifica and acts only for
 * FE_TipoDocumento; other values give false or an empty list. Update, Insert and Delete build the
 * db object through GetObj and treat -1 as failure. GetAllCollection reads the whole table back
 * and marks each item as not new, and Valida checks the mandatory fields, which the write methods
 * do not call themselves.
 */
using System;
using System.Linq;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Questa classe rappresenta i singoli record contenuti nella tabella FE_TipoDocumento
    /// </summary>
    public class ClsFE_Entity : Cls_Base
    {
        #region "Variabili locali"

        private string _CodFE;
        /// <summary>
        /// Zero means not set, and Valida rejects it.
        /// </summary>
        private int _CodCategoria;
        private string _Serie;
        /// <summary>
        /// The NumCampoDoc fields are null when the column is missing a value or holds no integer.
        /// </summary>
        private System.Nullable<int> _NumCampoDocData;
        private System.Nullable<int> _NumCampoDocNum;
        private System.Nullable<int> _NumCampoDocTipo;
        private System.Nullable<int> _NumCampoDocCliente;
        private System.Nullable<int> _NumCampoDocClienteRagioneSociale;
        private System.Nullable<int> _NumCampoDocSerie;
        /// <summary>
        /// Key used by GetObj for every write and by ChekEsistenza for lookups.
        /// </summary>
        private int _idTipoDocumento;

        
        public static object senderStatico = null;
        private const string NomeClasse = "ClsFE_Entity";

        #endregion
        #region "Proprieta"

        public string CodFE
        {
            get { return _CodFE; }
            set { _CodFE = value; }
        }
        public int CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }
        public string Serie
        {
            get { return _Serie; }
            set { _Serie = value; }
        }
        public int? NumCampoDocData
        {
            get { return _NumCampoDocData; }
            set { _NumCampoDocData = value; }
        }
        public int? NumCampoDocNum
        {
            get { return _NumCampoDocNum; }
            set { _NumCampoDocNum = value; }
        }
        public int? NumCampoDocTipo
        {
            get { return _NumCampoDocTipo; }
            set { _NumCampoDocTipo = value; }
        }
        public int? NumCampoDocCliente
        {
            get { return _NumCampoDocCliente; }
            set { _NumCampoDocCliente = value; }
        }
        public int? NumCampoDocClienteRagioneSociale
        {
            get { return _NumCampoDocClienteRagioneSociale; }
            set { _NumCampoDocClienteRagioneSociale = value; }
        }
        public int? NumCampoDocSerie
        {
            get { return _NumCampoDocSerie; }
            set { _NumCampoDocSerie = value; }
        }
        public string idCartellaDocEasy
        {
            get { return _idCartellaDocEasy; }
            set { _idCartellaDocEasy = value; }
        }
        public int IdTipoDocumento
        {
            get { return _idTipoDocumento; }
            set { _idTipoDocumento = value; }
        }
        /// <summary>
        /// True for items built in code and false for items loaded by GetAllCollection; no method
        /// in this class reads it.
        /// </summary>
        public bool IsNew
        {
            get
            {
                return _IsNew;
            }
            set
            {
                _IsNew = value;
            }
        }


        private bool _IsNew = true;
        /// <summary>
        /// Defaults to an empty string, not null.
        /// </summary>
        private string _idCartellaDocEasy = "";
        #endregion

        #region "Costruttori"

        public ClsFE_Entity()
        {
        }

        public ClsFE_Entity(Object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        /// <summary>
        /// Permette di controllare se il record sia valido agli effetti del inserimento o modifica
        /// </summary>
        public bool Valida(FE_TabellaDecodifica tipo, bool bVisualizzaMsg, out string error)
        {
            // Only CodCategoria and Serie are checked, in that order, so a row missing both
            // reports only the category.
            error = "";
            try
            {
                /// Controllo sui dati obbligatori
                if (CodCategoria == 0)
                {
                    if (bVisualizzaMsg == true)
                        ClsException.GestException("Categoria obbligatoria", enumErrorType.ERRORE, "Valida");

                    error = "Categoria obbligatoria";
                    return false;
                }

                // Null and empty fail, but a string of spaces passes.
                if (string.IsNullOrEmpty(Serie))
                {
                    if (bVisualizzaMsg == true)
                        ClsException.GestException("Serie obbligatoria (valore di default: *)", enumErrorType.ERRORE, "Valida");

                    error = "Serie obbligatoria";
                    return false;
                }

                

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

        #region "Funzioni di database"
        /// <summary>
        /// Permette di eseguire l'update in base al record
        /// </summary>
        public bool Update(FE_TabellaDecodifica tipo)
        {
            try
            {
                // GetObj returns null for other types, so the type is checked before the cast.
                if (tipo == FE_TabellaDecodifica.FE_TipoDocumento)
                 return ((Model.DB.FE_TipoDocumento)GetObj(tipo)).Update() == -1 ? false : true;

                // Reached for every other table type, with no db call.
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return false;
            }
        }

        /// <summary>
        /// Copies every property into a new FE_TipoDocumento, mapping CodCategoria to
        /// CodiceCategoria and IdTipoDocumento to idTipoDocumento. Returns null for any other table
        /// type.
        /// </summary>
        private object GetObj(FE_TabellaDecodifica tipo)
        {

            if (tipo == FE_TabellaDecodifica.FE_TipoDocumento)
            {
                

                Model.DB.FE_TipoDocumento objDb = new Model.DB.FE_TipoDocumento()
                {
                    CodFE = this.CodFE,
                    CodiceCategoria = this.CodCategoria,
                    Serie = this.Serie,
                    NumCampoDocData = this.NumCampoDocData,
                    NumCampoDocNum = this.NumCampoDocNum,
                    NumCampoDocTipo = this.NumCampoDocTipo,
                    NumCampoDocCliente = this.NumCampoDocCliente,
                    NumCampoDocClienteRagioneSociale = this.NumCampoDocClienteRagioneSociale,
                    NumCampoDocSerie = this.NumCampoDocSerie,
                    idCartellaDocEasy = this.idCartellaDocEasy,
                    idTipoDocumento = this.IdTipoDocumento
                };

                return objDb;
            }

            return null;
        }
        /// <summary>
        /// Cancella il record dal db
        /// </summary>
        public bool Delete(FE_TabellaDecodifica tipo)
        {
            try
            {
                // Same pattern as Update: -1 from the model means failure, and any other value
                // means success.
                if (tipo == FE_TabellaDecodifica.FE_TipoDocumento)
                    return ((Model.DB.FE_TipoDocumento)GetObj(tipo)).Delete() == -1 ? false : true;

                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return false;
            }
        }
        /// <summary>
        /// Inserisci in database
        /// </summary>
        public bool Insert(FE_TabellaDecodifica tipo)
        {
            try
            {
                // Same pattern as Update; IsNew is not changed after a successful insert.
                if (tipo == FE_TabellaDecodifica.FE_TipoDocumento)
                    return ((Model.DB.FE_TipoDocumento)GetObj(tipo)).Insert() == -1 ? false : true;

                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return false;
            }
        }

        /// <summary>
        /// Carica tutta la tabella
        /// </summary>
        public static ClsFE_Entity_Collection GetAllCollection(FE_TabellaDecodifica tipo)
        {
            try
            {
                System.Data.DataTable dts = null;

                // Only FE_TipoDocumento loads data; for any other type dts stays null and an empty
                // list comes back.
                if (tipo == FE_TabellaDecodifica.FE_TipoDocumento)
                    dts = Model.DB.FE_TipoDocumento.GetAllDatatable();


                ClsFE_Entity_Collection lst = new ClsFE_Entity_Collection();
                if (dts != null && dts.Rows.Count > 0)
                {
                    foreach (System.Data.DataRow dr in dts.Rows)
                    {
                        ClsFE_Entity x = new ClsFE_Entity();

                        // Each column is copied only when present, so a missing column leaves the
                        // default: null, an empty string or zero.
                        if (dts.Columns.Contains("CodFE"))
                            x.CodFE = dr["CodFE"].ToString();

                        // int.Parse throws on DBNull or non-numeric text, which stops the whole
                        // load and makes the method return null.
                        if (dts.Columns.Contains("CodiceCategoria"))
                            x.CodCategoria = int.Parse(dr["CodiceCategoria"].ToString());

                        if (dts.Columns.Contains("NumCampoDocData"))
                        {
                            // Reset to null first, so DBNull or non-integer text ends as null; "7"
                            // gives 7, and an empty value gives null.
                            x.NumCampoDocData = null;
                            int cod = 0;
                            if (int.TryParse(dr["NumCampoDocData"].ToString(), out cod))
                                x.NumCampoDocData = cod;
                        }

                        if (dts.Columns.Contains("NumCampoDocNum"))
                        {
                            x.NumCampoDocNum = null;
                            int cod = 0;
                            if (int.TryParse(dr["NumCampoDocNum"].ToString(), out cod))
                                x.NumCampoDocNum = cod;
                        }

                        if (dts.Columns.Contains("NumCampoDocTipo"))
                        {
                            x.NumCampoDocTipo = null;
                            int cod = 0;
                            if (int.TryParse(dr["NumCampoDocTipo"].ToString(), out cod))
                                x.NumCampoDocTipo = cod;
                        }

                        if (dts.Columns.Contains("NumCampoDocCliente"))
                        {
                            x.NumCampoDocCliente = null;
                            int cod = 0;
                            if (int.TryParse(dr["NumCampoDocCliente"].ToString(), out cod))
                                x.NumCampoDocCliente = cod;
                        }

                        if (dts.Columns.Contains("NumCampoDocClienteRagioneSociale"))
                        {
                            x.NumCampoDocClienteRagioneSociale = null;
                            int cod = 0;
                            if (int.TryParse(dr["NumCampoDocClienteRagioneSociale"].ToString(), out cod))
                                x.NumCampoDocClienteRagioneSociale = cod;
                        }

                        if (dts.Columns.Contains("NumCampoDocSerie"))
                        {
                            x.NumCampoDocSerie = null;
                            int cod = 0;
                            if (int.TryParse(dr["NumCampoDocSerie"].ToString(), out cod))
                                x.NumCampoDocSerie = cod;
                        }

                        if (dts.Columns.Contains("idCartellaDocEasy"))
                            x.idCartellaDocEasy = dr["idCartellaDocEasy"].ToString();

                        if (dts.Columns.Contains("Serie"))
                            x.Serie = dr["Serie"].ToString();

                        if (dts.Columns.Contains("Serie"))
                            x.Serie = dr["Serie"].ToString();

                        // Like CodiceCategoria, a non-numeric value here stops the whole load.
                        if (dts.Columns.Contains("IdTipoDocumento"))
                            x.IdTipoDocumento = int.Parse(dr["IdTipoDocumento"].ToString());
                        
                        // Marks rows read from the db as existing.
                        x.IsNew = false;

                        lst.Add(x);
                    }
                }
                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// True when a row with this key exists; false for a missing row, any other table type, or
        /// a reported exception.
        /// </summary>
        public static bool ChekEsistenza(int idTipoDocumento, FE_TabellaDecodifica tipo)
        {
            try
            {
                if (tipo == FE_TabellaDecodifica.FE_TipoDocumento)
                    return Model.DB.FE_TipoDocumento.GetByPk(idTipoDocumento) == null ? false : true;

                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ChekEsistenza");
                return false;
            }
        }
        

        #endregion
    }
}

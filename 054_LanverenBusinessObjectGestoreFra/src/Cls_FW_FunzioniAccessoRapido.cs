/*
 * Maps quick-access functions between a business object and the
 * Lanveren.Model.DB.FW_FunzioniAccessoRapido entity, keyed by ID_FunzioneAccessoRapido. Insert,
 * Update and Delete rebuild an entity from the current properties through ValorizzaRecord and
 * report failures through the ref string. Reads go through two overloads of ValorizzaClasseByDB:
 * one reads a DataRow from the per-user query, the other copies a typed entity for
 * GetAllCollection and GetByPk. VisualizzaDefault is kept as "S"/"N" text in storage and as a bool
 * here.
 */
using System;
using System.Linq;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Unlike the recent-documents class, most string fields start as null rather than as empty
    /// text.
    /// </summary>
    public class Cls_FW_FunzioniAccessoRapido : Cls_Base
    {
        #region Variabili e Property
        private int _ID_FunzioneAccessoRapido = 0;
        public int ID_FunzioneAccessoRapido
        {
            get { return _ID_FunzioneAccessoRapido; }
            set { _ID_FunzioneAccessoRapido = value; }
        }

        private string _CodiceAccessoRapido;
        public string CodiceAccessoRapido
        {
            get { return _CodiceAccessoRapido; }
            set { _CodiceAccessoRapido = value; }
        }

        private string _TestoAccessoRapido;
        public string TestoAccessoRapido
        {
            get { return _TestoAccessoRapido; }
            set { _TestoAccessoRapido = value; }
        }

        private string _FunzioneAccessoRapido;
        public string FunzioneAccessoRapido
        {
            get { return _FunzioneAccessoRapido; }
            set { _FunzioneAccessoRapido = value; }
        }

        private Nullable<Guid> _IdMessaggio;
        public Nullable<Guid> IdMessaggio
        {
            get { return _IdMessaggio; }
            set { _IdMessaggio = value; }
        }

        private bool _VisualizzaDefault = false;
        public bool VisualizzaDefault
        {
            get { return _VisualizzaDefault; }
            set { _VisualizzaDefault = value; }
        }

        private string _NomeRisorsaImg;
        public string NomeRisorsaImg
        {
            get { return _NomeRisorsaImg; }
            set { _NomeRisorsaImg = value; }
        }

        private string _DescrizioneFunzAccRap;
        public string DescrizioneFunzAccRap
        {
            get { return _DescrizioneFunzAccRap; }
            set { _DescrizioneFunzAccRap = value; }
        }

        private string _NomeMenu;
        public string NomeMenu
        {
            get { return _NomeMenu; }
            set { _NomeMenu = value; }
        }


        #endregion

        const string NomeClasse = "Cls_FW_FunzioniAccessoRapido";

        public Cls_FW_FunzioniAccessoRapido() : base() { }
        public Cls_FW_FunzioniAccessoRapido(Object senderPerGestore) : base(senderPerGestore) { }

        /// <summary>
        /// Sends every property except DescrizioneFunzAccRap, which this class only reads from the
        /// per-user DataRow. VisualizzaDefault true becomes "S" and false becomes "N".
        /// </summary>
        private Lanveren.Model.DB.FW_FunzioniAccessoRapido ValorizzaRecord()
        {
            return new Lanveren.Model.DB.FW_FunzioniAccessoRapido()
            {
                ID_FunzioneAccessoRapido = this.ID_FunzioneAccessoRapido,
                CodiceAccessoRapido = this.CodiceAccessoRapido,
                FunzioneAccessoRapido = this.FunzioneAccessoRapido,
                TestoAccessoRapido = this.TestoAccessoRapido,
                IdMessaggio = this.IdMessaggio,
                VisualizzaDefault = this.VisualizzaDefault ? "S" : "N",
                NomeRisorsaImg = this.NomeRisorsaImg,
                NomeMenu = this.NomeMenu
            };
        }

        /// <summary>
        /// Fills an object from a row of the per-user DataTable. Each column is copied only when it
        /// is not DBNull; otherwise the field keeps its default of 0, null or false. The row must
        /// contain every column named here, or the indexer throws.
        /// </summary>
        private static Cls_FW_FunzioniAccessoRapido ValorizzaClasseByDB(DataRow rd)
        {
            Cls_FW_FunzioniAccessoRapido newObj = new Cls_FW_FunzioniAccessoRapido();

            if (rd["ID_FunzioneAccessoRapido"] != DBNull.Value)
            {
                newObj.ID_FunzioneAccessoRapido = Convert.ToInt32(rd["ID_FunzioneAccessoRapido"]);
            }
            if (rd["CodiceAccessoRapido"] != DBNull.Value)
            {
                newObj.CodiceAccessoRapido = Convert.ToString(rd["CodiceAccessoRapido"]);
            }
            if (rd["TestoAccessoRapido"] != DBNull.Value)
            {
                newObj.TestoAccessoRapido = Convert.ToString(rd["TestoAccessoRapido"]);
            }
            if (rd["FunzioneAccessoRapido"] != DBNull.Value)
            {
                newObj.FunzioneAccessoRapido = Convert.ToString(rd["FunzioneAccessoRapido"]);
            }
            if (rd["IdMessaggio"] != DBNull.Value)
            {
                // IdMessaggio is parsed from the column's text form. A value that is not a valid
                // Guid string throws, and through the caller's catch the whole read then returns
                // null.
                newObj.IdMessaggio = new Guid(rd["IdMessaggio"].ToString());
            }
            if (rd["VisualizzaDefault"] != DBNull.Value)
            {
                string valore = Convert.ToString(rd["VisualizzaDefault"]);
                // Only the exact text "S" yields true.
                newObj.VisualizzaDefault = valore == "S" ? true : false;
            }
            if (rd["NomeRisorsaImg"] != DBNull.Value)
            {
                newObj.NomeRisorsaImg = Convert.ToString(rd["NomeRisorsaImg"]);
            }
            if (rd["DescrizioneFunzAccRap"] != DBNull.Value)
            {
                newObj.DescrizioneFunzAccRap = Convert.ToString(rd["DescrizioneFunzAccRap"]);
            }
            if (rd["NomeMenu"] != DBNull.Value)
            {
                newObj.NomeMenu = Convert.ToString(rd["NomeMenu"]);
            }
            return newObj;
        }

        /// <summary>
        /// Copies a typed entity. DescrizioneFunzAccRap is not copied on this path and stays null,
        /// and a null id leaves ID_FunzioneAccessoRapido at 0.
        /// </summary>
        private static Cls_FW_FunzioniAccessoRapido ValorizzaClasseByDB(Lanveren.Model.DB.FW_FunzioniAccessoRapido objDb)
        {
            Cls_FW_FunzioniAccessoRapido newObj = new Cls_FW_FunzioniAccessoRapido();
            newObj.CodiceAccessoRapido = objDb.CodiceAccessoRapido;
            newObj.FunzioneAccessoRapido = objDb.FunzioneAccessoRapido;
            newObj.TestoAccessoRapido = objDb.TestoAccessoRapido;
            if (objDb.ID_FunzioneAccessoRapido != null)
            {
                newObj.ID_FunzioneAccessoRapido = (int)objDb.ID_FunzioneAccessoRapido;
            }
            newObj.IdMessaggio = objDb.IdMessaggio;
            newObj.VisualizzaDefault = objDb.VisualizzaDefault == "S" ? true : false;
            newObj.NomeRisorsaImg = objDb.NomeRisorsaImg;
            newObj.NomeMenu = objDb.NomeMenu;
            return newObj;
        }

        /// <summary>
        /// Inserts the current properties. On failure it returns false with a prefixed message in
        /// erroreRet.
        /// </summary>
        public bool Insert(ref string erroreRet)
        {
            try
            {
                Lanveren.Model.DB.FW_FunzioniAccessoRapido objDb = ValorizzaRecord();
                objDb.Insert();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Updates the stored row. On failure erroreRet gets the bare exception text, without the
        /// prefix that Insert and Delete add.
        /// </summary>
        public bool Update(ref string erroreRet)
        {
            try
            {
                Lanveren.Model.DB.FW_FunzioniAccessoRapido objDb = ValorizzaRecord();
                objDb.Update();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Deletes using an entity rebuilt from the current properties. A failure returns false
        /// with a prefixed message in erroreRet.
        /// </summary>
        public bool Delete(ref string erroreRet)
        {
            try
            {
                Lanveren.Model.DB.FW_FunzioniAccessoRapido objDb = ValorizzaRecord();
                objDb.Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Loads the quick-access functions for the current framework language and login. A null or
        /// empty table gives an empty collection, while an exception is logged and gives null.
        /// </summary>
        public static Cls_FW_FunzioniAccessoRapido_Collection GetFunzioniAcccessoRapidoByUtente()
        {
            try
            {
                Cls_FW_FunzioniAccessoRapido_Collection newCollection = new Cls_FW_FunzioniAccessoRapido_Collection();
                DataTable dtFunzioniAccRapDitta = Lanveren.Model.DB.FW_FunzioniAccessoRapido.GetFunzioniAcccessoRapidoByUtente((int)ClsFramework.CodiceLingua, ClsFramework.Login);
                if (dtFunzioniAccRapDitta != null)
                {
                    if (dtFunzioniAccRapDitta.Rows.Count > 0)
                    {
                        foreach (DataRow rdFunzioniAccRapDitta in dtFunzioniAccRapDitta.Rows)
                        {
                            newCollection.Add(ValorizzaClasseByDB(rdFunzioniAccRapDitta));
                        }
                    }
                }
                return newCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetFunzioniAcccessoRapidoByUtente");
                return null;
            }
        }

        /// <summary>
        /// Converts every entity row. No data gives an empty collection; a logged exception gives
        /// null.
        /// </summary>
        public static Cls_FW_FunzioniAccessoRapido_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.FW_FunzioniAccessoRapido_Collection collectionDb = Lanveren.Model.DB.FW_FunzioniAccessoRapido.GetAllCollection();
                Cls_FW_FunzioniAccessoRapido_Collection newCollection = new Cls_FW_FunzioniAccessoRapido_Collection();
                if (collectionDb != null)
                {
                    foreach (Lanveren.Model.DB.FW_FunzioniAccessoRapido objDb in collectionDb.ToList<Lanveren.Model.DB.FW_FunzioniAccessoRapido>())
                    {
                        newCollection.Add(ValorizzaClasseByDB(objDb));
                    }
                }

                return newCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Returns the function with the given id, or null when it is absent or when an exception
        /// was logged.
        /// </summary>
        public static Cls_FW_FunzioniAccessoRapido GetByPk(int _ID_FunzioneAccessoRapido)
        {
            try
            {
                Lanveren.Model.DB.FW_FunzioniAccessoRapido objDb = Lanveren.Model.DB.FW_FunzioniAccessoRapido.GetByPk((object)_ID_FunzioneAccessoRapido);


                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }

                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
    }
}

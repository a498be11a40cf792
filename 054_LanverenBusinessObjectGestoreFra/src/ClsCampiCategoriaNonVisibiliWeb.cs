/*
 * Loads the CampiCategoriaNonVisibiliWeb rows for one category and turns each row into a small
 * object holding CodScheda and NumCampo. GetCollectionForCategoria fetches the rows from the data
 * layer and maps them one by one through GetCampiCategoriaNonVisibiliWebByDB. The results go into
 * a serializable list that also carries a caller-set pagination total.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsCampiCategoriaNonVisibiliWeb : Cls_Base
    {
        #region Const
        private const String NomeClasse = "ClsCampiCategoriaNonVisibiliWeb";
        #endregion

        #region Attributi
        private Int32 _CodScheda;
        private Int32 _NumCampo;

        #endregion

        #region Constructors e Overload

        public ClsCampiCategoriaNonVisibiliWeb()
        {

        }
        public ClsCampiCategoriaNonVisibiliWeb(object sender)
            : base(sender)
        {

        }

        #endregion
        #region Property

        #region Property: CodScheda
        public Int32 CodScheda
        {
            get { return _CodScheda; }
            set { _CodScheda = value; }
        }
        #endregion

        #region Property: NumCampo
        public Int32 NumCampo
        {
            get { return _NumCampo; }
            set { _NumCampo = value; }
        }
        #endregion

        #endregion

        #region Metodi
        public ClsCampiCategoriaNonVisibiliWeb_Collection GetCollectionForCategoria(int idCategoria)
        {
            try
            {
                // Uses no instance state, so any instance of the class can serve as the caller.
                CampiCategoriaNonVisibiliWeb_Collection camp = CampiCategoriaNonVisibiliWeb.GetCollectionForCategoria(idCategoria);

                ClsCampiCategoriaNonVisibiliWeb_Collection retVal = new ClsCampiCategoriaNonVisibiliWeb_Collection();
                // A null result from the data layer yields an empty list, not null.
                if(camp != null)
                {
                    foreach(CampiCategoriaNonVisibiliWeb item in camp)
                    {
                        retVal.Add(GetCampiCategoriaNonVisibiliWebByDB(item));
                    }
                }
                return retVal;

            }
            catch (Exception ex)
            {
                // Any exception, including one raised while mapping a single row, is logged and
                // makes the whole result null. Callers must therefore tell null (failure) from an
                // empty list (no rows).
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCollectionForCategoria");
                return null;
            }
        }
        private ClsCampiCategoriaNonVisibiliWeb GetCampiCategoriaNonVisibiliWebByDB(CampiCategoriaNonVisibiliWeb t)
        {
            // NumCampo and CodScheda are read with .Value, so a row with either one null throws
            // InvalidOperationException, which the caller catches. Objects are built with the
            // parameterless constructor and so get no sender.
            ClsCampiCategoriaNonVisibiliWeb retVal = new ClsCampiCategoriaNonVisibiliWeb
            {
                NumCampo = t.NumCampo.Value
            , CodScheda = t.CodScheda.Value
            };
            return retVal;
        }

        #endregion
    }

    #region ClsCampiCategoriaNonVisibiliWeb_Collection

    [Serializable()]
    public class ClsCampiCategoriaNonVisibiliWeb_Collection : System.Collections.Generic.List<ClsCampiCategoriaNonVisibiliWeb>
    {
        #region Attributi
        private Int32 _totaleRighePerPaginazione;
        #endregion

        #region Property
        public Int32 TotaleRighePerPaginazione
        {
            get { return this._totaleRighePerPaginazione; }
            set { this._totaleRighePerPaginazione = value; }
        }
        #endregion
    }
    #endregion
}

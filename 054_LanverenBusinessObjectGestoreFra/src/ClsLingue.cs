/*
 * Loads the language table FW_Lingue and returns it as a collection of ClsLingue objects. Each
 * holds a code, a description, an abbreviation, an Italian flag and a display order.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

#region ClsLingue
namespace Lanveren.BusinessObject.GestoreFramework
{
    #region Classe Framework Messaggi
    public class ClsLingue : Cls_Base
    {
        public ClsLingue()
        { }
        /// <summary>
        /// Costruttore utilizzato nel gestore
        /// </summary>
        /// <param name="sender">sender</param>
        public ClsLingue(object sender) : base(sender)
        { }

        public Int16 CodLingua { get; set; }
        public string Descrizione { get; set; }
        public string Sigla { get; set; }
        public bool FlItaliano { get; set; }
        public Int16 Ordine { get; set; }

        public ClsLingua_Collection GetLingua()
        {
            ClsLingua_Collection lingue = new ClsLingua_Collection();
            // There is no try block here, so an exception from the data layer reaches the caller,
            // while a row that fails to map is added as a null entry.
            foreach (Lanveren.Model.DB.FW_Lingue item in Lanveren.Model.DB.FW_Lingue.GetAllCollection())
            {
                lingue.Add(GetLinguaByDB(item));
            }
            return lingue;
        }

        private ClsLingue GetLinguaByDB(Lanveren.Model.DB.FW_Lingue item)
        {
            try
            {
                ClsLingue objLing = new ClsLingue();
                // Convert.ToInt16 throws OverflowException above 32767; for example an Ordine of
                // 40000 sends the row to the catch block and a null result.
                objLing.CodLingua = Convert.ToInt16(item.CodLingua);
                objLing.Descrizione = item.Descrizione;
                objLing.Sigla = item.Sigla;
                objLing.FlItaliano = item.FlItaliano;
                objLing.Ordine = Convert.ToInt16(item.Ordine);
                return objLing;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetLinguaByDB");
            }
            return null;
        }
        [Serializable]
        public class ClsLingua_Collection : List<ClsLingue>
        {
            /// <summary>
            /// Paging total carried for callers; GetLingua leaves it at 0.
            /// </summary>
            int _totaleRighePerPaginazione = 0;
            public ClsLingua_Collection()
            { }
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion
    }
}
#endregion

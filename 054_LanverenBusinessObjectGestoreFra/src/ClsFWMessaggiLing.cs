/*
 * Handles the per-language texts of framework messages, keyed by message id plus language code.
 * Save writes only the id, the language and the two text fields, and decides between insert,
 * update and delete. GetMessaggiLing returns one language's rows mapped with extra descriptive
 * fields (levels, type, property name, Italian text) that are read here but never written back.
 * Exceptions are logged through ClsException.GestException instead of being thrown.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

#region ClsFwMessaggiLing
namespace Lanveren.BusinessObject.GestoreFramework
{
    #region Classe Framework Messaggi
    public class ClsFwMessaggiLing : Cls_Base
    {
        public ClsFwMessaggiLing()
        { }
        /// <summary>
        /// Costruttore utilizzato nel gestore
        /// </summary>
        /// <param name="sender">sender</param>
        public ClsFwMessaggiLing(object sender) : base(sender)
        { }

        public Guid? IdMessaggio { get; set; }
        public Int16? CodLingua { get; set; }
        public string Testo { get; set; }
        public string TestoPers { get; set; }
        public string codMsg { get; set; }
        public string Livelli1e2 { get; set; }
        public string Livello1 { get; set; }
        public string Livello2 { get; set; }
        public string Livello3 { get; set; }
        public string Tipo { get; set; }
        public string NomeProp { get; set; }
        public string TestoIta { get; set; }

        /// <summary>
        /// Metodo per il save
        /// </summary>
        public void Save()
        {
            try
            {
                // The row is found by the composite key, so the same message id can hold one row
                // per language.
                Lanveren.Model.DB.FW_MessaggiLing item = Lanveren.Model.DB.FW_MessaggiLing.GetByPk(this.IdMessaggio, this.CodLingua);
                if (item == null)
                {
                    item = new Lanveren.Model.DB.FW_MessaggiLing();
                }
                item.IdMessaggio = this.IdMessaggio;
                item.CodLingua = this.CodLingua;
                item.Testo = this.Testo;
                item.TestoPers = this.TestoPers;
                if (item.IsNew)
                    item.Save();
                else
                {
                    // For an existing row of language code 1, clearing the personalised text
                    // removes the row instead of storing an empty value. Other languages, and new
                    // rows, are always written.
                    if (string.IsNullOrEmpty(item.TestoPers) && item.CodLingua == 1)
                        item.Delete();
                    else
                    item.Update();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Save");
            }
        }

        public List<ClsFwMessaggiLing> GetMessaggiLing(Int16 codLingua)
        {
            List<ClsFwMessaggiLing> ListMessaggiLing = new List<ClsFwMessaggiLing>();
            // Filtering by language happens in the data layer. Each returned row is mapped through
            // GetMessaggiLingByDB, which adds null for a row it fails to map.
            Lanveren.Model.DB.FW_MessaggiLing.GetMessaggi(codLingua).ForEach(message => ListMessaggiLing.Add(GetMessaggiLingByDB(message)));
            return ListMessaggiLing;
        }




        private ClsFwMessaggiLing GetMessaggiLingByDB(Lanveren.Model.DB.FW_MessaggiLing item)
        {
            try
            {
                using (ClsFwMessaggiLing objLing = new ClsFwMessaggiLing())
                {
                    objLing.IdMessaggio = item.IdMessaggio;
                    objLing.CodLingua = Convert.ToInt16(item.CodLingua);
                    objLing.Testo = item.Testo;
                    objLing.TestoPers = item.TestoPers;
                    objLing.codMsg = item.codMsg;
                    objLing.Livelli1e2 = item.Livelli1e2;
                    objLing.Livello1 = item.Livello1;
                    objLing.Livello2 = item.Livello2;
                    objLing.Livello3 = item.Livello3;
                    objLing.Tipo = item.Tipo;
                    objLing.NomeProp = item.NomeProp;
                    objLing.TestoIta = item.TestoIta;
                    return objLing;
                }
            }
            catch (Exception ex)
            {
                // Mapping errors, such as a failed Int16 conversion of the language code, are
                // logged, and the method falls through to return null.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetMessaggiLingByDB");
            }
            return null;
        }
        [Serializable]
        public class ClsFwMessaggiLing_Collection : List<ClsFwMessaggiLing>
        {
            /// <summary>
            /// Paging total carried for callers; the methods of this class do not use it.
            /// </summary>
            int _totaleRighePerPaginazione = 0;
            public ClsFwMessaggiLing_Collection()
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

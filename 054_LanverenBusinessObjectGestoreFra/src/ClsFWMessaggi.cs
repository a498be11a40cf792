/*
 * Reads and writes rows of the FW_Messaggi table. Each row has an id, a three-part level key, a
 * type, a property name and a text. Save copies the object's fields onto the stored row, or onto a
 * new one, and then picks insert or update. The read methods load all rows, one row by key, or the
 * rows matching the three levels, and map each into a fresh ClsFwMessaggi through GetMessaggiByDB.
 * Errors go to ClsException.GestException and are not rethrown, so callers see either no effect or
 * a null result.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

#region ClsFwMessaggi
namespace Lanveren.BusinessObject.GestoreFramework
{
    #region Classe Framework Messaggi
    public class ClsFwMessaggi : Cls_Base
    {
        public ClsFwMessaggi()
        { }
        /// <summary>
        /// Costruttore utilizzato nel gestore
        /// </summary>
        /// <param name="sender">sender</param>
        public ClsFwMessaggi(object sender) : base(sender)
        { }

        /// <summary>
        /// Nullable key; Save uses it to look up the stored row before choosing between insert and
        /// update.
        /// </summary>
        public Guid? IdMessaggio { get; set; }
        public string Livello1 { get; set; }
        public string Livello2 { get; set; }
        public string Livello3 { get; set; }
        public string Tipo { get; set; }
        public string NomeProp { get; set; }
        public string Testo { get; set; }
        /// <summary>
        /// Metodo per il save
        /// </summary>
        public void Save()
        {
            try
            {
                // Upsert: the stored row is looked up by IdMessaggio. When none is found a new
                // entity is built, and its IsNew flag later picks Save over Update.
                Lanveren.Model.DB.FW_Messaggi item = Lanveren.Model.DB.FW_Messaggi.GetByPk(this.IdMessaggio);
                if (item == null)
                {
                    item = new Lanveren.Model.DB.FW_Messaggi();
                }
                item.IdMessaggio = this.IdMessaggio;
                item.Livello1 = this.Livello1;
                item.Livello2 = this.Livello2;
                item.Livello3 = this.Livello3;
                item.Tipo = this.Tipo;
                item.NomeProp = this.NomeProp;
                item.Testo = this.Testo;
                if(item.IsNew)
                    item.Save();
                else
                    item.Update();
            }
            catch (Exception ex)
            {
                // The failure is only logged and the method returns normally, so the caller cannot
                // tell that nothing was written.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Save");
            }
        }
        /// <summary>
        /// Metodo da mssaggi per livello
        /// </summary>
        /// <param name="livello1"></param>
        /// <param name="livello2"></param>
        /// <param name="livello3"></param>
        /// <returns></returns>
        public List<ClsFwMessaggi> GetFwMessaggi_By_Livello1_Livello2_Livello3(string livello1, string livello2, string livello3)
        {
            try
            {
                List<ClsFwMessaggi> lmessaggi = new List<ClsFwMessaggi>();
                // Each level goes through ValoreSql before it is spliced into the query text, so
                // quotes inside the values are doubled rather than ending the literal.
                string sql = string.Format("select * from FW_Messaggi where Livello1 = {0} and Livello2 = {1} and Livello3 = {2}", ValoreSql(livello1), ValoreSql(livello2), ValoreSql(livello3));
                List<Lanveren.Model.DB.FW_Messaggi> item = Lanveren.Model.DB.FW_Messaggi.GetBySerialization(sql);
                foreach (Lanveren.Model.DB.FW_Messaggi messaggio in item)
                {
                    lmessaggi.Add(GetMessaggiByDB(messaggio));
                }

                return lmessaggi;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetFwMessaggi_By_Livello1_Livello2_Livello3");
                // Null signals a failure that has already been logged, as distinct from a returned
                // list.
                return null;
            }

        }

        /// <summary>
        /// Turns a string into an SQL literal: null becomes the bare keyword NULL, and anything
        /// else is wrapped in single quotes with each inner quote doubled, so l'anno becomes
        /// 'l''anno'.
        /// </summary>
        private static string ValoreSql(string valore)
        {
            return valore == null ? "NULL" : "'" + valore.Replace("'", "''") + "'";
        }

        /// <summary>
        /// Metodo per i messaggi1
        /// </summary>
        /// <returns></returns>
        public List<ClsFwMessaggi> GetMessaggi()
        {
            List<ClsFwMessaggi> ListMessaggi = new List<ClsFwMessaggi>();
            // Every row of the table is loaded and mapped one by one; no filter or paging is
            // applied.
            Lanveren.Model.DB.FW_Messaggi_Collection messaggi = Lanveren.Model.DB.FW_Messaggi.GetAllCollection();
            messaggi.ForEach(message => ListMessaggi.Add(GetMessaggiByDB(message)));
            return ListMessaggi;
        }

        public ClsFwMessaggi GetFwMessaggiBy_Pk(string IdMessaggio)
        {
            return GetMessaggiByDB(Lanveren.Model.DB.FW_Messaggi.GetByPk(IdMessaggio));
        }

        /// <summary>
        /// Copies the seven columns of a database row onto a new business object; any exception is
        /// logged and null is returned in its place.
        /// </summary>
        private ClsFwMessaggi GetMessaggiByDB(Lanveren.Model.DB.FW_Messaggi item)
        {
            try
            {
                using (ClsFwMessaggi objMessaggio = new ClsFwMessaggi())
                {
                    objMessaggio.IdMessaggio = item.IdMessaggio;
                    objMessaggio.Livello1 = item.Livello1;
                    objMessaggio.Livello2 = item.Livello2;
                    objMessaggio.Livello3 = item.Livello3;
                    objMessaggio.Tipo = item.Tipo;
                    objMessaggio.NomeProp = item.NomeProp;
                    objMessaggio.Testo = item.Testo;
                    return objMessaggio;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetMessaggiByDB");
            }
            return null;
        }
        [Serializable]
        public class ClsFwMessaggi_Collection : List<ClsFwMessaggi>
        {
            /// <summary>
            /// Holds a total row count for paging callers; nothing in this class reads or sets it.
            /// </summary>
            int _totaleRighePerPaginazione = 0;
            public ClsFwMessaggi_Collection()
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

using System.Collections.Generic;
using System.Data.SqlClient;


namespace Lanveren.Model.DB
{
    /// <summary>
    /// Classe generika custumizzata per gestire la lista di classi che 
    /// restituisce le query di select.
    /// </summary>
    [System.Serializable()]
    public class FE_Consolle_Notifiche_Collection : List<FE_Consolle_Notifiche>
    {
        /// <summary>
        /// Total row count of the whole filtered query, kept apart from Count, which holds only the
        /// rows of the current page.
        /// </summary>
        private int _totaleRighePerPaginazione;  // variabile di istanza


        #region metodi
        /// <summary>
        /// Costruttore
        /// </summary>
        public FE_Consolle_Notifiche_Collection() : base ()
        { }
        #endregion

        #region proprieta'

        /// <summary>
        /// proprietà TotaleRighePerPaginazione.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            // Plain setter with no check, so the value is whatever the loader assigns; it stays 0
            // until set.
            set { _totaleRighePerPaginazione = value; }
            get { return _totaleRighePerPaginazione; }
        }  // ProprietàTotale   

        #endregion
        
    }// la classe

}// il namespace

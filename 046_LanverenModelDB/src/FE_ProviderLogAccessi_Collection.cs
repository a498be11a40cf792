using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Collection di : FE_ProviderLogAccessi
    /// </summary>
    [Serializable]
    public class FE_ProviderLogAccessi_Collection : List<FE_ProviderLogAccessi>
    {
        #region PROPERTY
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Starts empty with TotaleRighePerPaginazione at 0.
        /// </summary>
        public FE_ProviderLogAccessi_Collection()
            : base()
        {
        }
        /// <summary>
        /// Property usata nella paginazione quando si estrae un numero di righe filtrato da quello totale : in SQL si estrae per ogni row questo campo
        /// col valore del totale righe
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            // Holds the total row count before paging, so a grid can compute the page count from a
            // collection holding only one page.
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
        #endregion
    }
}

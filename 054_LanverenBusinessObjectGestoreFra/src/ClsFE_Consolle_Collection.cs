/*
 * A serializable list of ClsFE_Consolle items that adds only one integer,
 * TotaleRighePerPaginazione, which the list itself never computes or updates.
 */
using System;
using System.Collections.Generic;



namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Rappresenta una collection di ClsFE_Consolle
    /// </summary>
    [Serializable]
    public class ClsFE_Consolle_Collection : List<ClsFE_Consolle>
    {
        /// <summary>
        /// Starts at zero and has no tie to Count; it changes only when a caller sets it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #region "Costruttori"

        public ClsFE_Consolle_Collection()
        {
        }

        #endregion

        #region "Proprietà"

        public int TotaleRighePerPaginazione
        {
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

/*
 * A serializable list of ClsFE_Entity items, filled by GetAllCollection, that adds only the
 * integer TotaleRighePerPaginazione.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Rappresenta una collection di ClsFE_Entity
    /// </summary>
    [Serializable]
    public class ClsFE_Entity_Collection : List<ClsFE_Entity>
    {
        /// <summary>
        /// Starts at zero; GetAllCollection does not set it.
        /// </summary>
        private int _totaleRighePerPaginazione;
        
        #region "Costruttori"

        public ClsFE_Entity_Collection()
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

/*
 * Serializable list of invoice objects with an extra TotaleRighePerPaginazione count; nothing in
 * the list sets it, so it starts at 0 and holds whatever a caller stores.
 */
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    [System.Serializable()]
    public class ClsFE_FEPA_Fatture_Collection : List<ClsFE_FEPA_Fatture>
    {
        #region "campi"

        private int _totaleRighePerPaginazione;
        
        #endregion
        #region "costruttori"
        public ClsFE_FEPA_Fatture_Collection()
        {
        }

        #endregion
        #region "proprietà"
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        } 
        #endregion
    }
}

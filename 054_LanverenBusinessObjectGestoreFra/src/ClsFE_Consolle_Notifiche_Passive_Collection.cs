/*
 * Serializable list of notification rows, as returned by the lookups in
 * ClsFE_Consolle_Notifiche_Passive; its TotaleRighePerPaginazione count is left at 0 by those
 * lookups.
 */
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    [System.Serializable()]
    public class ClsFE_Consolle_Notifiche_Passive_Collection : List<ClsFE_Consolle_Notifiche_Passive>
    {
        #region "campi"

        private int _totaleRighePerPaginazione;

        #endregion
        #region "costruttori"
        public ClsFE_Consolle_Notifiche_Passive_Collection()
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

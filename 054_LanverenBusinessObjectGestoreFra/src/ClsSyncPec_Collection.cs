using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Gestisce la List di ClsSyncPec con in aggiunta la valorizzazione del campo _totaleRighePerPaginazione
    /// </summary>
    [Serializable]
    public class ClsSyncPec_Collection : List<ClsSyncPec>
    {
        /// <summary>
        /// Holds the total row count for paging, which can exceed the number of items actually
        /// loaded in this list.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsSyncPec_Collection() 
        {     
        }


        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
    }
}

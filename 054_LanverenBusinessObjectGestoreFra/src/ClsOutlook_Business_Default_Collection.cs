/*
 * Typed, serializable list of ClsOutlook_Business_Default, used both for lookup results and as
 * Salva's input. The static lookups never set its paging total TotaleRighePerPaginazione, which
 * stays 0.
 */
using System;
using System.Collections.Generic;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Summary description for ClsOutlook_Business_Default_Collection.
    /// </summary>
    [Serializable()]
    public class ClsOutlook_Business_Default_Collection : List<ClsOutlook_Business_Default>
    {
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Costruttore.
        /// </summary>
        public ClsOutlook_Business_Default_Collection()
        {

        }


        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
    }

}

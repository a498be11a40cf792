/*
 * Typed, serializable list of ClsOutlook_Mappatura_Dettaglio, used for lookup results and as
 * Salva's input. The lookups never set TotaleRighePerPaginazione, so it stays 0.
 */
using System;
using System.Collections.Generic;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Summary description for ClsOutlook_Mappatura_Dettaglio_Collection.
    /// </summary>
    [Serializable()]
    public class ClsOutlook_Mappatura_Dettaglio_Collection : List<ClsOutlook_Mappatura_Dettaglio>
    {
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Costruttore.
        /// </summary>
        public ClsOutlook_Mappatura_Dettaglio_Collection()
        {

        }

        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
    }

}

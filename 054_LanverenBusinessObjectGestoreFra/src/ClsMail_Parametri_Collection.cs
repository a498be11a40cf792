/*
 * Typed, serializable list of ClsMail_Parametri returned by the static lookups. Those lookups
 * never set its TotaleRighePerPaginazione paging total, so it stays 0.
 */
using System;
using System.Collections.Generic;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Summary description for ClsMail_Parametri_Collection.
    /// </summary>
    [Serializable()]
    public class ClsMail_Parametri_Collection : List<ClsMail_Parametri>
    {
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Costruttore.
        /// </summary>
        public ClsMail_Parametri_Collection()
        {

        }


        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
    }
}

/*
 * A serializable list of ClsFE_Parametri that also carries a settable total row count, which
 * callers can fill in for paging.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    [Serializable()]
    public class ClsFE_Parametri_Collection : List<ClsFE_Parametri>
    {
        private int _totaleRighePerPaginazione;

        public ClsFE_Parametri_Collection()
        {

        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

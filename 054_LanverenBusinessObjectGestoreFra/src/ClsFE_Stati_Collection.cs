/*
 * A serializable list of ClsFE_Stati, filled by the ClsFE_Stati collection readers, that also
 * carries a settable total row count for paging.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    [Serializable()]
    public class ClsFE_Stati_Collection : List<ClsFE_Stati>
    {
        private int _totaleRighePerPaginazione;

        public ClsFE_Stati_Collection()
        {

        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

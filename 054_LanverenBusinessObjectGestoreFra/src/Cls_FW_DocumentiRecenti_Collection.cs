/*
 * List of recent-document business objects returned by the static readers. Its paging total starts
 * at 0, and none of those readers set it.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    [Serializable]
    public class Cls_FW_DocumentiRecenti_Collection : List<Cls_FW_DocumentiRecenti>
    {
        private int _totaleRighePerPaginazione = 0;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

        public Cls_FW_DocumentiRecenti_Collection() : base() { }

    }
}

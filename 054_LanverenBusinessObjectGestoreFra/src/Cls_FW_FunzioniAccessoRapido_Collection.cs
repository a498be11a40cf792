/*
 * List of quick-access business objects returned by the static readers. Its paging total starts at
 * 0, and those readers never set it.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    [Serializable]
    public class Cls_FW_FunzioniAccessoRapido_Collection : List<Cls_FW_FunzioniAccessoRapido>
    {
        private int _totaleRighePerPaginazione = 0;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

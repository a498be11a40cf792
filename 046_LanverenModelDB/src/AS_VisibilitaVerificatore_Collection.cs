/*
 * A serializable list of AS_VisibilitaVerificatore. Its TotaleRighePerPaginazione stays 0 under
 * the reading methods shown.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB {
    [Serializable]
    public class AS_VisibilitaVerificatore_Collection : List<AS_VisibilitaVerificatore>
    {
		private int _totaleRighePerPaginazione; 
		public AS_VisibilitaVerificatore_Collection() { 
		
		} 
		
		public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }

	}
}

/*
 * A serializable list of AS_TipologiaDocumento that also carries the total row count
 * GetByDataReader reads from the first row of a paged query.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB {
    [Serializable]
    public class AS_TipologiaDocumento_Collection : List<AS_TipologiaDocumento>
    {
		private int _totaleRighePerPaginazione; 
		public AS_TipologiaDocumento_Collection() { 
		
		} 
		
		public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }

	}
}

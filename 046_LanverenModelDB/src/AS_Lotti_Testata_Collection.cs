/*
 * Keeps the AS_Lotti_Testata rows of one query as a list, together with a separate total row count
 * that paged reads can carry beside the current page.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace Lanveren.Model.DB{
	/// <summary>
    /// Classe di collezioni della tabella   AS_Lotti_Testata
    /// </summary>
	[Serializable()]
	public class AS_Lotti_Testata_Collection : List<AS_Lotti_Testata> {
			
		private int _totaleRighePerPaginazione;
		
		public int TotaleRighePerPaginazione {
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
			
	}
}

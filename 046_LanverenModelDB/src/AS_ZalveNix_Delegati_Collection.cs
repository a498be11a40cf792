using System;
using System.Data.SqlClient;
using System.Collections.Generic;



namespace Lanveren.Model.DB
{
	/// <summary>
	/// Collezione tipizzata TList di <see cref="AS_ZalveNix_Delegati_Collection"></see>.
	/// </summary>
	[Serializable()]
	public class AS_ZalveNix_Delegati_Collection : List<AS_ZalveNix_Delegati>{
		 /// <summary>
		 /// This holds zero until a paged read finds a totaleRigheQuery column in the first row.
		 /// </summary>
		 private int _totaleRighePerPaginazione;
		 		 
		/// <summary>
		/// Costruttore Base di <see cref="AS_ZalveNix_Delegati_Collection"></see>
		/// La classe derivata da System.Generic.List.
		/// </summary>		
		public AS_ZalveNix_Delegati_Collection() : base(){}
        
        /// <summary>
        /// Totale righe su DataBase in caso di griglia paginata.
        /// </summary>
        public int TotaleRighePerPaginazione {
            get {
                return this._totaleRighePerPaginazione;
            }
            set {
                // This is set by the reader from the first row only, and it counts rows on the
                // database, not items in this list.
                this._totaleRighePerPaginazione = value;
            }
        }
        
	}
}

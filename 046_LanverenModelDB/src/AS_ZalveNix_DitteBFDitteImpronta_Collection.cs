using System;
using System.Data.SqlClient;
using System.Collections.Generic;



namespace Lanveren.Model.DB
{
	/// <summary>
	/// Collezione tipizzata TList di <see cref="AS_ZalveNix_DitteBFDitteImpronta_Collection"></see>.
	/// </summary>
	[Serializable()]
	public class AS_ZalveNix_DitteBFDitteImpronta_Collection : List<AS_ZalveNix_DitteBFDitteImpronta>{
		 /// <summary>
		 /// This stays zero when the query result carries no totaleRigheQuery column, as with
		 /// unpaged reads.
		 /// </summary>
		 private int _totaleRighePerPaginazione;
		 		 
		/// <summary>
		/// Costruttore Base di <see cref="AS_ZalveNix_DitteBFDitteImpronta_Collection"></see>
		/// La classe derivata da System.Generic.List.
		/// </summary>		
		public AS_ZalveNix_DitteBFDitteImpronta_Collection() : base(){}
        
        /// <summary>
        /// Totale righe su DataBase in caso di griglia paginata.
        /// </summary>
        public int TotaleRighePerPaginazione {
            get {
                return this._totaleRighePerPaginazione;
            }
            set {
                // This is the total row count reported by the paged query, not Count, which is
                // only the rows on the current page.
                this._totaleRighePerPaginazione = value;
            }
        }
        
	}
}

using System;
using System.Data.SqlClient;
using System.Collections.Generic;



namespace Lanveren.Model.DB
{
	/// <summary>
	/// Collezione tipizzata TList di <see cref="AS_ZalveNix_DitteDelegati_Collection"></see>.
	/// </summary>
	[Serializable()]
	public class AS_ZalveNix_DitteDelegati_Collection : List<AS_ZalveNix_DitteDelegati>{
		 /// <summary>
		 /// The value stays 0 for unpaged reads, because only a totaleRigheQuery column in the
		 /// first row sets it.
		 /// </summary>
		 private int _totaleRighePerPaginazione;
		 		 
		/// <summary>
		/// Costruttore Base di <see cref="AS_ZalveNix_DitteDelegati_Collection"></see>
		/// La classe derivata da System.Generic.List.
		/// </summary>		
		public AS_ZalveNix_DitteDelegati_Collection() : base(){}
        
        /// <summary>
        /// Totale righe su DataBase in caso di griglia paginata.
        /// </summary>
        public int TotaleRighePerPaginazione {
            get {
                return this._totaleRighePerPaginazione;
            }
            set {
                // The setter is public, but GetByDataReader is what fills it, from the first row
                // of a paged query.
                this._totaleRighePerPaginazione = value;
            }
        }
        
	}
}

using System;
using System.Collections.Generic;


namespace Lanveren.Model.DB
{
	/// <summary>
	/// Lista di Entità DecodificaMagicNumber
	/// </summary>
	[Serializable()]
	public class DecodificaMagicNumber_Collection : List<DecodificaMagicNumber>
	{
        /// <summary>
		/// Costruttore
		/// </summary>
		public DecodificaMagicNumber_Collection(){}
		/// <summary>
		/// Holds the total row count of the whole query, not just this page. It is 0 when the query
		/// carried no totaleRigheQuery column.
		/// </summary>
		private int _totaleRighePerPaginazione;
		
				
		/// <summary>
		/// Campo di appoggio restituito al momento della esecuzione della query per la paginazione
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get
			{
				return _totaleRighePerPaginazione;
			}
			set
			{ 
				_totaleRighePerPaginazione = value;
			}
		}
		

	}
}

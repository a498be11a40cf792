#pragma warning disable 1591

namespace Lanveren.Model.DB
{
	using System; 	
	using System.Data.SqlClient;	
	using System.Collections.Generic;
	
	/// <summary>
	/// Represents a collection of <see cref="RecentValore"/> objects.
	/// </summary>
	[Serializable]
	public class RecentValore_Collection : List<RecentValore>
	{   
	    /// <summary>
		/// Costruisce un struttura RecentValore_Collection.
		/// </summary>	
		public RecentValore_Collection()
		{
		}  
		#region Paginazione
		/// <summary>
		/// Whole-query row count for pagers, taken from the totaleRigheQuery column of the first
		/// row when present.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
		    get { return this._totaleRighePerPaginazione ; }
		    set { _totaleRighePerPaginazione = value; }
		}
		#endregion
		
	}
}
#pragma warning restore 1591

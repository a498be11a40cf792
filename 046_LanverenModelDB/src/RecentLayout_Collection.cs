#pragma warning disable 1591

namespace Lanveren.Model.DB
{
	using System; 	
	using System.Data.SqlClient;	
	using System.Collections.Generic;
	
	/// <summary>
	/// Represents a collection of <see cref="RecentLayout"/> objects.
	/// </summary>
	[Serializable]
	public class RecentLayout_Collection : List<RecentLayout>
	{   
	    /// <summary>
		/// Costruisce un struttura RecentLayout_Collection.
		/// </summary>	
		public RecentLayout_Collection()
		{
		}  
		#region Paginazione
		/// <summary>
		/// Total row count of the whole query, for pagers; only as reliable as the code that fills
		/// it while reading.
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

using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Struttura della tabella : FE_ProviderParametriValori
	/// </summary>
	public class FE_ProviderParametriValori_Validation
	{

		#region COSTRUTTORE
		/// <summary>
		/// COSTRUTTORE
		/// </summary>
		public FE_ProviderParametriValori_Validation()
		{
		}
		#endregion

		#region lunghezza campi
		#endregion

	}
}

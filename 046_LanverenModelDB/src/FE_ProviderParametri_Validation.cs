using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Struttura della tabella : FE_ProviderParametri
	/// </summary>
	public class FE_ProviderParametri_Validation
	{

		#region COSTRUTTORE
		/// <summary>
		/// COSTRUTTORE
		/// </summary>
		public FE_ProviderParametri_Validation()
		{
		}
		#endregion

		#region lunghezza campi
		#endregion

	}
}

using System.Data.SqlClient;



namespace Lanveren.Model.DB
{
	/// <summary>
	/// Struct AS_ZalveNix_DitteBFDitteImpronta_Validation.
	/// </summary>
	public class AS_ZalveNix_DitteBFDitteImpronta_Validation  {}
}

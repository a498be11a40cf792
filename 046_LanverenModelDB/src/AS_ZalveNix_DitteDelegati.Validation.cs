using System.Data.SqlClient;



namespace Lanveren.Model.DB
{
	/// <summary>
	/// Struct AS_ZalveNix_DitteDelegati_Validation.
	/// </summary>
	public class AS_ZalveNix_DitteDelegati_Validation  {}
}

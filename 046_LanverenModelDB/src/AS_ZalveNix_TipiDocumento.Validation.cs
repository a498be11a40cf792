using System.Data.SqlClient;



namespace Lanveren.Model.DB
{
	/// <summary>
	/// Struct AS_ZalveNix_TipiDocumento_Validation.
	/// </summary>
	public class AS_ZalveNix_TipiDocumento_Validation  {}
}

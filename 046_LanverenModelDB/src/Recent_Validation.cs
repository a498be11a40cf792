/*
 * Declares no members, so it performs no Recent validation.
 */
namespace Lanveren.Model.DB
{
	public class Recent_Validation
	{
		#region Metodi

		#endregion
	}
}

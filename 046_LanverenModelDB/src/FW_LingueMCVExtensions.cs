/*
 * Copies an FW_Lingue by serializing it with TnetByteArray and deserializing the string into a new
 * object.
 */
using System.Data.SqlClient;




namespace Lanveren.Model.DB
{
	public static class FW_LingueMCVExtensions
	{
		public static FW_Lingue TnetCopy( this FW_Lingue obj )
		{
			return ( FW_Lingue ) TnetByteArray.StringToObject( obj.GetType(), TnetByteArray.ObjectToString( obj.GetType(), obj ) );
		}

	}
}

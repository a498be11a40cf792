/*
 * Copies an FW_Messaggi by serializing it with TnetByteArray and deserializing the string into a
 * new object.
 */
using System.Data.SqlClient;




namespace Lanveren.Model.DB
{
	public static class FW_MessaggiMCVExtensions
	{
		public static FW_Messaggi TnetCopy( this FW_Messaggi obj )
		{
			return ( FW_Messaggi ) TnetByteArray.StringToObject( obj.GetType(), TnetByteArray.ObjectToString( obj.GetType(), obj ) );
		}

	}
}

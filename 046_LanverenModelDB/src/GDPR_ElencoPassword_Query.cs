/*
 * Gives EntityQuery the SELECT text for GDPR_ElencoPassword, as an aliased subquery with a TOP 1
 * variant. It turns the commands the base builds into GDPR_ElencoPassword collections, whole or
 * paged, through GDPR_ElencoPassword.GetByDataReader.
 */
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{             
	/// <summary>
	/// Summary description for GDPR_ElencoPassword_Query.
	/// </summary>
	public class GDPR_ElencoPassword_Query : EntityQuery
	{
		public GDPR_ElencoPassword_Query()
		{
			select = "SELECT * FROM (SELECT * FROM GDPR_ElencoPassword) AS GDPR_ElencoPassword";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM GDPR_ElencoPassword) AS GDPR_ElencoPassword";
		}
		public GDPR_ElencoPassword_Collection GetCollection()
		{
			return GDPR_ElencoPassword.GetByDataReader(GetSqlCommand());
		}

		public GDPR_ElencoPassword_Collection GetCollectionPaged(int? numPagina,int dimPagina,string ordineGriglia)
		{
			return GDPR_ElencoPassword.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}

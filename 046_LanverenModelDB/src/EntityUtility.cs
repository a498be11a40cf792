using System;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Checks on the tables the program makes for categories and base tables.
	/// </summary>
	public static class EntityUtility
	{
		/// <summary>
		/// True when a table of that name exists, as given or with one of the prefixes the data
		/// tables of categories and base tables take (ClsStrutture.Prefisso).
		/// </summary>
		public static bool EsistenzaTabella(string nomeTabella)
		{
			if (string.IsNullOrEmpty(nomeTabella))
				return false;
			SqlCommand cmd = new SqlCommand();
			string nomi = "@N0";
			cmd.Parameters.AddWithValue("@N0", nomeTabella);
			int i = 1;
			foreach (System.Reflection.FieldInfo prefisso in typeof(ClsStrutture.Prefisso).GetFields())
			{
				cmd.Parameters.AddWithValue("@N" + i, prefisso.GetValue(null) + nomeTabella);
				nomi += ", @N" + i++;
			}
			cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME IN (" + nomi + ")";
			return Convert.ToInt32(TnetSql.ExecuteScalar(cmd)) > 0;
		}
	}
}

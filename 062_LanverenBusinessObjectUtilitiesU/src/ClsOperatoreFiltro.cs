using System;
using System.Data;

namespace Lanveren.BusinessObject.Utilities.Utility
{
	/// <summary>
	/// The SQL operator of a filter operator chosen on screen ("contiene", "da", "tra"...), and the
	/// SqlDbType of a column's .NET type.
	/// </summary>
	public static class ClsOperatoreFiltro
	{
		public static string GetOperatoreSql(string operatore)
		{
			string op = (operatore ?? "").Trim().ToLower();
			switch (op)
			{
				case "=": case "<>": case "<": case ">": case "<=": case ">=":
					return op;
				case "uguale": return "=";
				case "diverso": case "!=": return "<>";
				case "maggiore": return ">";
				case "maggioreuguale": case "da": return ">=";
				case "minore": return "<";
				case "minoreuguale": case "a": return "<=";
				case "contiene": case "inizia per": case "finisce per": case "like": return "LIKE";
				case "non contiene": case "not like": return "NOT LIKE";
				case "between": case "tra": case "compreso": return "BETWEEN";
				case "in": return "IN";
				case "not in": return "NOT IN";
				case "nullo": case "non nullo": return string.Empty;
				default: return "=";
			}
		}

		public static SqlDbType GetSqlType(Type tipo)
		{
			if (tipo == typeof(int)) return SqlDbType.Int;
			if (tipo == typeof(short)) return SqlDbType.SmallInt;
			if (tipo == typeof(long)) return SqlDbType.BigInt;
			if (tipo == typeof(byte)) return SqlDbType.TinyInt;
			if (tipo == typeof(decimal)) return SqlDbType.Decimal;
			if (tipo == typeof(double)) return SqlDbType.Float;
			if (tipo == typeof(float)) return SqlDbType.Real;
			if (tipo == typeof(bool)) return SqlDbType.Bit;
			if (tipo == typeof(DateTime)) return SqlDbType.DateTime;
			if (tipo == typeof(Guid)) return SqlDbType.UniqueIdentifier;
			if (tipo == typeof(byte[])) return SqlDbType.VarBinary;
			return SqlDbType.NVarChar;
		}
	}
}

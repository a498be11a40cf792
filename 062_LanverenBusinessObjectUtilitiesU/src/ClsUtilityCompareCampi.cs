using System.Data;

namespace Lanveren.BusinessObject.Utilities.Utility
{
	/// <summary>
	/// Compares the fields of categories and base tables (type letters A, N, V, D of Tipo) with one
	/// another and with database columns (SQL type names), and gives the SqlDbType to bind them.
	/// </summary>
	public static class ClsUtilityCompareCampi
	{
		/// <summary>Family of an SQL type name, as a Tipo letter ("" when unknown).</summary>
		private static string FamigliaSql(string tipoSql)
		{
			switch ((tipoSql ?? "").Trim().ToLower())
			{
				case "char": case "nchar": case "varchar": case "nvarchar": case "text": case "ntext":
					return "A";
				case "int": case "smallint": case "tinyint": case "bigint":
					return "N";
				case "float": case "real": case "decimal": case "numeric": case "money": case "smallmoney":
					return "V";
				case "datetime": case "smalldatetime": case "date": case "datetime2":
					return "D";
				default:
					return "";
			}
		}

		public static SqlDbType GetSqlDbType(string tipoSql)
		{
			switch ((tipoSql ?? "").Trim().ToLower())
			{
				case "datetime": case "smalldatetime": case "date": case "datetime2": return SqlDbType.DateTime;
				case "float": return SqlDbType.Float;
				case "real": return SqlDbType.Real;
				case "decimal": case "numeric": return SqlDbType.Decimal;
				case "money": return SqlDbType.Money;
				case "int": return SqlDbType.Int;
				case "smallint": return SqlDbType.SmallInt;
				case "tinyint": return SqlDbType.TinyInt;
				case "bigint": return SqlDbType.BigInt;
				case "bit": return SqlDbType.Bit;
				case "nvarchar": return SqlDbType.NVarChar;
				case "varchar": return SqlDbType.VarChar;
				case "nchar": return SqlDbType.NChar;
				case "char": return SqlDbType.Char;
				case "text": return SqlDbType.Text;
				case "ntext": return SqlDbType.NText;
				case "varbinary": return SqlDbType.VarBinary;
				case "image": return SqlDbType.Image;
				case "uniqueidentifier": return SqlDbType.UniqueIdentifier;
				default: return SqlDbType.Variant;
			}
		}

		/// <summary>SqlDbType of a field of the given Tipo letter.</summary>
		public static SqlDbType GetSqlDbTypeFromTipoBF(string lettera)
		{
			switch (Tipo.GetTipoOperatoreByLettera(lettera))
			{
				case Tipo.TipoOperatore.NUMERO: return SqlDbType.Int;
				case Tipo.TipoOperatore.DECIMALE: return SqlDbType.Float;
				case Tipo.TipoOperatore.DATA: return SqlDbType.DateTime;
				default: return SqlDbType.NVarChar;
			}
		}

		/// <summary>
		/// A field of type letter tipoBF (length lunghezzaBF) can hold the values of a database column
		/// of SQL type tipoSqlDB (length lunghezzaDB): same family and, for text, room enough.
		/// </summary>
		public static bool ConfrontaCampi(string tipoBF, short? lunghezzaBF, string tipoSqlDB, int lunghezzaDB, out string errore)
		{
			errore = string.Empty;
			string lettera = (tipoBF ?? "").Trim().ToUpper();
			string famiglia = FamigliaSql(tipoSqlDB);
			if (famiglia != lettera && !(lettera == "V" && famiglia == "N"))
			{
				errore = "tipo " + lettera + " diverso dal tipo " + tipoSqlDB;
				return false;
			}
			if (lettera == "A" && lunghezzaBF.HasValue && lunghezzaDB > 0 && lunghezzaBF.Value < lunghezzaDB)
			{
				errore = "lunghezza " + lunghezzaBF.Value + " minore di " + lunghezzaDB;
				return false;
			}
			return true;
		}

		/// <summary>
		/// A category field (tipo1, lunghezza1) linked to a field of a storage document type (tipo2,
		/// lunghezza2): same letter and, for text, not longer than the document type's field.
		/// </summary>
		public static bool ConfrontaCampiTipo(string descrizione, string tipo1, short? lunghezza1, string tipo2, short? lunghezza2, ref string errore)
		{
			string l1 = (tipo1 ?? "").Trim().ToUpper();
			string l2 = (tipo2 ?? "").Trim().ToUpper();
			if (l1 != l2)
			{
				errore = "Il campo " + descrizione + " è di tipo " + l1 + " invece di " + l2;
				return false;
			}
			if (l1 == "A" && lunghezza1.HasValue && lunghezza2.HasValue && lunghezza1.Value > lunghezza2.Value)
			{
				errore = "Il campo " + descrizione + " ha lunghezza " + lunghezza1.Value + " maggiore di " + lunghezza2.Value;
				return false;
			}
			return true;
		}

		/// <summary>
		/// Two database columns (SQL type name and length): same family and the first not shorter than
		/// the second (a length of -1 is unlimited).
		/// </summary>
		public static bool ConfrontaCampiConTipoDB(string tipoSql1, short? lunghezza1, string tipoSql2, int? lunghezza2, out string errore)
		{
			errore = string.Empty;
			string f1 = FamigliaSql(tipoSql1);
			string f2 = FamigliaSql(tipoSql2);
			if (f1 != f2 && !(f1 == "V" && f2 == "N"))
			{
				errore = "tipo " + tipoSql1 + " diverso da " + tipoSql2;
				return false;
			}
			if (f1 == "A" && lunghezza1.HasValue && lunghezza2.HasValue && lunghezza1.Value != -1
				&& (lunghezza2.Value == -1 || lunghezza1.Value < lunghezza2.Value))
			{
				errore = "lunghezza " + lunghezza1.Value + " minore di " + lunghezza2.Value;
				return false;
			}
			return true;
		}
	}
}

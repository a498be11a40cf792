/*
 * Turns the filter operators chosen on screen into SQL operators and into Telerik grid filter
 * operators, and back again. It also builds the operator lists offered for each field type, and
 * maps a column's .NET type to a Tipo letter or a SqlDbType. Every method is static and keeps no
 * state, so calls can come in any order. The methods that take a string treat null as empty and
 * trim and lowercase it first, so " Contiene" and "contiene" give the same result.
 */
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
				// The symbolic operators are already valid SQL, so the normalized text is returned
				// as it is.
				case "=": case "<>": case "<": case ">": case "<=": case ">=":
					return op;
				case "uguale": return "=";
				case "diverso": case "!=": return "<>";
				case "maggiore": return ">";
				case "maggioreuguale": case "da": return ">=";
				case "minore": return "<";
				case "minoreuguale": case "a": return "<=";
				// Three different screen operators all become a plain LIKE, so the % wildcards
				// that tell them apart have to be put into the compared value by the caller.
				case "contiene": case "inizia per": case "finisce per": case "like": return "LIKE";
				case "non contiene": case "not like": return "NOT LIKE";
				case "between": case "tra": case "compreso": return "BETWEEN";
				case "in": return "IN";
				case "not in": return "NOT IN";
				// These two return an empty string rather than an operator, and a caller can tell
				// them apart from the "=" of the default case.
				case "nullo": case "non nullo": return string.Empty;
				// Anything not listed falls back to equality, including null: null becomes "",
				// which gives "=".
				default: return "=";
			}
		}

		/// <summary>Grid filter operator of a filter operator.</summary>
		public static Telerik.WinControls.Data.FilterOperator GetOperatore(string operatore)
		{
			// The words "tra", "between" and "compreso" are not listed here, so they give None,
			// although GetOperatoreSql maps them to BETWEEN.
			switch ((operatore ?? "").Trim().ToLower())
			{
				case "=": case "uguale": return Telerik.WinControls.Data.FilterOperator.IsEqualTo;
				case "<>": case "diverso": return Telerik.WinControls.Data.FilterOperator.IsNotEqualTo;
				case "<": return Telerik.WinControls.Data.FilterOperator.IsLessThan;
				case "<=": case "a": return Telerik.WinControls.Data.FilterOperator.IsLessThanOrEqualTo;
				case ">": return Telerik.WinControls.Data.FilterOperator.IsGreaterThan;
				case ">=": case "da": return Telerik.WinControls.Data.FilterOperator.IsGreaterThanOrEqualTo;
				case "contiene": case "like": return Telerik.WinControls.Data.FilterOperator.Contains;
				case "non contiene": case "not like": return Telerik.WinControls.Data.FilterOperator.NotContains;
				case "inizia per": return Telerik.WinControls.Data.FilterOperator.StartsWith;
				case "finisce per": return Telerik.WinControls.Data.FilterOperator.EndsWith;
				case "nullo": return Telerik.WinControls.Data.FilterOperator.IsNull;
				case "non nullo": return Telerik.WinControls.Data.FilterOperator.IsNotNull;
				case "in": return Telerik.WinControls.Data.FilterOperator.IsContainedIn;
				default: return Telerik.WinControls.Data.FilterOperator.None;
			}
		}

		/// <summary>Filter operator of a grid filter operator.</summary>
		public static string GetOperatore(Telerik.WinControls.Data.FilterOperator operatore)
		{
			switch (operatore)
			{
				case Telerik.WinControls.Data.FilterOperator.IsEqualTo: return "=";
				case Telerik.WinControls.Data.FilterOperator.IsNotEqualTo: return "<>";
				case Telerik.WinControls.Data.FilterOperator.IsLessThan: return "<";
				case Telerik.WinControls.Data.FilterOperator.IsLessThanOrEqualTo: return "<=";
				case Telerik.WinControls.Data.FilterOperator.IsGreaterThan: return ">";
				case Telerik.WinControls.Data.FilterOperator.IsGreaterThanOrEqualTo: return ">=";
				// Contains and IsLike both give "contiene", so IsLike turns back into Contains
				// when passed through the string overload.
				case Telerik.WinControls.Data.FilterOperator.Contains: case Telerik.WinControls.Data.FilterOperator.IsLike: return "contiene";
				case Telerik.WinControls.Data.FilterOperator.NotContains: case Telerik.WinControls.Data.FilterOperator.IsNotLike: return "non contiene";
				case Telerik.WinControls.Data.FilterOperator.StartsWith: return "inizia per";
				case Telerik.WinControls.Data.FilterOperator.EndsWith: return "finisce per";
				case Telerik.WinControls.Data.FilterOperator.IsNull: return "nullo";
				case Telerik.WinControls.Data.FilterOperator.IsNotNull: return "non nullo";
				case Telerik.WinControls.Data.FilterOperator.IsContainedIn: return "in";
				// None, and any operator not listed, gives an empty string, which the string
				// overload maps back to None.
				default: return string.Empty;
			}
		}

		/// <summary>The operators of a field of type S (a list of states), A (text), N (number) or
		/// D (date), with their labels.</summary>
		public static System.Collections.Generic.Dictionary<TipoFiltro, string> Operatori(string tipo)
		{
			// Every type starts with uguale and diverso, and the switch below only adds to that.
			System.Collections.Generic.Dictionary<TipoFiltro, string> op = new System.Collections.Generic.Dictionary<TipoFiltro, string>();
			op.Add(TipoFiltro.AddWhereUguale, "uguale");
			op.Add(TipoFiltro.AddWhereDiverso, "diverso");
			// Only A, N and D add operators; S, V or any other letter gets just the two equality
			// operators.
			switch ((tipo ?? "").Trim().ToUpper())
			{
				case "A":
					op.Add(TipoFiltro.AddWhereLike, "contiene");
					break;
				case "N":
				case "D":
					op.Add(TipoFiltro.AddWhereMaggiore, "maggiore");
					op.Add(TipoFiltro.AddWhereMaggioreUguale, "maggiore o uguale");
					op.Add(TipoFiltro.AddWhereMinore, "minore");
					op.Add(TipoFiltro.AddWhereMinoreUguale, "minore o uguale");
					op.Add(TipoFiltro.Range, "da ... a");
					break;
			}
			return op;
		}

		/// <summary>All the operators a visibility rule can use.</summary>
		public static System.Collections.Generic.List<string> OperatoriAllFiltro()
		{
			// A new list is built on each call, so a caller can change it without affecting other
			// callers.
			return new System.Collections.Generic.List<string> { "=", "<>", ">", ">=", "<", "<=", "da", "contiene", "non contiene", "inizia per", "finisce per" };
		}

		/// <summary>Type letter (A, N, V, D) of a column of a table read from the database.</summary>
		public static string SQLBusinessFileType(DataColumn colonna)
		{
			// A null column is handled as text, so it gives the letter A.
			Type t = colonna == null ? typeof(string) : colonna.DataType;
			if (t == typeof(DateTime)) return Tipo.GetData();
			// Only these four signed integer types give N; any other type not matched below, such
			// as bool or Guid, gives A.
			if (t == typeof(int) || t == typeof(short) || t == typeof(long) || t == typeof(byte)) return Tipo.GetIntero();
			if (t == typeof(decimal) || t == typeof(double) || t == typeof(float)) return Tipo.GetVirgolaMobile();
			return Tipo.GetAlfanumerico();
		}

		/// <summary>The filter operators of a field of the type letter (operator, label).</summary>
		public static System.Collections.Generic.Dictionary<string, string> GetTipiFiltro(string lettera)
		{
			// A letter that is unknown or "L" gets the text operators. Each branch copies Tipo's
			// shared static dictionary, so the caller can edit the result without changing Tipo's
			// tables.
			switch (Tipo.GetTipoOperatoreByLettera(lettera))
			{
				case Tipo.TipoOperatore.DATA: return new System.Collections.Generic.Dictionary<string, string>(Tipo.operatoreFiltroData);
				case Tipo.TipoOperatore.NUMERO:
				case Tipo.TipoOperatore.DECIMALE: return new System.Collections.Generic.Dictionary<string, string>(Tipo.operatoreFiltroNumerico);
				default: return new System.Collections.Generic.Dictionary<string, string>(Tipo.operatoreFiltroAlfanumerico);
			}
		}

		/// <summary>
		/// The types are compared exactly, so typeof(int?) matches none of them and gives NVarChar.
		/// </summary>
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
			// Strings, chars and every other unmatched type end up here.
			return SqlDbType.NVarChar;
		}
	}
}

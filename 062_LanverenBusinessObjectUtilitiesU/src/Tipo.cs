using System;
using System.Globalization;

namespace Lanveren.BusinessObject.Utilities.Utility
{
	/// <summary>
	/// Type of a field of a category or base table, known by its letter: A text, N whole number,
	/// V decimal number, D date.
	/// </summary>
	[Serializable]
	public class Tipo
	{
		public enum TipoOperatore
		{
			TESTO = 0,
			NUMERO = 1,
			DATA = 2,
			DECIMALE = 3,
			Alfanumerico = TESTO,
			IntegerNumerico = NUMERO,
			Temporale = DATA,
			DoubleNumerico = DECIMALE,
			Logico = 4,
			// Names the WCF library (049) uses; a link field has no letter of its own here.
			STRINGA = TESTO,
			NUMERICO = NUMERO,
			BOOLEANO = Logico,
			LINK = 5,
		}

		private string _lettera;
		private string _descrizione;

		public Tipo()
		{
			_lettera = "A";
			_descrizione = "Alfanumerico";
		}

		public Tipo(string lettera, string descrizione)
		{
			_lettera = lettera;
			_descrizione = descrizione;
		}

		public string Lettera
		{
			get { return _lettera; }
			set { _lettera = value; }
		}

		public string Descrizione
		{
			get { return _descrizione; }
			set { _descrizione = value; }
		}

		/// <summary>System fields of the documents a search can filter on (name, label).</summary>
		public static readonly System.Collections.Generic.Dictionary<string, string> CampiSistema = new System.Collections.Generic.Dictionary<string, string>
		{
			{ "IdCampo", "Id documento" },
			{ "PathFile", "Nome file" },
			{ "NomeFileOriginale", "Nome file originale" },
			{ "DataCreazione", "Data creazione" },
			{ "DataUltimaModifica", "Data ultima modifica" },
			{ "Ultima Revisione", "Ultima revisione" },
		};

		/// <summary>Filter operators of a text field (operator, label).</summary>
		public static readonly System.Collections.Generic.Dictionary<string, string> operatoreFiltroAlfanumerico = new System.Collections.Generic.Dictionary<string, string>
		{
			{ "=", "uguale" }, { "<>", "diverso" }, { "contiene", "contiene" }, { "non contiene", "non contiene" },
			{ "inizia per", "inizia per" }, { "finisce per", "finisce per" }, { "nullo", "nullo" }, { "non nullo", "non nullo" },
		};

		/// <summary>Filter operators of a date field (operator, label).</summary>
		public static readonly System.Collections.Generic.Dictionary<string, string> operatoreFiltroData = new System.Collections.Generic.Dictionary<string, string>
		{
			{ "=", "uguale" }, { "<>", "diverso" }, { ">", "maggiore" }, { ">=", "maggiore o uguale" }, { "<", "minore" },
			{ "<=", "minore o uguale" }, { "da", "da ... a" }, { "nullo", "nullo" }, { "non nullo", "non nullo" },
		};

		/// <summary>Filter operators of a number field (operator, label).</summary>
		public static readonly System.Collections.Generic.Dictionary<string, string> operatoreFiltroNumerico = new System.Collections.Generic.Dictionary<string, string>
		{
			{ "=", "uguale" }, { "<>", "diverso" }, { ">", "maggiore" }, { ">=", "maggiore o uguale" }, { "<", "minore" },
			{ "<=", "minore o uguale" }, { "da", "da ... a" }, { "in", "in" }, { "nullo", "nullo" }, { "non nullo", "non nullo" },
		};

		/// <summary>The types a field of a category or base table can take.</summary>
		public static System.Collections.Generic.List<Tipo> GetTipoGeneric()
		{
			return new System.Collections.Generic.List<Tipo> { GetTipoGenericByLettera("A"), GetTipoGenericByLettera("N"), GetTipoGenericByLettera("V"), GetTipoGenericByLettera("D") };
		}

		/// <summary>The types a metadata of a storage document type can take (text, number, date).</summary>
		public static System.Collections.Generic.List<Tipo> GetTipoGenericForAS()
		{
			return new System.Collections.Generic.List<Tipo> { GetTipoGenericByLettera("A"), GetTipoGenericByLettera("N"), GetTipoGenericByLettera("D") };
		}

		/// <summary>Length a new field of the type gets.</summary>
		public static short GetLunghezzaDefaultByTipo(Tipo tipo)
		{
			switch (GetTipoOperatoreByLettera(tipo == null ? null : tipo.Lettera))
			{
				case TipoOperatore.NUMERO: return 4;
				case TipoOperatore.DECIMALE: return 8;
				case TipoOperatore.DATA: return 8;
				default: return GetDefaultLunghezza();
			}
		}

		public static string GetAlfanumerico() { return "A"; }
		public static string GetIntero() { return "N"; }
		public static string GetVirgolaMobile() { return "V"; }
		public static string GetData() { return "D"; }

		public static string ValoriAmmessi()
		{
			return "A (alfanumerico), N (intero), V (virgola mobile), D (data)";
		}

		public static bool IsTipoValido(string lettera)
		{
			string l = (lettera ?? "").Trim().ToUpper();
			return l == "A" || l == "N" || l == "V" || l == "D";
		}

		/// <summary>The type of the letter; an unknown letter is text.</summary>
		public static Tipo GetTipoGenericByLettera(string lettera)
		{
			switch ((lettera ?? "").Trim().ToUpper())
			{
				case "N": return new Tipo("N", "Intero");
				case "V": return new Tipo("V", "Virgola mobile");
				case "D": return new Tipo("D", "Data");
				default: return new Tipo("A", "Alfanumerico");
			}
		}

		public static TipoOperatore GetTipoOperatoreByLettera(string lettera)
		{
			switch ((lettera ?? "").Trim().ToUpper())
			{
				case "N": return TipoOperatore.NUMERO;
				case "V": return TipoOperatore.DECIMALE;
				case "D": return TipoOperatore.DATA;
				case "L": return TipoOperatore.Logico;
				default: return TipoOperatore.TESTO;
			}
		}

		/// <summary>Letter of a system field of the documents (dates, numbers, the rest text).</summary>
		public static string GetTipoCampoSistema(string nomeCampoSistema)
		{
			string n = (nomeCampoSistema ?? "").Trim().ToLower();
			if (n.StartsWith("data"))
				return "D";
			if (n == "idcampo" || n == "id" || n == "progressivo" || n == "numeroprotocollo" || n == "annoprotocollo" || n == "versione")
				return "N";
			return "A";
		}

		public static short GetDefaultLunghezza()
		{
			return 50;
		}

		public static string GetValDefaultByTipo(string lettera)
		{
			switch (GetTipoOperatoreByLettera(lettera))
			{
				case TipoOperatore.NUMERO:
				case TipoOperatore.DECIMALE:
					return "0";
				default:
					return string.Empty;
			}
		}

		/// <summary>True when the value (a default or an imported value) suits the type; empty always does.</summary>
		public static bool ValidaDefaultTipo(string lettera, string valore)
		{
			if (string.IsNullOrEmpty(valore))
				return true;
			switch (GetTipoOperatoreByLettera(lettera))
			{
				case TipoOperatore.NUMERO:
					long l;
					return long.TryParse(valore.Trim(), NumberStyles.Integer, CultureInfo.CurrentCulture, out l);
				case TipoOperatore.DECIMALE:
					double d;
					return double.TryParse(valore.Trim(), NumberStyles.Float, CultureInfo.CurrentCulture, out d)
						|| double.TryParse(valore.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out d);
				case TipoOperatore.DATA:
					DateTime dt;
					return DateTime.TryParse(valore.Trim(), CultureInfo.CurrentCulture, DateTimeStyles.None, out dt);
				default:
					return true;
			}
		}

		/// <summary>
		/// The value written as an SQL literal of this type: text quoted (quotes doubled), numbers
		/// checked and written with a dot, dates as convert(datetime, 'MM/dd/yyyy', 101).
		/// A number or date that does not parse becomes NULL.
		/// </summary>
		public string GetFormatoParametroByOperatore(string valore)
		{
			if (valore == null)
				return "NULL";
			TipoOperatore op = GetTipoOperatoreByLettera(_lettera);
			if (valore.Contains(",") && (op == TipoOperatore.NUMERO || (op == TipoOperatore.DECIMALE && valore.Contains("."))))
			{
				// A list of numbers (for IN) is written one number at a time.
				string[] parti = valore.Split(',');
				for (int i = 0; i < parti.Length; i++)
					parti[i] = GetFormatoParametroByOperatore(parti[i]);
				return string.Join(",", parti);
			}
			switch (op)
			{
				case TipoOperatore.NUMERO:
					long l;
					return long.TryParse(valore.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out l) ? l.ToString(CultureInfo.InvariantCulture) : "NULL";
				case TipoOperatore.DECIMALE:
					double d;
					if (double.TryParse(valore.Trim(), NumberStyles.Float, CultureInfo.CurrentCulture, out d)
						|| double.TryParse(valore.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out d))
						return d.ToString(CultureInfo.InvariantCulture);
					return "NULL";
				case TipoOperatore.DATA:
					DateTime dt;
					return DateTime.TryParse(valore.Trim(), CultureInfo.CurrentCulture, DateTimeStyles.None, out dt)
						? "convert(datetime, '" + dt.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) + "', 101)" : "NULL";
				default:
					return "N'" + valore.Replace("'", "''") + "'";
			}
		}

		public override string ToString()
		{
			return _lettera;
		}
	}
}

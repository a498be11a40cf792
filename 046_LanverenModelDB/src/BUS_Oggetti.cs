/*
 * Describes the business objects that documents can be filed from, with flags for what each object
 * admits and the names of the table and fields it reads. Besides the base-class lookups, GetMax
 * computes the next ProgressivoTipo for BUS_LinkOggettiCategorie. GetNomeFascicolo builds a folder
 * name: it loads the object row, takes the field names from CampiSalvataggioDoc, binds the
 * caller's values for them as positional parameters and calls the object's SQL function on the
 * business database. Each way it can stop is reported through its own out flag, and the return
 * value is true only when a name is produced.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A business (ERP) object that documents can be filed from.
	/// </summary>
	public partial class BUS_Oggetti : EntityTabella<BUS_Oggetti, BUS_Oggetti_Collection>
	{
		protected override string NomeTabella { get { return "BUS_Oggetti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice" }; } }

		public string Codice { get; set; }
		public string AmmetteArchAuto { get; set; }
		public string AmmetteArchConBarcode { get; set; }
		public string AmmetteFascAuto { get; set; }
		public string AmmetteRegistro { get; set; }
		public string AmmetteSerie { get; set; }
		public string AmmetteTipoDoc { get; set; }
		public string AmmetteWhere { get; set; }
		/// <summary>
		/// Comma-separated field names. GetNomeFascicolo trims them and drops empty entries, and
		/// their order fixes the argument order of FunzioneNomeFascicolo.
		/// </summary>
		public string CampiSalvataggioDoc { get; set; }
		public string CampoRegistro { get; set; }
		public string CampoRicerca { get; set; }
		public string CampoSerie { get; set; }
		public string CampoTipoDoc { get; set; }
		public string DescKeyTabDecodifica { get; set; }
		public string DescNomeCampoRestituito { get; set; }
		public string DescNomeCampoTabDecodifica { get; set; }
		public string DescNomeCampoTabPrincipale { get; set; }
		public string DescTabDecodifica { get; set; }
		public string Descrizione { get; set; }
		public string Fl_Diff { get; set; }
		/// <summary>
		/// Name of an SQL function on the business database; GetNomeFascicolo accepts only letters,
		/// digits, underscore, dot and brackets in it.
		/// </summary>
		public string FunzioneNomeFascicolo { get; set; }
		public string SelectCampiAggiuntivi { get; set; }
		public string TabellaGestionale { get; set; }
		public string Visibile { get; set; }
		public string WhereFiltro { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string AmmetteArchAuto = "AmmetteArchAuto";
			public const string AmmetteArchConBarcode = "AmmetteArchConBarcode";
			public const string AmmetteFascAuto = "AmmetteFascAuto";
			public const string AmmetteRegistro = "AmmetteRegistro";
			public const string AmmetteSerie = "AmmetteSerie";
			public const string AmmetteTipoDoc = "AmmetteTipoDoc";
			public const string AmmetteWhere = "AmmetteWhere";
			public const string CampiSalvataggioDoc = "CampiSalvataggioDoc";
			public const string CampoRegistro = "CampoRegistro";
			public const string CampoRicerca = "CampoRicerca";
			public const string CampoSerie = "CampoSerie";
			public const string CampoTipoDoc = "CampoTipoDoc";
			public const string DescKeyTabDecodifica = "DescKeyTabDecodifica";
			public const string DescNomeCampoRestituito = "DescNomeCampoRestituito";
			public const string DescNomeCampoTabDecodifica = "DescNomeCampoTabDecodifica";
			public const string DescNomeCampoTabPrincipale = "DescNomeCampoTabPrincipale";
			public const string DescTabDecodifica = "DescTabDecodifica";
			public const string Descrizione = "Descrizione";
			public const string Fl_Diff = "Fl_Diff";
			public const string FunzioneNomeFascicolo = "FunzioneNomeFascicolo";
			public const string SelectCampiAggiuntivi = "SelectCampiAggiuntivi";
			public const string TabellaGestionale = "TabellaGestionale";
			public const string Visibile = "Visibile";
			public const string WhereFiltro = "WhereFiltro";
		}

		public static BUS_Oggetti GetByPk(object par_Codice)
		{
			return GetByChiavi(par_Codice);
		}

		public static BUS_Oggetti_Collection GetCollectionByPk(object par_Codice)
		{
			return Seleziona("Codice = @Codice", "@Codice", par_Codice);
		}

		public static BUS_Oggetti_Collection GetAllVisibile(object par_Visibile)
		{
			// Returned sorted by Descrizione.
			return Seleziona("Visibile = @Visibile ORDER BY Descrizione", "@Visibile", par_Visibile);
		}

		public static BUS_Oggetti_Collection GetAllFl_Diff(object par_Fl_Diff)
		{
			return Seleziona("Fl_Diff = @Fl_Diff ORDER BY Descrizione", "@Fl_Diff", par_Fl_Diff);
		}

		/// <summary>Objects that allow automatic folders.</summary>
		public static BUS_Oggetti_Collection GetAllCollectionFascicolazione()
		{
			// A fixed condition with no parameters: only objects whose AmmetteFascAuto is exactly
			// 'S'.
			return Seleziona("AmmetteFascAuto = 'S' ORDER BY Descrizione");
		}

		/// <summary>Next progressive of the object's links with the categories of the business database.</summary>
		public static int GetMax(object par_AziendaBusiness, object par_CodOggetto)
		{
			// MAX over the object's links in the business database; with no links it is NULL, so
			// the first progressive is 1. With links at 1, 2 and 5 the result is 6, so gaps are
			// not filled.
			object o = Scalare("SELECT MAX(ProgressivoTipo) FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto", "@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto);
			return (o == null || o == DBNull.Value ? 0 : System.Convert.ToInt32(o)) + 1;
		}

		/// <summary>Folder name from the object's SQL function (FunzioneNomeFascicolo) on the business
		/// database, called with the values of the object's fields (CampiSalvataggioDoc) in ElencoCampi.</summary>
		public static bool GetNomeFascicolo(string AziendaBusiness, string CodOggetto, Dictionary<string, string> ElencoCampi, out string Error, out string NomeFascicolo,
			out bool BCampiCondizioneMancanti, out bool BCampiCondizioneNoValore, out bool BFunzioneNomeFascicoloNoValore, out bool BFunzioneNomeFascicoloNonTrovata,
			out bool BErroreFunzioneNomeFascicolo, out bool BErrorePassaggioCampi, out bool BErroreValoreLookupNomeFas, out BUS_Oggetti recordOggetto,
			out string CampiCondizione, out string idModello, out string idMod)
		{
			// Every out value is set first, so an early return leaves empty strings and false
			// flags except the flag that explains the stop.
			Error = ""; NomeFascicolo = ""; CampiCondizione = ""; idModello = ""; idMod = "";
			BCampiCondizioneMancanti = BCampiCondizioneNoValore = BFunzioneNomeFascicoloNoValore = BFunzioneNomeFascicoloNonTrovata = false;
			BErroreFunzioneNomeFascicolo = BErrorePassaggioCampi = BErroreValoreLookupNomeFas = false;
			recordOggetto = GetByPk(CodOggetto);
			// A missing object row and a blank function name both report
			// BFunzioneNomeFascicoloNonTrovata.
			if (recordOggetto == null || string.IsNullOrWhiteSpace(recordOggetto.FunzioneNomeFascicolo))
			{
				// recordOggetto is never null on return: when the row is missing, a placeholder
				// with the requested code and an empty function is created.
				recordOggetto = recordOggetto ?? new BUS_Oggetti { Codice = CodOggetto, FunzioneNomeFascicolo = "" };
				BFunzioneNomeFascicoloNonTrovata = true;
				return false;
			}
			List<string> campi = new List<string>();
			// Example: " Anno, Numero,,Serie " gives [Anno, Numero, Serie] and CampiCondizione
			// "Anno,Numero,Serie".
			foreach (string c in (recordOggetto.CampiSalvataggioDoc ?? "").Split(','))
				if (c.Trim().Length > 0) campi.Add(c.Trim());
			CampiCondizione = string.Join(",", campi);
			SqlCommand cmd = new SqlCommand();
			List<string> nomi = new List<string>();
			foreach (string c in campi)
			{
				// Stops at the first configured field that is missing from ElencoCampi, or has an
				// empty value there. A null ElencoCampi only fails when at least one field is
				// configured, since otherwise the loop never runs.
				if (ElencoCampi == null || !ElencoCampi.ContainsKey(c)) { BCampiCondizioneMancanti = true; return false; }
				if (string.IsNullOrEmpty(ElencoCampi[c])) { BCampiCondizioneNoValore = true; return false; }
				// Parameters are positional (@P0, @P1, …) in CampiSalvataggioDoc order, so for
				// [Anno, Numero] the function receives Anno's value first.
				nomi.Add("@P" + nomi.Count);
				cmd.Parameters.AddWithValue(nomi[nomi.Count - 1], ElencoCampi[c]);
			}
			string funzione = recordOggetto.FunzioneNomeFascicolo.Trim();
			// The function name goes into the SQL text, so a name with any character outside
			// letters, digits, underscore, dot and brackets is reported as not found.
			if (!System.Text.RegularExpressions.Regex.IsMatch(funzione, @"^[A-Za-z0-9_\.\[\]]+$"))
			{
				BFunzioneNomeFascicoloNonTrovata = true;
				return false;
			}
			// Example: dbo.NomeFasc with two fields gives SELECT dbo.NomeFasc(@P0, @P1); with no
			// fields configured it is called with empty parentheses.
			cmd.CommandText = "SELECT " + funzione + "(" + string.Join(", ", nomi) + ")";
			try
			{
				// ExecuteReaderBus receives the business database code. Any exception from this
				// call is turned into Error and BErroreFunzioneNomeFascicolo.
				DataTable dt = TnetSql.ExecuteReaderBus(cmd, AziendaBusiness);
				// No table, no row, NULL or empty text all count as no value; text made only of
				// spaces is accepted as a name.
				if (dt == null || dt.Rows.Count == 0 || dt.Rows[0][0] == DBNull.Value || string.IsNullOrEmpty(dt.Rows[0][0].ToString()))
				{
					BFunzioneNomeFascicoloNoValore = true;
					return false;
				}
				NomeFascicolo = dt.Rows[0][0].ToString();
				return true;
			}
			catch (Exception ex)
			{
				Error = ex.Message;
				BErroreFunzioneNomeFascicolo = true;
				return false;
			}
		}
	}

	[Serializable]
	public class BUS_Oggetti_Collection : EntityTabella_Collection<BUS_Oggetti>
	{
	}

	public class BUS_Oggetti_Query : EntityTabella_Query<BUS_Oggetti, BUS_Oggetti_Collection>
	{
	}
}

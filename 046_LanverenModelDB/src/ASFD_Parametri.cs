/*
 * Maps the single-row ASFD_Parametri settings table onto an entity whose properties match its
 * columns, with static helpers that read or write selected settings. Every reader goes through
 * Riga, which loads the lowest-id row, and turns a missing row or a null column into an empty
 * string, so callers never get null. SetCodiceControllo writes straight to the table rather than
 * through an entity, and it reports failure through its out parameter instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Parameters of substitute storage and digital signature (one row).
	/// </summary>
	public partial class ASFD_Parametri : EntityTabella<ASFD_Parametri, ASFD_Parametri_Collection>
	{
		protected override string NomeTabella { get { return "ASFD_Parametri"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "id" }; } }

		public int? id { get; set; }
		public string AmmettiTutteLeEsten { get; set; }
		public string CodGruppo { get; set; }
		public string CodGruppoVerificatore { get; set; }
		public string CodiceControllo { get; set; }
		public string ControlloValiditaCertificatoFirmaDigitale { get; set; }
		public string CreazioneXmlPostelInChiusuraLotti { get; set; }
		/// <summary>
		/// NumMinAnniVerif and NumGGAvviso drive the integrity-check warning in AS_Allert: the
		/// years allowed between checks and the days of advance notice.
		/// </summary>
		public short? NumGGAvviso { get; set; }
		public short? NumMinAnniVerif { get; set; }
		public string PathBaseFileFirmati { get; set; }
		public string PathBaseFilePostel { get; set; }
		public string PathBaseLottiFirmati { get; set; }
		public string PathBaseLottiMasterizzati { get; set; }
		public string PathPacchettiVersamento { get; set; }
		public int? PercentualeControlloIntegrita { get; set; }
		public string ProgrNumericiDaUno { get; set; }
		public string RichiediTimestamp { get; set; }
		public string ServizioArchiviazioneSostitutiva { get; set; }
		public DateTime? UltimaModificaTipiDocumento { get; set; }
		public string VerificaCRL { get; set; }
		public int? idCatIndicePdD { get; set; }
		public int? idCatIndicePdV { get; set; }
		public int? idCatRappContrInteg { get; set; }
		public int? idCategorieRicevute { get; set; }

		/// <summary>
		/// Column-name constants; each one equals the property of the same name and the column name
		/// used in this file's SQL.
		/// </summary>
		public struct Columns
		{
			public const string id = "id";
			public const string AmmettiTutteLeEsten = "AmmettiTutteLeEsten";
			public const string CodGruppo = "CodGruppo";
			public const string CodGruppoVerificatore = "CodGruppoVerificatore";
			public const string CodiceControllo = "CodiceControllo";
			public const string ControlloValiditaCertificatoFirmaDigitale = "ControlloValiditaCertificatoFirmaDigitale";
			public const string CreazioneXmlPostelInChiusuraLotti = "CreazioneXmlPostelInChiusuraLotti";
			public const string NumGGAvviso = "NumGGAvviso";
			public const string NumMinAnniVerif = "NumMinAnniVerif";
			public const string PathBaseFileFirmati = "PathBaseFileFirmati";
			public const string PathBaseFilePostel = "PathBaseFilePostel";
			public const string PathBaseLottiFirmati = "PathBaseLottiFirmati";
			public const string PathBaseLottiMasterizzati = "PathBaseLottiMasterizzati";
			public const string PathPacchettiVersamento = "PathPacchettiVersamento";
			public const string PercentualeControlloIntegrita = "PercentualeControlloIntegrita";
			public const string ProgrNumericiDaUno = "ProgrNumericiDaUno";
			public const string RichiediTimestamp = "RichiediTimestamp";
			public const string ServizioArchiviazioneSostitutiva = "ServizioArchiviazioneSostitutiva";
			public const string UltimaModificaTipiDocumento = "UltimaModificaTipiDocumento";
			public const string VerificaCRL = "VerificaCRL";
			public const string idCatIndicePdD = "idCatIndicePdD";
			public const string idCatIndicePdV = "idCatIndicePdV";
			public const string idCatRappContrInteg = "idCatRappContrInteg";
			public const string idCategorieRicevute = "idCategorieRicevute";
		}

		public static ASFD_Parametri GetByPk(object par_id)
		{
			return GetByChiavi(par_id);
		}

		/// <summary>
		/// The condition is only the placeholder "1 = 1", so that ORDER BY id can go where
		/// Seleziona expects a condition. With several rows the lowest id wins; with none the
		/// callers receive null and check for it.
		/// </summary>
		private static ASFD_Parametri Riga()
		{
			return Primo(Seleziona("1 = 1 ORDER BY id"));
		}

		public static string GetPathBaseFileFirmati()
		{
			ASFD_Parametri p = Riga();
			// A missing row and a null column both give "", so an unset path cannot be told apart
			// from a missing row.
			return p == null ? "" : p.PathBaseFileFirmati ?? "";
		}

		public static string GetPathBaseLottiFirmati()
		{
			ASFD_Parametri p = Riga();
			return p == null ? "" : p.PathBaseLottiFirmati ?? "";
		}

		public static string GetCodiceControllo()
		{
			ASFD_Parametri p = Riga();
			return p == null ? "" : p.CodiceControllo ?? "";
		}

		/// <summary>
		/// The UPDATE has no WHERE, so every row of the table gets the code. errore is cleared
		/// first, so it is empty on success; on failure it holds the exception message and false is
		/// returned instead of a throw.
		/// </summary>
		public static bool SetCodiceControllo(string codice, out string errore)
		{
			errore = "";
			try
			{
				Esegui("UPDATE ASFD_Parametri SET CodiceControllo = @Codice", "@Codice", codice);
				return true;
			}
			catch (Exception ex)
			{
				errore = ex.Message;
				return false;
			}
		}
	}

	/// <summary>
	/// Empty subclasses that fix the generic parameters of the collection and query bases, so
	/// callers get typed results.
	/// </summary>
	[Serializable]
	public class ASFD_Parametri_Collection : EntityTabella_Collection<ASFD_Parametri>
	{
	}

	public class ASFD_Parametri_Query : EntityTabella_Query<ASFD_Parametri, ASFD_Parametri_Collection>
	{
	}
}

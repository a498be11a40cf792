/*
 * Maps the table of notices for incoming electronic invoices, keyed by Id_Notifica, onto
 * EntityTabella, which reads and writes every settable property as a column. The static lookups
 * pass a WHERE text with named parameters to Seleziona: by category and record, by invoice name
 * and SDI id, by U_IdNotifica and by company. Another lookup reads the same table from a business
 * database. The collection and query classes close the generic types over this entity.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A notice received for a passive (incoming) electronic invoice.
	/// </summary>
	public partial class FE_Consolle_Notifiche_Passive : EntityTabella<FE_Consolle_Notifiche_Passive, FE_Consolle_Notifiche_Passive_Collection>
	{
		protected override string NomeTabella { get { return "FE_Consolle_Notifiche_Passive"; } }
		/// <summary>
		/// GetByPk and the generated UPDATE and DELETE use this single key column.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id_Notifica" }; } }

		/// <summary>
		/// Nullable types let DBNull columns read as null. A new object with a null Id_Notifica
		/// sends NULL for it on insert, because no identity column is declared.
		/// </summary>
		public int? Id_Notifica { get; set; }
		public int? ChiaveRecordCategoria { get; set; }
		public int? CodiceCategoria { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataArrivoMail { get; set; }
		public string Descrizione { get; set; }
		public string Errori { get; set; }
		public string FileXml { get; set; }
		public string Id_Sdi { get; set; }
		public string MessaggeId { get; set; }
		public string NomeFattura { get; set; }
		public string Obsoleta { get; set; }
		public string Oggetto { get; set; }
		public string SyncroPec { get; set; }
		public string Tipo { get; set; }
		public short? TipoPec { get; set; }
		public short? TipoSDI { get; set; }
		public string U_IdNotifica { get; set; }
		/// <summary>
		/// NN_ values give 0 instead of null. They have no setter, so they are never read from or
		/// written to the table.
		/// </summary>
		public int NN_ChiaveRecordCategoria { get { return ChiaveRecordCategoria ?? default(int); } }
		public int NN_CodiceCategoria { get { return CodiceCategoria ?? default(int); } }
		public int NN_Id_Notifica { get { return Id_Notifica ?? default(int); } }

		/// <summary>
		/// Each constant repeats its property's name, which is also the column name EntityTabella
		/// uses.
		/// </summary>
		public struct Columns
		{
			public const string Id_Notifica = "Id_Notifica";
			public const string ChiaveRecordCategoria = "ChiaveRecordCategoria";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataArrivoMail = "DataArrivoMail";
			public const string Descrizione = "Descrizione";
			public const string Errori = "Errori";
			public const string FileXml = "FileXml";
			public const string Id_Sdi = "Id_Sdi";
			public const string MessaggeId = "MessaggeId";
			public const string NomeFattura = "NomeFattura";
			public const string Obsoleta = "Obsoleta";
			public const string Oggetto = "Oggetto";
			public const string SyncroPec = "SyncroPec";
			public const string Tipo = "Tipo";
			public const string TipoPec = "TipoPec";
			public const string TipoSDI = "TipoSDI";
			public const string U_IdNotifica = "U_IdNotifica";
		}

		/// <summary>
		/// Delegates to GetByChiavi, so the result is the row or null.
		/// </summary>
		public static FE_Consolle_Notifiche_Passive GetByPk(object par_Id_Notifica)
		{
			return GetByChiavi(par_Id_Notifica);
		}

		/// <summary>
		/// Returns 0 when the table is empty.
		/// </summary>
		public static int GetMaxCodice()
		{
			return Massimo("Id_Notifica");
		}

		/// <summary>Null when the document has no passive notification (its caller reads null as "not a passive PEC e-invoice").</summary>
		public static FE_Consolle_Notifiche_Passive_Collection GetByPkDocumento(object par_CodiceCategoria, object par_ChiaveRecordCategoria)
		{
			// ORDER BY is added after the condition, so the notices of one document come back in
			// Id_Notifica order.
			FE_Consolle_Notifiche_Passive_Collection c = Seleziona("CodiceCategoria = @Cat AND ChiaveRecordCategoria = @Doc ORDER BY Id_Notifica", "@Cat", par_CodiceCategoria, "@Doc", par_ChiaveRecordCategoria);
			// An empty result is turned into null, so callers test for null instead of Count.
			return c.Count > 0 ? c : null;
		}

		public static FE_Consolle_Notifiche_Passive_Collection GetByPkNomeFatturaId_Sdi(object par_NomeFattura, object par_Id_Sdi)
		{
			// Unlike GetByPkDocumento, this returns an empty collection when nothing matches.
			return Seleziona("NomeFattura = @Nome AND Id_Sdi = @Sdi ORDER BY Id_Notifica", "@Nome", par_NomeFattura, "@Sdi", par_Id_Sdi);
		}

		public static FE_Consolle_Notifiche_Passive_Collection GetByU_IdNotifica(object par_U_IdNotifica)
		{
			return Seleziona("U_IdNotifica = @Id", "@Id", par_U_IdNotifica);
		}

		public static FE_Consolle_Notifiche_Passive_Collection GetBy___CodiceDitta(object par_CodiceDitta)
		{
			return Seleziona("CodiceDitta = @Ditta ORDER BY Id_Notifica", "@Ditta", par_CodiceDitta);
		}

		/// <summary>Invoice name and SDI id (the external keys) of the notice filed as the document.</summary>
		public static bool GetFe_ByPkDocumentoCompleto(object par_CodiceDitta, object par_CodiceCategoria, object par_ChiaveRecordCategoria, ref string chiaveEsterna1, ref string chiaveEsterna2, ref string Errore)
		{
			// Only the first matching notice is used, with no ORDER BY.
			FE_Consolle_Notifiche_Passive n = Primo(Seleziona("CodiceDitta = @Ditta AND CodiceCategoria = @Cat AND ChiaveRecordCategoria = @Doc", "@Ditta", par_CodiceDitta, "@Cat", par_CodiceCategoria, "@Doc", par_ChiaveRecordCategoria));
			if (n == null)
			{
				// The ref arguments are left unchanged when no notice is found, and Errore is
				// written only in that case.
				Errore = "Notifica non trovata";
				return false;
			}
			chiaveEsterna1 = n.NomeFattura;
			// chiaveEsterna1 receives NomeFattura and chiaveEsterna2 receives Id_Sdi.
			chiaveEsterna2 = n.Id_Sdi;
			return true;
		}

		/// <summary>Notices of the company as the business database holds them.</summary>
		public static DataTable LeggiNotifichePassiveBusiness(string AziendaBusiness, string DittaBusiness)
		{
			// AziendaBusiness is the database id passed to LeggiBus, and DittaBusiness fills
			// @Ditta. The table name is written out here instead of using Tabella.
			return LeggiBus(AziendaBusiness, "SELECT * FROM FE_Consolle_Notifiche_Passive WHERE CodiceDitta = @Ditta ORDER BY Id_Notifica", "@Ditta", DittaBusiness);
		}
	}

	[Serializable]
	public class FE_Consolle_Notifiche_Passive_Collection : EntityTabella_Collection<FE_Consolle_Notifiche_Passive>
	{
	}

	public class FE_Consolle_Notifiche_Passive_Query : EntityTabella_Query<FE_Consolle_Notifiche_Passive, FE_Consolle_Notifiche_Passive_Collection>
	{
	}
}

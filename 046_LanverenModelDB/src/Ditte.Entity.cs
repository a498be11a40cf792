/*
 * Maps the Ditte company table and carries the operations that touch a company together with its
 * rights and business-database links. Lookups filter companies by the user's group rights or by
 * existing BUS_Ditte links. The create, copy and delete methods gather commands into a
 * TnetSqlCommandCollection and run them through TnetSql.ExecuteTransaction, so each operation's
 * statements go through one call. The two static writers report failure through err and a false
 * result.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Ditte table.
	/// </summary>
	public partial class Ditte : EntityTabella<Ditte, Ditte_Collection>
	{
		protected override string NomeTabella { get { return "Ditte"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice" }; } }

		public string Codice { get; set; }
		public string Descrizione { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
		}

		public static Ditte GetByPk(object par_Codice)
		{
			return GetByChiavi(par_Codice);
		}

		public static Ditte GetByDescrizione(object par_Descrizione)
		{
			return Primo(Seleziona("Descrizione = @Descrizione", "@Descrizione", par_Descrizione));
		}

		/// <summary>Companies the user may see: all for an administrator group member, otherwise those
		/// the user's groups have rights on (DirittiGruppiDitta).</summary>
		public static Ditte_Collection GetCollectionForUtenteCorrente(object par_Login)
		{
			// The EXISTS is not tied to the outer row, so for an administrator it is true on every
			// row and all companies come back. Otherwise only companies where one of the user's
			// groups has Lettura or Scrittura 'S' are returned.
			return Seleziona("Codice IN (SELECT d.CodiceDitta FROM DirittiGruppiDitta d INNER JOIN Gruppi_AssociazioneUtenti g ON g.CodGruppo = d.CodGruppo WHERE g.Utente = @Login AND (d.Lettura = 'S' OR d.Scrittura = 'S'))"
				+ " OR EXISTS (SELECT 1 FROM Gruppi_AssociazioneUtenti g INNER JOIN Gruppi_Anagrafe a ON a.CodGruppo = g.CodGruppo WHERE g.Utente = @Login AND a.flagAmministratore = 'S') ORDER BY Descrizione", "@Login", par_Login);
		}

		public static Ditte_Collection GetListaDittePerUtente(object par_Login)
		{
			return GetCollectionForUtenteCorrente(par_Login);
		}

		/// <summary>Companies not yet linked to a company of a business database (BUS_Ditte).</summary>
		public static Ditte_Collection GetAssociabiliForDbBusinessCollection()
		{
			// The IS NOT NULL filter matters: one NULL DittaBed inside NOT IN would make the
			// condition unknown for every row and return no companies.
			return Seleziona("Codice NOT IN (SELECT DittaBed FROM BUS_Ditte WHERE DittaBed IS NOT NULL) ORDER BY Descrizione");
		}

		public static Ditte_Collection GetAssociabiliForDbBusinessCollection(object par_AziendaBusiness)
		{
			// Only links to other business databases exclude a company, so companies already
			// linked to par_AziendaBusiness stay in the list.
			return Seleziona("Codice NOT IN (SELECT DittaBed FROM BUS_Ditte WHERE DittaBed IS NOT NULL AND AziendaBusiness <> @Azienda) ORDER BY Descrizione", "@Azienda", par_AziendaBusiness);
		}

		/// <summary>Creates the company of the business database as a company here and links them.</summary>
		public static bool CreaDittaImpInformatica(string CodiceDittaBusFile, string CodiceDittaBusiness, string idBdAzienda, ref string err)
		{
			try
			{
				TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
				// Each insert is added only when its row is missing, so a second call with the
				// same codes adds no duplicates. A new company gets its code as its description.
				if (GetByPk(CodiceDittaBusFile) == null)
					coll.AddCommand(new Ditte { Codice = CodiceDittaBusFile, Descrizione = CodiceDittaBusFile }.GetInsertCommand());
				if (BUS_Ditte.GetByPk(CodiceDittaBusFile, idBdAzienda, CodiceDittaBusiness) == null)
					coll.AddCommand(new BUS_Ditte { DittaBed = CodiceDittaBusFile, AziendaBusiness = idBdAzienda, DittaBusiness = CodiceDittaBusiness }.GetInsertCommand());
				// Both inserts go through one ExecuteTransaction call. Any exception's message
				// lands in err and the method returns false.
				TnetSql.ExecuteTransaction(coll);
				return true;
			}
			catch (Exception ex)
			{
				err = ex.Message;
				return false;
			}
		}

		/// <summary>Gives the company the rights (companies, groups) the master company has.</summary>
		public static bool DuplicaDiritti(string CodiceDitta, string DittaMaster, ref string err)
		{
			try
			{
				TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
				// NOT EXISTS on the key columns skips rights the company already has. A rerun
				// copies only what is missing and leaves existing values as they are.
				coll.AddCommand(Comando("INSERT INTO DirittiDitta (Ditta, Tipo, Codice, Lettura, Scrittura) SELECT @Ditta, Tipo, Codice, Lettura, Scrittura FROM DirittiDitta m WHERE m.Ditta = @Master AND NOT EXISTS (SELECT 1 FROM DirittiDitta x WHERE x.Ditta = @Ditta AND x.Tipo = m.Tipo AND x.Codice = m.Codice)", "@Ditta", CodiceDitta, "@Master", DittaMaster));
				coll.AddCommand(Comando("INSERT INTO DirittiGruppiDitta (CodiceDitta, CodGruppo, Lettura, Scrittura, ConservazioneSost) SELECT @Ditta, CodGruppo, Lettura, Scrittura, ConservazioneSost FROM DirittiGruppiDitta m WHERE m.CodiceDitta = @Master AND NOT EXISTS (SELECT 1 FROM DirittiGruppiDitta x WHERE x.CodiceDitta = @Ditta AND x.CodGruppo = m.CodGruppo)", "@Ditta", CodiceDitta, "@Master", DittaMaster));
				TnetSql.ExecuteTransaction(coll);
				return true;
			}
			catch (Exception ex)
			{
				err = ex.Message;
				return false;
			}
		}

		/// <summary>Deletes the company with its rights and links, in one transaction.</summary>
		public bool DeleteCascading()
		{
			// Rights and BUS_Ditte links are queued before the company row itself in the same
			// transaction. Unlike the two static methods, this one catches no exceptions and
			// returns true whenever ExecuteTransaction returns.
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			coll.AddCommand(Comando("DELETE DirittiDitta WHERE Ditta = @Codice", "@Codice", Codice));
			coll.AddCommand(Comando("DELETE DirittiGruppiDitta WHERE CodiceDitta = @Codice", "@Codice", Codice));
			coll.AddCommand(Comando("DELETE BUS_Ditte WHERE DittaBed = @Codice", "@Codice", Codice));
			coll.AddCommand(GetDeleteCommand());
			TnetSql.ExecuteTransaction(coll);
			return true;
		}
	}
}

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using MainProgram.Tests;
using Xunit;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace BusinessFile.Tests
{
	// The jobs of the core library (046/052-055/062) on a database of the test's own, called as the forms of 061
	// call them; each starts behind the login, with the user and company a successful sign-in leaves.
	public class CoreJobsTests : IDisposable
	{
		private readonly string db;

		public CoreJobsTests()
		{
			db = TestDatabase.Crea();
			Sessione("Admin", true);
			ClsException.SetMessaggiArray(true);
		}

		public void Dispose()
		{
			ClsException.GetListaMessaggiErrore(true);
			Sessione(string.Empty, false);
		}

		private static void Sessione(string login, bool amministratore)
		{
			typeof(ClsFramework).GetField("gLogin", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, login);
			typeof(ClsFramework).GetField("gIsAmministratore", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, amministratore);
			ClsFramework.gCodiceDitta = "DEFAULT";
		}

		private static string Messaggi()
		{
			return string.Join(Environment.NewLine, ClsException.GetListaMessaggiErrore().Select(e => e.Descrizione));
		}

		private static CorpoCategoria Campo(string nome, string descrizione, int posizione)
		{
			// Empty grid cells become 0, as the form converts them.
			return new CorpoCategoria { Nome = nome, Descrizione = descrizione, Tipo = "A", Lunghezza = 50, Posizione = posizione, Visibile = true,
				NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" };
		}

		// A new category as Frm_Categorie fills it: header, fields, and the lists read for code 0.
		private static ClsCategoria Categoria(string nome, params CorpoCategoria[] campi)
		{
			ClsCategoria cat = new ClsCategoria();
			cat.TestataCAT = new TestaCategoria { Descrizione = nome, TipoProtocollo = "", SerieProtocollo = "" };
			cat.CorpoCAT = campi.ToList();
			cat.UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0);
			cat.BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0);
			return cat;
		}

		// A category with one user field, saved as Frm_Categorie saves a new one.
		internal static int NuovaCategoria(string nome)
		{
			ClsCategoria cat = Categoria(nome, Campo("Cliente", "Cliente", 1));
			Assert.True(cat.SalvaCategoria(enumOperazione.Nuovo), Messaggi());
			return ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == nome).Codice.Value;
		}

		[Fact]
		public void Categoria_SavedListedWithItsTable_RefusesEmptyNameAndDuplicateFields()
		{
			int codice = NuovaCategoria("Fatture");
			Assert.Equal(1L, Convert.ToInt64(TestDatabase.Valore(db, "SELECT COUNT(*) FROM sys.tables WHERE name = 'PFatture'")));

			Assert.False(Categoria("", Campo("Cliente", "Cliente", 1)).SalvaCategoria(enumOperazione.Nuovo));
			Assert.Contains("obbligatorio", Messaggi());
			Assert.False(Categoria("Ordini", Campo("Cliente", "Cliente", 1), Campo("Cliente2", "Cliente", 2)).SalvaCategoria(enumOperazione.Nuovo));
			Assert.Contains("stesso nome", Messaggi());
			Assert.Single(ClsCategoria.GetTestateOrderBy("Descrizione"), t => t.Codice == codice);
		}
	}
}

/*
 * Unit tests for the core library, split into two kinds. The pure-logic cases call static helpers
 * and check their output: password encryption, filter operators, SQL literal formatting,
 * field-type comparison, reading update-script XML, and building entity commands. The database
 * cases first call TestDatabase.Crea, or Sessione, which also signs in as Admin on company
 * DEFAULT. They then insert rows through the entities and check paging, deletability, validation
 * and quick-access defaults. Temporary files and folders are removed in finally blocks, so a
 * failed assertion leaves nothing behind.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using MainProgram.Tests;
using Xunit;

namespace BusinessFile.Tests
{
	// Logic of the core library (046 data layer, 062 helpers); the last cases read and write a database of their own.
	public class CoreLibraryTests
	{
		[Fact]
		public void ClsCrypt_RoundTrip()
		{
			// The user name is passed to both encryption and decryption, and the round trip only
			// holds when the same name is used each time.
			string cifrata = ClsCrypt.GetPasswordEncrypt("utente", "Segreta_2026@");
			Assert.NotEqual("Segreta_2026@", cifrata);
			Assert.Equal("Segreta_2026@", ClsCrypt.GetPasswordDecrypt("utente", cifrata));

			string c, d;
			// Crypta and Decrypt return success as a boolean and hand the text back through out
			// parameters; both are called with the same false flag.
			Assert.True(ClsCrypt.Crypta("abc123", out c, false));
			Assert.True(ClsCrypt.Decrypt(c, out d, false));
			Assert.Equal("abc123", d);
		}

		[Fact]
		public void ClsFiltroGenerico_OperatorsAndTypes()
		{
			Assert.True(ClsFiltroGenerico.checkopertoreFiltro(" Contiene "));
			Assert.True(ClsFiltroGenerico.checkopertoreFiltro("between"));
			// Text that is not a known operator, such as "; drop", is refused; operator names are
			// matched with spaces trimmed and case ignored.
			Assert.False(ClsFiltroGenerico.checkopertoreFiltro("; drop"));
			Assert.Equal(SqlDbType.DateTime, ClsFiltroGenerico.GetSqlDbType("DateTime"));
			// The type name "xml" yields Variant, not an xml type.
			Assert.Equal(SqlDbType.Variant, ClsFiltroGenerico.GetSqlDbType("xml"));

			Assert.Equal("LIKE", ClsOperatoreFiltro.GetOperatoreSql("contiene"));
			Assert.Equal(">=", ClsOperatoreFiltro.GetOperatoreSql("da"));
			Assert.Equal("BETWEEN", ClsOperatoreFiltro.GetOperatoreSql("tra"));
			// "nullo" gives an empty string, not an operator, so a caller has to handle the null
			// test some other way.
			Assert.Equal(string.Empty, ClsOperatoreFiltro.GetOperatoreSql("nullo"));
		}

		[Fact]
		public void Tipo_FormatsValuesAsSqlLiterals()
		{
			// Alphanumeric values become N-prefixed literals with each apostrophe doubled: l'altro
			// becomes N'l''altro'.
			Assert.Equal("N'l''altro'", Tipo.GetTipoGenericByLettera("A").GetFormatoParametroByOperatore("l'altro"));
			// Numeric values are trimmed; a comma list such as 1,2,3 is kept as written, for IN
			// filters.
			Assert.Equal("42", Tipo.GetTipoGenericByLettera("N").GetFormatoParametroByOperatore(" 42 "));
			Assert.Equal("1,2,3", Tipo.GetTipoGenericByLettera("N").GetFormatoParametroByOperatore("1,2,3"));
			// Numeric text that is neither a number nor a comma list is replaced by NULL, not
			// copied into the SQL.
			Assert.Equal("NULL", Tipo.GetTipoGenericByLettera("N").GetFormatoParametroByOperatore("1; drop table x"));
			Assert.Equal(Tipo.TipoOperatore.DATA, Tipo.GetTipoOperatoreByLettera("d"));
			Assert.True(Tipo.ValidaDefaultTipo("N", "12"));
			Assert.False(Tipo.ValidaDefaultTipo("N", "dodici"));
			Assert.False(Tipo.IsTipoValido("X"));
		}

		[Fact]
		public void ClsUtilityCompareCampi_ComparesFieldTypes()
		{
			string err;
			// With the same type pair, 50 against 30 passes and 10 against 30 fails, so the
			// outcome turns on the two lengths.
			Assert.True(ClsUtilityCompareCampi.ConfrontaCampi("A", 50, "nvarchar", 30, out err));
			Assert.False(ClsUtilityCompareCampi.ConfrontaCampi("A", 10, "nvarchar", 30, out err));
			Assert.False(ClsUtilityCompareCampi.ConfrontaCampi("D", null, "int", 0, out err));
			string e2 = "";
			// Type "V" against "N" is a mismatch; the error text is added to e2, which must start
			// non-null because it is passed by ref.
			Assert.False(ClsUtilityCompareCampi.ConfrontaCampiTipo("Importo", "V", null, "N", null, ref e2));
			Assert.Equal(SqlDbType.Float, ClsUtilityCompareCampi.GetSqlDbTypeFromTipoBF("V"));
		}

		[Fact]
		public void ClsFile_ReadXml_ReadsAnUpdateScript()
		{
			string dir = Path.Combine(Path.GetTempPath(), "corea_xml_" + System.Guid.NewGuid().ToString("N"));
			Directory.CreateDirectory(dir);
			try
			{
				// The two queries are written in reverse order of their ordine attribute.
				File.WriteAllText(Path.Combine(dir, "01.xml"),
					"<Queries><Query ordine=\"2\"><Text>UPDATE T SET A = @AziendaBusiness</Text>" +
					"<Parametri><parametro>AziendaBusiness</parametro></Parametri></Query>" +
					"<Query ordine=\"1\"><Text>SELECT 1</Text></Query></Queries>");
				List<queryXml> q = clsFile.ReadXml(dir);
				Assert.Equal(2, q.Count);
				// ReadXml keeps the order of the document and does not sort by ordine, so the
				// query with ordine 2 comes first.
				Assert.Equal(2, q[0].ordine);
				Assert.Equal("UPDATE T SET A = @AziendaBusiness", q[0].query);
				Assert.Single(q[0].parametri);
				Assert.Contains("AziendaBusiness", q[0].parametri[0]);
				// A query with no Parametri element gets an empty list, not null.
				Assert.Empty(q[1].parametri);
			}
			finally
			{
				// Recursive delete, because the folder still holds the XML file.
				Directory.Delete(dir, true);
			}
		}

		[Fact]
		public void EntityTabella_BuildsParameterisedCommands()
		{
			// Ditta, Tipo and Codice are the key columns, as the WHERE clauses below show; Lettura
			// and Scrittura are plain fields.
			DirittiDitta d = new DirittiDitta { Ditta = "D1", Tipo = "C", Codice = 5, Lettura = "S", Scrittura = "N" };

			SqlCommand ins = d.GetInsertCommand();
			Assert.StartsWith("INSERT INTO DirittiDitta(", ins.CommandText);
			Assert.Contains("@Codice", ins.CommandText);
			// Parameters carry the property values as they are, here the int 5.
			Assert.Equal(5, ins.Parameters["@Codice"].Value);

			SqlCommand upd = d.GetUpdateCommand();
			Assert.Contains("SET [Lettura] = @Lettura", upd.CommandText);
			Assert.EndsWith("WHERE [Ditta] = @Ditta AND [Tipo] = @Tipo AND [Codice] = @Codice", upd.CommandText);

			Assert.Equal("DELETE DirittiDitta WHERE [Ditta] = @Ditta AND [Tipo] = @Tipo AND [Codice] = @Codice", d.GetDeleteCommand().CommandText);
			Assert.True(d.IsNew);
			// An entity not yet loaded or saved is new, so GetSaveCommand returns the insert
			// command.
			Assert.Equal(ins.CommandText, d.GetSaveCommand().CommandText);
		}

		[Fact]
		public void EntityTabella_IdentityAndQueryColumns()
		{
			LOG_ATTIVITA_BUSINESSFILE l = new LOG_ATTIVITA_BUSINESSFILE { Login = "u", Messaggio = "m" };
			string sql = l.GetInsertCommand().CommandText;
			// The identity column Id is left out of the insert, and the statement ends with SELECT
			// @@IDENTITY, trailing space included, to read the new key back.
			Assert.DoesNotContain("[Id]", sql);
			Assert.EndsWith("SELECT @@IDENTITY ", sql);

			// Filters of the query classes take the column types of the entity's properties.
			DirittiDitta_Query q = new DirittiDitta_Query();
			q.AddWhereUguale("Codice", 5);
			SqlCommand cmd = q.GetSqlCommand();
			Assert.Contains("FROM DirittiDitta", cmd.CommandText);
			// Codice is an int property, so its filter parameter is typed Int rather than inferred
			// from the value.
			Assert.Equal(SqlDbType.Int, cmd.Parameters[0].SqlDbType);
		}

		[Fact]
		public void TnetSql_GetSqlQuery_WritesANullBitAsNull()
		{
			// Every command of a transaction is written out this way before it runs.
			SqlCommand upd = new Temi { idTema = 1, NomeRisorsa = "R", Descrizione = "Chiaro", IsTemaScuro = null }.GetUpdateCommand();
			// GetSqlQuery writes each parameter inline: text quoted, the int as a bare number, and
			// the null IsTemaScuro as NULL.
			Assert.Equal("UPDATE Temi SET NomeRisorsa = 'R',Descrizione = 'Chiaro',IsTemaScuro = NULL WHERE idTema = 1", TnetSql.GetSqlQuery(upd));
		}

		[Fact]
		public void ClsFile_ReadXml_QueryWithoutOrdine()
		{
			// A query of an update file without the ordering attribute is read with ordine 0 and its parameter's name.
			string file = Path.Combine(Path.GetTempPath(), "corea_xml_" + System.Guid.NewGuid().ToString("N") + ".xml");
			File.WriteAllText(file, "<Queries><Query><Text>SELECT 1</Text><Parametri><parametro>AziendaBusiness</parametro></Parametri></Query></Queries>");
			try
			{
				// This overload takes a list of file paths; the one above takes a folder.
				queryXml q = Assert.Single(clsFile.ReadXml(new[] { file }));
				Assert.Equal(0, q.ordine);
				Assert.Equal("AziendaBusiness", Assert.Single(q.parametri));
			}
			finally
			{
				File.Delete(file);
			}
		}

		[Fact]
		public void GetCollectionPaged_ReadsTheTotalRowCount()
		{
			// Three rows in each table, read as pages of two: the page holds two, the total for the pager is three.
			TestDatabase.Crea();
			for (int i = 1; i <= 3; i++)
			{
				// Every state shares IdProvider 1, so the codes S1 to S3 are what tell the three
				// rows apart.
				new FE_ProviderStato { IdProvider = 1, CodiceStatoProvider = "S" + i, IdStatoBF = "B" }.Insert();
				new FileNonVisibiliVisualizzatore { ID_FileNonVisibiliVisualizzatore = i, Descrizione = "F" + i, Estensione = "x" + i }.Insert();
				new MultiFile_Associazione { IdAssociazione = i, CodiceCategoria = 1, ValoreKeyTabBase = "K" + i }.Insert();
				// Save on a new entity runs the insert, so this table is filled by the same path
				// as the others.
				new FE_Allineamento_Documenti { IdDocEasy = i, NumeroDocumento = i + "/2026" }.Save();
			}
			// Page 1 with two rows per page, sorted by the named column; the collection also
			// records the total row count that the query finds.
			FE_ProviderStato_Collection stati = new FE_ProviderStato_Query().GetCollectionPaged(1, 2, "CodiceStatoProvider");
			FileNonVisibiliVisualizzatore_Collection file = new FileNonVisibiliVisualizzatore_Query().GetCollectionPaged(1, 2, "Descrizione");
			MultiFile_Associazione_Collection associazioni = new MultiFile_Associazione_Query().GetCollectionPaged(1, 2, "IdAssociazione");
			Assert.Equal(new[] { 2, 3 }, new[] { stati.Count, stati.TotaleRighePerPaginazione });
			Assert.Equal(new[] { 2, 3 }, new[] { file.Count, file.TotaleRighePerPaginazione });
			Assert.Equal(new[] { 2, 3 }, new[] { associazioni.Count, associazioni.TotaleRighePerPaginazione });
			FE_Allineamento_Documenti_Collection documenti = new FE_Allineamento_Documenti_Query().GetCollectionPaged(1, 2, "IdDocEasy");
			Assert.Equal(new[] { 2, 3 }, new[] { documenti.Count, documenti.TotaleRighePerPaginazione });
		}

		[Fact]
		public void FW_Messaggi_Cancellabile_SavedMessageWithoutLanguageRows()
		{
			TestDatabase.Crea();
			FW_Messaggi messaggio = new FW_Messaggi { IdMessaggio = System.Guid.NewGuid(), Testo = "Testo" };
			messaggio.Save();
			// If the check fails, TabBloccaCancella is shown as the assertion message.
			Assert.True(messaggio.Cancellabile(), messaggio.TabBloccaCancella);
		}

		// A database of the test's own and the session a sign-in as Admin leaves; messages go to the list, not to a window.
		private static string Sessione()
		{
			string db = TestDatabase.Crea();
			// The login lives in a non-public static field, so it is set by reflection; this must
			// follow Crea so that later queries run as Admin.
			typeof(ClsFramework).GetField("gLogin", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, "Admin");
			ClsFramework.gCodiceDitta = "DEFAULT";
			ClsException.SetMessaggiArray(true);
			// The database handle is returned so callers can run raw SQL on it through
			// TestDatabase.Valore.
			return db;
		}

		[Fact]
		public void ClsTabellaBase_CreaTabellaBase_FalseWhenTheTableCannotBeCreated()
		{
			// A table T_Clienti already in the database: the data layer cannot create the base table "Clienti".
			TestDatabase.Valore(Sessione(), "CREATE TABLE T_Clienti (Codice NVARCHAR(20))");
			ClsTabellaBase nuova = new ClsTabellaBase();
			nuova.TestataTB = new TestaTabellaBase { Descrizione = "Clienti", CaricamentoAutomaticoDatiInCategorie = "N", Generale = "S", Schedulazione = "N" };
			nuova.CorpoTB = new List<CorpoTabellaBase> { new CorpoTabellaBase { Nome = "Codice", DescrizioneCategoria = "Codice", Tipo = "A", Lunghezza = 20, Posizione = 1,
				ChiavePrimaria = "S", Obbligatorio = "S", Univoco = "N", Visibile = "S", Autoincrementante = "N", ValDefault = "" } };
			// Group and company rights for object type "T" with id 0 are attached so the only
			// thing that can fail is creating the table.
			nuova.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", 0);
			nuova.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", 0);
			Assert.False(nuova.CreaTabellaBase());
		}

		[Fact]
		public void ClsTipoDocumento_ValidaInserimentoRiga_OptionalFieldLeftEmpty()
		{
			Sessione();
			CorpoTabellaBase note = new CorpoTabellaBase { Nome = "Note", Tipo = "V", Obbligatorio = "N", Autoincrementante = "N", ValorePerAlimenta = "" };
			// An optional "V" field that is not autoincrementing and has an empty feed value
			// passes; if it fails, the collected error messages become the assertion text.
			Assert.True(new ClsTipoDocumento(null).ValidaInserimentoRigaTabellaBase(note, 1), ClsException.GetListaMessaggiErrore(true));
		}

		[Fact]
		public void GetFunzioniAcccessoRapidoByDefault_ListsTheDefaultsNotTheUsersChoice()
		{
			Sessione();
			new FW_FunzioniAccessoRapido { ID_FunzioneAccessoRapido = 1, TestoAccessoRapido = "Ricerca", VisualizzaDefault = "S" }.Insert();
			new FW_FunzioniAccessoRapido { ID_FunzioneAccessoRapido = 2, TestoAccessoRapido = "Archivia", VisualizzaDefault = "N" }.Insert();
			// Admin picks function 2 under company "*", yet the result marks only function 1,
			// whose VisualizzaDefault is "S".
			new FW_UtenteFunzioneAccessoRapido { CodiceDitta = "*", Login = "Admin", ID_FunzioneAccessoRapido = 2, Ordine = 1 }.Insert();
			Assert.Equal(new[] { 1 }, Cls_FW_UtenteFunzioneAccessoRapido.GetFunzioniAcccessoRapidoByDefault().Where(f => f.isSelezionato).Select(f => f.ID_Funz));
		}

		[Fact]
		public void ClsParametri_ValidaDati_RefusesAMissingBaseFolder()
		{
			Sessione();
			ClsParametri parametri = ClsParametri.GetRecordParametri();
			// A unique name under the temp folder, so the path certainly does not exist.
			parametri.PathBaseFileIndicizzati = Path.Combine(Path.GetTempPath(), "manca_" + System.Guid.NewGuid().ToString("N"));
			parametri.CartellaAggiornamenti = "";
			parametri.AggiornamentiAutomatici = false;
			string focus;
			// The third and fourth text arguments are the compression threshold and the grid top;
			// both are valid here, so the failure comes from the folder.
			Assert.False(parametri.ValidaDati(ClsStrutture.enumOperazione.Modifica, "", "100", "0", "0", out focus));
			// The out value names the field that failed, so a form can put focus on it.
			Assert.Equal("PathBaseFileIndicizzati", focus);
		}

		[Fact]
		public void ClsParametri_ValidaDati_RefusesANegativeThresholdOrGridTop()
		{
			Sessione();
			ClsParametri parametri = ClsParametri.GetRecordParametri();
			// Both folders are cleared so that the failure is reported on the numeric fields
			// rather than on a path.
			parametri.PathBaseFileIndicizzati = parametri.CartellaAggiornamenti = "";
			parametri.AggiornamentiAutomatici = false;
			string soglia, top;
			Assert.False(parametri.ValidaDati(ClsStrutture.enumOperazione.Modifica, "", "100", "-1", "0", out soglia));
			Assert.False(parametri.ValidaDati(ClsStrutture.enumOperazione.Modifica, "", "100", "0", "-1", out top));
			// A value of -1 in the third argument is reported as SogliaCompressione, and in the
			// fourth as TopGriglia.
			Assert.Equal(new[] { "SogliaCompressione", "TopGriglia" }, new[] { soglia, top });
		}
	}
}

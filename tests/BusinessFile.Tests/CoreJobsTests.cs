using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using MainProgram.Tests;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Crypto.Parameters;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;
using Xunit;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using Db = Lanveren.Model.DB;

namespace BusinessFile.Tests
{
	// The jobs of the core library (046/052-055/062) on a database of the test's own, called as the forms of 061
	// call them; each starts behind the login, with the user and company a successful sign-in leaves.
	public class CoreJobsTests : IDisposable
	{
		private readonly string db;
		private readonly System.Globalization.CultureInfo cultura = System.Threading.Thread.CurrentThread.CurrentCulture;

		public CoreJobsTests()
		{
			// The program's forms (048 VELTADEX_RadForm) run in Italian: dates are day/month/year.
			System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("it-IT");
			db = TestDatabase.Crea();
			Sessione("Admin", true);
			ClsException.SetMessaggiArray(true);
		}

		public void Dispose()
		{
			ClsException.GetListaMessaggiErrore(true);
			Sessione(string.Empty, false);
			System.Threading.Thread.CurrentThread.CurrentCulture = cultura;
			// The folders, and what the archive left beside them under names holding backslashes (without MONO_IOMAP).
			foreach (string dir in cartelle)
				foreach (string voce in Directory.GetFileSystemEntries(Path.GetTempPath(), Path.GetFileName(dir) + "*").OrderByDescending(v => v.Length))
					if (Directory.Exists(voce)) Directory.Delete(voce, true); else File.Delete(voce);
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
		private static int NuovaCategoria(string nome)
		{
			ClsCategoria cat = Categoria(nome, Campo("Cliente", "Cliente", 1));
			Assert.True(cat.SalvaCategoria(enumOperazione.Nuovo), Messaggi());
			return ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == nome).Codice.Value;
		}

		[Fact]
		public void Categoria_SavedListedWithItsTable_RefusesEmptyNameAndDuplicateFields()
		{
			int codice = NuovaCategoria("Fatture");
			Assert.Equal(1L, Convert.ToInt64(TestDatabase.Valore(db, "SELECT COUNT(*) FROM sys.tables WHERE name = 'P_Fatture'")));

			Assert.False(Categoria("", Campo("Cliente", "Cliente", 1)).SalvaCategoria(enumOperazione.Nuovo));
			Assert.Contains("obbligatorio", Messaggi());
			Assert.False(Categoria("Ordini", Campo("Cliente", "Cliente", 1), Campo("Cliente2", "Cliente", 2)).SalvaCategoria(enumOperazione.Nuovo));
			Assert.Contains("stesso nome", Messaggi());
			Assert.Single(ClsCategoria.GetTestateOrderBy("Descrizione"), t => t.Codice == codice);
		}

		private readonly List<string> cartelle = new List<string>();

		private string Cartella()
		{
			string dir = Path.Combine(Path.GetTempPath(), "corejobs_" + Guid.NewGuid().ToString("N"));
			Directory.CreateDirectory(dir);
			cartelle.Add(dir);
			return dir;
		}

		// A file archived into a category as the SDK (058) archives it for the ERP plug-ins (004), with the document rights
		// checks turned off (SetDisabilitaControlliDocFascicoli): an empty document of the category, its file and values, the save.
		private static int Archivia(int codice, string sorgente)
		{
			ClsSecurity.SetBypassControlliDocFascicoli(true);
			ClsDocumento doc = ClsDocumento.GetDocumentoById(codice, 0, false);
			doc.LoadStreamFromfile(sorgente, false);
			doc.PathCompletoFile = sorgente;
			doc.SetNomeFile(Path.GetFileName(sorgente));
			doc.MantieniFileOriginale = true;
			doc.ValoriCorpo.Single(v => v.CorpoCat.Descrizione == "Cliente").Valore = "Rossi";
			string esito;
			bool salvato = doc.SalvaDocumento(out esito);
			ClsSecurity.SetBypassControlliDocFascicoli(false);
			Assert.True(salvato, esito + Messaggi());
			return doc.IdDocumento.Value;
		}

		[Fact]
		public void Documento_ArchivedIntoCategory_ReadBackWithItsFileInTheArchive()
		{
			int codice = NuovaCategoria("Contratti");
			string archivio = Cartella(), sorgente = Path.Combine(Cartella(), "contratto.txt");
			File.WriteAllText(sorgente, "contratto 2026");
			Assert.True(ClsParametri.setPathBaseFileIndicizzati(archivio));

			int id = Archivia(codice, sorgente);
			// The provider send takes the archived documents the user may write.
			Assert.Single(FE_Utility.GetListaDocForProvider(new ClsFE_Consolle_Collection { new ClsFE_Consolle { Selezionato = true, StatoCodice = "ARC", CodiceCategoria = codice, ChiaveRecordCategoria = id, ID_Record = 1 } }));

			ClsCategoria cat = new ClsCategoria();
			Assert.True(cat.ValorizzaClasseCategoriaByCodice(codice), Messaggi());
			DataTable righe = cat.GetRecordCategoria(false, 0, new List<ClsFiltroGenerico>());
			Assert.NotNull(righe);
			DataRow riga = Assert.Single(righe.Rows.Cast<DataRow>());
			// PathFile is relative to the archive folder (Cartella Indicizzati\Categoria_<code>\...); without MONO_IOMAP
			// the backslashes stay in the file's name.
			string relativo = Convert.ToString(riga["PathFile"]);
			Assert.StartsWith("Cartella Indicizzati\\Categoria_" + codice + "\\", relativo);
			string archiviato = new[] { Path.Combine(archivio, relativo.Replace('\\', '/')), archivio + "\\" + relativo }.First(File.Exists);
			Assert.Equal("contratto 2026", File.ReadAllText(archiviato));
			Assert.Contains("Rossi", riga.ItemArray.Select(Convert.ToString));
		}

		// A document saved again in a versioned category after its archived file is gone: the new revision cannot be
		// stored, so the save fails and the stored document stays the last revision.
		[Fact]
		public void Documento_RevisionNotStored_KeepsTheOldOneLast()
		{
			ClsCategoria cat = Categoria("Progetti", Campo("Cliente", "Cliente", 1));
			cat.TestataCAT.Versioning = true;
			Assert.True(cat.SalvaCategoria(enumOperazione.Nuovo), Messaggi());
			int codice = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "Progetti").Codice.Value;
			string archivio = Cartella(), sorgente = Path.Combine(Cartella(), "progetto.txt");
			File.WriteAllText(sorgente, "progetto");
			Assert.True(ClsParametri.setPathBaseFileIndicizzati(archivio));
			int id = Archivia(codice, sorgente);
			foreach (string f in Directory.GetFiles(archivio, "*", SearchOption.AllDirectories).Concat(Directory.GetFiles(Path.GetTempPath(), Path.GetFileName(archivio) + "*"))) File.Delete(f);

			ClsDocumento doc = ClsDocumento.GetDocumentoById(codice, id, false);
			doc.ValoriCorpo.Single(v => v.CorpoCat.Descrizione == "Cliente").Valore = "Bianchi";
			string esito;
			Assert.False(doc.SalvaDocumento(out esito));
			Assert.Equal(1L, Convert.ToInt64(TestDatabase.Valore(db, "SELECT COUNT(*) FROM P_Progetti WHERE [Ultima Revisione] = 'S'")));
			Assert.Equal(id, doc.IdDocumento);
		}

		[Fact]
		public void File_SavedOverALongerOneWithItsThumbnail_KeepsExactlyTheNewBytes()
		{
			string doc = Path.Combine(Cartella(), "SCAN.PNG");
			File.WriteAllBytes(doc, new byte[100000]);
			byte[] png;
			using (System.Drawing.Bitmap bmp = new System.Drawing.Bitmap(800, 600))
			using (MemoryStream ms = new MemoryStream())
			{
				bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
				png = ms.ToArray();
			}

			Assert.True(Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.SalvaFileByPathAssoluto(new MemoryStream(png), doc, false));
			Assert.True(Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GeneraThumbnail(new MemoryStream(png), doc, false));
			Assert.Equal(png, File.ReadAllBytes(doc));
			Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(doc), "SCAN_thumb.png")));
		}

		[Fact]
		public void Lotto_OpenedWithADocument()
		{
			// Behind the module check of 022's menu, the lot screen asks for the lots group of the substitute-archiving parameters.
			int codice = NuovaCategoria("Registri");
			string sorgente = Path.Combine(Cartella(), "registro.txt");
			File.WriteAllText(sorgente, "registro");
			Assert.True(ClsParametri.setPathBaseFileIndicizzati(Cartella()));
			int documento = Archivia(codice, sorgente);
			ClsASLottiTestata lotto = new ClsASLottiTestata { CodDescrittivo = "LOTTO-2026", Stato = "A", AnnoImpostaZalveNix = 2026, Note = "", ClasseRaggruppamento = "" };
			string errore;
			Assert.Equal(1, new ClsASFDParametri { CodGruppo = "Contabili" }.Insert());
			Assert.False(ClsASLottiTestata.IsUtenteAbilitatoLotti(out errore));
			Assert.Equal(1, new ClsASFDParametri { id = 1, CodGruppo = "Amministratori" }.Update(true));
			Assert.True(ClsASLottiTestata.IsUtenteAbilitatoLotti(out errore), errore);

			// A lot needs a document type (frm_lotti saves its grid row through Insert).
			Assert.Equal(-1, lotto.Insert());
			Assert.Equal(1, new TestaTipoDocumento { Codice = 1, Descrizione = "Registri IVA", TipoProceduraPostel = "", TipoDocZalveNix = 0 }.Insert());
			lotto.TipoDocumento = 1;
			Assert.True(lotto.Insert() != -1, Messaggi());

			int codLotto;
			Assert.False(ClsArchiviazSostitutiva.IsRecordAssociatoALotto("DEFAULT", codice, documento, out codLotto));
			Assert.True(new ClsASLottiCorpo { CodLotto = lotto.Codice, CodCategoria = codice, CodCampo = documento }.Insert() != -1, Messaggi());
			Assert.True(ClsArchiviazSostitutiva.IsRecordAssociatoALotto("DEFAULT", codice, documento, out codLotto));
			Assert.Equal(lotto.Codice, codLotto);
		}

		[Fact]
		public void NotificaSdi_LaCopiaBase64TieneIlTestoUtf8()
		{
			// A notice stored as 054 Cls_FE_GestioneNotifiche.ArchivioNotifica stores it; the insert fills its Base64 copy.
			string xml = "<NotificaScarto><Descrizione>Fattura già presente</Descrizione></NotificaScarto>";
			ClsFE_Consolle_Notifiche notifica = new ClsFE_Consolle_Notifiche { ID_Record = 1, Tipo = "S", FileXml = xml };
			string errore = "";
			Assert.True(notifica.Insert(null, false, ref errore), errore);
			string copia = Convert.ToString(TestDatabase.Valore(db, "SELECT FileXML64 FROM FE_Consolle_Notifiche WHERE Id_Notifica = " + notifica.Id_Notifica));
			Assert.Equal(xml, System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(copia)));
		}

		[Fact]
		public void TipoDocumento_CampoSavedWithItsOwnFlagsAndAttributes()
		{
			// As the document-type form saves a break field that is not checked against earlier lots.
			CorpoTipoDocumento campo = new CorpoTipoDocumento { CodTipoDocumento = 1, Descrizione = "Numero", Tipo = "A", Lunghezza = 20, CampoRottura = true,
				CampoControlloProgrLottoPrecedenti = false, AttributoArancia = "numero" };
			Assert.True(campo.Insert() > 0, Messaggi());
			CorpoTipoDocumento letto = CorpoTipoDocumento.GetByPk(1, campo.CodCampo.Value);
			Assert.True(letto.CampoRottura);
			Assert.False(letto.CampoControlloProgrLottoPrecedenti);
			Assert.Equal("numero", letto.AttributoArancia);
		}

		[Fact]
		public void SyncPec_CompanyWithoutEInvoiceSettingsIsSkipped()
		{
			// As the PEC sync screen reads the e-invoice settings of a company linked to an anagraphic that has none.
			TestDatabase.Valore(db, "INSERT INTO AS_ZalveNix_AnagrafiDitte (Codice) VALUES ('AZ9')");
			TestDatabase.Valore(db, "INSERT INTO AS_ZalveNix_DitteBFDitteImpronta (CodiceDittaBF, CodiceAnagrafeDittaImprInf, Predefinito) VALUES ('DEFAULT', 'AZ9', 'S')");
			List<ClsFE_Parametri> parametri;
			string errore;
			using (ClsSyncPec sync = new ClsSyncPec(null))
				Assert.True(sync.LeggiParametriDitteImpInf("DEFAULT", out parametri, out errore));
			Assert.Empty(parametri);
		}

		[Fact]
		public void MappaturaPrimaNota_CreatedForACompanyWithAQuoteInItsCode()
		{
			// As the SDK (058 SDK_CreaMappaturaTipDocPrimaNota) links the ERP's journal entries to the e-invoice category.
			int codice = NuovaCategoria("Fatture Elettroniche");
			string errore;
			Assert.True(Lanveren.Model.DB.QueryCustom.CreaMappaturaTipDocPrimaNota("O'Brien", new List<short> { 7 }, out errore), errore);
			Assert.Equal(1L, Convert.ToInt64(TestDatabase.Valore(db, "SELECT COUNT(*) FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = 'O''Brien' AND CodCategoria = " + codice)));
		}

		private static CorpoTabellaBase CampoTabella(string nome, int posizione, bool chiave)
		{
			return new CorpoTabellaBase { Nome = nome, DescrizioneCategoria = nome, Tipo = "A", Lunghezza = 20, Posizione = posizione, ChiavePrimaria = chiave ? "S" : "N",
				Obbligatorio = chiave ? "S" : "N", Univoco = "N", Visibile = "S", Autoincrementante = "N", ValDefault = "" };
		}

		[Fact]
		public void TabellaBase_CreatedAndFedWithValues()
		{
			ClsTabellaBase nuova = new ClsTabellaBase();
			nuova.TestataTB = new TestaTabellaBase { Descrizione = "Clienti", CaricamentoAutomaticoDatiInCategorie = "N", Generale = "S", Schedulazione = "N" };
			nuova.CorpoTB = new List<CorpoTabellaBase> { CampoTabella("Codice", 1, true), CampoTabella("Ragione", 2, false) };
			// The rights lists for a table not yet saved (code 0), as ClsTabellaBase reads them for an existing one.
			nuova.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", 0);
			nuova.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", 0);
			Assert.True(nuova.CreaTabellaBase(), Messaggi());
			Assert.True(Messaggi() == "", Messaggi());
			int codice = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione").Single(t => t.Descrizione == "Clienti").Codice.Value;

			// As frm_AlimentaTabellaBase adds a row: one value per visible field of the table.
			ClsTabellaBase clienti = new ClsTabellaBase(codice);
			List<ClsValoriCorpoTabellaBase> valori = clienti.CorpoTB.Select(c => new ClsValoriCorpoTabellaBase { CorpoTabellaBase = c, Valore = c.Nome == "Codice" ? "C01" : "Rossi Spa" }).ToList();
			Assert.True(clienti.InsertTabDinamicaTabellaBase(valori, true) != -1, Messaggi());
			DataRow riga = Assert.Single(clienti.GetTabellaBase(false, new List<ClsFiltroGenerico>()).Rows.Cast<DataRow>());
			Assert.Equal("C01", riga["Codice"]);
			Assert.Equal("Rossi Spa", riga["Ragione"]);
		}

		[Fact]
		public void TabellaBase_FilteredOnAListOfValues()
		{
			ClsTabellaBase nuova = new ClsTabellaBase();
			nuova.TestataTB = new TestaTabellaBase { Descrizione = "Fornitori", CaricamentoAutomaticoDatiInCategorie = "N", Generale = "S", Schedulazione = "N" };
			nuova.CorpoTB = new List<CorpoTabellaBase> { CampoTabella("Codice", 1, true), CampoTabella("Ragione", 2, false) };
			nuova.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", 0);
			nuova.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", 0);
			Assert.True(nuova.CreaTabellaBase(), Messaggi());
			ClsTabellaBase fornitori = new ClsTabellaBase(ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione").Single(t => t.Descrizione == "Fornitori").Codice.Value);
			string[] ragioni = { "Rossi Spa", "O'Brien Ltd", "Bianchi Srl" };
			for (int i = 0; i < ragioni.Length; i++)
				Assert.True(fornitori.InsertTabDinamicaTabellaBase(fornitori.CorpoTB.Select(c => new ClsValoriCorpoTabellaBase { CorpoTabellaBase = c, Valore = c.Nome == "Codice" ? "F0" + i : ragioni[i] }).ToList(), true) != -1, Messaggi());

			// As the zoom grid filters the table on "in": the values between brackets, separated by commas.
			ClsFiltroGenerico filtro = new ClsFiltroGenerico { NomeFiltro = "Ragione", Operatore = "in", Tipo = Tipo.GetTipoGenericByLettera("A"), Valore = "(Rossi Spa, O'Brien Ltd)" };
			DataTable righe = fornitori.GetTabellaBase(false, new List<ClsFiltroGenerico> { filtro });
			Assert.NotNull(righe);
			Assert.Equal(new[] { "O'Brien Ltd", "Rossi Spa" }, righe.Rows.Cast<DataRow>().Select(r => Convert.ToString(r["Ragione"])).OrderBy(r => r));
		}

		// A user put into a new group, the group with rights in the company, as Frm_Gruppo, Frm_AssociazioneGruppoUtenti and
		// Frm_DirittiGruppiDitta save them; the user is stored through its own save (no password).
		private static void UtenteDelGruppo(string login, string gruppo)
		{
			Assert.True(ClsGruppi.SetGruppi(new List<ClsGruppi> { new ClsGruppi { CodGruppo = gruppo, DescrizioneEstesa = gruppo } }), Messaggi());
			Assert.True(new ClsUtenti { Login = login }.SetUtente(), Messaggi());
			Assert.True(ClsAssociazioneGruppiUtenti.SetAssociazioneGruppi(new List<ClsAssociazioneGruppiUtenti> { new ClsAssociazioneGruppiUtenti { Utente = login, IsAssociato = true } }, gruppo), Messaggi());
			Assert.True(ClsDirittiGruppiDitta.SetDirittiGruppoDittaDaGruppi(new List<ClsDirittiGruppiDitta> { new ClsDirittiGruppiDitta(null) { CodGruppo = gruppo, CodiceDitta = "DEFAULT", Lettura = true, Scrittura = true } }, gruppo), Messaggi());
		}

		[Fact]
		public void UtentiGruppiDiritti_GroupRightsOpenTheCategoryToItsUsers()
		{
			int codice = NuovaCategoria("Bilanci");
			// Frm_Utenti's save encrypts the new user's password with the licence's code: with no licence it is refused.
			Assert.False(ClsUtenti.SetUtenti(new List<ClsUtenti> { new ClsUtenti { Login = "mrossi" } }));
			Assert.Null(ClsUtenti.GetUtenteByUtenteBusiness("mrossi"));
			UtenteDelGruppo("mrossi", "Contabili");
			List<ClsAssociazioneGruppiUtenti> gruppi;
			Assert.True(ClsAssociazioneGruppiUtenti.GetAssociazioneUtenti("mrossi", out gruppi));
			Assert.Contains(gruppi, g => g.CodGruppo == "Contabili" && g.IsAssociato);

			// Without group rights the user does not see the category; the administrator does.
			Assert.Contains(ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false), t => t.Codice == codice);
			Sessione("mrossi", false);
			Assert.DoesNotContain(ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false), t => t.Codice == codice);

			// Rights rest on three levels: the group on the category, the company on the category, the group in the company.
			Assert.True(ClsDirittiGruppi.SetDirittiGruppoDaOggetto(new List<ClsDirittiGruppi> { new ClsDirittiGruppi { CodGruppo = "Contabili", Tipo = "C", Codice = codice, Lettura = true } }, "C", codice), Messaggi());
			Assert.Contains(ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", codice), d => d.CodGruppo == "Contabili" && d.Lettura && !d.Scrittura);
			Assert.Contains(ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false), t => t.Codice == codice);
			Assert.DoesNotContain(ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true), t => t.Codice == codice);
			// The document checks ask for the category's permission under its own name: read, not write.
			Assert.Equal(ClsStrutture.enumPermessi.LETTURA, ClsSecurity.GetPermesso("mrossi", "DEFAULT", ClsStrutture.enumTipoDiOggetto.Categoria, codice));
		}

		[Fact]
		public void Messaggi_InTheUserLanguageOrTheDefault()
		{
			Guid id = new Guid("01C2C2D3-7F77-4578-99E4-DDE63530DD79");
			new ClsFwMessaggiLing { IdMessaggio = id, CodLingua = 2, Testo = "Archive" }.Save();
			try
			{
				ClsSecurity.gMessaggi = null;
				ClsFramework.CodiceLingua = 2;
				Assert.Equal("Archive", ClsSecurity.GetMsg(id.ToString()));
				// A message with no text in the user's language falls back to the default.
				Assert.Equal("Duplica DatiPEC", ClsSecurity.GetMsg("03CD1D45-7563-4227-B1B3-A76796DFD6BC"));
				ClsFramework.CodiceLingua = 1;
				Assert.Equal("Archivia", ClsSecurity.GetMsg(id.ToString()));
			}
			finally
			{
				ClsFramework.CodiceLingua = 1;
				ClsSecurity.gMessaggi = null;
			}
		}

		[Fact]
		public void ParametriERecent_SavedAndReadBack()
		{
			string cartella = Cartella();
			string errore;
			Assert.Equal("", ClsParametri.getPathBaseFileIndicizzati(out errore));
			Assert.False(ClsParametri.setPathBaseFileIndicizzati(Path.Combine(cartella, "manca")));
			Assert.True(ClsParametri.setPathBaseFileIndicizzati(cartella));
			Assert.Equal(cartella, ClsParametri.getPathBaseFileIndicizzati(out errore));

			ClsRecent recent = new ClsRecent();
			Assert.True(recent.SetRecentValore("Admin", "frm_RicercaDocumenti", "cmbCategoria", "Fatture"));
			Assert.True(recent.SetRecentValore("Admin", "frm_RicercaDocumenti", "cmbCategoria", "Contratti"));
			Assert.Equal("Contratti", new ClsRecent().GetRecentValore("Admin", "frm_RicercaDocumenti", "cmbCategoria"));
			Assert.True(recent.SetRecent("Admin", "frm_RicercaDocumenti", 800, 600));
			int larghezza, altezza;
			Assert.True(new ClsRecent().GetRecent("Admin", "frm_RicercaDocumenti", out larghezza, out altezza));
			Assert.Equal(800, larghezza);
			Assert.Equal(600, altezza);
		}

		// 046 EntityDinamica.CreaNuovaCategoriaOld: header, fields and the table with its key, in one transaction.
		[Fact]
		public void CategoriaOld_CreatedWithItsKeyField()
		{
			Db.TestataProspettiva testata = new Db.TestataProspettiva { Codice = 50, Descrizione = "Preventivi" };
			List<Db.StrutturaProspettive> campi = new List<Db.StrutturaProspettive> {
				new Db.StrutturaProspettive { Nome = "Numero", Descrizione = "Numero preventivo", Tipo = "A", Lunghezza = 20, ChiavePrimaria = "S", Obbligatorio = "S" },
				new Db.StrutturaProspettive { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 50, ChiavePrimaria = "N", Obbligatorio = "N", ValDefault = "Nuovo" },
				new Db.StrutturaProspettive { Nome = "Stato", Descrizione = "Stato", Tipo = "A", Lunghezza = 10, ChiavePrimaria = "N", Obbligatorio = "N", ValDefault = "Aperto" } };
			string errore;
			Assert.True(Db.EntityDinamica.CreaNuovaCategoriaOld(testata, campi, new List<Db.DirittiGruppi>(), new List<Db.DirittiDitta>(),
				new List<Db.RegolaNomeFile>(), new List<Db.UtenteVisibilita>(), out errore, null), errore);
			Assert.Equal(1L, Convert.ToInt64(TestDatabase.Valore(db, "SELECT COUNT(*) FROM sys.tables WHERE name = 'P_Preventivi'")));
			// each field's default is kept, not only the last one's
			TestDatabase.Valore(db, "INSERT INTO P_Preventivi (Numero) VALUES (@p0)", new System.Data.SqlClient.SqlParameter("@p0", "1"));
			Assert.Equal("Nuovo Aperto", TestDatabase.Valore(db, "SELECT Cliente + ' ' + Stato FROM P_Preventivi"));
		}

		// 046 BackUpStorico.RestoreLotti: the lots of the historic database (here the test's first one) into a new one.
		[Fact]
		public void RestoreLotti_BringsBackTheLotBodies()
		{
			TestDatabase.Valore(db, "INSERT INTO AS_Lotti_Testata (Codice, CodiceDitta, Stato) VALUES (7, 'DEFAULT', 'F')");
			TestDatabase.Valore(db, "INSERT INTO AS_Lotti_Corpo (CodLotto, CodCategoria, CodCampo) VALUES (7, 3, 1)");
			TestDatabase.Valore(db, "INSERT INTO AS_Lotti_Corpo (CodLotto, CodCategoria, CodCampo) VALUES (7, 3, 2)");
			string nuovo = TestDatabase.Crea();
			TnetSql._strConnBackUp = "Data Source=" + TestDatabase.Server + ";Initial Catalog=" + db + ";User ID=" + TestDatabase.Utente + ";Password=" + TestDatabase.Password;
			string errore;
			try
			{
				Assert.True(Db.BackUpStorico.RestoreLotti(out errore), errore);
			}
			finally
			{
				TnetSql._strConnBackUp = null;
			}
			Assert.Equal(1L, Convert.ToInt64(TestDatabase.Valore(nuovo, "SELECT COUNT(*) FROM AS_Lotti_Testata WHERE Codice = 7")));
			Assert.Equal(2L, Convert.ToInt64(TestDatabase.Valore(nuovo, "SELECT COUNT(*) FROM AS_Lotti_Corpo WHERE CodLotto = 7")));
		}

		// 046 EntityDinamica.GetDataULtMod, as the SDK (058 GetDataUltMod) answers the ERP plug-ins (004 getDataUltMod).
		[Fact]
		public void DataUltimaModifica_IsTheLatestOfTheCompanyDocuments()
		{
			int codice = NuovaCategoria("Offerte");
			string cartella = Cartella();
			Assert.True(ClsParametri.setPathBaseFileIndicizzati(Cartella()));
			File.WriteAllText(Path.Combine(cartella, "a.txt"), "a");
			File.WriteAllText(Path.Combine(cartella, "b.txt"), "b");
			int primo = Archivia(codice, Path.Combine(cartella, "a.txt")), secondo = Archivia(codice, Path.Combine(cartella, "b.txt"));
			TestDatabase.Valore(db, "UPDATE P_Offerte SET DataUltimaModifica = '2025-01-10' WHERE IdCampo = " + primo);
			TestDatabase.Valore(db, "UPDATE P_Offerte SET DataUltimaModifica = '2026-03-20' WHERE IdCampo = " + secondo);
			TestDatabase.Valore(db, "INSERT INTO BUS_Ditte (DittaBed, AziendaBusiness, DittaBusiness) VALUES ('DEFAULT', 'ERP', 'D01')");
			Assert.Equal(new DateTime(2026, 3, 20), Db.EntityDinamica.GetDataULtMod("Admin", "D01", "ERP", codice, null));
		}

		// 046 FE_Allineamento_Documenti: one row of the DocEasy alignment's working copy read, changed, saved and deleted.
		[Fact]
		public void AllineamentoDocumenti_OnlyTheLoadedRowIsWritten()
		{
			new Db.FE_Allineamento_Documenti { IdDocEasy = 1, NumeroDocumento = "1/2026", StatoFattura = "Consegnata" }.Save();
			new Db.FE_Allineamento_Documenti { IdDocEasy = 2, NumeroDocumento = "2/2026", StatoFattura = "Inviata" }.Save();
			Db.FE_Allineamento_Documenti riga = Db.FE_Allineamento_Documenti.GetAllCollection_Ord("IdDocEasy")[1];
			riga.StatoFattura = "Scartata";
			riga.Save();
			Assert.Equal(new[] { "Consegnata", "Scartata" }, Db.FE_Allineamento_Documenti.GetAllCollection_Ord("IdDocEasy").Select(d => d.StatoFattura));
			riga.Delete();
			Assert.Equal("1/2026", Assert.Single(Db.FE_Allineamento_Documenti.GetAllCollection()).NumeroDocumento);
		}

		// 053 ClsDigitalSign: a signed XML counts as signed only while its signature verifies.
		[Fact]
		public void ChekFileFirmatoXML_RefusesAFileChangedAfterSigning()
		{
			RsaKeyPairGenerator chiavi = new RsaKeyPairGenerator();
			chiavi.Init(new KeyGenerationParameters(new SecureRandom(), 2048));
			AsymmetricCipherKeyPair coppia = chiavi.GenerateKeyPair();
			X509V3CertificateGenerator gen = new X509V3CertificateGenerator();
			gen.SetSerialNumber(BigInteger.One);
			gen.SetIssuerDN(new X509Name("CN=Firmatario"));
			gen.SetSubjectDN(new X509Name("CN=Firmatario"));
			gen.SetNotBefore(DateTime.UtcNow.AddDays(-1));
			gen.SetNotAfter(DateTime.UtcNow.AddDays(1));
			gen.SetPublicKey(coppia.Public);
			X509Certificate2 cert = new X509Certificate2(gen.Generate(new Asn1SignatureFactory("SHA256WITHRSA", coppia.Private)).GetEncoded());
			using (RSA rsa = DotNetUtilities.ToRSA((RsaPrivateCrtKeyParameters)coppia.Private))
			{
				XmlDocument doc = new XmlDocument { PreserveWhitespace = true };
				doc.LoadXml("<Fattura><Importo>100</Importo></Fattura>");
				SignedXml firma = new SignedXml(doc) { SigningKey = rsa, KeyInfo = new KeyInfo() };
				Reference rif = new Reference("");
				rif.AddTransform(new XmlDsigEnvelopedSignatureTransform());
				firma.AddReference(rif);
				firma.KeyInfo.AddClause(new KeyInfoX509Data(cert));
				firma.ComputeSignature();
				doc.DocumentElement.AppendChild(doc.ImportNode(firma.GetXml(), true));
				string path = Path.Combine(Path.GetTempPath(), "firmato_" + Guid.NewGuid().ToString("N") + ".xml");
				doc.Save(path);
				try
				{
					string errore = "";
					Assert.True(ClsDigitalSign.ChekFileFirmatoXML(path, false, ref errore), errore);
					File.WriteAllText(path, File.ReadAllText(path).Replace("<Importo>100<", "<Importo>900<"));
					Assert.False(ClsDigitalSign.ChekFileFirmatoXML(path, false, ref errore));
				}
				finally
				{
					File.Delete(path);
				}
			}
		}

		// 054 ClsInfoBus.GetElencoCampiPrincipali, as the SDK's automatic filing asks for the principal's own fields:
		// the principal entry keeps its company and firm keys for the saves and searches that follow.
		[Fact]
		public void InfoBus_ElencoCampiPrincipali_LeavesThePrincipalsKeysWhole()
		{
			ClsInfoBus bus = new ClsInfoBus { ListaInfoSalvataggio = new List<ClsInfoSalvataggio> { new ClsInfoSalvataggio { bPrincipale = true,
				ListCampiValore = new Dictionary<string, string> { { "codditt", "D1" }, { "AziendaBusiness", "AZ1" }, { "td_numord", "101" } } } } };
			Assert.Equal(new[] { "td_numord" }, bus.GetElencoCampiPrincipali().Keys);
			Assert.Equal(new[] { "codditt", "AziendaBusiness", "td_numord" }, bus.ListaInfoSalvataggio[0].ListCampiValore.Keys);
		}

		// 054 ClsMultiFile_Associazione.Insert, as a document save writes its associations: two users at once each get their rows.
		[Fact]
		public void MultiFileAssociazione_InsertedByTwoUsersAtOnce_AllRowsKept()
		{
			Func<bool> utente = () => Enumerable.Range(0, 20).All(i => { string err; return new ClsMultiFile_Associazione { CodiceCategoria = 1, ValoreKeyTabBase = "K" }.Insert(out err); });
			System.Threading.Tasks.Task<bool> primo = System.Threading.Tasks.Task.Run(utente), secondo = System.Threading.Tasks.Task.Run(utente);
			Assert.True(primo.Result && secondo.Result);
			Assert.Equal(40L, Convert.ToInt64(TestDatabase.Valore(db, "SELECT COUNT(*) FROM MultiFile_Associazione")));
		}

		// 054 ClsParametriBarcode.ValidaDati, as Frm_ParametriBarcode checks the settings before saving them.
		[Fact]
		public void ParametriBarcode_ValidaDati_RefusesAToleranceOver100AndAMissingCategory()
		{
			ClsParametriBarcode param = ClsParametriBarcode.GetRecordParametri();
			string focus;
			Assert.True(param.ValidaDati(enumOperazione.Update, out focus));
			param.PercentualeTolleranza = 150;
			Assert.False(param.ValidaDati(enumOperazione.Update, out focus));
			param.PercentualeTolleranza = 100;
			param.CodCategoriaArchiviazioneBarcodeGenerici = null;
			Assert.False(param.ValidaDati(enumOperazione.Update, out focus));
			Assert.Equal("NumeroCategoria", focus);
		}
	}
}

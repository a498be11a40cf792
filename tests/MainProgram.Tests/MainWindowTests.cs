/*
 * The tests open the main window signed in as an administrator with its Load handler removed, then
 * drive it through reflection and simulated clicks against a new database from TestDatabase.Crea.
 * Finestra and Chiudi wrap every test: Finestra sets the current user and the administrator flag
 * before building the window, and Chiudi closes and disposes it and resets the user. The menu test
 * walks the leaf menu items with Voci and checks the forms that appear against Schermate. For
 * items in Rifiuti it looks for the expected ClsException message instead, and it resets the
 * message list between items.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using BusinessFile;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;
using Xunit;

namespace MainProgram.Tests
{
	// The main window (022 frmMDI) behind the login and licence check: its menus open their screens and the
	// recent-documents list shows the documents recorded in the database.
	public class MainWindowTests
	{
		// Screen each menu item opens (the form type), as its handler names it.
		static readonly Dictionary<string, string> Schermate = new Dictionary<string, string>
		{
			{ "rdmDocumentiIndicizzazione", "frm_Visualizzatore" }, { "rdmDocumentiRicerca", "frm_RicercaDocumenti" },
			{ "rdmDocumentiFascicoli", "frm_Visualizzatore" }, { "rdmStrumentiTabelleBaseAlimenta", "frm_AlimentaTabellaBase" },
			{ "rdmStrumentiTabelleBaseImportExcel", "Frm_TabelleBaseExcel" }, { "rdmStrumentiArchiviSostLotti", "frm_lotti" },
			{ "rdmStrumentiArchiviSostPdD", "frmPacchettoDistribuzione" }, { "rdmStrumentiFatturazioneElettronicaSyncPec", "FormSyncPec" },
			{ "rdmStrumentiFatturazioneElettronicaConsole", "frm_FE_Consolle" }, { "rdmStrumentiWorkflow", "FrmWF_Consolle" },
			{ "rdmStrumentiGdprLog", "frm_RicercaLog" }, { "rdmStrumentiLinkDiffElaborazione", "Frm_ElaboraLink" },
			{ "rdmStrumentiLinkDiffVisualizzaLog", "Frm_VisualizzaLog" }, { "rdmImpostazioniAnagraficaDitte", "Frm_Ditte" },
			{ "rdmImpostazioniAnagraficaUtenti", "Frm_Utenti" }, { "rdmImpostazioniAnagraficaGruppi", "Frm_Gruppo" },
			{ "rdmImpostazioniModuli", "Frm_ModuliUtente" }, { "rdmImpostazioniCategorieStruttura", "Frm_Categorie" },
			{ "rdmImpostazioniCategorieNotifiche", "frmCampiNotifiche" }, { "rdmImpostazioniCategorieMappatura", "frmImpostazioniFE_XML_Campi" },
			{ "rdmImpostazioniMetadati", "Frm_Metadato" }, { "rdmImpostazioniTabelleBaseStruttura", "frm_TabellaBase" },
			{ "rdmImpostazioniParametriGenerali", "Frm_Parametri" }, { "rdmImpostazioniParametriPersonalizzati", "FrmPersonalizzazioniParametri" },
			{ "rdmImpostazioniParametriConnessioneDb", "Frm_ParametriConnessione" }, { "rdmImpostazioniParametriScanner", "ParametriScanner" },
			{ "rdmImpostazioniParametriBarcode", "Frm_ParametriBarcode" }, { "rdmImpostazioniParametriFormatoFogli", "frm_FormatoFoglio" },
			{ "rdmImpostazioniParametriOutlook", "frmImpostazioniOutlook" }, { "rdmImpostazioniParametriEmailPec", "frm_ImpostazionePecMail" },
			{ "rdmImpostazioniParametriMessaggiLingua", "Frm_GestioneLingua" }, { "rdmImpostazioniGdpr", "frm_ImpostazioniGDPR" },
			{ "rdmImpostazioniProtocollo", "frmProtocollo" }, { "rdmImpostazioniArchivSostParametri", "frm_ParametriArchivSost" },
			{ "rdmImpostazioniArchivSostTipoDoc", "frm_TipologieDocumento" }, { "rdmImpostazioniArchivSostClassiRagg", "frm_ClassiRaggruppamento" },
			{ "rdmImpostazioniArchivSostMagicNumber", "frm_FE_MagicNumber" }, { "rdmImpostazioniArchivSostCatTipoDoc", "frm_AsCategorieLotti" },
			{ "rdmImpostazioniArchivSostDelegati", "frm_DelegatiConservazione" }, { "rdmImpostazioniArchivSostVisibVerificatore", "frm_VisibilitaVerificatore" },
			{ "rdmImpostazioniZalveNix", "frm_DitteZalveNixormatica" }, { "rdmImpostazioniFatturaElettronicaMappTipiDoc", "frm_FE_DataEntry" },
			{ "rdmImpostazioniFatturaElettronicaSoggEmittente", "frm_FE_SoggettiEmittenti" }, { "rdmImpostazioniIntegrazioneDitte", "frm_AssociaDitte" },
			{ "rdmImpostazioniIntegrazioneUtenti", "frm_AssociaUtenti" }, { "rdmImpostazioniIntegrazioneTabBaseTabGest", "frm_AssociaTabelleBase" },
			{ "rdmImpostazioniIntegrazioneTabBaseOggetti", "frm_TabelleBaseOggetti" }, { "rdmImpostazioniIntegrazioneOggettiCateg", "frm_AssociaCategorieLink" },
			{ "rdmImpostazioniIntegrazioneNomeFascicoli", "frmNomeFascicolo" }, { "rdmImpostazioniIntegrazioneDatabase", "Frm_ConnessioneGestionale" },
			{ "rdmImpostazioniLinkDiffSchedulazione", "Frm_Schedula" }, { "rdmImpostazioniLinkDiffOggettiCat", "frm_DiffAssociaCategorieLink" },
			{ "rdmImpostazioniWorkflowModelli", "FrmWF_ModGestione" }, { "rdmImpostazioniWorkflowTask", "FrmWF_TaskGestione" },
			{ "rdmImpostazioniWorkflowModelliEmail", "FrmWF_Email" }, { "rdmAiutoInformazioni", "Frm_Info" },
			{ "rdmProfiloCambioDitta", "frm_CambioDitta" }, { "rdmProfiloCambioPassword", "frm_CambioPassword" },
		};

		// The main window as it stands after a successful sign-in: its Load (login dialog, licence and module
		// checks) is the gate the test starts behind.
		static frmMDI Finestra()
		{
			// Makes Admin in company DEFAULT the current user, the same values the
			// recent-documents rows carry; Chiudi undoes this with an empty login and a null
			// company.
			LoginTests.Utente("Admin", "DEFAULT");
			// No login dialog runs here, so the non-public static administrator flag on
			// ClsFramework is set by reflection before the window is constructed.
			typeof(Lanveren.BusinessObject.GestoreFramework.ClsFramework).GetField("gIsAmministratore", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, true);
			// The splash screen that the window closes once it is built.
			frmSplashScreen.form = (frmSplashScreen)Activator.CreateInstance(typeof(frmSplashScreen), true);
			// The window must be created after the user, the flag and the splash form are in
			// place, because its constructor runs before any of the test's own steps.
			frmMDI mdi = new frmMDI();
			// Removes frmMDI_Load by building a delegate to the same method on this instance;
			// delegates compare equal on target and method, so -= finds the one the designer
			// attached. This must come before Show, which raises Load.
			mdi.Load -= (EventHandler)Delegate.CreateDelegate(typeof(EventHandler), mdi, "frmMDI_Load");
			mdi.Show();
			// Lets the messages queued by Show run before the tests reach into the window's
			// controls.
			Application.DoEvents();
			// Errors raised from here on are collected by ClsException; the menu test reads them
			// with GetListaMessaggiErrore and clears them with AzzeraListaMessaggiErrore.
			ClsException.SetMessaggiArray(true);
			return mdi;
		}

		/// <summary>
		/// Depth-first walk that yields only items with no children and descends into the rest, so
		/// a parent such as a Documenti menu is never returned but its Ricerca and Indicizzazione
		/// entries are; entries that are not RadMenuItem are skipped.
		/// </summary>
		static IEnumerable<RadMenuItem> Voci(RadItemOwnerCollection items)
		{
			foreach (RadMenuItem voce in items.OfType<RadMenuItem>())
			{
				if (voce.Items.Count == 0) yield return voce;
				foreach (RadMenuItem figlia in Voci(voce.Items)) yield return figlia;
			}
		}

		/// <summary>
		/// Undoes Finestra in reverse order: it closes the window with isForzaUscitaMdi set (as the
		/// closing test also does), disposes it, reads ClsException's message list with true and
		/// clears the current user, so the next test starts signed out.
		/// </summary>
		static void Chiudi(frmMDI mdi)
		{
			typeof(frmMDI).GetField("isForzaUscitaMdi", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(mdi, true);
			mdi.Close();
			mdi.Dispose();
			ClsException.GetListaMessaggiErrore(true);
			LoginTests.Utente(string.Empty, null);
		}

		// Screens that refuse on a new database with their own message instead of opening.
		static readonly Dictionary<string, enumErrore> Rifiuti = new Dictionary<string, enumErrore>
		{
			{ "rdmStrumentiTabelleBaseAlimenta", enumErrore.NoRecord }, { "rdmAiutoInformazioni", enumErrore.clsSecurity_ErrDatiLicenzaMancantiDataBase },
		};

		// Walks every menu item: each opens its screen (errors the screens raise on the UI thread count as failures).
		[Fact]
		public void MenuItems_EachOpensItsScreen()
		{
			// Each test gets a database with a new random name, which becomes the program's
			// connection.
			string db = TestDatabase.Crea();
			// The digital-preservation parameters name the administrators as the lots' managers and verifiers.
			TestDatabase.Valore(db, "INSERT INTO ASFD_Parametri (id, CodGruppo, CodGruppoVerificatore) VALUES (1, @g, @g)", new SqlParameter("@g", "Amministratori"));
			frmMDI mdi = Finestra();
			List<string> aperte = new List<string>();
			// Dialogs are closed as soon as they show; their type is noted.
			Timer chiudiDialoghi = new Timer { Interval = 200 };
			// A Windows Forms timer keeps ticking inside the message loop of a modal dialog, so it
			// can note and close dialogs that would otherwise block PerformClick forever. ToList
			// takes a snapshot because closing a form changes OpenForms while it is being
			// enumerated.
			chiudiDialoghi.Tick += (s, e) =>
			{
				foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
				{
					aperte.Add(f.GetType().Name);
					f.Close();
				}
			};
			chiudiDialoghi.Start();
			List<string> mancate = new List<string>();
			string corrente = null;
			// Exceptions thrown by UI-thread handlers while DoEvents or a modal loop runs are
			// reported here; the closure reads corrente, so each message is tagged with the item
			// being clicked at that moment.
			System.Threading.ThreadExceptionEventHandler errori = (s, e) => mancate.Add(corrente + ": " + e.Exception.GetBaseException().Message);
			Application.ThreadException += errori;
			try
			{
				RadMenu menu = LoginTests.Campo<RadMenu>(mdi, "radMenuMDI");
				// The count check means each name in Schermate matches exactly one leaf item: a
				// renamed or missing item makes the list shorter, and a name used twice makes it
				// longer.
				List<RadMenuItem> voci = Voci(menu.Items).Where(v => Schermate.ContainsKey(v.Name)).ToList();
				Assert.Equal(Schermate.Count, voci.Count);
				foreach (RadMenuItem voce in voci)
				{
					corrente = voce.Name;
					aperte.Clear();
					// Snapshot of the forms open before the click; Except afterwards leaves only
					// the forms this item opened.
					List<Form> prima = Application.OpenForms.Cast<Form>().ToList();
					try
					{
						voce.PerformClick();
						Application.DoEvents();
					}
					catch (Exception ex)
					{
						mancate.Add(voce.Name + ": " + ex.GetBaseException().Message);
						continue;
					}
					List<Form> nuove = Application.OpenForms.Cast<Form>().Except(prima).ToList();
					// aperte now holds both the modal dialogs the timer closed and the non-modal
					// forms still open.
					aperte.AddRange(nuove.Select(f => f.GetType().Name));
					enumErrore rifiuto;
					// Items in Rifiuti pass only if ClsException logged the description of their
					// expected error code; every other item passes only if its form type name is
					// in aperte. For example, rdmAiutoInformazioni fails if Frm_Info opens without
					// the missing-licence message, and a failure reads "item -> [forms opened]
					// first line of each message".
					if (Rifiuti.TryGetValue(voce.Name, out rifiuto) ? !ClsException.GetListaMessaggiErrore().Any(m => m.Descrizione == clsErrori.GetErrorDescription(rifiuto)) : !aperte.Contains(Schermate[voce.Name]))
						mancate.Add(voce.Name + " -> [" + string.Join(", ", aperte) + "] " + string.Join(" | ", ClsException.GetListaMessaggiErrore().Select(m => m.Descrizione.Split('\n')[0])));
					// Clears the list so the next item is judged only on its own messages.
					ClsException.AzzeraListaMessaggiErrore();
					// Closes and disposes this item's forms, and the DoEvents below processes the
					// closes before the next click.
					foreach (Form f in nuove)
					{
						f.Close();
						f.Dispose();
					}
					Application.DoEvents();
				}
			}
			finally
			{
				// The timer and the handler are detached before the window closes so that nothing
				// records into this test's lists afterwards. The assertion comes after cleanup and
				// reports every failure at once, one per line.
				chiudiDialoghi.Stop();
				Application.ThreadException -= errori;
				Chiudi(mdi);
			}
			Assert.True(mancate.Count == 0, string.Join(Environment.NewLine, mancate));
		}

		[Fact]
		public void RecentDocuments_ShowTheDocumentsInTheDatabase()
		{
			string db = TestDatabase.Crea();
			// Two rows for Admin in company DEFAULT, each with its own id, file name and date.
			foreach (object[] doc in new[] { new object[] { 1, "Fattura 12.pdf", new DateTime(2026, 3, 2) }, new object[] { 2, "Contratto.docx", new DateTime(2026, 5, 20) } })
			{
				TestDatabase.Valore(db, "INSERT INTO FW_DocumentiRecenti (CodiceDitta, Login, CodiceCategoria, IdCampo, NomeFileOriginale, PathFile, OperatoreCreatore, DataCreazione, NumeroRevisione, Evento, Data) " +
					"VALUES (@ditta, @login, 1, @id, @nome, @path, @login, @data, 0, 'Apertura', @data)",
					new SqlParameter("@ditta", "DEFAULT"), new SqlParameter("@login", "Admin"), new SqlParameter("@id", doc[0]),
					new SqlParameter("@nome", doc[1]), new SqlParameter("@path", "/tmp/" + doc[1]), new SqlParameter("@data", doc[2]));
			}
			frmMDI mdi = Finestra();
			try
			{
				RadListView lista = LoginTests.Campo<RadListView>(mdi, "lvDocumentiRecenti");
				// The private binding method is invoked by reflection because Finestra removed the
				// window's Load handler.
				typeof(frmMDI).GetMethod("BindingDocumentiRecenti", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(mdi, null);
				// The names are sorted so the check does not depend on the order the list shows
				// them in.
				Assert.Equal(new[] { "Contratto.docx", "Fattura 12.pdf" }, lista.Items.Select(i => (string)i["NomeFileOriginale"]).OrderBy(n => n));

				// The details view (its toolbar button) lists the same documents with their columns.
				CommandBarButton dettagli = LoginTests.Campo<CommandBarButton>(mdi, "btnDetailsViewMenu");
				// The same list must switch to the details view, the button must draw its border,
				// and both documents must remain.
				dettagli.PerformClick();
				Assert.Equal(ListViewType.DetailsView, lista.ViewType);
				Assert.True(dettagli.DrawBorder);
				Assert.Equal(2, lista.Items.Count);
			}
			finally
			{
				Chiudi(mdi);
			}
		}

		// A screen that refuses to close keeps the main window open, and its desktop with it.
		[Fact]
		public void Closing_RefusedByAScreen_KeepsTheDesktop()
		{
			// The database's name is not needed here, but creating it gives the window a
			// connection.
			TestDatabase.Crea();
			frmMDI mdi = Finestra();
			// TopLevel must be false for RadDock to host the form as a document.
			Form schermata = new Form { TopLevel = false };
			FormClosingEventHandler rifiuta = (s, e) => e.Cancel = true;
			schermata.FormClosing += rifiuta;
			try
			{
				LoginTests.Campo<RadDock>(mdi, "radDockMDI").AddDocument(schermata);
				schermata.Show();
				typeof(frmMDI).GetField("isForzaUscitaMdi", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(mdi, true);
				// The handler cancels every FormClosing, so Close must leave both the window and
				// frmDesktop undisposed.
				mdi.Close();
				Assert.False(mdi.IsDisposed);
				Assert.False(LoginTests.Campo<DocumentWindow>(mdi, "frmDesktop").IsDisposed);
			}
			finally
			{
				// The refusing handler is removed first, otherwise Chiudi could not close the
				// hosted screen.
				schermata.FormClosing -= rifiuta;
				Chiudi(mdi);
			}
		}
	}
}

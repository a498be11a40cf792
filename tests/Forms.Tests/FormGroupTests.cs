using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using BusinessFile;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using MainProgram.Tests;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Xunit;

namespace Forms.Tests
{
	// One test per job group of the forms library (061), each screen opened by its menu item of the main window (022)
	// as after a successful sign-in (the tests start behind the login and licence check).
	public class FormGroupTests : MenuTest
	{
		// A. Users, groups and rights: a group's extended description changed in the grid is saved to Gruppi.
		[Fact]
		public void A_Gruppi_SavesTheChangedGroup()
		{
			Valore("INSERT INTO Gruppi_Anagrafe (CodGruppo, DescrizioneEstesa, flagAmministratore, AbilitaWatermark) VALUES ('Ufficio', 'Ufficio', 'N', 0)");
			Frm_Gruppo form = Apri<Frm_Gruppo>("rdmImpostazioniAnagraficaGruppi");
			RadGridView grd = Campo<RadGridView>(form, "grd");
			GridViewRowInfo riga = grd.Rows.First(r => (string)r.Cells["CodGruppo"].Value == "Ufficio");
			grd.CurrentRow = riga;
			riga.Cells["DescrizioneEstesa"].Value = "Gestori dell'archivio";
			Esegui(form, "btnSalvaRiga_Click");
			Assert.Empty(errori);
			Assert.Equal("Gestori dell'archivio", Valore("SELECT DescrizioneEstesa FROM Gruppi_Anagrafe WHERE CodGruppo = 'Ufficio'"));
		}
			// B. Categories, metadata, base tables: a metadatum's description changed in the grid is saved to Metadato.
		[Fact]
		public void B_Metadato_SavesTheChangedMetadatum()
		{
			Valore("INSERT INTO Metadato (Nome, Tipo, Descrizione, Lunghezza) VALUES ('Cliente', 'S', 'Cliente', 50)");
			Frm_Metadato form = Apri<Frm_Metadato>("rdmImpostazioniMetadati");
			RadGridView grd = Campo<RadGridView>(form, "grd");
			grd.Rows.First(r => (string)r.Cells["Nome"].Value == "Cliente").Cells["Descrizione"].Value = "Ragione sociale del cliente";
			Esegui(form, "btnSalva_Click");
			Assert.Empty(errori);
			Assert.Equal("Ragione sociale del cliente", Valore("SELECT Descrizione FROM Metadato WHERE Nome = 'Cliente'"));
		}

		// B. A new category with no documents, deleted on Frm_Categorie (Elimina, Yes, the user's password): its header
		// and its fields are gone.
		[Fact]
		public void B_Categorie_EliminaUnaCategoriaSenzaDocumenti()
		{
			ClsCategoria cat = new ClsCategoria { TestataCAT = new TestaCategoria { Descrizione = "Preventivi", TipoProtocollo = "", SerieProtocollo = "" },
				UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0), BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0) };
			cat.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 50, Posizione = 1,
				Visibile = true, NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" } };
			Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
			int codice = Convert.ToInt32(Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Preventivi'"));
			Assert.True(ClsParametri.setPathBaseFileIndicizzati(System.IO.Path.GetTempPath()));
			Frm_Categorie form = Apri<Frm_Categorie>("rdmImpostazioniCategorieStruttura");
			Campo<RadDropDownList>(form, "cmbCategoria").SelectedValue = codice;
			Dialogo<frm_Messaggio_Custom>(f => ((Button)f.AcceptButton).PerformClick());
			Dialogo<Frm_RichiediPassword>(f => Esegui(f, "btnOk_Click"));
			Esegui(form, "btnEliminaCategoria_Click");
			Assert.True(0 == Convert.ToInt32(Valore("SELECT COUNT(*) FROM TestataProspettiva WHERE Codice = " + codice)), Messaggi());
			Assert.Equal(0, Convert.ToInt32(Valore("SELECT COUNT(*) FROM StrutturaProspettive WHERE CodScheda = " + codice)));
			Assert.IsType<DBNull>(Valore("SELECT OBJECT_ID('P_Preventivi')"));
		}

		// B. A category with a row in an open preservation lot: Elimina on Frm_Categorie (Yes, the user's password), which keeps
		// open lots, is refused; the category and the lot's row stay.
		[Fact]
		public void B_Categorie_NonEliminaUnaCategoriaInUnLottoAperto()
		{
			ClsCategoria cat = new ClsCategoria { TestataCAT = new TestaCategoria { Descrizione = "Preventivi", TipoProtocollo = "", SerieProtocollo = "" },
				UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0), BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0) };
			cat.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 50, Posizione = 1,
				Visibile = true, NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" } };
			Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
			int codice = Convert.ToInt32(Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Preventivi'"));
			Valore("INSERT INTO AS_Lotti_Testata (Codice, CodiceDitta, Stato) VALUES (1, 'DEFAULT', 'A')");
			Valore("INSERT INTO AS_Lotti_Corpo (CodLotto, CodCategoria, CodCampo) VALUES (1, @c, 1)", new SqlParameter("@c", codice));
			Assert.True(ClsParametri.setPathBaseFileIndicizzati(System.IO.Path.GetTempPath()));
			Frm_Categorie form = Apri<Frm_Categorie>("rdmImpostazioniCategorieStruttura");
			Campo<RadDropDownList>(form, "cmbCategoria").SelectedValue = codice;
			Dialogo<frm_Messaggio_Custom>(f => ((Button)f.AcceptButton).PerformClick());
			Dialogo<Frm_RichiediPassword>(f => Esegui(f, "btnOk_Click"));
			Esegui(form, "btnEliminaCategoria_Click");
			Assert.True(1 == Convert.ToInt32(Valore("SELECT COUNT(*) FROM TestataProspettiva WHERE Codice = " + codice)), Messaggi());
			Assert.Equal(1, Convert.ToInt32(Valore("SELECT COUNT(*) FROM AS_Lotti_Corpo WHERE CodLotto = 1")));
		}

		// C. Settings: the barcode archiving parameters entered in Frm_ParametriBarcode are saved to Barcode_Parametri.
		[Fact]
		public void C_ParametriBarcode_SavesTheParameters()
		{
			Frm_ParametriBarcode form = Apri<Frm_ParametriBarcode>("rdmImpostazioniParametriBarcode");
			Campo<RadMaskedEditBox>(form, "txtNumeroMassimoPagine").Text = "25";
			Esegui(form, "btnSalva_Click");
			Assert.Empty(errori);
			Assert.Equal(25, Convert.ToInt32(Valore("SELECT NumeroMassimoPagine FROM Barcode_Parametri WHERE id = 1")));
		}

		// D. Integration with the ERP database: a dossier-name function entered for an object is saved to BUS_Oggetti.
		[Fact]
		public void D_NomeFascicolo_SavesTheObjectsFunction()
		{
			Valore("INSERT INTO BUS_Oggetti (Codice, Descrizione, AmmetteFascAuto, Visibile) VALUES ('DDT', 'Documenti di trasporto', 'S', 'S')");
			frmNomeFascicolo form = Apri<frmNomeFascicolo>("rdmImpostazioniIntegrazioneNomeFascicoli");
			RadGridView grd = Campo<RadGridView>(form, "grdBusOggetti");
			grd.Rows.First(r => (string)r.Cells["Codice"].Value == "DDT").Cells["FunzioneNomeFascicolo"].Value = "DDT_{Numero}";
			Esegui(form, "btnSalva_Click");
			Assert.Empty(errori);
			Assert.Equal("DDT_{Numero}", Valore("SELECT FunzioneNomeFascicolo FROM BUS_Oggetti WHERE Codice = 'DDT'"));
		}

		// F. Digital preservation: a grouping class's description changed in the grid is saved to AS_ClassiRaggruppamento.
		[Fact]
		public void F_ClassiRaggruppamento_SavesTheClasses()
		{
			Valore("INSERT INTO AS_ClassiRaggruppamento (Codice, Descrizione) VALUES ('FATT', 'Fatture')");
			frm_ClassiRaggruppamento form = Apri<frm_ClassiRaggruppamento>("rdmImpostazioniArchivSostClassiRagg");
			RadGridView grd = Campo<RadGridView>(form, "grd");
			grd.Rows.First(r => (string)r.Cells["Codice"].Value == "FATT").Cells["Descrizione"].Value = "Fatture attive";
			Esegui(form, "btnSalva_Click");
			Assert.Empty(errori);
			Assert.Equal("Fatture attive", Valore("SELECT Descrizione FROM AS_ClassiRaggruppamento WHERE Codice = 'FATT'"));
		}
			// H. Workflow: a new e-mail model (code, subject, body) is saved to WF_Email.
		[Fact]
		public void H_ModelliEmail_SavesANewModel()
		{
			FrmWF_Email form = Apri<FrmWF_Email>("rdmImpostazioniWorkflowModelliEmail");
			Esegui(form, "btnNuovo_Click");
			Campo<RadTextBox>(form, "txtNuovo").Text = "SOLLECITO";
			Campo<RadTextBox>(form, "txtOggetto").Text = "Documento in attesa";
			Campo<RadTextBox>(form, "txtTestEmail").Text = "Il documento attende la sua approvazione.";
			Esegui(form, "btnSalva_Click");
			Assert.Empty(errori);
			Assert.Equal("Documento in attesa", Valore("SELECT Testo FROM WF_Email WHERE wfe_CodiceEmail = 'SOLLECITO'"));
			Assert.Equal("Il documento attende la sua approvazione.", Valore("SELECT Corpo FROM WF_Email WHERE wfe_CodiceEmail = 'SOLLECITO'"));
		}

		// B. A category saved on Frm_Categorie resets the dynamic filter's stored layout of that category, not of another one.
		[Fact]
		public void B_Categorie_SalvaAzzeraIlLayoutDelFiltroDellaCategoria()
		{
			// The category's date fields carry Italian default dates (31/12/2099), as the program runs.
			System.Globalization.CultureInfo cultura = System.Threading.Thread.CurrentThread.CurrentCulture;
			System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("it-IT");
			try
			{
				List<int> codici = new List<int>();
				foreach (string nome in new[] { "Archivio", "Preventivi" })
				{
					ClsCategoria cat = new ClsCategoria { TestataCAT = new TestaCategoria { Descrizione = nome, TipoProtocollo = "", SerieProtocollo = "" },
						UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0), BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0) };
					cat.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 50, Posizione = 1,
						Visibile = true, NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" } };
					Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
					codici.Add(Convert.ToInt32(Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = @d", new SqlParameter("@d", nome))));
					Valore("INSERT INTO RecentLayout (Utente, Ditta, Identificatico, LayoutStr) VALUES ('Admin', '*', @k, 'layout')", new SqlParameter("@k", "frmfiltrodinamico_grd_KEY_P_" + codici.Last()));
				}
				Frm_Categorie form = Apri<Frm_Categorie>("rdmImpostazioniCategorieStruttura");
				Campo<RadDropDownList>(form, "cmbCategoria").SelectedValue = codici[1];
				Dialogo<Frm_RichiediPassword>(f => Esegui(f, "btnOk_Click"));
				Assert.True(form.SalvaModificaCategoria(), Messaggi());
				Assert.Equal(0, Convert.ToInt32(Valore("SELECT COUNT(*) FROM RecentLayout WHERE Identificatico = 'frmfiltrodinamico_grd_KEY_P_" + codici[1] + "'")));
				Assert.Equal(1, Convert.ToInt32(Valore("SELECT COUNT(*) FROM RecentLayout WHERE Identificatico = 'frmfiltrodinamico_grd_KEY_P_" + codici[0] + "'")));
			}
			finally { System.Threading.Thread.CurrentThread.CurrentCulture = cultura; }
		}

		// B. A base table keyed on two fields (Codice, Variante) chosen for a category's fields on Frm_Categorie with only
		// Variante of its key and Descrizione ticked: Salva is refused and the window stays open; leaving it adds no field.
		[Fact]
		public void B_SceltaCampiPerCategoria_RifiutaUnaChiaveIncompleta()
		{
			Valore("INSERT INTO Tabelle (Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale) VALUES (1, 'Articoli', 'N', 'S')");
			Valore("INSERT INTO CampiTabella (CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Autoincrementante) VALUES " +
				"(1, 1, 1, 'Codice', 'A', 20, 'S', '', 'N', 'S', 'S', 'N'), (1, 2, 2, 'Variante', 'A', 10, 'S', '', 'N', 'S', 'S', 'N'), (1, 3, 3, 'Descrizione', 'A', 50, 'N', '', 'N', 'N', 'S', 'N')");
			ClsCategoria cat = new ClsCategoria { TestataCAT = new TestaCategoria { Descrizione = "Listini", TipoProtocollo = "", SerieProtocollo = "" },
				UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0), BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0) };
			cat.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 50, Posizione = 1,
				Visibile = true, NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" } };
			Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
			Frm_Categorie form = Apri<Frm_Categorie>("rdmImpostazioniCategorieStruttura");
			Campo<RadDropDownList>(form, "cmbCategoria").SelectedValue = Convert.ToInt32(Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Listini'"));
			bool aperta = false;
			Dialogo<Frm_SceltaCampiPerCategoria>(f =>
			{
				Campo<RadDropDownList>(f, "cmbTabellaBase").SelectedValue = 1;
				RadGridView grd = Campo<RadGridView>(f, "grd");
				grd.Rows.First(r => (string)r.Cells["Nome"].Value == "Codice").Cells["chkSelezionato"].Value = false;
				grd.Rows.First(r => (string)r.Cells["Nome"].Value == "Descrizione").Cells["chkSelezionato"].Value = true;
				Esegui(f, "rdmSaveQuit_Click");
				aperta = f.Visible;
				if (aperta) Esegui(f, "rdmQuit_Click");
			});
			Esegui(form, "btnGestioneCampiTabellaBase_Click");
			Assert.True(aperta, Messaggi());
			Assert.DoesNotContain(Campo<ClsCategoria>(form, "clsCat").CorpoCAT, c => c.CodTabella == 1);
		}

		// B. The groups Frm_SceltaCampiPerCategoria offers for the base table Articoli: that of its own field in the category
		// (0), not the second group of the other table Clienti (1).
		[Fact]
		public void B_SceltaCampiPerCategoria_GruppiDellaSolaTabellaScelta()
		{
			Valore("INSERT INTO Tabelle (Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale) VALUES (1, 'Articoli', 'N', 'S'), (2, 'Clienti', 'N', 'S')");
			ClsCategoria cat = new ClsCategoria { CorpoCAT = new List<CorpoCategoria> {
				new CorpoCategoria { Nome = "Articoli!Codice_0", CodTabella = 1, CodGruppo = 0 }, new CorpoCategoria { Nome = "Clienti!Codice_0", CodTabella = 2, CodGruppo = 0 },
				new CorpoCategoria { Nome = "Clienti!Codice_1", CodTabella = 2, CodGruppo = 1 }, new CorpoCategoria { Nome = "E!Note", CampoAggiuntivo = true } } };
			Assert.Equal(new[] { 0 }, cat.DistinctGruppiByTabellaBase(1).Select(g => g.Codice));
		}

		// B. A category's new-document notice whose address is cleared is not stored; the save is not reported as done.
		[Fact]
		public void B_CampiNotifiche_ANoticeNotStoredIsNotReportedAsSaved()
		{
			Valore("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (7, 'Contratti')");
			Valore("INSERT INTO CampiNotifiche (CodiceDitta, CodScheda, indirizziEmail, NumCampo, Progressivo, ValoreCampo) VALUES ('DEFAULT', 7, 'archivio@example.com', -1, 1, ' ')");
			string indirizzo = null;
			Dialogo<frmCampiNotifiche>(d =>
			{
				indirizzo = Campo<RadTextBox>(d, "txtIndirizzoEmail").Text;
				Campo<RadTextBox>(d, "txtIndirizzoEmail").Text = "";
				Esegui(d, "btnSalva_Click");
			});
			Menu("rdmImpostazioniCategorieNotifiche");
			Assert.True("archivio@example.com" == indirizzo, Messaggi());
			Assert.DoesNotContain(clsErrori.GetErrorDescription(enumErrore.C2303_OPERAZIONECONCLUSA), Messaggi());
		}

		// F. A code typed into the new row that another class already has is refused while the cell is validated.
		[Fact]
		public void F_ClassiRaggruppamento_RefusesADuplicateCodeInTheNewRow()
		{
			Valore("INSERT INTO AS_ClassiRaggruppamento (Codice, Descrizione) VALUES ('FATT', 'Fatture')");
			frm_ClassiRaggruppamento form = Apri<frm_ClassiRaggruppamento>("rdmImpostazioniArchivSostClassiRagg");
			RadGridView grd = Campo<RadGridView>(form, "grd");
			grd.MasterView.TableAddNewRow.IsCurrent = true;
			CellValidatingEventArgs e = new CellValidatingEventArgs(grd.CurrentRow, grd.Columns["Codice"], "FATT", null, null);
			form.GetType().GetMethod("grd_CellValidating", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { grd, e });
			Assert.True(e.Cancel, Messaggi());
		}

		// B. A base table's key cannot be edited in its first row either (the update would look the row up by the new key).
		[Fact]
		public void B_AlimentaTabellaBase_LocksTheKeyOfTheFirstRow()
		{
			ClsTabellaBase nuova = new ClsTabellaBase();
			nuova.TestataTB = new TestaTabellaBase { Descrizione = "Clienti", CaricamentoAutomaticoDatiInCategorie = "N", Generale = "S", Schedulazione = "N" };
			nuova.CorpoTB = new List<CorpoTabellaBase> {
				new CorpoTabellaBase { Nome = "Codice", DescrizioneCategoria = "Codice", Tipo = "A", Lunghezza = 20, Posizione = 1, ChiavePrimaria = "S", Obbligatorio = "S", Univoco = "N", Visibile = "S", Autoincrementante = "N", ValDefault = "" },
				new CorpoTabellaBase { Nome = "Ragione", DescrizioneCategoria = "Ragione", Tipo = "A", Lunghezza = 20, Posizione = 2, ChiavePrimaria = "N", Obbligatorio = "N", Univoco = "N", Visibile = "S", Autoincrementante = "N", ValDefault = "" } };
			nuova.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", 0);
			nuova.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", 0);
			Assert.True(nuova.CreaTabellaBase(), Messaggi());
			int codice = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione").Single(t => t.Descrizione == "Clienti").Codice.Value;
			ClsTabellaBase clienti = new ClsTabellaBase(codice);
			Assert.True(clienti.InsertTabDinamicaTabellaBase(clienti.CorpoTB.Select(c => new ClsValoriCorpoTabellaBase { CorpoTabellaBase = c, Valore = c.Nome == "Codice" ? "C01" : "Rossi Spa" }).ToList(), true) != -1, Messaggi());

			frm_AlimentaTabellaBase form = Apri<frm_AlimentaTabellaBase>("rdmStrumentiTabelleBaseAlimenta");
			Campo<RadDropDownList>(form, "cmbTabBase").SelectedValue = codice;
			RadGridView grd = Campo<RadGridView>(form, "grdTabellaBase");
			grd.Focus();
			Assert.Single(grd.Rows).Cells["Codice"].BeginEdit();
			Assert.False(grd.IsInEditMode, Messaggi());
		}

		// F. Digital preservation: the parameters saved with the receipts category box on its empty entry (the one the
		// screen adds, code 0) store no category in ASFD_Parametri.
		[Fact]
		public void F_ParametriArchivSost_SavesNoReceiptsCategory()
		{
			Valore("INSERT INTO ASFD_Parametri (id) VALUES (1)");
			frm_ParametriArchivSost form = Apri<frm_ParametriArchivSost>("rdmImpostazioniArchivSostParametri");
			Campo<RadDropDownList>(form, "cmbRicevute").SelectedValue = 0;
			Esegui(form, "btnSalva_Click");
			Assert.True(errori.Count == 0, Messaggi());
			Assert.IsType<DBNull>(Valore("SELECT idCategorieRicevute FROM ASFD_Parametri WHERE id = 1"));
		}

		// D. Integration with the ERP database: a connection whose description is cleared in the grid fails its check, so
		// the save reports it (the exit's "save?" Yes then keeps the window open) and the stored row is unchanged.
		[Fact]
		public void D_ConnessioneGestionale_ARowThatFailsItsCheckIsNotReportedAsSaved()
		{
			Valore("INSERT INTO BUS_Connessioni (AziendaBusiness, Descrizione, Server, Login, Password, DB, TipoArcProc, DbBusiness, TipoDatabase) " +
				"VALUES ('Contabilita', 'Contabilita', 'localhost', 'sa', '', 'Contab', 'N', 'S', 'SQLSERVER')");
			Frm_ConnessioneGestionale form = Apri<Frm_ConnessioneGestionale>("rdmImpostazioniIntegrazioneDatabase");
			RadGridView grd = Campo<RadGridView>(form, "grdDatabaseBusiness");
			grd.Rows.First(r => (string)r.Cells["AziendaBusiness"].Value == "Contabilita").Cells["Descrizione"].Value = "";
			Assert.False(form.Salva(false), Messaggi());
			Assert.Equal("Contabilita", Valore("SELECT Descrizione FROM BUS_Connessioni WHERE AziendaBusiness = 'Contabilita'"));
		}

		// H. Workflow: with both user dates locked (parameter 76 = 3), saving an activity's notes keeps its stored date.
		[Fact]
		public void H_EditNote_KeepsTheLockedDate()
		{
			Valore("INSERT INTO ElencoParametriValori (IdParametriValori, Utente, Ditta, IdParametro, ValoreParametro) VALUES (1, '*', '*', 76, '3')");
			Valore("INSERT INTO WF_Attivita (IdAttivitaWorkFlow, CodiceDitta, DataUtente1, NoteUtente) VALUES (1, 'DEFAULT', '2026-03-15', '')");
			FrmWF_EditNote form = new FrmWF_EditNote(ClsWF_Attivita.GetByPk(1));
			form.Show();
			Campo<RadTextBox>(form, "txtNote").Text = "Sollecitato";
			Esegui(form, "btnSalva_Click");
			Assert.True("Sollecitato" == (string)Valore("SELECT NoteUtente FROM WF_Attivita WHERE IdAttivitaWorkFlow = 1"), Messaggi());
			Assert.Equal((object)new DateTime(2026, 3, 15), Valore("SELECT DataUtente1 FROM WF_Attivita WHERE IdAttivitaWorkFlow = 1"));
		}

		// F. The preservation fields of a category whose document type is the second of the list, opened from Frm_Categorie:
		// the window asks no confirmation of a type change (a Yes would clear them), and the field keeps its link.
		[Fact]
		public void F_AssociaCampiArchSost_OpensOnTheCategorysTypeWithoutClearingIt()
		{
			ClsCategoria cat = new ClsCategoria { TestataCAT = new TestaCategoria { Descrizione = "Preventivi", TipoProtocollo = "", SerieProtocollo = "" },
				UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0), BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0) };
			cat.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 50, Posizione = 1,
				Visibile = true, NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" } };
			Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
			int codice = Convert.ToInt32(Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Preventivi'"));
			Valore("INSERT INTO AS_TipiDocumento_Testata (Codice, Descrizione) VALUES (1, 'Fatture'), (2, 'Contratti')");
			Valore("INSERT INTO AS_TipiDocumento_Corpo (CodTipoDocumento, CodCampo, Descrizione, Tipo, Lunghezza) VALUES (2, 1, 'Contraente', 'A', 50)");
			Valore("INSERT INTO AS_ClassiRaggruppamento (Codice, Descrizione) VALUES ('CONTR', 'Contratti')");
			Valore("INSERT INTO AS_Categorie (CodTipoDocumento, CodClasseRaggruppamento, CodCategoria) VALUES (2, 'CONTR', @c)", new SqlParameter("@c", codice));
			Valore("INSERT INTO AS_CampiCategorie (CodCampoCategoria, CodCampoTipoDocumento, CodCategoria) SELECT NumCampo, 1, CodScheda FROM StrutturaProspettive WHERE CodScheda = @c AND Nome = 'Cliente'", new SqlParameter("@c", codice));
			Frm_Categorie form = Apri<Frm_Categorie>("rdmImpostazioniCategorieStruttura");
			Campo<RadDropDownList>(form, "cmbCategoria").SelectedValue = codice;
			Dialogo<frm_Messaggio_Custom>(f => ((Button)f.AcceptButton).PerformClick());
			Esegui(form, "btnAssociaCampiArchiviazioneSostitutiva_Click");
			Assert.True(1 == Campo<ClsCategoria>(form, "clsCat").AssociazioneTipoDocumento.CorpoAssociazione.Single().TPCodCampoTipoDocumento, Messaggi());
		}

		// B. A category's barcode mapping deleted in Frm_MappaturaBarcode (deleted from the database at once); then the other
		// one is selected and the window left with Yes to the loss prompt: the category's list stays without the deleted one.
		[Fact]
		public void B_MappaturaBarcode_LeavingKeepsADeletedMappingDeleted()
		{
			ClsCategoria cat = new ClsCategoria { TestataCAT = new TestaCategoria { Descrizione = "Fatture", TipoProtocollo = "", SerieProtocollo = "" },
				UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0), BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0) };
			cat.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 50, Posizione = 1,
				Visibile = true, NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" } };
			Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
			int codice = Convert.ToInt32(Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Fatture'"));
			Valore("INSERT INTO Barcode_MappaturaTesta (CodCategoria, Codice, Descrizione) VALUES (@c, 1, 'Fornitori'), (@c, 2, 'Clienti')", new SqlParameter("@c", codice));
			Valore("INSERT INTO Barcode_MappaturaCorpo (CodCampo, CodCategoria, CodiceTestaMappatura, Inizio, Lunghezza, Note, Progressivo, TipoDato, Valore) " +
				"VALUES (0, @c, 1, 0, 2, '', 1, 'C', 'FO'), (0, @c, 2, 0, 2, '', 1, 'C', 'CL')", new SqlParameter("@c", codice));
			Frm_Categorie form = Apri<Frm_Categorie>("rdmImpostazioniCategorieStruttura");
			Campo<RadDropDownList>(form, "cmbCategoria").SelectedValue = codice;
			Dialogo<Frm_MappaturaBarcode>(f =>
			{
				Campo<RadDropDownList>(f, "cmbTestaMappatura").SelectedValue = 1;
				Dialogo<frm_Messaggio_Custom>(d => ((Button)d.AcceptButton).PerformClick());
				Esegui(f, "btnEliminaMappatura_Click");
				Campo<RadDropDownList>(f, "cmbTestaMappatura").SelectedValue = 2;
				Dialogo<frm_Messaggio_Custom>(d => ((Button)d.AcceptButton).PerformClick());
				Esegui(f, "btnEsci_Click");
			});
			Esegui(form, "btnMappaturaBarcode_Click");
			Assert.True(0 == Convert.ToInt32(Valore("SELECT COUNT(*) FROM Barcode_MappaturaTesta WHERE Codice = 1")), Messaggi());
			Assert.Equal(new[] { "Clienti" }, Campo<ClsCategoria>(form, "clsCat").BarcodeMappatura.Select(m => m.TestaMappaBarcode.Descrizione));
		}

		// C. Settings: a protocol counter set below zero in the grid is refused by its update, and Salva says so.
		[Fact]
		public void C_Protocollo_SaveReportsARefusedUpdate()
		{
			Valore("INSERT INTO Protocollo (ProtocoloID, NumeroProtocollo, Tipo, Serie, CodiceDitta, Anno) VALUES (1, 5, 'FAT', '', 'DEFAULT', 2026)");
			frmProtocollo form = Apri<frmProtocollo>("rdmImpostazioniProtocollo");
			Campo<RadGridView>(form, "grdProtocollo").Rows.Single().Cells["NumeroProtocollo"].Value = -1;
			Esegui(form, "tlbSalvaEdEsci_Click");
			Assert.Contains("Inserire un valore positivo", Messaggi());
			Assert.Equal(5L, Convert.ToInt64(Valore("SELECT NumeroProtocollo FROM Protocollo WHERE ProtocoloID = 1")));
		}

		// C. Settings: a message's own text edited in Frm_GestioneLingua, then Ripristina riga answered No (the edit is
		// kept): Salva still writes it to FW_MessaggiLing.
		[Fact]
		public void C_GestioneLingua_SavesAnEditKeptAfterRestoreNo()
		{
			Frm_GestioneLingua form = Apri<Frm_GestioneLingua>("rdmnuImpostazioniParametriMessaggiLingua");
			RadGridView grd = Campo<RadGridView>(form, "grdLingua");
			GridViewRowInfo riga = grd.Rows[0];
			grd.CurrentRow = riga;
			riga.Cells["TestoPers"].Value = "Testo della ditta";
			Esegui(form, "btnRipristinaRiga_Click");
			Esegui(form, "btnSalva_Click");
			Assert.True("Testo della ditta" == (string)Valore("SELECT TestoPers FROM FW_MessaggiLing WHERE IdMessaggio = @m",
				new SqlParameter("@m", ((ClsFwMessaggiLing)riga.DataBoundItem).IdMessaggio)), Messaggi());
		}
	}
}

/*
 * Tests the e-invoice, PEC mailbox, console and company-pairing screens, each opened from the main
 * window's menu on the test's own database. Each test seeds the rows a screen reads with Valore,
 * then changes grid cells or dialog fields found by name through Campo. It runs the screen's
 * handler with Esegui and checks the stored row or the collected messages. Where a modal dialog
 * opens, the Dialogo call that answers it always comes before the handler that opens it.
 */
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
	// G. E-invoices, PEC, NSO.
	public class FatturazioneTests : MenuTest
	{
		// A magic number's ISO text changed in the grid is saved to DecodificaMagicNumber.
		[Fact]
		public void MagicNumber_SavesTheChangedRow()
		{
			// The grid row is found by its type, PDF, and the stored value is read back by Id 41,
			// so both checks work on this one seeded row.
			Valore("INSERT INTO DecodificaMagicNumber (Id, Tipo, MagicNumberHex, MagicNumberIso, lunghezza, Sistema) VALUES (41, 'PDF', '25504446', '%PDF', 4, 'N')");
			frm_FE_MagicNumber form = Apri<frm_FE_MagicNumber>("rdmImpostazioniArchivSostMagicNumber");
			RadGridView grd = Campo<RadGridView>(form, "grdRecord");
			GridViewRowInfo riga = grd.Rows.First(r => (string)r.Cells["column_tipo"].Value == "PDF");
			// The changed row is made current before its cell is edited, as a click on the row
			// would make it.
			grd.CurrentRow = riga;
			riga.Cells["column_magicnumberiso"].Value = "%PDF-";
			Esegui(form, "tlbSalva_Click");
			// Failing, the assertion shows the screen's collected messages, so the cause of a save
			// error is in the test output.
			Assert.True(errori.Count == 0, Messaggi());
			Assert.Equal("%PDF-", Valore("SELECT MagicNumberIso FROM DecodificaMagicNumber WHERE Id = 41"));
		}

		// A new PEC mailbox entered in its dialog is saved to Mail_Parametri and listed.
		[Fact]
		public void PecMail_SavesANewMailbox()
		{
			// Category 7 must exist for both category combos of the dialog to take the value 7.
			Valore("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (7, 'Fatture PEC')");
			frm_ImpostazionePecMail form = Apri<frm_ImpostazionePecMail>("rdmImpostazioniParametriEmailPec");
			// The dialog's fields are filled and saved inside this handler, which acts when
			// btnNuovo_Click opens the dialog.
			Dialogo<frmImpostazioniPecGestione>(d =>
			{
				Scrivi(Campo<RadTextBox>(d, "txtEmail"), "fatture@pec.example");
				Scrivi(Campo<RadTextBox>(d, "txtNome"), "fatture");
				Scrivi(Campo<RadTextBox>(d, "txtPassword"), "segreta");
				Scrivi(Campo<RadTextBox>(d, "txtIndirizzoImap"), "127.0.0.1");
				Scrivi(Campo<RadTextBox>(d, "txtImapPort"), "993");
				Scrivi(Campo<RadTextBox>(d, "txtmailbox"), "INBOX");
				Scrivi(Campo<RadDropDownList>(d, "cmbCategoria"), 7);
				Scrivi(Campo<RadDropDownList>(d, "cmbCategoriaNotifiche"), 7);
				Scrivi(Campo<RadDropDownList>(d, "cmbDitta"), "DEFAULT");
				Esegui(d, "btnSalva_Click");
			});
			// Once the dialog's save has run, the senders grid must list exactly the one mailbox
			// saved.
			Esegui(form, "btnNuovo_Click");
			Assert.True(errori.Count == 0, Messaggi());
			Assert.Equal("fatture@pec.example", Valore("SELECT indirizzoMittente FROM Mail_Parametri WHERE CodCategoria = 7"));
			Assert.Equal(1, Campo<RadGridView>(form, "grdMittenti").Rows.Count);
		}

		// A third party's VAT number changed in the grid is saved to FE_SoggettiEmittenti.
		[Fact]
		public void SoggettiEmittenti_SavesTheChangedRow()
		{
			// The grid row is found by its old VAT number, and the stored row is read back by
			// FE_Codice_Campo 3.
			Valore("INSERT INTO FE_SoggettiEmittenti (idSoggettoEmittente, SoggettoEmittente, PartitaIva, FE_Codice_Campo) VALUES (1, 'TS', '01234567890', 3)");
			frm_FE_SoggettiEmittenti form = Apri<frm_FE_SoggettiEmittenti>("rdmImpostazioniFatturaElettronicaSoggEmittente");
			RadGridView grd = Campo<RadGridView>(form, "grd");
			grd.Rows.First(r => (string)r.Cells["PartitaIva"].Value == "01234567890").Cells["PartitaIva"].Value = "09876543210";
			Esegui(form, "btnSalva_Click");
			Assert.True(errori.Count == 0, Messaggi());
			Assert.Equal("09876543210", Valore("SELECT PartitaIva FROM FE_SoggettiEmittenti WHERE FE_Codice_Campo = 3"));
		}

		// The series of a document type's mapping changed in the grid is saved to FE_TipoDocumento.
		[Fact]
		public void DataEntry_SavesTheDocumentTypesSeries()
		{
			Valore("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (7, 'Fatture')");
			Valore("INSERT INTO FE_DEC_TipoDocumento (Codice, Descrizione) VALUES ('TD01', 'Fattura')");
			// Only one mapping is seeded, since the test takes the grid's row with Single and
			// fails if the grid lists any other.
			Valore("INSERT INTO FE_TipoDocumento (idTipoDocumento, CodFE, CodiceCategoria, Serie) VALUES (5, 'TD01', 7, '*')");
			frm_FE_DataEntry form = Apri<frm_FE_DataEntry>("rdmImpostazioniFatturaElettronicaMappTipiDoc");
			Campo<RadGridView>(form, "grd").Rows.Single().Cells["Serie"].Value = "A";
			Esegui(form, "btnSalva_Click");
			Assert.True(errori.Count == 0, Messaggi());
			Assert.Equal("A", Valore("SELECT Serie FROM FE_TipoDocumento WHERE idTipoDocumento = 5"));
		}

		// A category field mapped to an invoice XML field on the screen is saved; a document of the category then takes
		// that field's value from an invoice (ValorizzaAttributiFEdaFile).
		[Fact]
		public void MappaturaXml_SavesTheFieldAndFillsTheDocumentFromAnInvoice()
		{
			// A category with one user field, saved as Frm_Categorie saves a new one.
			ClsCategoria cat = new ClsCategoria { TestataCAT = new TestaCategoria { Descrizione = "Fatture", TipoProtocollo = "", SerieProtocollo = "" },
				UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0), BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0) };
			// The codes are left at zero here; the category's code and the field's NumCampo are
			// read back from the tables after the save.
			cat.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria { Nome = "NumeroFattura", Descrizione = "Numero", Tipo = "A", Lunghezza = 20, Posizione = 1,
				Visibile = true, NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" } };
			Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
			int codice = Convert.ToInt32(Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Fatture'"));
			int numCampo = Convert.ToInt32(Valore("SELECT NumCampo FROM StrutturaProspettive WHERE Nome = 'NumeroFattura'"));
			// Import field 4 is what the grid cell is set to, and its path leads to the Numero
			// element of the XML written below.
			Valore("INSERT INTO FE_Campi_Import (ID, Descizione, XPathNavigator, TipoCampo) VALUES (4, 'Numero', 'FatturaElettronicaBody/DatiGenerali/DatiGeneraliDocumento/Numero', 'A')");

			frmImpostazioniFE_XML_Campi form = Apri<frmImpostazioniFE_XML_Campi>("rdmImpostazioniCategorieMappatura");
			// Setting CampoFE to 4 ties the category field NumeroFattura to import field 4.
			Campo<RadGridView>(form, "grGrid").Rows.Single(r => (string)r.Cells["nomeCampoCategoria"].Value == "NumeroFattura").Cells["CampoFE"].Value = 4;
			Esegui(form, "tlbSalvaEdEsci_Click");
			Assert.True(errori.Count == 0, Messaggi());
			// The category code and field number read after the save pick out the one mapping row
			// the screen saved.
			Assert.Equal(4, Valore("SELECT FE_Codice_Campo FROM FE_Mappature_Dettaglio WHERE CodiceCategoria = " + codice + " AND NumCampoCategoria = " + numCampo));

			string xml = System.IO.Path.GetTempFileName();
			// The XML holds only the element that field 4's path reaches, with the value FT-12.
			System.IO.File.WriteAllText(xml, "<FatturaElettronica><FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><Numero>FT-12</Numero></DatiGeneraliDocumento></DatiGenerali></FatturaElettronicaBody></FatturaElettronica>");
			ClsDocumento doc = ClsDocumento.GetDocumentoById(codice, 0, false);
			DateTime data = DateTime.MinValue;
			// These ref variables take the values the call reads from the invoice; err takes its
			// error text, used as the failure message.
			string cf = "", piva = "", numero = "", rs = "", cfPrestatore = "", err = "";
			Assert.True(doc.ValorizzaAttributiFEdaFile("", xml, false, ref data, ref cf, ref piva, ref numero, ref rs, ref cfPrestatore, ref err), err + Messaggi());
			// The temporary file is deleted before the value is checked, so a failing check leaves
			// no file behind.
			System.IO.File.Delete(xml);
			// FT-12 reaches NumeroFattura only through the saved mapping: field 4's path reads
			// Numero from the file.
			Assert.Equal("FT-12", doc.ValoriCorpo.Single(v => v.CorpoCat.Nome == "NumeroFattura").Valore);
		}

		// The console lists the invoices that its filter finds; a note written for the current one is saved to FE_Consolle.
		[Fact]
		public void Consolle_ListsTheInvoiceAndSavesItsNote()
		{
			// Single below fails unless the console's filter lists this row and only this one.
			Valore("INSERT INTO FE_Consolle (ID_Record, CodiceCategoria, CodiceDitta, StatoCodice, DocNum, DocData) VALUES (9, 7, 'DEFAULT', 'G', '12', '2026-12-01')");
			frm_FE_Consolle form = Apri<frm_FE_Consolle>("rdmStrumentiFatturazioneElettronicaConsole");
			RadGridView grd = Campo<RadGridView>(form, "grdConsolle");
			// The note dialog works on the current row, so row 9 is made current before
			// btnNote_Click opens it.
			grd.CurrentRow = grd.Rows.Single();
			Dialogo<frm_FE_Consolle_EditNote>(d =>
			{
				Campo<RadTextBox>(d, "txtNote").Text = "Sollecitare il cliente";
				Esegui(d, "btnSalva_Click");
			});
			Esegui(form, "btnNote_Click");
			Assert.True(errori.Count == 0, Messaggi());
			Assert.Equal("Sollecitare il cliente", Valore("SELECT Note FROM FE_Consolle WHERE ID_Record = 9"));
		}

		// The account check of a PEC mailbox with no IMAP port tries no connection and reports no verified account.
		[Fact]
		public void PecGestione_AccountCheckWithoutPortIsNotReportedAsVerified()
		{
			Valore("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (7, 'Fatture PEC')");
			frm_ImpostazionePecMail form = Apri<frm_ImpostazionePecMail>("rdmImpostazioniParametriEmailPec");
			// The IMAP port and the address are left empty, so the account check runs with no
			// port.
			Dialogo<frmImpostazioniPecGestione>(d =>
			{
				Scrivi(Campo<RadTextBox>(d, "txtNome"), "fatture");
				Scrivi(Campo<RadTextBox>(d, "txtPassword"), "segreta");
				Scrivi(Campo<RadTextBox>(d, "txtIndirizzoImap"), "127.0.0.1");
				Scrivi(Campo<RadDropDownList>(d, "cmbCategoria"), 7);
				Scrivi(Campo<RadDropDownList>(d, "cmbCategoriaNotifiche"), 7);
				Scrivi(Campo<RadDropDownList>(d, "cmbDitta"), "DEFAULT");
				Esegui(d, "btnVerificaAccount_Click");
			});
			Esegui(form, "btnNuovo_Click");
			Assert.True(errori.Count == 0, Messaggi());
			// The error's description is looked up by its code, so the check follows its text
			// wherever that text is defined.
			Assert.DoesNotContain(clsErrori.GetErrorDescription(enumErrore.E003136), Messaggi());
		}

		// An invoice attachment exported to a folder where its name is taken by a subfolder is not written, and the
		// window says so.
		[Fact]
		public void VisualizzaAllegati_AFailedExportIsReported()
		{
			string cartella = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"));
			// A subfolder named as the attachment takes the path where the export would write the
			// file.
			System.IO.Directory.CreateDirectory(System.IO.Path.Combine(cartella, "fattura.pdf"));
			frm_FE_VisualizzaAllegati form = new frm_FE_VisualizzaAllegati(new ClsAllegatiFe_Collection { new ClsAllegatiFe("fattura.pdf", "", "PDF", "Fattura", new byte[] { 37, 80, 68, 70 }) });
			// The form is shown without waiting so its grid is built and its handlers can run from
			// the test.
			form.Show();
			// The folder browser is answered by setting its path on the dialog's owner and closing
			// with OK.
			Dialogo(typeof(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic), f =>
			{
				((FolderBrowserDialog)Campo<CommonDialog>(f, "owner")).SelectedPath = cartella;
				f.DialogResult = DialogResult.OK;
			});
			RadGridView grd = Campo<RadGridView>(form, "grdAllegati");
			// The grid's command-cell event is invoked directly, with the single row and the
			// download column, as a click on the download button would raise it.
			form.GetType().GetMethod("grdAllegati_CommandCellClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { grd, new GridViewCellEventArgs(grd.Rows.Single(), grd.Columns["download"], null) });
			// The folder is deleted before the assertion, so a failing check leaves nothing in the
			// temporary folder.
			System.IO.Directory.Delete(cartella, true);
			Assert.Contains("fattura.pdf", Messaggi());
		}

		// A pairing whose archive company was changed in its combo and not saved, then deleted, is deleted as stored. The
		// ERP company list needs the licence-keyed ERP password, so the test hands the grid the row as that read returns it.
		[Fact]
		public void AssociaDitte_DeletesTheStoredPairingOfAnEditedRow()
		{
			Valore("INSERT INTO BUS_Connessioni (AziendaBusiness, Descrizione, Server, DB, TipoDatabase, TipoArcProc) VALUES ('ERP01', 'ERP', 'x', 'ERP01', 'SQLSERVER', 'N')");
			Valore("INSERT INTO BUS_Ditte (DittaBed, AziendaBusiness, DittaBusiness) VALUES ('DEFAULT', 'ERP01', 'AZ1')");
			frm_AssociaDitte form = Apri<frm_AssociaDitte>("rdmImpostazioniIntegrazioneDitte");
			Campo<RadDropDownList>(form, "cmbAziendBusiness").SelectedValue = "ERP01";
			RadGridView grd = Campo<RadGridView>(form, "grdBusDitte");
			// The grid is bound by hand to the row the ERP read would return, since that read
			// needs the licence-keyed password.
			grd.DataSource = new ClsBusDitte.BUS_Ditte_Collection { new ClsBusDitte { AziendaBusiness = "ERP01", DittaBed = "DEFAULT", DittaBusiness = "AZ1" } };
			GridViewRowInfo riga = grd.Rows.Single();
			// The archive company is changed to ALTRA in the combo and not saved, while the stored
			// pairing keeps DEFAULT.
			riga.Cells["DittaBedCmb"].Value = "ALTRA";
			riga.Cells["DittaBusinessCmb"].Value = "AZ1";
			riga.IsSelected = true;
			// Yes is chosen on the delete confirmation before btnEliminaRiga_Click asks it.
			Dialogo<frm_Messaggio_Custom>(f => ((Button)f.AcceptButton).PerformClick());
			Esegui(form, "btnEliminaRiga_Click");
			// No rows left means the delete removed the stored DEFAULT pairing, not a row for the
			// edited ALTRA value.
			Assert.Equal(0, Convert.ToInt32(Valore("SELECT COUNT(*) FROM BUS_Ditte")));
		}
	}
}

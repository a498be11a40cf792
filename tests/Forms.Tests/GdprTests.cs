using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Xunit;

namespace Forms.Tests
{
	// I. GDPR: the settings dialog and the log search with its export (screens opened from the main window's menu).
	public class GdprTests : MenuTest
	{
		// The password rules entered in the settings dialog are saved to GDPR_Parametri.
		[Fact]
		public void ImpostazioniGDPR_SavesTheSettings()
		{
			Dialogo<frm_ImpostazioniGDPR>(d =>
			{
				Campo<RadMaskedEditBox>(d, "txtGiorniScadenzaPassword").Text = "60";
				Campo<RadMaskedEditBox>(d, "txtLunghezzaMinimaPassword").Text = "10";
				Esegui(d, "btnSalva_Click");
			});
			Menu("rdmImpostazioniGdpr");
			Assert.True(errori.Count == 0, Messaggi());
			Assert.Equal(60, Convert.ToInt32(Valore("SELECT GiorniScadenzaPassword FROM GDPR_Parametri WHERE ID = 1")));
			Assert.Equal(10, Convert.ToInt32(Valore("SELECT LunghezzaMinimaPassword FROM GDPR_Parametri WHERE ID = 1")));
		}

		// The search finds the log rows of the chosen event; the export writes them to the workbook named in the file dialog.
		[Fact]
		public void RicercaLog_FindsTheEventAndExportsToExcel()
		{
			// Rows as the program writes them (GDPR_Log.InsertLog: the PC, program and machine always filled in).
			Valore("INSERT INTO GDPR_Log (id, Login, Evento, CodiceDitta, Origine, Data, NomePC, NomeProgramma, IdMacchina) VALUES " +
				"(1, 'Admin', 'Accesso', 'DEFAULT', 'Desktop', '2026-12-01', 'PC01', 'BusinessFile.exe', 'M01'), (2, 'Admin', 'Cancellazione', 'DEFAULT', 'Desktop', '2026-12-02', 'PC01', 'BusinessFile.exe', 'M01')");
			frm_RicercaLog form = Apri<frm_RicercaLog>("rdmStrumentiGdprLog");
			Campo<RadDropDownList>(form, "cmbEvento").SelectedValue = "Cancellazione";
			Esegui(form, "btnApplicaFiltri_Click");
			RadGridView grd = Campo<RadGridView>(form, "grdLog");
			Assert.True(errori.Count == 0, Messaggi());
			Assert.Equal("Cancellazione", grd.Rows.Single().Cells["Evento"].Value);

			string file = Path.Combine(Path.GetTempPath(), "RicercaLog_" + Guid.NewGuid().ToString("N") + ".xlsx");
			SaveFileDialog salva = Campo<SaveFileDialog>(form, "saveFileDialog");
			Func<string, object> interno = n => typeof(FileDialog).GetField(n, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(salva);
			Dialogo(typeof(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic), d =>
			{
				((ComboBox)interno("fileNameComboBox")).Text = file;
				((Button)interno("openSaveButton")).PerformClick();
			});
			Esegui(form, "btnEsporta_Click");
			Assert.True(errori.Count == 0, Messaggi());
			using (ZipArchive xlsx = ZipFile.OpenRead(file))
				Assert.Contains("Cancellazione", new StreamReader(xlsx.GetEntry("xl/sharedStrings.xml").Open()).ReadToEnd());
			File.Delete(file);
		}

		// The check of every category (Verifica categoria, Tutte) reports a category whose documents are all in order as
		// checked.
		[Fact]
		public void ImpostazioniGDPR_VerificaTutteReportsTheCheckedCategory()
		{
			ClsCategoria cat = new ClsCategoria { TestataCAT = new TestaCategoria { Descrizione = "Contratti", TipoProtocollo = "", SerieProtocollo = "" },
				UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0), BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0) };
			cat.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 50, Posizione = 1,
				Visibile = true, NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" } };
			Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
			Dialogo<frm_ImpostazioniGDPR>(d =>
			{
				Dialogo<frm_Messaggio_Custom>(f => Campo<Panel>(f, "pnlPulsanti").Controls.OfType<Button>().Single(b => b.Text == "Tutte").PerformClick());
				Esegui(d, "btnVerificaCategoria_Click");
			});
			Menu("rdmImpostazioniGdpr");
			string rapporto = dialoghi.Single(t => t.Contains("Elaborazione categoria"));
			Assert.Contains(clsErrori.GetErrorDescription(enumErrore.GDPR_OPERAZIONE_COMPLETATA, "Contratti"), rapporto);
		}
	}
}

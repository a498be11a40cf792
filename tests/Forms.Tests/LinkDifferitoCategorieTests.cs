using System.Data.SqlClient;
using System.Linq;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI;
using Xunit;

namespace Forms.Tests
{
	// 011's category links of the deferred link (Impostazioni > Link differito), opened from the main window's menu.
	public class LinkDifferitoCategorieTests : MenuTest
	{
		// The session's ERP company AZ1, an object open to the deferred link and one link of it to a category. The save
		// checks the changed link against its ERP table's columns, read from the ERP database whose connection is opened
		// with the licence's key: with no licence it stops there (reported) and writes nothing.
		[Fact]
		public void AssociaCategorie_IlValoreLasciatoNellaCellaArrivaAlSalvataggio()
		{
			Valore("INSERT INTO BUS_Connessioni (AziendaBusiness, Descrizione, Server, Login, Password, DB, TipoArcProc, TipoDatabase) VALUES (@a, 'ERP', '127.0.0.1,14330', 'sa', '', @a, 'N', 'SQLSERVER')", new SqlParameter("@a", "AZ1"));
			Valore("INSERT INTO BUS_Ditte (DittaBed, AziendaBusiness, DittaBusiness) VALUES ('DEFAULT', @a, 'D1')", new SqlParameter("@a", "AZ1"));
			Valore("INSERT INTO BUS_Oggetti (Codice, Descrizione, Fl_Diff, TabellaGestionale, CampoRicerca, CampiSalvataggioDoc, AmmetteSerie, Visibile) VALUES (@o, 'Documenti', 'S', 'testmag', 'tm_numdoc', 'tm_numdoc', 'S', 'S')", new SqlParameter("@o", "DOC_MAG"));
			Valore("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie, Registro, TabellaGestionale) VALUES (@a, @o, '', 1, '*', '*', 'testmag')", new SqlParameter("@a", "AZ1"), new SqlParameter("@o", "DOC_MAG"));
			Lanveren.BusinessObject.GestoreFramework.ClsFramework.ForzaLettura_AziendaBusiness();
			TorroTia.frm_DiffAssociaCategorieLink form = Apri<TorroTia.frm_DiffAssociaCategorieLink>("rdmImpostazioniLinkDiffOggettiCat");
			RadGridView testa = Campo<RadGridView>(form, "grdTesta");

			// The user types a series into the link's cell and presses Salva with the cell still in edit.
			testa.Focus();
			testa.Rows[0].Cells["Serie"].BeginEdit();
			testa.ActiveEditor.Value = "A";
			dialoghi.Clear();
			Esegui(form, "btnSalva_Click");

			Assert.Equal("A", testa.Rows[0].Cells["Serie"].Value);
			Assert.Contains(dialoghi, d => d.Contains("Connessione al database: AZ1"));
		}

		// Company AZ1 with an object that admits a document type (types FA and NC), category 1 and its link to type FA
		// with one field mapping; the screen opened from the menu.
		TorroTia.frm_DiffAssociaCategorieLink ApriFatture()
		{
			Valore("INSERT INTO BUS_Connessioni (AziendaBusiness, Descrizione, Server, Login, Password, DB, TipoArcProc, TipoDatabase) VALUES ('AZ1', 'ERP', '127.0.0.1,14330', 'sa', '', 'AZ1', 'N', 'SQLSERVER')");
			Valore("INSERT INTO BUS_Ditte (DittaBed, AziendaBusiness, DittaBusiness) VALUES ('DEFAULT', 'AZ1', 'D1')");
			Valore("INSERT INTO BUS_Oggetti (Codice, Descrizione, Fl_Diff, TabellaGestionale, CampoRicerca, AmmetteTipoDoc, AmmetteSerie, AmmetteRegistro, Visibile) VALUES ('FATT', 'Fatture', 'S', 'testmag', 'tm_numdoc', 'S', 'N', 'N', 'S')");
			Valore("INSERT INTO BUS_CodificaInternaOggetti (CodOggetto, TipologiaOggetto, DescrizioneEstesa) VALUES ('FATT', 'FA', 'Fattura'), ('FATT', 'NC', 'Nota credito')");
			Valore("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (1, 'Fatture')");
			Valore("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie, Registro, TabellaGestionale) VALUES ('AZ1', 'FATT', 'FA', 1, '*', '*', 'testmag')");
			Valore("INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) VALUES ('AZ1', 'FATT', 'FA', 1, 'tm_numdoc', 5, '*', '*')");
			ClsFramework.ForzaLettura_AziendaBusiness();
			return Apri<TorroTia.frm_DiffAssociaCategorieLink>("rdmImpostazioniLinkDiffOggettiCat");
		}

		// A link saved without a category (type NC) beside the one of type FA: leaving it, the user stays on it with the
		// required-column message naming the category column. Picking category "Fatture" in the cell's drop-down gives
		// the link category 1, and the user can leave it.
		[Fact]
		public void AssociaCategorie_UnaRigaSenzaCategoriaHaIlMessaggioDellaCategoria()
		{
			Valore("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness, CodOggetto, TipologiaOggetto, Serie, Registro, TabellaGestionale) VALUES ('AZ1', 'FATT', 'NC', '*', '*', 'testmag')");
			RadGridView testa = Campo<RadGridView>(ApriFatture(), "grdTesta");
			GridViewRowInfo senza = testa.Rows.First(r => ((ClsDIFF_LinkOggettiCategorie)r.DataBoundItem).CodCategoria == null), altra = testa.Rows.First(r => r != senza);

			testa.CurrentRow = senza;
			testa.CurrentRow = altra;

			Assert.Same(senza.DataBoundItem, testa.CurrentRow.DataBoundItem);
			Assert.Equal("Il campo Categoria è obbligatorio", senza.ErrorText);

			// The screen at a size that shows its rows (here the hosted form stays at 200 x 100, where the head grid has
			// no height), then the pick in the category cell's drop-down as the user makes it.
			testa.FindForm().Size = new System.Drawing.Size(1000, 700);
			testa.CurrentColumn = testa.Columns["CodCategoria"];
			testa.BeginEdit();
			System.Windows.Forms.ComboBox scelta = (System.Windows.Forms.ComboBox)((System.Windows.Forms.DataGridView)testa.Controls[0]).EditingControl;
			scelta.SelectedIndex = scelta.FindStringExact("Fatture");
			testa.CurrentRow = altra;

			Assert.Equal(1, ((ClsDIFF_LinkOggettiCategorie)senza.DataBoundItem).CodCategoria);
			Assert.Same(altra.DataBoundItem, testa.CurrentRow.DataBoundItem);
		}

		// Duplica associazione categorie oggetti on the link of type FA, type NC chosen in its dialog: the link and its
		// field mapping are copied to NC with category 1.
		[Fact]
		public void AssociaCategorie_DuplicaCopiaLaRigaSelezionataSulTipoScelto()
		{
			TorroTia.frm_DiffAssociaCategorieLink form = ApriFatture();
			// The link's row shows the category's description and the type's "type - description"; its cells keep the codes.
			RadGridView testa = Campo<RadGridView>(form, "grdTesta");
			System.Windows.Forms.DataGridViewRow riga = ((System.Windows.Forms.DataGridView)testa.Controls[0]).Rows[0];
			Assert.Equal(new object[] { "Fatture", "FA - Fattura", 1, "FA" }, new[] { riga.Cells["CodCategoria"].FormattedValue, riga.Cells["TipologiaOggetto"].FormattedValue, testa.Rows[0].Cells["CodCategoria"].Value, testa.Rows[0].Cells["TipologiaOggetto"].Value });
			Dialogo<TelerikWinFormGriglie.Frm_Seleziona>(f =>
			{
				Campo<RadDropDownList>(f, "cmb").SelectedValue = "NC";
				Esegui(f, "btnConferma_Click");
			});
			Esegui(form, "btnDuplicaAssociazCategorieOggetti_Click");

			Assert.True(1 == System.Convert.ToInt32(Valore("SELECT CodCategoria FROM DIFF_LinkOggettiCategorie WHERE TipologiaOggetto = 'NC'")), Messaggi());
			Assert.Equal("tm_numdoc", Valore("SELECT NomeCampoBus FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE TipologiaOggetto = 'NC' AND CodCategoria = 1"));
			Assert.Equal(2, testa.Rows.Count);
		}

		// Duplica associazione categorie oggetti for an object that admits a document type but has no coded types: the
		// dialog's type list is empty, the user types type NC in its box and confirms; the link is copied to NC.
		[Fact]
		public void AssociaCategorie_DuplicaSuTipoDigitatoSenzaTipiCodificati()
		{
			Valore("INSERT INTO BUS_Connessioni (AziendaBusiness, Descrizione, Server, Login, Password, DB, TipoArcProc, TipoDatabase) VALUES ('AZ1', 'ERP', '127.0.0.1,14330', 'sa', '', 'AZ1', 'N', 'SQLSERVER')");
			Valore("INSERT INTO BUS_Ditte (DittaBed, AziendaBusiness, DittaBusiness) VALUES ('DEFAULT', 'AZ1', 'D1')");
			Valore("INSERT INTO BUS_Oggetti (Codice, Descrizione, Fl_Diff, TabellaGestionale, CampoRicerca, AmmetteTipoDoc, AmmetteSerie, AmmetteRegistro, Visibile) VALUES ('FATT', 'Fatture', 'S', 'testmag', 'tm_numdoc', 'S', 'N', 'N', 'S')");
			Valore("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (1, 'Fatture')");
			Valore("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie, Registro, TabellaGestionale) VALUES ('AZ1', 'FATT', 'FA', 1, '*', '*', 'testmag')");
			ClsFramework.ForzaLettura_AziendaBusiness();
			TorroTia.frm_DiffAssociaCategorieLink form = Apri<TorroTia.frm_DiffAssociaCategorieLink>("rdmImpostazioniLinkDiffOggettiCat");
			Dialogo<TelerikWinFormGriglie.Frm_Seleziona>(f =>
			{
				Campo<RadTextBox>(f, "txtTipologia").Text = "NC";
				Esegui(f, "btnConferma_Click");
			});
			Esegui(form, "btnDuplicaAssociazCategorieOggetti_Click");

			Assert.True(1 == System.Convert.ToInt32(Valore("SELECT COUNT(*) FROM DIFF_LinkOggettiCategorie WHERE TipologiaOggetto = 'NC' AND CodCategoria = 1")), Messaggi());
		}
	}
}

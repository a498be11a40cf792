using System.Data.SqlClient;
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
	}
}

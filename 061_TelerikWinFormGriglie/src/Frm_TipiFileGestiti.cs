/*
 * Shows and edits the file types (extension and description) of one group in a grid, then saves
 * them. The caller sets the group with SetGruppo before the form loads. Load fetches the list with
 * GetTipiFile and binds it through ReloadGrid, which also applies the column settings. The grid is
 * bound to lstTipiFileGestiti, so row edits, deletions and rows merged from another group all act
 * on that list. Salva drops duplicate extensions and writes the list with SetTipiFile. The window
 * size is restored on load and stored on close under the same key.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using SortOrder = System.Windows.Forms.SortOrder;

namespace TelerikWinFormGriglie
{
	public partial class Frm_TipiFileGestiti : VELTADEX_RadForm
	{

		/// <summary>
		/// Bound to the grid. It is filled on load, grown by the merge and replaced by the
		/// deduplicated copy in Salva.
		/// </summary>
		List<ClsTipiFileGestiti> lstTipiFileGestiti;

		/// <summary>
		/// Rows returned by the selection dialog; they are only read during the merge.
		/// </summary>
		List<ClsTipiFileGestiti> lstTipiFileGestitiDaAggiungere;

		public string codGruppo;

		public string codGruppoFileDaAggiungere;

		private const string NomeClasse = "Frm_TipiFileGestiti";


		/// <summary>
		/// Must be called before Load runs, because Load reads codGruppo to fetch the list.
		/// </summary>
		public void SetGruppo(string codiceGruppo)
		{
			codGruppo = codiceGruppo;
		}

		/// <summary>
		/// Load assigns lstTipiFileGestiti through an out parameter, so a list set here before Load
		/// is replaced.
		/// </summary>
		public void SetListaTipiFileGestiti(List<ClsTipiFileGestiti> listaTipiFileGestiti)
		{
			this.lstTipiFileGestiti = listaTipiFileGestiti;
		}

		public ClsRecent rec = new ClsRecent();
		public Frm_TipiFileGestiti()
		{
			try
			{
				InitializeComponent();
				// Runs after InitializeComponent so the looked-up texts overwrite the texts set in
				// the designer.
				InitializeDesignComponent();
			}
			catch (Exception e)
			{
				//Gest exc
				Utility.ClsException.GestException(e.ToString(),
					Utility.enumErrorType.ERRORE,
					".ctor");
			}

		}

		public void InitializeDesignComponent()
		{
			Cursor.Current = Cursors.WaitCursor;
			try
			{
				this.Text = GetMsg("1D4B5036-2509-450B-93E1-9C7579D27981");
				btnAggiungiFileGestitiDaAltroGruppo.Text = GetMsg("7784A092-AA26-4E0C-B620-9BF4D57DDA74");
				lblGruppo.Text = GetMsg("334A53EA-1C80-4BE8-8494-DD11D5300E64");
			}
			catch (Exception e)
			{
				//Gest exc
				Utility.ClsException.GestException(e.ToString(), Utility.enumErrorType.ERRORE,
					"InitializeDesignComponent");
			}
			finally
			{
				// Runs in finally, so the wait cursor is reset even when a lookup throws.
				Cursor.Current = Cursors.Default;
			}

		}

		private void Frm_TipiFileGestiti_FormClosed(object sender, FormClosedEventArgs e)
		{
			try
			{
				// Stores the size under the login and the same key that Load reads back.
				rec.SetRecent(ClsFramework.Login,
					"FORM_TIPI_FILE_GESTITI",
					this.Width,
					this.Height);
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Frm_TipiFileGestiti_FormClosed");
			}
		}

		private void Frm_TipiFileGestiti_Load(object sender, EventArgs e)
		{
			try
			{
				// The grid is bound only when the lookup returns true; otherwise it stays empty.
				if (ClsTipiFileGestiti.GetTipiFile(codGruppo, out lstTipiFileGestiti))
				{
					ReloadGrid(grd, lstTipiFileGestiti);
				}
				int w, h;
				if (rec.GetRecent(ClsFramework.Login, "FORM_TIPI_FILE_GESTITI", out w, out h))
				{
					Width = w;
					Height = h;
					// Recenters because resizing alone would keep the previous top-left corner.
					CenterToScreen();
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Frm_TipiFileGestiti_Load");
			}
		}

		private void btnSalvaEsci_Click(object sender, EventArgs e)
		{
			// Leaves the current row before saving; Salva also closes any open editor.
			ClsWinFormGriglie.MoveCursorToNextRow(grd);
			Salva();
		}

		private void btnNuovaRiga_Click(object sender, EventArgs e)
		{
			try
			{
				// The new-row line sits at the bottom of the grid, so this moves there and opens
				// its Estensione cell for typing.
				ClsWinFormGriglie.MoveCursorToLastRow(grd);
				grd.CurrentRow.Cells["Estensione"].BeginEdit();
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,
					"btnNuovaRiga_Click");
			}
		}

		private void btnSalvaRiga_Click(object sender, EventArgs e)
		{
			try
			{
				ClsWinFormGriglie.MoveCursorToNextRow(grd);
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,
					"btnSalvaRiga_Click");
			}
		}

		private void btnRipristina_Click(object sender, EventArgs e)
		{
			AnnullaModifiche(grd);
		}

		private void btnEliminaRiga_Click(object sender, EventArgs e)
		{
			EliminaRiga();
		}

		private void btnEsci_Click(object sender, EventArgs e)
		{
			Close();
		}

		private void btnAggiungiFileGestitiDaAltroGruppo_Click(object sender, EventArgs e)
		{
			try
			{
				Frm_Seleziona form = new Frm_Seleziona();
				codGruppo = txtGruppo.Text;
				form.SetGruppo(codGruppo);
				form.SetProvenienza(Utility.ClsStrutture.enumProvenienzaFormSeleziona.TipiFileGestiti);
				form.ShowDialog();

				// A null group is treated as a cancel, and nothing is merged.
				if (form.codGruppoSelezionato == null)
					return;


				lstTipiFileGestitiDaAggiungere = form.GetListaTipiFile();

				foreach (var TipiFileGestitiDaAggiungere in lstTipiFileGestitiDaAggiungere)
				{

					bool TipiFiletrovato = false;

					foreach (var TipiFileGestitiEsistenti in lstTipiFileGestiti)
					{

						// Extensions are compared exactly and case-sensitively, so "PDF" and "pdf"
						// both get added; Salva later keeps only the first of them.
						if (TipiFileGestitiDaAggiungere.Estensione == TipiFileGestitiEsistenti.Estensione)
						{
							TipiFiletrovato = true;
							break;
						}
					}


					if (!TipiFiletrovato)
					{
						var g = new ClsTipiFileGestiti();
						// g now refers to the dialog's own object, so CodGruppo is changed on that
						// object before it is added.
						g = TipiFileGestitiDaAggiungere;
						g.CodGruppo = codGruppo;
						lstTipiFileGestiti.Add(g);

					}
				}

				form.Dispose();
				// Unbinds first so the grid rebuilds its rows from the grown list.
				grd.DataSource = null;
				ReloadGrid(grd, lstTipiFileGestiti);
				grd.Refresh();
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,
					"btnAggiungiFileGestitiDaAltroGruppo_Click");
			}
		}

		public void AnnullaModifiche(RadGridView grid)
		{
			try
			{
				// Acts only while a cell is being edited: the typed value is dropped, the grid is
				// rebound and the selection moves up one row.
				if (grid.IsInEditMode)
				{
					grid.CancelEdit();
					ReloadGrid(grid, lstTipiFileGestiti);
					grid.GridNavigator.SelectPreviousRow(1);
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,
					"AnnullaModifiche");
			}
		}

		private void ImpostazioniGriglia()
		{
			try
			{
				grd.Columns["CodGruppo"].IsVisible = false;
				grd.Columns["Estensione"].HeaderText = "Tipo file";
				txtGruppo.Enabled = false;
				txtGruppo.Text = codGruppo;
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ImpostazioniGriglia");
			}
		}

		public void ReloadGrid(RadGridView grid, List<ClsTipiFileGestiti> lst)
		{
			try
			{
				// Binds the grd field whatever grid is passed in. Column settings run only once
				// binding has produced columns.
				grd.DataSource = lst;

				if (grd.Columns.Count > 0)
				{
					ImpostazioniGriglia();
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ReloadGrid");
			}
		}

		private bool Salva()
		{
			bool esito = false;

			// Moving the focus and ending the edit commit the open editor, so the list holds the
			// last typed value before it is copied.
			radMenuMetadato.Focus();
			grd.EditorManager.EndEdit();
			try
			{

				var lstTipiFileGestitiValidati = new List<ClsTipiFileGestiti>();
				foreach (var x in lstTipiFileGestiti)
				{
					ClsTipiFileGestiti y = new ClsTipiFileGestiti();
					y.CodGruppo = x.CodGruppo;
					y.Descrizione = x.Descrizione;
					y.Estensione = x.Estensione;

					// Matches after trimming and lowercasing: " PDF" and "pdf" collapse into
					// whichever comes first. A null Estensione throws, the catch reports the
					// error, and nothing is saved.
					var found = lstTipiFileGestitiValidati.Find(q => q.Estensione.Trim().ToLower().Equals(y.Estensione.Trim().ToLower()));

					if (found == null)
						lstTipiFileGestitiValidati.Add(y);
				}
				lstTipiFileGestiti = lstTipiFileGestitiValidati;
				ClsTipiFileGestiti.SetTipiFile(lstTipiFileGestiti, codGruppo);
				esito = true;
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Salva");
				esito = false;
			}
			return esito;
		}

		private void EliminaRiga()
		{
			try
			{
				// With multi-select enabled, a selection of several rows deletes nothing.
				if (grd.SelectedRows.Count == 1 && grd.CurrentRow != null)
				{
					grd.Rows[grd.CurrentRow.Index].Delete();
					// Rebinds after the delete so the grid shows the updated list.
					ReloadGrid(grd, lstTipiFileGestiti);
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "EliminaRiga");
			}
		}

		private void grd_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
		{

		}

		private void grd_CellValidated(object sender, Telerik.WinControls.UI.CellValidatedEventArgs e)
		{
			try
			{
				if (e.Row != null)
				{
					// Clears the error first, so a corrected description removes the earlier
					// message.
					e.Row.ErrorText = String.Empty;
					if (e.Column.FieldName.Equals("Descrizione"))
					{
						// A description of 101 characters sets the row error and reports an
						// information message, but the value stays in the row.
						if ((e.Row.Cells["Descrizione"].Value != null && e.Row.Cells["Descrizione"].Value.ToString().Length > 100))
						{
							e.Row.ErrorText = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.DESCRIZIONE_MAGGIORE_100_CARATTERI);
							Utility.ClsException.GestException(Utility.enumErrore.DESCRIZIONE_MAGGIORE_100_CARATTERI, Utility.enumErrorType.INFORMAZIONE);
						}
					}
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "grd_CellValidated");
			}
		}
	}
}

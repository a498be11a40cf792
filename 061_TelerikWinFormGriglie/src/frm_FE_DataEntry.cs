/*
 * Edits the document-type mappings in a grid and stores them through the entity classes.
 * LoadGriglia fills the type and category combo columns, then binds the entity collection to the
 * grid. Saving runs SalvaRiga on each row, which validates the entity, rejects a second row with
 * the same CodFE and Serie, and then inserts or updates it. The flag bEffettuateModifiche is set
 * by cell validation and cleared by a reload or a full save, and FormClosing reads it to ask
 * before discarding edits. The window size is stored per login on close and restored on load.
 */
using System;
using System.Windows.Forms;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls;

namespace TelerikWinFormGriglie
{
	public partial class frm_FE_DataEntry : VELTADEX_RadForm
	{
		// Nome della classe.
		private const string NomeClasse = "frm_FE_DataEntry";

		/// <summary>
		/// Holds the last window size for the current login under the key used in Load and
		/// FormClosed.
		/// </summary>
		public ClsRecent rec = new ClsRecent();
		/// <summary>
		/// Chosen by LoadGriglia and passed to every Valida, Insert, Update and Delete call, so
		/// rows are stored for the type that was loaded.
		/// </summary>
		FE_TabellaDecodifica TipoCorrente = FE_TabellaDecodifica.FE_TipoDocumento;
		/// <summary>
		/// The grid's data source; LoadGriglia replaces it on each load, so edits not yet saved are
		/// dropped.
		/// </summary>
		ClsFE_Entity_Collection objCorrente = new ClsFE_Entity_Collection();
		/// <summary>
		/// True when a cell value has changed since the last load or full save; FormClosing reads
		/// it to ask before discarding changes.
		/// </summary>
		private bool bEffettuateModifiche;

		#region Form

		public frm_FE_DataEntry()
		{
			try
			{
				InitializeComponent();
				// Runs after InitializeComponent so the title looked up here replaces the
				// designer's title.
				InitializeDesignComponent();
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
			}
		}

		public void InitializeDesignComponent()
		{
			Cursor.Current = Cursors.WaitCursor;
			try
			{
				this.Text = GetMsg("87694F86-0CA7-4B91-95C8-CCFCA3585FEC");
			}
			catch (Exception ex) { Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent"); }
			finally { Cursor.Current = Cursors.Default; }
		}

		private void frm_FE_DataEntry_Load(object sender, EventArgs e)
		{
			try
			{
				LoadGriglia();

				int DimLarghezza, DimAltezza;
				string SubKey = String.Empty;
				// Size is restored only when a stored size is found; otherwise the designer's
				// 692x367 stays. The form is centred again because its size changed after it was
				// first placed on screen.
				if (rec.GetRecent(ClsFramework.Login, "FORM_FE_DATAENTRY_FATTURE_ELETTRONICHE", out DimLarghezza, out DimAltezza))
				{
					this.Width = DimLarghezza;
					this.Height = DimAltezza;
					this.CenterToScreen();
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frm_FE_DataEntry_Load");
			}
		}

		private void frm_FE_DataEntry_FormClosed(object sender, FormClosedEventArgs e)
		{
			try
			{
				rec.SetRecent(ClsFramework.Login, "FORM_FE_DATAENTRY_FATTURE_ELETTRONICHE", this.Width, this.Height);
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ATTENZIONE, "frm_FE_DataEntry_FormClosed");
			}
		}

		private void grd_CellValidating(object sender, Telerik.WinControls.UI.CellValidatingEventArgs e)
		{
			try
			{
				// Values are compared after trimming, so "A " changed to "A" is not a change. A
				// cell cleared to null is also not counted.
				if (e.OldValue != null && e.Value != null && e.OldValue.ToString().Trim() != e.Value.ToString().Trim())
				{
					bEffettuateModifiche = true;
				}
				// The first value typed into an empty cell counts as a change.
				if (e.OldValue == null && e.Value != null)
				{
					bEffettuateModifiche = true;
				}
			}
			catch (Exception)
			{
			}
		}

		private void grd_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
		{
			try
			{
				ClsFE_Entity objTestataCorrente = new ClsFE_Entity(this);
				if (e.Row.DataBoundItem != null)
				{
					objTestataCorrente = (ClsFE_Entity)e.Row.DataBoundItem;
				}
				else
				{
					objTestataCorrente = null;
				}
				// The type column is locked on rows already stored; it stays editable on new
				// entities and on the add-new row, whose bound item is null.
				if (e.Column.Name.Trim().ToLower() == "ddlcodfe" && objTestataCorrente != null)
				{
					if (!objTestataCorrente.IsNew)
						e.Cancel = true;
				}
			}
			catch (Exception)
			{
			}
		}

		#endregion

		#region Barra menu

		private void btnEsci_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		private void btnSalva_Click(object sender, EventArgs e)
		{
			Salva();
		}

		private void btnSalvaEsci_Click(object sender, EventArgs e)
		{
			try
			{
				if (Salva())
				{
					this.Close();
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnSalvaEsci_Click");
			}
		}

		private void btnNuovaRiga_Click(object sender, EventArgs e)
		{
			try
			{
				// The add-new row sits at the bottom, so moving to the last row and editing the
				// first cell starts typing the document type.
				ClsWinFormGriglie.MoveCursorToLastRow(grd);
				this.grd.CurrentRow.Cells[0].BeginEdit();
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnNuovaRiga_Click");
			}
		}

		private void btnRipristina_Click(object sender, EventArgs e)
		{
			// Answering No keeps the edits; otherwise the reload drops every unsaved row and
			// clears the change flag.
			if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.GD_RipristinaJobAggiornamento) == Utility.DialogResultBF.No)
				return;
			LoadGriglia();
		}

		private void btnSalvaRiga_Click(object sender, EventArgs e)
		{
			try
			{
				string GestError = string.Empty;
				if (SalvaRiga(this.grd.MasterView.CurrentRow, out GestError))
				{
					Utility.ClsException.GestException(Utility.enumErrore.GD_DatiSalvatiCorrettamente, Utility.enumErrorType.INFORMAZIONE);
				}
				else
				{
					Utility.ClsException.GestException(Utility.enumErrore.GD_ErroriRilevatiRiga, Utility.enumErrorType.ERRORE);
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnSalvaRiga_Click");
			}
		}

		private void btnElimina_Click(object sender, EventArgs e)
		{
			try
			{
				string GestError = string.Empty;
				// EliminaRiga returns false only when an exception is thrown.
				if (!EliminaRiga(this.grd.MasterView.CurrentRow, out GestError))
				{
					Utility.ClsException.GestException(Utility.enumErrore.GD_EliminaTuttoEFE, Utility.enumErrorType.ERRORE);
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnElimina_Click");
			}
		}

		#endregion

		#region Gestione griglia

		private void LoadGriglia()
		{
			bEffettuateModifiche = false;
			FE_TabellaDecodifica tipo = FE_TabellaDecodifica.FE_TipoDocumento;
			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewCmbTipologia = (Telerik.WinControls.UI.GridViewComboBoxColumn)grd.Columns["ddlCodFE"];

			ClsFE_Decodifica_Collection CodDoc = new ClsFE_Decodifica_Collection();
			CodDoc = ClsFE_Decodifica.GetAllCollection(tipo);
			// The combo shows Descrizione and writes the matching Codice into the entity's CodFE.
			gridViewCmbTipologia.DataSource = CodDoc;

			Telerik.WinControls.UI.GridViewComboBoxColumn gridViewCmbCategoria = (Telerik.WinControls.UI.GridViewComboBoxColumn)grd.Columns["ddlCategoria"];
			Telerik.WinControls.UI.GridViewCommandColumn gridViewBtnDettaglio = (Telerik.WinControls.UI.GridViewCommandColumn)grd.Columns["DettaglioCampi"];

			// The category combo and the attributes button are shown only for the document type
			// table.
			if (tipo == FE_TabellaDecodifica.FE_TipoDocumento)
			{
				gridViewCmbCategoria.WrapText = true;
				gridViewCmbCategoria.DataSource = ClsCategoria.GetTestateNoVersioningOrderBy("Descrizione");
				gridViewCmbCategoria.IsVisible = true;
				gridViewBtnDettaglio.IsVisible = true;
			}
			else
			{
				gridViewCmbCategoria.IsVisible = false;
				gridViewBtnDettaglio.IsVisible = false;
			}

			TipoCorrente = tipo;
			// The rows are bound after the combo sources are set, so the stored codes can be shown
			// as descriptions.
			objCorrente = ClsFE_Entity.GetAllCollection(tipo);
			grd.DataSource = objCorrente;
		}

		private bool Salva()
		{ 
			// Moving focus to the menu takes it off the grid, so a cell still being edited can be
			// committed before the rows are read.
			this.radMenu.Focus();
			try
			{
				string GestError = string.Empty;
				bool errore = false;
				string msg = "";
				// Every row is tried even after a failure, and each error is collected with a
				// 1-based row number, so row index 2 is reported as "Riga 3".
				foreach (Telerik.WinControls.UI.GridViewRowInfo row in grd.MasterView.Rows)
				{
					if (!SalvaRiga(row, out GestError))
					{
						msg = msg + "Riga " + (row.Index + 1).ToString() + ": " + GestError + Environment.NewLine;
						errore = true;
					}
				}
				if (errore)
				{
					// The flag stays set after a failed save, so closing the form still asks for
					// confirmation.
					bEffettuateModifiche = true;
					Utility.ClsException.GestException(msg, Utility.enumErrorType.INFORMAZIONE, "Salva");
					return false;
				}
				else
				{
					bEffettuateModifiche = false;
					return true;
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Salva");
				return false;
			}
		}

		private bool SalvaRiga(Telerik.WinControls.UI.GridViewRowInfo row, out string strErrore)
		{
			strErrore = string.Empty;
			try
			{
				if (row != null)
				{
					ClsFE_Entity objCurrente = new ClsFE_Entity(this);
					objCurrente = (ClsFE_Entity)row.DataBoundItem;

					if (objCurrente == null)
					{
						strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.GD_RigaAggiornamentoV3Vuota);
						return false;
					}
					// Valida fills strErrore with the reason when the entity is not valid.
					if (objCurrente.Valida(TipoCorrente, false, out strErrore))
					{
						ClsFE_Entity objRigaControllo = new ClsFE_Entity(this);
						// A row fails if any other row has the same CodFE and Serie. During a full
						// save both rows of such a pair fail, because each one finds the other.
						foreach (Telerik.WinControls.UI.GridViewRowInfo r in grd.MasterView.Rows)
						{
							if (!r.Equals(row))
							{
								objRigaControllo = (ClsFE_Entity)r.DataBoundItem;
								if (objRigaControllo.CodFE == objCurrente.CodFE && objRigaControllo.Serie == objCurrente.Serie)
								{
									strErrore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.GD_RigaInteressata);
									return false;
								}
							}
						}
						if (objCurrente.IsNew)
						{

							// IsNew is cleared only after Insert succeeds. Later saves then call
							// Update, and CellBeginEdit locks the type column.
							if (objCurrente.Insert(TipoCorrente))
							{
								objCurrente.IsNew = false;
								return true;
							}
							else
							{
								return false;
							}
						}
						else
						{
							return objCurrente.Update(TipoCorrente);
						}
					}
					else
					{
						return false;
					}
				}
				else
				{
					return false;
				}
			}
			catch (Exception ex)
			{
				strErrore = ex.ToString();
				return false;
			}
		}

		private bool EliminaRiga(Telerik.WinControls.UI.GridViewRowInfo row, out string strErrore)
		{
			strErrore = string.Empty;
			try
			{
				if (row != null)
				{
					ClsFE_Entity objCurrente = new ClsFE_Entity(this);
					objCurrente = (ClsFE_Entity)row.DataBoundItem;
					if (objCurrente != null)
					{
						// A new row exists only in the grid and is just removed. A stored row is
						// removed from the grid only when Delete succeeds, and true is returned
						// either way.
						if (objCurrente.IsNew)
						{
							row.Delete();
						}
						else
						{
							if (objCurrente.Delete(TipoCorrente))
							{
								row.Delete();
							}
						}

					}
				}

				return true;
			}
			catch (Exception ex)
			{
				strErrore = ex.ToString();
				return false;
			}
		}

		private void grd_CommandCellClick(object sender, EventArgs e)
		{
			try
			{
				ClsFE_Entity objTestataCorrente = new ClsFE_Entity(this);
				if (grd.CurrentRow.DataBoundItem != null)
				{
					// Opens the attributes dialog modally on the bound entity and disposes it once
					// it is closed.
					frm_DataEntryDettaglio frm = new frm_DataEntryDettaglio((ClsFE_Entity)grd.CurrentRow.DataBoundItem);
					frm.WindowState = FormWindowState.Normal;
					frm.ShowDialog();
					frm.Dispose();
				}
			}
			catch (Exception)
			{
			}
		}

		private void grd_CellValueChanged(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
		{
			// Changing the category clears the six field-mapping numbers on the entity, so they
			// must be set again through the Attributi button.
			if (e.Column.Name.Trim().ToLower() == "ddlcategoria")
			{
				ClsFE_Entity objTestataCorrente = new ClsFE_Entity(this);
				if (grd.CurrentRow.DataBoundItem != null)
				{
					ClsFE_Entity obj = (ClsFE_Entity)grd.CurrentRow.DataBoundItem;
					obj.NumCampoDocData = null;
					obj.NumCampoDocNum = null;
					obj.NumCampoDocSerie = null;
					obj.NumCampoDocTipo = null;
					obj.NumCampoDocClienteRagioneSociale = null;
					obj.NumCampoDocCliente = null;
				}
			}
		}

		#endregion

		#region Chiusura

		private void frm_FE_DataEntry_FormClosing(object sender, FormClosingEventArgs e)
		{
			try
			{
				// Asks only when there are unsaved changes. Answering No cancels the close, so
				// FormClosed does not run and the size is not stored.
				if (bEffettuateModifiche)
				{
					if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.GD_MessModifiche) == Utility.DialogResultBF.No)
					{
						e.Cancel = true;
					}
				}
			}
			catch (Exception ex)
			{
				Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ATTENZIONE, "frm_FE_DataEntry_FormClosing");
			}
		}

		#endregion
	}
}

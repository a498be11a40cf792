/*
 * Lets the user pair user logins with operators of the database chosen in the drop-down, editing
 * the pairs in a grid. The constructor fills the drop-down and then the grid. LoadGriglia binds
 * the stored pairs, hides the bound UtenteBed/UtenteBusiness columns and shows editable combo
 * copies of them, so every row holds both its stored and its edited values. Cell edits set
 * bEditMode. Salva compares the two copies row by row, deletes and re-inserts changed pairs,
 * inserts new ones and reloads. Changing the database also reloads the grid, after asking for
 * confirmation if there are unsaved edits.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.UI;
using Telerik.WinControls;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
	public partial class frm_AssociaUtenti : VELTADEX_RadForm
	{
		/// <summary>
		/// Also used by the designer code as the form's Name.
		/// </summary>
		private const string NomeClasse = "frm_AssociaUtenti";
		/// <summary>
		/// Becomes true only in grdBusUtenti_CellValidating, once a changed value passes the
		/// duplicate check. LoadGriglia, Salva and AnnullaModifiche reset it.
		/// cmbArcProc_SelectedIndexChanged and AnnullaModifiche read it.
		/// </summary>
		private bool bEditMode = false;
		public frm_AssociaUtenti()
		{
			// The controls must exist before texts and data are set on them. LoadCombo must run
			// before LoadGriglia, because the grid reads cmbArcProc.SelectedValue to choose the
			// type of the operator column.
			InitializeComponent();
			InitializeDesignComponent();
			LoadCombo();
			LoadGriglia();
		}
		public void InitializeDesignComponent()
		{
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
			try
			{
				// Caption, menu item and label texts come from GetMsg lookups and replace the
				// designer's literal texts.
				this.Text = GetMsg("E58B6A40-823D-4EDD-AF72-2EA094A3AFA6");				this.btnImportUtenti.Text = GetMsg("117F2EBC-3389-4078-84E5-4901EC0CDD6B");				this.radLabel1.Text = GetMsg("98B6B035-9066-4971-9873-7E63D2F148E9");
				// Returning inside the try still runs the finally block, so the wait cursor is
				// always restored.
				return;
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
			}
			finally
			{
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
			}
			return;
		}
		private void LoadCombo()
		{
			try
			{
				cmbArcProc.Width = 200;
				cmbArcProc.DisplayMember = "AziendaBusiness";
				// Display and value use the same field, so SelectedValue is the text that
				// LoadGriglia and GetOperat pass to ClsOperat.GetAllCollection.
				cmbArcProc.ValueMember = "AziendaBusiness";
				ClsBusConnessioni objBusConnessioni = new ClsBusConnessioni();
				this.cmbArcProc.DataSource = objBusConnessioni.GetAllCollection(true);
				// When this setting is false, an extra entry with an empty value is appended.
				// Choosing it makes LoadGriglia build a plain text column instead of an operator
				// combo.
				if (ClsParametri.GetValidazioneUtentiBusiness() == false)
				{
					RadListDataItem itmNessunaConnessione = new RadListDataItem("Nessun Database ArcProc", "");
					cmbArcProc.Items.Add(itmNessunaConnessione);
				}
				this.cmbArcProc.DropDownListElement.Focus();
				return;
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadCombo");
			}
			finally
			{
			}
			return;
		}
		private void LoadGriglia()
		{
			// LoadGriglia runs on every reload, so the columns that a previous call bound or added
			// are removed before rebinding, and each column name exists once.
			bEditMode = false;
			grdBusUtenti.DataSource = null;
			grdBusUtenti.Columns.Remove("UtenteBed");
			grdBusUtenti.Columns.Remove("UtenteBusiness");
			try
			{
				grdBusUtenti.DataSource = null;
				grdBusUtenti.Columns.Remove("UtenteBedCmb");
				grdBusUtenti.Columns.Remove("UtenteBusinessCmb");
				ClsBusUtenti objBusUtenti = new ClsBusUtenti();
				// The code below indexes the bound columns by name, so the collection's items must
				// expose UtenteBed and UtenteBusiness.
				grdBusUtenti.DataSource = objBusUtenti.GetAllCollection();
				grdBusUtenti.Columns["UtenteBed"].HeaderText = "Utenti Business File";
				grdBusUtenti.Columns["UtenteBusiness"].HeaderText = "Utenti Gestionale";
				// Imposto la colonna "UtenteBedCmb"
				ClsUtenti objUtenti = new ClsUtenti();
				// UtenteBedCmb is not a field of the bound data, so its cells are filled by the
				// loop below and not by binding.
				GridViewComboBoxColumn gvComboBedUtenti = new GridViewComboBoxColumn();
				gvComboBedUtenti.DataSource = objUtenti.GetUtenti();
				gvComboBedUtenti.HeaderText = "Utenti Business File";
				gvComboBedUtenti.FieldName = "UtenteBedCmb"; // Utenti Business File
				gvComboBedUtenti.DisplayMember = "Login";
				grdBusUtenti.Columns.Add(gvComboBedUtenti);

				// Copies each stored login into the editable column. The hidden original keeps the
				// stored value so it can be compared at save time.
				for (int i = 0; i < grdBusUtenti.Rows.Count; i++)
				{
					grdBusUtenti.Rows[i].Cells["UtenteBedCmb"].Value = grdBusUtenti.Rows[i].Cells["UtenteBed"].Value;
				}
				// Imposto la colonna indice posizione colonna
				grdBusUtenti.Columns.Move(grdBusUtenti.Columns["UtenteBedCmb"].Index, grdBusUtenti.Columns["UtenteBed"].Index);
				// The column is hidden but not removed, because ValorizzaByRecordGriglia(row,
				// true) still reads it.
				grdBusUtenti.Columns["UtenteBed"].IsVisible = false;
				// Imposto la colonna "UtenteBusinessCmb"
				if (Convert.ToString(this.cmbArcProc.SelectedValue) != string.Empty && this.cmbArcProc.SelectedValue != null)
				{
					// Convert.ToString returns an empty string for null, so the first test already
					// rejects both a missing value and the empty entry.
					ClsOperat objOperatori = new ClsOperat();
					GridViewComboBoxColumn gvComboBusinessUtenti = new GridViewComboBoxColumn();
					gvComboBusinessUtenti.HeaderText = "Utenti Gestionale";
					gvComboBusinessUtenti.FieldName = "UtenteBusinessCmb";// Utenti Gestionale
					gvComboBusinessUtenti.DisplayMember = "OpNome";
					gvComboBusinessUtenti.DataSource = objOperatori.GetAllCollection(this.cmbArcProc.SelectedValue.ToString());
					grdBusUtenti.Columns.Add(gvComboBusinessUtenti);
				}
				else
				{
					// With no database selected there are no operators to list, so the column
					// takes free text.
					GridViewTextBoxColumn gvComboBusinessUtenti = new GridViewTextBoxColumn();
					gvComboBusinessUtenti.HeaderText = "Utenti Gestionale";
					gvComboBusinessUtenti.FieldName = "UtenteBusinessCmb";// Utenti Gestionale
					grdBusUtenti.Columns.Add(gvComboBusinessUtenti);
				}

				for (int i = 0; i < grdBusUtenti.Rows.Count; i++)
				{
					// Same copy as for UtenteBedCmb: the visible cell starts equal to the stored
					// operator.
					grdBusUtenti.Rows[i].Cells["UtenteBusinessCmb"].Value = grdBusUtenti.Rows[i].Cells["UtenteBusiness"].Value;
				}
				// Imposto la colonna indice posizione colonna
				grdBusUtenti.Columns.Move(grdBusUtenti.Columns["UtenteBusinessCmb"].Index, grdBusUtenti.Columns["UtenteBusiness"].Index);
				grdBusUtenti.Columns["UtenteBusiness"].IsVisible = false;
				ImpostazioniGriglia();
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadGriglia");
			}
			finally
			{
			}
		}
		public void ImpostazioniGriglia()
		{
			try
			{
				ClsUtilityTelerik.ImpostaLarghezza(this.grdBusUtenti);
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostazioniGriglia");
			}
			return;
		}
		/// <summary>
		/// Rejects a value that another row already has in the same column. The comparison ignores
		/// case and surrounding blanks, so "Rossi " typed while another row holds "rossi" shows
		/// ValoreGiaPresente and cancels the change. The current row is skipped, so re-entering its
		/// own value passes.
		/// </summary>
		private void grdBusUtenti_CellValidating(object sender, CellValidatingEventArgs e)
		{
			try
			{
				if (e.OldValue != e.Value)
				{
					for (int i = 0; i < this.grdBusUtenti.Rows.Count; i++)
					{
						if (this.grdBusUtenti.CurrentRow != this.grdBusUtenti.Rows[i])
						{
							if (Convert.ToString(this.grdBusUtenti.Rows[i].Cells[this.grdBusUtenti.CurrentColumn.FieldName.ToString()].Value).Trim().ToLower() == Convert.ToString(e.Value).Trim().ToLower())
							{
								ClsException.GestException(enumErrore.ValoreGiaPresente, enumErrorType.ERRORE);
								e.Cancel = true;
								return;
							}
						}
					}
					// Reached only when the value changed and no other row holds it.
					bEditMode = true;
				}
			}
			catch (Exception ex)
			{
			}
			return;
		}
		/// <summary>
		/// Before each editor opens, the combo's list is rebuilt without the values used in other
		/// rows. The type-name test skips the operator column when it is a plain text column.
		/// </summary>
		private void grdBusUtenti_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
		{		
			// Imposto la lista degli utenti
			if (grdBusUtenti.CurrentColumn.Name == "UtenteBedCmb")
			{
				((GridViewComboBoxColumn)e.Column).DataSource = GetUtenti();
			}
			// Imposto la lista degli operatori
			if (grdBusUtenti.CurrentColumn.Name == "UtenteBusinessCmb" && grdBusUtenti.Columns["UtenteBusinessCmb"].GetType().Name == "GridViewComboBoxColumn")
			{
				((GridViewComboBoxColumn)e.Column).DataSource = GetOperat();
			}
			return;
		}
		/// <summary>
		/// Fetches the operators of the selected database, then, for each other row, removes the
		/// first operator whose trimmed, lower-case OpNome equals that row's UtenteBusinessCmb.
		/// Example: rows "Bianchi" and the current row → the list has everything except Bianchi,
		/// and the current row's own value stays selectable. Returns null with no database
		/// selected.
		/// </summary>
		private ClsOperat.OPERAT_Collection GetOperat ()
		{
			if (Convert.ToString(this.cmbArcProc.SelectedValue) != string.Empty && this.cmbArcProc.SelectedValue != null)
			{
				// Elenco degli operatori dove escludo quelli già scelti
				ClsOperat.OPERAT_Collection Operatori = new ClsOperat().GetAllCollection(this.cmbArcProc.SelectedValue.ToString());
				for (int r = 0; r < this.grdBusUtenti.Rows.Count; r++)
				{
					if (this.grdBusUtenti.CurrentRow != this.grdBusUtenti.Rows[r])
					{
						string CmbUtenteBusiness = Convert.ToString(this.grdBusUtenti.Rows[r].Cells["UtenteBusinessCmb"].Value).Trim().ToLower();
						foreach (ClsOperat objOper in Operatori)
						{
							if (objOper.OpNome.Trim().ToLower() == CmbUtenteBusiness)
							{
								// The break right after Remove stops the foreach, so the
								// collection is not enumerated again after being changed.
								Operatori.Remove(objOper);
								break;
							}
						}
					}
				}
				return Operatori;
			}
			return null;
		}
		/// <summary>
		/// Same filtering as GetOperat, applied to logins and the UtenteBedCmb column. It does not
		/// depend on the selected database.
		/// </summary>
		private System.Collections.Generic.List<ClsUtenti> GetUtenti ()
		{
			// Elenco degli utenti dove escludo quelli già scelti
			System.Collections.Generic.List<ClsUtenti> Utenti = new ClsUtenti().GetUtenti();
			for (int r = 0; r < this.grdBusUtenti.Rows.Count; r++)
			{
				if (this.grdBusUtenti.CurrentRow != this.grdBusUtenti.Rows[r])
				{
					string CmbUtenteBed = Convert.ToString(this.grdBusUtenti.Rows[r].Cells["UtenteBedCmb"].Value).Trim().ToLower();
					foreach (ClsUtenti objUtenti in Utenti)
					{
						if (objUtenti.Login.Trim().ToLower() == CmbUtenteBed)
						{
							Utenti.Remove(objUtenti);
							break;
						}
					}
				}
			}
			return Utenti;
		}
		private void cmbArcProc_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			// Answering No keeps the grid and its unsaved edits. Any other answer reloads and
			// discards them.
			if (bEditMode == true)
			{
				if (ClsMessaggioCustom.show(enumErrore.DatiPresenteNonSalvati, Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.No)
				{
					return;
				}
			}
			LoadGriglia();
			return;
		}
		private void btnEsci_Click(object sender, EventArgs e)
		{
			this.Close();
			return;
		}
		/// <summary>
		/// Closes the form only if Salva reports success.
		/// </summary>
		private void btnSalvaEsci_Click(object sender, EventArgs e)
		{
			if (Salva())
			{
				this.Close();
			}
			return;
		}
		private void btnEliminaRiga_Click(object sender, EventArgs e)
		{
			EliminaRigheSelezionate();
			return;
		}
		private void btnRipristina_Click(object sender, EventArgs e)
		{
			AnnullaModifiche();
			return;
		}
		private void btnSalvaRiga_Click(object sender, EventArgs e)
		{
			Salva();
			return;
		}
		private void btnNuovaRiga_Click(object sender, EventArgs e)
		{
			try
			{
				// New rows are added at the bottom (AddNewRowPosition), so moving to the last row
				// reaches the new-row line, and its first cell opens for typing.
				ClsWinFormGriglie.MoveCursorToLastRow(grdBusUtenti);
				this.grdBusUtenti.CurrentRow.Cells[0].BeginEdit();
			}
			catch(Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnNuovaRiga_Click");
			}
			return;
		}
		/// <summary>
		/// Does nothing unless an edit is pending. Otherwise it cancels the open editor, reloads
		/// from storage and moves the selection back one row.
		/// </summary>
		public void AnnullaModifiche()
		{
			try
			{
				// Annullo Modifica solo se siamo in una modifica
				if (bEditMode == true)
				{					
					bEditMode = false;
					this.grdBusUtenti.CancelEdit();
					LoadGriglia();
					this.grdBusUtenti.GridNavigator.SelectPreviousRow(1);
				}
			}
			catch (Exception exc)  
			{
				{
					ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "AnnullaModifiche");
				}
			}
			return;
		}
		/// <summary>
		/// With no rows selected nothing happens. Each selected row is rebuilt from its hidden
		/// original values, so the stored pair is deleted even if its visible cells were edited.
		/// </summary>
		public void EliminaRigheSelezionate()
		{
			try
			{
				// Controllo se ci sono righe selezionate
				GridViewSelectedRowsCollection righeSel = this.grdBusUtenti.SelectedRows;
				int NumRighe = righeSel.Count;
				string msg = "Sei sicuro di voler eliminare le " + Convert.ToString(NumRighe) + " righe selezionate? ";
				if (NumRighe > 0)
				{
					if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.OperazioneNonIdempotente, msg) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.OK)
					{
						foreach (GridViewRowInfo row in righeSel)
						{
							ClsBusUtenti objBusUtenti = ValorizzaByRecordGriglia(row, true);
							if (objBusUtenti != null)
							{
								objBusUtenti.Delete();
							}
						}
						// A single reload after all deletions.
						LoadGriglia();
					}
				}
			}
			catch (Exception exc)
			{
				{
					ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "EliminaRigheSelezionate");
				}
			}
		}
		/// <summary>
		/// When boriginale is true it reads the hidden stored columns; when false, the editable
		/// combo columns. Null cells become empty strings. After an exception the partly filled
		/// object is still returned.
		/// </summary>
		private ClsBusUtenti ValorizzaByRecordGriglia(GridViewRowInfo riga, bool boriginale)
		{
			ClsBusUtenti objBusUtenti = new ClsBusUtenti();
			try
			{
				objBusUtenti.UtenteBed = string.Empty;
				objBusUtenti.UtenteBusiness = string.Empty;
				if (boriginale)
				{
					if (riga.Cells["UtenteBed"].Value != null)
					{
						objBusUtenti.UtenteBed = riga.Cells["UtenteBed"].Value.ToString();
					}
					if (riga.Cells["UtenteBusiness"].Value != null)
					{
						objBusUtenti.UtenteBusiness = riga.Cells["UtenteBusiness"].Value.ToString();
					}
				}
				else
				{
					if (riga.Cells["UtenteBedCmb"].Value != null)
					{
						objBusUtenti.UtenteBed = riga.Cells["UtenteBedCmb"].Value.ToString();
					}
					if (riga.Cells["UtenteBusinessCmb"].Value != null)
					{
						objBusUtenti.UtenteBusiness = riga.Cells["UtenteBusinessCmb"].Value.ToString();
					}
				}
				return objBusUtenti;
			}
			catch (Exception exc)
			{
				{
					ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "ValorizzaByRecordGriglia");
					return objBusUtenti;
				}
			}
		}
		/// <summary>
		/// EndEdit first commits the value in an open editor so the loop reads it. Rows that
		/// AggiornaBusUtente reports unchanged are skipped; new rows are inserted; changed rows
		/// have their stored pair deleted and the edited pair inserted, each only if ValidaDati
		/// passes. An exception returns false and skips the reload, while rows already written stay
		/// written.
		/// </summary>
		public bool Salva()
		{
			bool risultato = false;
			try
			{
				this.grdBusUtenti.EditorManager.EndEdit();
				foreach (GridViewRowInfo row in this.grdBusUtenti.Rows)
				{
					ClsBusUtenti objBusUtenti = new ClsBusUtenti();
					ClsBusUtenti objBusUtentiNew = ValorizzaByRecordGriglia(row, false); // Fa riferimento ai campi della combo
					bool isNew = false;
					if (AggiornaBusUtente(row, objBusUtentiNew, out isNew, out objBusUtenti) == true)
					{
						if (isNew)
						{
							if (objBusUtentiNew.ValidaDati())
							{
								objBusUtentiNew.Insert();
							}
						}
						else
						{
							// Controllo se effettivamente non esiste già la riga che sto inserendo
							if (objBusUtentiNew.ValidaDati())
							{
								objBusUtenti.Delete();
								objBusUtentiNew.Insert();
							}
						}
					}
				}
				bEditMode = false;
				LoadGriglia();
				risultato = true;
			}
			catch (Exception exc)
			{
				{
					ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "Salva");
				}
			}
			return risultato;		
		}
		/// <summary>
		/// Both original values empty marks a new row. Otherwise any difference counts as a change:
		/// original ("mario","OP1") against edited ("mario","OP2") gives true with isNew false, and
		/// identical values give false. Comparison is exact, so case changes count. An exception
		/// returns false.
		/// </summary>
		private bool AggiornaBusUtente(GridViewRowInfo riga, ClsBusUtenti utenteModifica, out bool isNew, out ClsBusUtenti utenteOriginale)
		{
			bool result = false;
			isNew = false;
			utenteOriginale = new ClsBusUtenti();
			try
			{
				utenteOriginale = ValorizzaByRecordGriglia(riga, true);
				if (utenteOriginale.UtenteBed == string.Empty && utenteOriginale.UtenteBusiness == string.Empty)
				{
					isNew = true;
					result = true;
				}
				else if (((utenteOriginale.UtenteBed != utenteModifica.UtenteBed)) || ((utenteOriginale.UtenteBusiness != utenteModifica.UtenteBusiness)))
				{
					result = true;
				}
				return result;
			}
			catch (Exception exc)
			{
				{
					ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "AggiornaBusUtente");
					return false;
				}
			}
		}
		private void radMIImportUtenti_Click(object sender, EventArgs e)
		{

			return;
		}
		/// <summary>
		/// Needs a selected database. A selection dialog returns a login; if it is non-empty,
		/// ClsOperat.ImportUtenti runs for that database and login, and an information or error
		/// message reports the outcome.
		/// </summary>
		private void ImportUtenti()
		{
			try
			{
				if (this.cmbArcProc.SelectedValue != null)
				{
					Frm_Seleziona fUtenti = new Frm_Seleziona();
					fUtenti.SetProvenienza(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaFormSeleziona.Utenti);
					string csLogin = string.Empty;	
					fUtenti.StartPosition = FormStartPosition.CenterScreen;
					fUtenti.ShowDialog();
					csLogin = fUtenti.GetUtente();
					if (csLogin != string.Empty && csLogin != null)
					{
						ClsUtenti objUtenti = new ClsUtenti();
						// Recupero gli operatori in Arc Proc e cerco di vedere tra questi qual è la corrispondenza
						ClsOperat objOperatori = new ClsOperat();
						string ConsAz = this.cmbArcProc.SelectedValue.ToString();
						if (objOperatori.ImportUtenti(ConsAz, csLogin))
						{
							ClsException.GestException(enumErrore.DatiInseriti, enumErrorType.INFORMAZIONE);
							return;
						}
						ClsException.GestException(enumErrore.ImpossibileImportareUtenti, enumErrorType.ERRORE);
						return;
					}
					fUtenti.Dispose();
				}
			}
			catch (Exception exc)
			{
				{
					ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "ImportUtenti");
				}
			}
			return;
		}
		private void btnImportUtenti_Click(object sender, EventArgs e)
		{
			// The grid is reloaded whatever the import's outcome, which also clears bEditMode and
			// any unsaved edits.
			ImportUtenti();
			LoadGriglia();
			return;
		}
	}
}

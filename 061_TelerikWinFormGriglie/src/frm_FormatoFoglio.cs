using System;
using System.Windows.Forms;
using Telerik.WinControls.Layouts;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie {
	/// <summary>
	/// Classe di gestione dei formati foglio
	/// </summary>
	public partial class frm_FormatoFoglio : VELTADEX_RadForm {
		public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Costruttore
        /// </summary>
        public frm_FormatoFoglio()
        {
            try
            {
                // The order matters: controls must exist before the title is set and the grid is
                // bound. The cursor can move to the last row only after data is loaded.
                InitializeComponent();
                InitializeDesignComponent();
                ReloadGrid(this.grdFormatoFogli);
                ClsWinFormGriglie.MoveCursorToLastRow(this.grdFormatoFogli);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }

		/// <summary>
		/// Imposta il titolo localizzato del form
		/// </summary>
		public void InitializeDesignComponent() {
			// The finally block restores the cursor even when the title lookup fails.
			Cursor.Current = Cursors.WaitCursor;
			try {
				#region !!! INTERVENTO EFFETTUATO A MANO IN QUANTO IL TRASLATORE AUTOMATICO NON VALORIZZA LA PROPRIETA '.Text' !!!
				// The title is a localized message looked up by key and replaces the designer's
				// fixed text.
				this.Text = this.GetMsg("7E17DAAD-1784-44E2-96FB-8CBA48C26532");
				#endregion
			}
			catch (Exception ex) {
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
			}
			finally {
				Cursor.Current = Cursors.Default;
			}
		}
        /// <summary>
        /// Metodo da eseguire alla chiusura del form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frm_FormatoFoglio_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Uses the same login and key that Load reads, so the size is remembered per user.
                rec.SetRecent(ClsFramework.Login, "FORM_FORMATO_FOGLI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Metodo da eseguire all'apertura del form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frm_FormatoFoglio_Load(object sender, EventArgs e)
        {
            try
            {
                int w, h;
                // Size is restored only when a stored size exists for this login; otherwise the
                // designer size stays. The window is centred after resizing so it centres at the
                // new size.
                bool result = rec.GetRecent(ClsFramework.Login, "FORM_FORMATO_FOGLI", out w, out h);
                if (result)
                {
                    this.Width = w;
                    this.Height = h;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Permette di salvare la situazione corrente e chiudere il form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // The window closes only after a successful save, so a failed save keeps the edits
                // on screen.
                if (Salva())
                {
                    ReloadGrid(grdFormatoFogli);
                   
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }

       

        /// <summary>
        /// Permette di spostare il focus sulla prima riga vuota e di iniziare ad editare
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnNuovaRiga_Click(object sender, EventArgs e) {
			try {
                // The new row sits at the bottom of the grid, so the last row is where a new entry
                // starts. Editing begins on its first cell.
                ClsWinFormGriglie.MoveCursorToLastRow(grdFormatoFogli);
				grdFormatoFogli.CurrentRow.Cells[0].BeginEdit();
			}
			catch (Exception ex) {
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
			}
		}

        /// <summary>
        /// Metodo da eseguire al click sul pulsante salva
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // Saving works by moving off the current row. Leaving a modified row raises
                // RowValidating, which validates and then inserts or updates it.
                ClsWinFormGriglie.MoveCursorToNextRow(grdFormatoFogli);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Metodo da eseguire al click sul pulsante ripristina
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                AnnullaModifiche(grdFormatoFogli);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Metodo da eseguire al click sul pulsante elimina riga
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // With nothing selected, nothing is deleted and the grid is not reloaded.
                if (grdFormatoFogli.SelectedRows.Count > 0)
                {
                    EliminaRigheSelezionate(grdFormatoFogli);
                    ReloadGrid(grdFormatoFogli);
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Metodo da eseguire al click sul pulsante chiudi
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Permette di validare tutte le righe della grid e salvarle sul database
        /// </summary>
        /// <returns>True se il salvataggio è avvenuto con successo</returns>
        private bool Salva()
        {
            bool result = false;
            try
            {
                grdFormatoFogli.EndEdit();
                foreach (GridViewRowInfo rowInfo in grdFormatoFogli.Rows)
                {
                    // Only rows modified in the grid are updated. A row that fails conversion yields null,
                    // the Update call then throws, and the catch makes Salva return false.
                    if (rowInfo.IsModified)
                    {
                        ValorizzaByRecordGriglia(rowInfo).Update();
                    }                    
                }
                ReloadGrid(grdFormatoFogli);
                result = true;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Ricarica la grid e la valorizza
        /// </summary>
        /// <param name="grid">grid da ricaricare</param>
        public void ReloadGrid(RadGridView grid)
        {
            // Binding must come first, because the width settings look up columns by name that the
            // binding creates. If binding fails, the width lookup also fails and is reported
            // separately.
            ValorizzaDataSource(grid);
            ImpostazioniGrigliaFormatoFogli(grid);
        }

        /// <summary>
        /// Valorizza la datasource della grid
        /// </summary>
        /// <param name="grid">grid di cui valorizzare la datasource</param>
        public void ValorizzaDataSource(RadGridView grid)
        {
            try {
                ClsFormatoFogli FormatoFogli = new ClsFormatoFogli();
                ClsFormatoFogli.FormatiFogli_Collection formatiFogli = new ClsFormatoFogli.FormatiFogli_Collection();
                formatiFogli = FormatoFogli.GetAllCollection();
                grid.DataSource = formatiFogli;                
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Permette di impostare le proprietà di visualizzazione della griglia formati foglio
        /// </summary>
        /// <param name="grid">grid di cui impostare le proprietà</param>
        public void ImpostazioniGrigliaFormatoFogli(RadGridView grid)
        {
            try
            {                
                // These names must match the bound properties. A missing column throws and skips
                // the widths after it.
                grid.Columns["Descrizione"].Width = 150;
                grid.Columns["Top_mm"].Width = 80;
                grid.Columns["Left_mm"].Width = 80;
                grid.Columns["Height_mm"].Width = 80;
                grid.Columns["Width_mm"].Width = 80;
                grid.Columns["ValoreCapabilityTwain"].Width = 150;                
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Permette di annullare le modifiche apportate alla riga corrente se la grid è in edit mode
        /// </summary>
        /// <param name="grid">grid sulla quale annullare le modifiche</param>
        public void AnnullaModifiche(RadGridView grid)
        {
            try
            {
                if (grid.IsInEditMode)
                {
                    // Reloading from the database discards the cancelled values. The flag stops
                    // the validation raised by this reload from saving the row.
                    grid.CancelEdit();
                    // aggiunto per annullamento sul grid
                    bAnnullaModifiche = true;
                    ReloadGrid(grid);
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Permette di eliminare le righe selezionate nella griglia
        /// </summary>
        /// <param name="grid"></param>
        public void EliminaRigheSelezionate(RadGridView grid)
        {
            try
            {
                // Each selected row is rebuilt from its cells before Delete. A failure stops the
                // loop at that row, and rows already deleted stay deleted.
                foreach (GridViewRowInfo gridViewRowInfo in grid.SelectedRows)
                {
                    ValorizzaByRecordGriglia(gridViewRowInfo).Delete();

                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Ritorna un elemento di tipo ClsFormatoFogli con i valori passati nella riga
        /// </summary>
        /// <param name="riga">La riga a partire dalla quale valorizzare gli elementi</param>
        /// <returns></returns>
        private ClsFormatoFogli ValorizzaByRecordGriglia(GridViewRowInfo riga)
        {
            // Callers must handle a null result, which means some cell could not be read or
            // converted.
            ClsFormatoFogli formatiFogli = null;
            try
            {
                formatiFogli = new ClsFormatoFogli();
                formatiFogli.Descrizione = riga.Cells["Descrizione"].Value.ToString();
                // Convert.ToDecimal gives 0 for a null cell and parses text with the current
                // culture: under Italian settings "12,5" becomes 12.5. A null Descrizione or
                // ValoreCapabilityTwain makes ToString throw, and the method then returns null.
                formatiFogli.Height_mm = Convert.ToDecimal(riga.Cells["Height_mm"].Value);
                formatiFogli.Left_mm = Convert.ToDecimal(riga.Cells["Left_mm"].Value);
                formatiFogli.ValoreCapabilityTwain = riga.Cells["ValoreCapabilityTwain"].Value.ToString();
                formatiFogli.Width_mm = Convert.ToDecimal(riga.Cells["Width_mm"].Value);
                formatiFogli.Top_mm = Convert.ToDecimal(riga.Cells["Top_mm"].Value);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                return null;
            }

            return formatiFogli;
        }

        /// <summary>
        /// Permette di validare i dati inseriti in una riga della griglia
        /// </summary>
        /// <param name="gridViewRowInfo">la riga di cui effettuare la validazione</param>
        /// <param name="erroreValidazione">out: il messaggio di errore da visualizzare</param>
        /// <returns>True se la validazione passa</returns>
        private bool ValidaDatiInsert(GridViewRowInfo gridViewRowInfo, out string erroreValidazione)
        {
            erroreValidazione = string.Empty;
            try
            {
                if (gridViewRowInfo.Cells["Descrizione"] != null)
                {
                    if (gridViewRowInfo.Cells["Descrizione"].ColumnInfo.Name == "Descrizione")
                    {
                        // Errors accumulate, each with a leading space; the result is true only
                        // when nothing was appended. A non-string cell value makes the cast throw,
                        // and the method returns false.
                        if (string.IsNullOrEmpty((string)gridViewRowInfo.Cells["Descrizione"].Value) || ((string)gridViewRowInfo.Cells["Descrizione"].Value).Trim() == string.Empty)
                        {
                            erroreValidazione += " Colonna Descrizione: E' obbligatorio inserire un valore.";
                        }
                        else if (new ClsFormatoFogli().GetByPK(gridViewRowInfo.Cells["Descrizione"].Value) != null)
                        {
                            erroreValidazione += " Colonna Descrizione: Il valore inserito crea una chiave duplicata.";
                        }
                    }  
                }                

                if (erroreValidazione.Equals(string.Empty))
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Metodo che verifica che un formato foglio sia presente su database
        /// </summary>
        /// <param name="formatoFogliCorrente">formato foglio da verificare nel db</param>
        /// <returns>true se il formato foglio è presente nel db</returns>
        private bool Esiste(ClsFormatoFogli formatoFogliCorrente)
        {
            try
            {
                // Reassigning the parameter replaces only the local reference; the caller's object
                // keeps the values read from the grid.
                formatoFogliCorrente = formatoFogliCorrente.GetByPK(formatoFogliCorrente.Descrizione);
                if (formatoFogliCorrente == null)
                    return false;
                else
                    return true;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Permette di chiudere una riga editata se il valore della colonna Descrizione è null o string.empty o solo spazi
        /// </summary>
        /// <param name="rigaCorrente"></param>
        /// <param name="strNomeColonna"> nome della colonna da riportare nel messaggio di errore</param>
        /// <param name="errore"></param>
        /// <returns></returns>
        private bool AnnullaIfInsertStringaVuota(GridViewRowInfo rigaCorrente, string strNomeColonna, out string errore)
        {
            errore = string.Empty;
            try
            {
                // Only the Descrizione cell is tested. strNomeColonna affects the message text
                // only. Returns true when the row must be kept from closing.
                if (string.IsNullOrEmpty((string)rigaCorrente.Cells["Descrizione"].Value) ||
                    ((string)rigaCorrente.Cells["Descrizione"].Value).Trim() == string.Empty)
                {
                    errore = " " +
                             "Colonna " + strNomeColonna + ": " +
                             "E' obbligatorio inserire un valore.";
                    rigaCorrente.ErrorText += errore;
                    return true;
                }
                else
                {
                    rigaCorrente.ErrorText += string.Empty;
                    return false;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                return false;
            }
        }
        private void grdFormatoFogli_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            try
            {
                // Descrizione is the key used by Esiste and GetByPK, so it is editable only on the
                // new row. On existing rows it is locked so a row cannot be re-keyed.
                if (e.CurrentRow is GridViewNewRowInfo)
                {
                    if (e.CurrentRow.Cells["Descrizione"] != null)
                    {
                        e.CurrentRow.Cells["Descrizione"].ReadOnly = false;
                    }
                }
                else
                {
                    e.CurrentRow.Cells["Descrizione"].ReadOnly = true;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Errore in nuova riga:" + Environment.NewLine + ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Permette di validare una riga
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grdFormatoFogli_RowValidating(object sender, RowValidatingEventArgs e)
        {
            try
            {
                // azzero i messaggi di errore precedenti
                e.Row.ErrorText = string.Empty;

                // The flag set by AnnullaModifiche skips exactly one validation: the next
                // RowValidating clears it and returns without checking or saving. If no validation
                // follows the cancel, the flag stays set and the next real validation is skipped
                // instead.
                if (bAnnullaModifiche)
                {
                    bAnnullaModifiche = false;
                    return;
                }
                // controllo che ci siano delle modifiche alla riga corrente prima 
                // fare le validazioni
                if (e.Row.IsModified)
                {
                    string outErrore = string.Empty;
                    // An empty or whitespace-only Descrizione, such as "   ", cancels leaving the
                    // row and shows the message.
                    bool bAnnullare = AnnullaIfInsertStringaVuota(e.Row, "Descrizione", out outErrore);
                    e.Row.ErrorText = outErrore;
                    if (!e.Row.ErrorText.Equals(string.Empty))
                    {
                        e.Cancel = bAnnullare;
                        e.Row.ErrorText = outErrore;
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(outErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    }

                    // ValoreCapabilityTwain is checked only after Descrizione passes, so at most
                    // one of the two messages appears at a time.
                    if (e.Row.ErrorText.Equals(string.Empty))
                    {
                        if (string.IsNullOrEmpty((string)e.Row.Cells["ValoreCapabilityTwain"].Value) ||
                            ((string)e.Row.Cells["ValoreCapabilityTwain"].Value).Trim() == string.Empty)
                        {
                            e.Cancel = true;
                            e.Row.ErrorText = e.Row.ErrorText + " " +
                                                "Colonna ValoreCapabilityTwain: " +
                                                "E' obbligatorio inserire un valore.";

                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.VALORE_NON_INSERITO, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                        }
                        else
                        {
                            e.Row.ErrorText += string.Empty;
                        }
                    }

                    // se la prima stringa va OK allora procedo
                    if (e.Row.ErrorText.Equals(string.Empty))
                        if (e.Row.IsModified)
                            if (e.Row is GridViewNewRowInfo)
                            {
                                // Only for a new row: a Descrizione already in the database
                                // cancels the row change, so it cannot silently overwrite the
                                // existing record through the update below.
                                formatoFogliCorrente = ValorizzaByRecordGriglia(e.Row);
                                if (formatoFogliCorrente != null)
                                {
                                    //verifico che non esista già
                                    if (this.Esiste(formatoFogliCorrente))
                                    {
                                        e.Cancel = true;
                                        e.Row.ErrorText += " Record esistente";
                                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.RECORD_ESISTENTE, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                                    }
                                    else
                                    {
                                        e.Row.ErrorText += string.Empty;
                                    }
                                }
                            }

                    // se la seconda stringa va OK allora procedo
                    if (e.Row.ErrorText.Equals(string.Empty))
                    {
                        // Persisting happens here, during validation, so leaving a valid modified
                        // row writes it at once. Rows are matched by Descrizione: a match is
                        // updated, otherwise the row is inserted. The field is cleared afterwards
                        // so no later call reuses the object.
                        e.Row.ErrorText = string.Empty;
                        formatoFogliCorrente = ValorizzaByRecordGriglia(e.Row);

                        if (formatoFogliCorrente != null)
                        {
                            if (Esiste(formatoFogliCorrente))
                            {
                                formatoFogliCorrente.Update();
                                formatoFogliCorrente = null;
                            }
                            else
                            {
                                formatoFogliCorrente.Insert();
                                formatoFogliCorrente = null;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
        }
	}
}

/*
 * Lets the user pick a base table and a business object, then map each field of that table to a
 * field of the object in the grid, and save the mapping. On Load both dropdowns are filled while
 * bCaricaAutomaticamenteOggetti is true, which mutes their change handlers. LoadTabBase then
 * selects the object stored in the table header, fills the combo column's choices and binds the
 * grid. Editing a cell sets bModified. Switching table or closing the form with unsaved edits asks
 * first, and Salva validates, asks for a password, then writes the header and every field row.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.GestoreFramework;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities.Utility;
using TelerikWinFormGriglie;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frm_TabelleBaseOggetti : VELTADEX_RadForm
    {
        /// <summary>
        /// Restores and stores the window width and height for the current login under the key
        /// "FORM_LEGAME_TABBASE_OGGETTO_BUS".
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        const string NomeClasse = "frm_TabelleBaseOggetti";
        /// <summary>
        /// True while dropdowns are filled by code. It skips the table reload, the unsaved-changes
        /// prompt and the clearing of mappings that a user-driven selection change would trigger.
        /// </summary>
        private bool bCaricaAutomaticamenteOggetti = false;
        /// <summary>
        /// Set by a finished cell edit or a user change of object, and cleared by LoadGrid and by a
        /// successful Salva. It decides whether switching table or closing asks to save.
        /// </summary>
        private bool bModified = false;

        #region Metodi
        public frm_TabelleBaseOggetti()
        {
            try
            {
                InitializeComponent();

                // Runs after InitializeComponent because it overwrites the designer's texts with
                // the messages returned by GetMsg.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Text = GetMsg("99B4D293-8B3C-43C4-A8E6-4D78D3EBCA72");
                lblCodice.Text = GetMsg("453E94EE-46C8-4C75-A579-5A66C3BDCBB1");
                radLabel1.Text = GetMsg("D10D349F-682E-4BB9-9C9E-3F8D27F96FD2");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // The default cursor comes back in finally, so a failure while loading texts does
                // not leave the wait cursor showing.
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        private void frm_TabelleBaseOggetti_Load(object sender, EventArgs e)
        {
            try
            {
                // Set before binding, because assigning a DataSource can raise the selection
                // events. With the flag on, those events neither reload nor blank the mappings,
                // and LoadTabBase is called once explicitly below.
                bCaricaAutomaticamenteOggetti = true;
                CaricaTabelleDiBase();
                CaricaOggetti();   
                // SelectedValue is null when the base-table list is empty; the grid then stays
                // unbound.
                if(ddlTabellaBase.SelectedValue != null)
                {
                    LoadTabBase();
                }
                bCaricaAutomaticamenteOggetti = false;

                int iWidth, iHeight;


                // GetRecent returns true only when a size was stored earlier; that size is applied
                // and the form is recentred.
                if (rec.GetRecent(ClsFramework.Login, "FORM_LEGAME_TABBASE_OGGETTO_BUS", out iWidth, out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_TabelleBaseOggetti_Load");
            }
        }

        private void ddlTabellaBase_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                // During Load this is skipped, since Load calls LoadTabBase itself after both
                // lists are filled.
                if (!bCaricaAutomaticamenteOggetti)
                {
                    LoadTabBase();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlTabellaBase_SelectedIndexChanged");
            }
        }

        /// <summary>
        /// Reloads everything for the selected table: the object from its header, the combo choices
        /// and the grid rows. Any unsaved edits are discarded, because LoadGrid binds freshly read
        /// rows and clears bModified.
        /// </summary>
        private void LoadTabBase()
        {
            int codice = 0;
            // A selected value that does not parse as an int leaves the form as it was.
            if(Int32.TryParse(ddlTabellaBase.SelectedValue.ToString(), out codice))
            {
                TestaTabellaBase tbTestaTabellaBase = TestaTabellaBase.GetByPk(codice);
                // A header with no object code leaves ddlOggetto and the combo column's choices
                // unchanged; the grid is still reloaded below.
                if (tbTestaTabellaBase != null && tbTestaTabellaBase.CodiceOggettoBus != null && !string.IsNullOrEmpty(tbTestaTabellaBase.CodiceOggettoBus))
                {
                    // When the flag is off, this can raise ddlOggetto_SelectedValueChanged, which
                    // blanks the mappings of the collection currently bound. LoadGrid then
                    // replaces that collection.
                    ddlOggetto.SelectedValue = tbTestaTabellaBase.CodiceOggettoBus;
                    LoadComboCampi();
                }

                LoadGrid();
            }
            
        }

        private void frm_TabelleBaseOggetti_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_LEGAME_TABBASE_OGGETTO_BUS", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_TabelleBaseOggetti_FormClosed");
            }
        }
 
        private void tlbAnnullaModifiche_Click(object sender, EventArgs e)
        {
            try
            {                    
                // Reverting means rereading the selected table from the store, so every unsaved
                // mapping is lost.
                LoadTabBase();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "tlbAnnullaModifiche_Click");
            }
        }

        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {

            // The form closes only when Salva reports success.
            if (Salva(ddlTabellaBase.SelectedValue.ToString()))
            {
                Close();
            }


        }

        private void tlbSalva_Click(object sender, EventArgs e)
        {
            if(Salva(ddlTabellaBase.SelectedValue.ToString()))
            {
                // The confirmation appears only on success; each failure is already reported
                // inside Salva.
                ClsException.GestException(enumErrore.ERR_SALVATAGGIO_TABELLA, enumErrorType.INFORMAZIONE);
            }
        }

        /// <summary>
        /// Returns true only when every write completed. Callers use a false result to cancel
        /// closing or switching table.
        /// </summary>
        private bool Salva(string codTabBaseSelectedValue)
        {
            try
            {
                radMenu.Focus();

                ClsCampiTabella_Collection collection = (ClsCampiTabella_Collection)dcGrid.DataSource;

                int codice = 0;
                // If the code does not parse, validation, the password and the header update are
                // skipped, but the field rows below are still written.
                if (Int32.TryParse(codTabBaseSelectedValue, out codice))
                {
                    string errore = string.Empty;
                    // On failure ValidaAssociazioneOggetto fills errore, which is shown; nothing
                    // is written.
                    if (!collection.ValidaAssociazioneOggetto(codice, ddlOggetto.SelectedValue.ToString(), ref errore))
                    {
                        ClsException.GestException(errore, enumErrorType.ERRORE, "Salva");
                        return false;
                    }

                    Frm_RichiediPassword frmPassword = new Frm_RichiediPassword();
                    frmPassword.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.BT_OGGETTI);
                    frmPassword.ShowDialog();
                    // Cancelling the password dialog returns before any write; the dialog is
                    // disposed on both paths.
                    if (!frmPassword.GetProcedi())
                    {
                        frmPassword.Dispose();
                        return false;
                    }

                    //update testa
                    clsTabelle tbTestataTabellaBase = clsTabelle.GetByPKStatic(codice);
                    tbTestataTabellaBase.CodiceOggettoBus = ddlOggetto.SelectedValue.ToString();
                    tbTestataTabellaBase.Update();

                    frmPassword.Dispose();
                }

                foreach (ClsCampiTabella field in collection)
                {
                    //update campi (non si possono aggiungere/eliminare campi!!)                     
                    if (field.CampoOggettoBus == null)
                    {
                        // A field left without a mapping is stored as an empty string, the same
                        // value as the blank first entry of the combo.
                        field.CampoOggettoBus = "";
                    }

                    field.Update();
                }

                // Cleared so that a later close or table switch does not prompt again for edits
                // just saved.
                bModified = false;

                return true;
            }
            catch (Exception ex)
            {
                // Writes done before the exception stay stored; the false result makes the caller
                // cancel.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Salva");
                return false;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            try
            {
                Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnEsci_Click");
            }
        }

        private void CaricaTabelleDiBase()
        {
            try
            {
                ddlTabellaBase.DisplayMember = "Descrizione";
                ddlTabellaBase.ValueMember = "Codice";
                // The value member Codice is what LoadTabBase, LoadGrid and Salva parse as an int.
                ddlTabellaBase.DataSource = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CaricaTabelleDiBase");
            }
        }

        private void CaricaOggetti()
        {
            try
            {
                // The previous value is restored afterwards, so a call from Load, where the flag
                // is already true, keeps it true.
                bool bCaricaAutomaticamentePrecedente = bCaricaAutomaticamenteOggetti;
                bCaricaAutomaticamenteOggetti = true;

                ddlOggetto.DisplayMember = "Descrizione";
                ddlOggetto.ValueMember = "Codice";
                ddlOggetto.DataSource = ClsBusOggetti.GetAllVisibleForCombo(true);
                bCaricaAutomaticamenteOggetti = bCaricaAutomaticamentePrecedente;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CaricaOggetti");
            }
        }

        public void LoadGrid()
        {
            try
            {
                SetPreferences();

                int iCodiceTabBase = 0;
                if (Int32.TryParse(ddlTabellaBase.SelectedValue.ToString(), out iCodiceTabBase))
                {
                    ClsTabellaBase objTabella = new ClsTabellaBase(iCodiceTabBase);

                    ClsCampiTabella_Collection collection = ClsCampiTabella.GetAllByCodTabella(iCodiceTabBase);

                    if(collection != null)
                    {
                        // Rows named codiceditta or importato (compared trimmed and lower-cased)
                        // are removed from the bound list, so they are neither shown nor updated
                        // by Salva.
                        collection.RemoveAll(x => x.Nome.ToLower().Trim() == "codiceditta");
                        collection.RemoveAll(x => x.Nome.ToLower().Trim() == "importato");
                    }

                    // A new BindingSource on each load; Salva and ddlOggetto_SelectedValueChanged
                    // read the collection through dcGrid, so they always see the rows bound last.
                    dcGrid = new BindingSource();

                    grd.MasterTemplate.AutoGenerateColumns = true;

                    dcGrid.DataSource = collection;
                    grd.DataSource = dcGrid;

                    bModified = false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadGrid");
            }
        }

        private void SetPreferences()
        {
            try
            {
                // ridimensionamento automatico delle colonne
                this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
              
                this.grd.ShowGroupPanel = false;
                this.grd.MasterTemplate.EnableGrouping = false;
                this.grd.EnableHotTracking = true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetPreferences");
            }
        }

        private void ddlTabellaBase_SelectedIndexChanging(object sender, Telerik.WinControls.UI.Data.PositionChangingCancelEventArgs e)
        {
            try
            {
				// Prompts only for a user-driven change with unsaved edits. Answering No cancels
				// the switch and keeps the current table and its edits.
				if (!bCaricaAutomaticamenteOggetti && bModified)
				{
					if(ClsMessaggioCustom.showOptionSiNo(enumErrore.ERR_MODIFICHE_IN_SOSPESO)== DialogResultBF.No)
					{
						e.Cancel = true;
						return;
					}

					// While the index is changing, SelectedValue is still the table being left, so
					// the pending edits are saved to that table. A failed save keeps the user on
					// it.
					if (!Salva(ddlTabellaBase.SelectedValue.ToString()))
					{
						e.Cancel = true;
						return;
					}
				}
			}
			catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlTabellaBase_SelectedIndexChanging");
            }
        }

        private void grd_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            try
            {
                // Any finished edit marks the form dirty, even if the value did not actually
                // change.
                bModified = true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grd_CellEndEdit");
            }
        }

        private void frm_TabelleBaseOggetti_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                if(bModified)
                {
					// Answering No keeps the form open; otherwise the form closes only if the save
					// succeeds.
					if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ERR_MODIFICHE_IN_SOSPESO) == DialogResultBF.No)
					{
						e.Cancel = true;
						return;
					}

					if (!Salva(ddlTabellaBase.SelectedValue.ToString()))
					{
						e.Cancel = true;
						return;
					}
				}
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_TabelleBaseOggetti_FormClosing");
            }
        }

        private void ddlOggetto_SelectedValueChanged(object sender, EventArgs e)
        {
            try
            {
                if(!bCaricaAutomaticamenteOggetti)
                {
                    // A new object makes the old mappings meaningless, so every row is blanked.
                    // bModified is set inside the loop, so an empty collection stays clean.
                    ClsCampiTabella_Collection collection = (ClsCampiTabella_Collection)dcGrid.DataSource;
                    foreach (ClsCampiTabella field in collection)
                    {
                        field.CampoOggettoBus = "";
                        bModified = true;
                    }

                    grd.MasterTemplate.Refresh();
                }                

                // The choices are reloaded on every selection change, including those made while
                // loading.
                LoadComboCampi();
                grd.MasterTemplate.Refresh();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlOggetto_SelectedValueChanged");
            }
        }

        /// <summary>
        /// Fills the CampoOggettoBus column's choices with the selected object's fields, with a
        /// blank entry first so a mapping can be cleared. For example, fields {"A","B"} give the
        /// choices {"", "A", "B"}; a null result leaves the previous choices in place.
        /// </summary>
        private void LoadComboCampi()
        {
            ClsBusOggetti objBusOggetti = new ClsBusOggetti();
            string[] elenco = objBusOggetti.GetCampiOggettoPerAssociazioneMultifileTabBase(ddlOggetto.SelectedValue.ToString());

            if(elenco != null)
            {
                List<string> lstElenco = new List<string>();

                lstElenco.Add("");
                lstElenco.AddRange(elenco);

                ((GridViewComboBoxColumn)grd.Columns["CampoOggettoBus"]).DataSource = lstElenco;
            }
        }

    }
}

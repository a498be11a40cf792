/*
 * Runs an administration window with two tabs: per-user activated modules and currently open
 * sessions. On load it makes sure a database connection works, logs in only if no login exists
 * yet, closes for non-administrators, fills the user and session grids and restores the saved
 * window size. Picking a user reloads that user's module grid, from which modules can be deleted
 * or moved to another login. Session rows are deleted through one confirmation path, whether the
 * delete comes from the toolbar or from the grid itself. The binding source behind the session
 * grid is shared between loading, end-edit and the change flag.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Frm_Info = InformazioniProdotto.Frm_Info;
using Frm_ParametriConnessione = RegistrazioneBF.Frm_ParametriConnessione;
using FrmLogin = Login.FrmLogin;
using System.ComponentModel;

namespace Manager
{
	public partial class FrmManager : VELTADEX_RadForm
    {
        /// <summary>
        /// Backing field of IsStateListChanged; set to true by BindingSource_ListChanged and set to
        /// false after every Delete that had a selection.
        /// </summary>
        bool _isStateListChanged;
        /// <summary>
        /// Sits between the session list and GrdSessioni, so list changes raise ListChanged here
        /// and edits can be committed with EndEdit before a delete.
        /// </summary>
        BindingSource bindingSource = new BindingSource();
        /// <summary>
        /// The session list from the most recent LoadSessioni, replaced on every reload.
        /// </summary>
        IList<ClsConnessioniAttive> ListConnessioniAttive;
        /// <summary>
        /// Stores and reads the window size per login under the key "FORM_MANAGER", read in Load
        /// and written in FormClosed.
        /// </summary>
        ClsRecent rec = new ClsRecent();

        #region MENU
        /// <summary>
        /// Context menu captions, filled by InitializeDesignComponent only when a connection is
        /// active.
        /// </summary>
        private string MENU_TEXT_ELIMINA_LOGIN = string.Empty;
        private string MENU_TEXT_ELIMINA_MODULI = string.Empty;
        private string MENU_TEXT_SPOSTA_MODULI = string.Empty;
        /// <summary>
        /// Context menu items rebuilt by every InitializeDesignComponent call, so each call gives
        /// new instances with current captions and one Click handler each.
        /// </summary>
        RadMenuItem menuItemEliminaUtente;
        RadMenuItem menuItemEliminaModuli;
        RadMenuItem menuItemSpostaModuli;
        #endregion
        
        #region PROPERTIES
        private bool IsStateListChanged
        {
            get
            {
                // While the flag is false the form's Validate runs first, then the field is
                // returned as it stands.
                if (!_isStateListChanged)
                {
                    Validate();
                }
                return _isStateListChanged;
            }
            set { _isStateListChanged = value; }
        }

        #endregion
        #region LOAD
        /// <summary>
        /// Costruttore
        /// </summary>
        public FrmManager()
        {
            // InitializeComponent must come first because InitializeDesignComponent writes
            // captions on the controls it creates.
            InitializeComponent();
            InitializeDesignComponent();
        }

        /// <summary>
        /// Load form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void FrmManager_Load(object sender, System.EventArgs e)
        {
            try
            {
                // Without a working connection the window and the application end before any login
                // is asked for.
                if (!ControlloConnessioneDb())
                {
                    Close();
                    Application.Exit();
                    return;
                }
                var login = new FrmLogin(true, true, true);

                // The login dialog is shown only if no login exists yet; the FrmLogin instance is
                // created either way.
                if (ClsFramework.Login == string.Empty)
                {
                    login.ShowDialog();
                    login.Dispose();
                }

                if (login != null && ClsFramework.Login != string.Empty)
                {
                    // A logged-in user who is not an administrator gets the window closed without
                    // exiting the application.
                    if (!ClsFramework.IsAmministratore)
                    {
                        Close();
                        return;
                    }
                }
                else
                {
                    Close();
                    // Under Mono the login's Application.Exit ended only the dialog's loop, not this window's.
                    Environment.Exit(0);
                    return;
                }

                // LoadUtenti also refreshes the module grid for the first selected user, so both
                // grids are filled here.
                LoadUtenti();
                LoadSessioni();
                int Larghezza;
                int Altezza;
                // The stored size is applied only when GetRecent reports a saved entry; otherwise
                // the designer size of 692 by 566 stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_MANAGER", out Larghezza, out Altezza))
                {
                    Width = Larghezza;
                    Height = Altezza;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
        }
		#endregion


		#region FORM EVENTS AND METHODS


		private void FrmManager_FormClosed(object sender, FormClosedEventArgs e)
        { //Salvo su database le dimensioni del form
            // With no login the size and grid layouts are not saved, which matches the paths where
            // Load closed before logging in.
            if (!string.IsNullOrEmpty(ClsFramework.Login))
            {
                rec.SetRecent(ClsFramework.Login, "FORM_MANAGER", Width, Height);
                ClsUtilityLayoutGrid.SaveLayoutGriglie(this);
            }
        }


        /// <summary>
        /// Returns true if the connection can be created and tested; otherwise shows the connection
        /// parameters dialog once and returns the result of a second test.
        /// </summary>
        private static bool ControlloConnessioneDb()
        {
            var connessioneAlDbNonCreata = false;
            connessioneAlDbNonCreata = !ClsFramework.CreaConnessioneAlDb(true);
            if (!connessioneAlDbNonCreata)
            {
                // The test runs only when creation succeeded, so one flag covers both failures.
                connessioneAlDbNonCreata = !ClsFramework.TestConnessione();
            }
            if (connessioneAlDbNonCreata)
            {
                var frmParConnessione = new Frm_ParametriConnessione {WindowState = FormWindowState.Normal};
                frmParConnessione.ShowDialog();
                frmParConnessione.Dispose();
                // After the dialog only TestConnessione is retried; CreaConnessioneAlDb is not
                // called again.
                connessioneAlDbNonCreata = !ClsFramework.TestConnessione();
                if (connessioneAlDbNonCreata)
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Richiamato prima ContextMenu
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void GrdUtenti_ContextMenuOpening(object sender, ContextMenuOpeningEventArgs e)
        {
            // Only clicks on data cells get the extra item; headers and empty space keep the
            // default menu.
            GridDataCellElement cell = e.ContextMenuProvider as GridDataCellElement;
            if (cell == null)
                return;

            if (cell != null)
            {
                // The grid Tag is set so the menu source can be told apart from the module grid,
                // which uses "frm_grdmoduli".
                GrdUtenti.ContextMenuItemsAdd(e, menuItemEliminaUtente);
                (sender as RadGridView).Tag = "frm_grdutenti";
            }
        }

        /// <summary>
        /// Richiamato al SelectionChanged della griglia utenti
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void GrdPC_SelectionChanged(object sender, EventArgs e)
        {
            // The module grid is cleared first, so with no selected user or an empty login it
            // stays empty.
            GrdModuli.DataSource = null;

            if (GrdUtenti.SelectedRows.Count() > 0)
            {
                // Only the first selected row counts; its Login value is the key for the module
                // lookup.
                string login = GrdUtenti.SelectedRows[0].Cells["Login"].Value.ToString();
                if (!string.IsNullOrEmpty(login))
                {
                    //Recupero la griglia dei moduli 
                    DataTable dtb = new ClsKEYModuliAttivati(this).GetElencoNomeModuliAttivati(login);
                    GrdModuli.DataSource = dtb;
                }
            }
            GrdModuli.Refresh();
        }

        /// <summary>
        /// Richiamato prima del menu contestuale
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void GrdModuli_ContextMenuOpening(object sender, ContextMenuOpeningEventArgs e)
        {
            // Same data-cell filter as the user grid.
            GridDataCellElement cell = e.ContextMenuProvider as GridDataCellElement;
            if (cell == null)
                return;

            if (cell != null)
            {
                // Rebuilds the menu items and re-subscribes handlers each time this menu opens, so
                // the added items are new instances with current captions.
                InitializeDesignComponent();
                GrdModuli.ContextMenuItemsAdd(e, menuItemEliminaModuli);
                GrdModuli.ContextMenuItemsAdd(e, menuItemSpostaModuli);
                (sender as RadGridView).Tag = "frm_grdmoduli";
            }
        }

        /// <summary>
        /// Asks for confirmation naming the selected login, then deletes through
        /// DeleteModuliAttivati with an empty module name, and reloads the user grid.
        /// </summary>
        private void ClickMenuEliminaUtente(object sender, EventArgs e)
        {
            try
            {
                if (GrdModuli.SelectedRows.Count == 0)
                {
                    ClsException.GestException(enumErrore.SelezioneUtente, enumErrorType.Information);
                }
                else
                {
                    // Cancel leaves the data untouched; any other answer goes on to the delete.
                    if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.DeleteRecordKO, GrdUtenti.SelectedRows[0].Cells["Login"].Value.ToString()) == DialogResultBF.Cancel)
                        return;
                    new ClsKEYModuliAttivati(this).DeleteModuliAttivati(1, GrdUtenti.SelectedRows[0].Cells["Login"].Value.ToString(), string.Empty);
                    LoadUtenti();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Elimino il modulo selezionato dal db
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ClickMenuEliminaModuli(object sender, EventArgs e)
        {
            // Deletes one module of the selected user after confirmation and then reloads only the
            // module grid, leaving the user grid as it is.
            try
            {
                if (GrdModuli.SelectedRows.Count == 0)
                {
                    ClsException.GestException(enumErrore.SelezioneRiga, enumErrorType.Information);
                }
                else
                {
                    // The message gets both the login from the user grid and the module name from
                    // the module grid, the same two values passed to the delete.
                    if (ClsMessaggioCustom.showOptionOKCancel(enumErrore.EliminaModuloUtente, GrdUtenti.SelectedRows[0].Cells["Login"].Value.ToString(), GrdModuli.SelectedRows[0].Cells["NomeModulo"].Value.ToString()) == DialogResultBF.Cancel)
                        return;
                    new ClsKEYModuliAttivati(this).DeleteModuliAttivati(1, GrdUtenti.SelectedRows[0].Cells["Login"].Value.ToString(), GrdModuli.SelectedRows[0].Cells["NomeModulo"].Value.ToString());
                    LoadModuli();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void ClickMenuSpostaModuli(object sender, EventArgs e)
        {
            // Nothing happens without a selected user and a selected module; no message is shown.
            if (GrdUtenti.SelectedRows.Count == 0 || GrdModuli.SelectedRows.Count == 0)
                return;

            var loginOrigine = GrdUtenti.SelectedRows[0].Cells["Login"].Value.ToString();
            string loginDestinazione = null;
            var moduloOrigin = GrdModuli.SelectedRows[0].Cells["NomeModulo"].Value.ToString();

            // The dialog gets the source login; the destination is read back from
            // NomeLginDestinazione after it closes.
            var frmSposta = new FrmSpostaModulo { LoginSorgente = loginOrigine };
            frmSposta.ShowDialog();
            loginDestinazione = frmSposta.NomeLginDestinazione;

            // A null destination, for example when the dialog returned none, skips the move
            // entirely.
            if (loginOrigine != null && loginDestinazione != null)
            {
                // The module grid is reloaded and a success message shown only when
                // SpostaModuloAltroUtente returns true.
                if (new ClsKEYModuliAttivati(this).SpostaModuloAltroUtente(loginOrigine, loginDestinazione, moduloOrigin))
                {
                    ClsException.GestException(enumErrore.ModuloMovedOk, enumErrorType.Success, moduloOrigin,
                        loginDestinazione);
                    LoadModuli();
                }
            }
        }

        private void radPageView1_SelectedPageChanged(object sender, EventArgs e)
        {
            // Sessions reload on every tab change, whichever tab becomes selected.
            LoadSessioni();
        }

        private void BtnAggiorna_Click(object sender, System.EventArgs e)
        {
            // Reloading the users also reloads the module grid through GrdPC_SelectionChanged.
            LoadUtenti();
        }

        private void BtnEliminaModulo_Click(object sender, System.EventArgs e)
        {
            // The Strumenti menu buttons reuse the context menu handlers, so both entry points
            // share the same checks and confirmations.
            ClickMenuEliminaModuli(this, new System.EventArgs());
        }

        private void BtnSpostaModulo_Click(object sender, EventArgs e)
        {
            ClickMenuSpostaModuli(this, new System.EventArgs());
        }

        private void BtnEliminaUtente_Click(object sender, System.EventArgs e)
        {
            ClickMenuEliminaUtente(this, new System.EventArgs());
        }

        /// <summary>
        /// Serve a mostrare le informazioni sul prodotto
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BtnInfoLicenza_Click(object sender, System.EventArgs e)
        {
            try
            {
                // Shown modeless, so the manager window stays usable while the info window is
                // open.
                var frmInfo = new Frm_Info { WindowState = FormWindowState.Normal };
                frmInfo.Show();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region ToolBar

        private void tlbAggiorna_Click(object sender, System.EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                LoadSessioni();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void tlbEliminaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Toolbar delete and the grid's own row delete both end up in Delete.
                Delete(GrdSessioni);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Esegue operazione uscita dalla form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnChiudi_Click(object sender, System.EventArgs e)
        {
            Close();
        }

        #endregion

        #region MAIN
        /// <summary>
        /// Caricamento della griglia utenti
        /// </summary>
        private void LoadUtenti()
        {
            try
            {
                var clsKEYModuliAttivati = new ClsKEYModuliAttivati(this);
                // After rebinding, the selection handler is called directly so the module grid
                // follows whatever row is now selected.
                GrdUtenti.DataSource = clsKEYModuliAttivati.GetElencoLogin();

                //Dopo aver caricato la griglia aggiorna i moduli dell'utente corrente
                GrdPC_SelectionChanged(this, new EventArgs());

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Carica la griglia dei moduli per l'utente selezionato.
        /// </summary>
        private void LoadModuli()
        {
            try
            {
                // Module reload is the selection handler itself, wrapped so its errors go to the
                // common exception handler.
                GrdPC_SelectionChanged(this, new EventArgs());
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Carica la griglia sessioni
        /// </summary>
        private void LoadSessioni()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The grid is bound to the binding source, not to the list, so list changes reach
                // BindingSource_ListChanged.
                ListConnessioniAttive = ClsConnessioniAttive.GetElencoSessioni();
               
                bindingSource.DataSource = ListConnessioniAttive;
              
                GrdSessioni.DataSource = bindingSource;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Public and safe to call more than once: captions are reread, menu items recreated, and
        /// each event handler is removed before being added so a repeat call keeps exactly one
        /// subscription.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            // Without an active connection nothing is set, so the menu item fields keep their
            // previous values, null on the first call.
            if (!IsConnessioneAttiva)
                return;

            try
            {
                radMenu1.BeginInit();

                radMenu1.EndInit();

                // Designer captions are replaced with texts from GetMsg, keyed by these
                // identifiers.
                btnAggiornaElenco.Text = GetMsg("E60E73A8-A43E-4260-BA8C-30E19D8994F0");
                btnEliminaModulo.Text = GetMsg("6532A509-C97D-4131-BD18-DE2AF38F0E50");
                btnEliminaUtente.Text = GetMsg("2367036F-A8B2-4D55-BB70-1F404501269A");
                btnInfoLicenza.Text = GetMsg("96B478AF-88CA-4455-AA38-ED96C8937DEE");
                btnSpostaModulo.Text = GetMsg("39AF99CC-8A49-4197-B751-91B653483CE2");

                Text = GetMsg("E4F33600-5ADF-4DEF-BF4D-98D05A84DE10");
                viewPageModuli.Text = GetMsg("63342D13-8883-429E-B932-8D8AB1C94575");
                viewPageSessioni.Text = GetMsg("A2052B20-5CE4-456E-9542-5D6129467076");

                //Nome tastino che deve comparire nel menu contestuale
                MENU_TEXT_ELIMINA_LOGIN = GetMsg("57830985-9B8E-408A-B527-1109D60C4910");
                MENU_TEXT_ELIMINA_MODULI = GetMsg("A888F389-42D1-403B-BC95-CFCB535E2FE9");
                MENU_TEXT_SPOSTA_MODULI = GetMsg("13A6CA1B-1418-499B-BE63-B61E6655418D");
                menuItemEliminaUtente = new RadMenuItem(MENU_TEXT_ELIMINA_LOGIN);
                menuItemEliminaModuli = new RadMenuItem(MENU_TEXT_ELIMINA_MODULI);
                menuItemSpostaModuli = new RadMenuItem(MENU_TEXT_SPOSTA_MODULI);

                // The menu items were just created, so these removals find nothing; the additions
                // attach the single handler.
                menuItemEliminaUtente.Click -= ClickMenuEliminaUtente;
                menuItemEliminaModuli.Click -= ClickMenuEliminaModuli;
                menuItemSpostaModuli.Click -= ClickMenuSpostaModuli;

                menuItemEliminaUtente.Click += ClickMenuEliminaUtente;
                menuItemEliminaModuli.Click += ClickMenuEliminaModuli;
                menuItemSpostaModuli.Click += ClickMenuSpostaModuli;

                //Eventi della griglia sessioni
                bindingSource.ListChanged -= BindingSource_ListChanged;
                bindingSource.ListChanged += BindingSource_ListChanged;

                GrdSessioni.UserDeletingRow -= GrdSessioni_UserDeletingRow;
                GrdSessioni.UserDeletingRow += GrdSessioni_UserDeletingRow;
                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Deletes the selected session rows after a Yes/No prompt that shows the selected count;
        /// on Yes each bound ClsConnessioniAttive is deleted and, if all succeeded, the rows are
        /// removed from the grid.
        /// </summary>
        private void Delete(RadGridView gridview)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // An empty grid or no selection returns without prompting and without resetting
                // the change flag.
                if (gridview != null && gridview.RowCount > 0 && gridview.SelectedRows.Count > 0)
                {
                    // Pending edits are committed first so the rows being deleted hold their
                    // current values.
                    GridViewEndEdit(gridview);
                    var result = true;

                    if (MessageBox.Show($"Confermi la cancellazione delle righe {gridview.SelectedRows.Count} selezionate?", "Business File", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                    {
                        foreach (var item in gridview.SelectedRows)
                        {
                            // Rows whose bound item is not a ClsConnessioniAttive are skipped and
                            // do not affect result.
                            if (item.DataBoundItem is ClsConnessioniAttive adatto)
                            {
                                result = adatto.Delete();
                                if (!result)
                                {
                                    // At the first false the loop stops, and with result false no
                                    // row is removed from the grid.
                                    break;
                                }
                            }
                        }
                        // result starts true, so when no selected row was a ClsConnessioniAttive
                        // the rows are still removed from the grid.
                        if (result)
                        {
                            //rimuove dalla griglia le righe selezionate
                            foreach (GridViewRowInfo item in gridview.SelectedRows.ToArray())
                            {
                                // Iterates over a copied array because removing rows changes
                                // SelectedRows during the loop.
                                gridview.Rows.Remove(item);
                            }
                        }
                    }
                    // The flag is reset even when the user answered No.
                    IsStateListChanged = false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Fatal, MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Validates the form, ends the grid edit, then ends the binding source edit, in that
        /// order.
        /// </summary>
        private void GridViewEndEdit(RadGridView gridview)
        {
            Validate();
            gridview.EndEdit();
            bindingSource.EndEdit();
        }

        private void BindingSource_ListChanged(object sender, ListChangedEventArgs e)
        {
            // A Reset notification, such as when LoadSessioni assigns a new DataSource, carries
            // NewIndex -1 and is ignored here.
            if (e.NewIndex < 0) return;

            // Only item changes, additions and deletions mark the list as changed; moves and
            // schema changes do not.
            if (e.ListChangedType == ListChangedType.ItemChanged | e.ListChangedType == ListChangedType.ItemAdded | e.ListChangedType == ListChangedType.ItemDeleted)
            {
                IsStateListChanged = true;
            }
        }

        private void GrdSessioni_UserDeletingRow(object sender, GridViewRowCancelEventArgs e)
        {
            // The grid's own delete is cancelled so the removal goes through Delete with its
            // confirmation and data delete.
            e.Cancel = true;
            Delete(GrdSessioni);
        }
        #endregion
    }
}

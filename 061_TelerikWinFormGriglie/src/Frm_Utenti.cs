/*
 * Runs the user management window: a Telerik grid bound to a list of ClsUtenti loaded from the
 * data layer, with menu commands to add, restore, delete and save rows and to open dialogs for
 * group associations, license modules, Active Directory import and working folders. Load fills the
 * list and calls ReloadGrid, which binds it, adds a company combo column and hands off to
 * ImpostazioniGriglia for visibility, headers and column order. Editing rules live in two grid
 * events: grd_CellBeginEdit blocks edits to protected cells and routes password changes through a
 * dialog, while grd_RowValidating checks a row before it is committed. Salva writes the whole list
 * back in one call, and the cancelEdit flag lets AnnullaModifiche cancel an edit without tripping
 * the row checks. Window size and grid layout are stored on close, and the size is restored on the
 * next load.
 */
namespace TelerikWinFormGriglie
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Windows.Forms;
    using System.Text.RegularExpressions;
    using Telerik.WinControls;
    using Telerik.WinControls.UI.Docking;
    using Telerik.WinControls.UI;
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Lanveren.BusinessObject.Utilities.Utility;
    using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;



    /// <summary>
    /// Form di definizione degli utenti
    /// </summary>
    public partial class Frm_Utenti : VELTADEX_RadForm
    {
        /// <summary>
        /// Variabile per annullare la riga intera
        /// </summary>
        private bool cancelEdit;

        /// // Variabili per conservare la lista degli oggetti da salvare o modificare
        private List<ClsUtenti> lstUtenti;
        /// <summary>
        /// Filled by rdmnuStrumentiUtentiGruppi_Click with the group associations of the current
        /// row's login and handed to the association dialog; it is replaced each time that menu
        /// item is used.
        /// </summary>
        private List<ClsAssociazioneGruppiUtenti> lstAssociazioneGruppiUtenti;

        /// Dimensioni del form utente
        private ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Costruttore
        /// </summary>
        public Frm_Utenti()
        {
            // Any exception raised while building the controls is passed to
            // ClsException.GestException with the source ".ctor" instead of propagating out of the
            // constructor.
            try
            {
                InitializeComponent();
                // Runs after InitializeComponent because it overwrites the texts that the designer
                // code sets on the form and menu items, and it changes settings on a grid that
                // must already exist.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        #region  LOAD

        /// <summary>
        /// Caricamento form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Frm_Utenti_Load(object sender, EventArgs e)
        {
            try
            {
                //Lettura dimensioni del form impostate in precedenza
                int width, height;


                //carica la lista di oggetti nella griglia
                if (ClsUtenti.GetUtenti(out this.lstUtenti))
                {
                    //carica le intestazioni
                    bool AddColumn = true;
                    // With true, ReloadGrid clears any columns before binding lstUtenti and then
                    // appends the company combo column, so the first load builds the full column
                    // set. When GetUtenti returns false, the grid is left unbound, but the saved
                    // size below is still applied.
                    this.ReloadGrid(this.grdUtenti, AddColumn);
                }

                // Reads the width and height stored for this login under the key FORM_UTENTI, the
                // same key Frm_Utenti_FormClosed writes; when GetRecent returns false, the
                // designer size stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_UTENTI", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;

                    // Recentres the window for the restored size.
                    CenterToScreen();
                }
            }

            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_Utenti_Load");
            }
        }
        #endregion

        /// <summary>
        /// Stores the current width and height for the logged-in user under FORM_UTENTI, then saves
        /// the layout of the grids on this form; a failure is reported and does not stop the form
        /// from closing.
        /// </summary>
        private void Frm_Utenti_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                //Registra su database le dimensioni del form

                rec.SetRecent(ClsFramework.Login, "FORM_UTENTI", this.Width, this.Height);

                // salvo il layout delle griglie
                ClsUtilityLayoutGrid.SaveLayoutGriglie(this);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_Utenti_FormClosed");
            }
        }



        /// <summary>
        /// Caricamento dinamico del numero di righe della griglia e dei parametri di formattazione
        /// </summary>
        public void InitializeDesignComponent()
        {
            // Like the other longer methods below, it sets the wait cursor on entry and resets it
            // to Default in finally, so the cursor comes back even when an exception is caught and
            // reported.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                this.radMenuUtenti.BeginInit();
                this.radMenuUtenti.EndInit();

                //Caricamento stringhe dal database
                this.Text = this.GetMsg("00E57B83-0F1B-4C04-9F1E-19E5C58DFF60");

                // Each menu text is looked up with GetMsg by its fixed key and replaces the
                // designer text; the Salva, Nuova riga, Ripristina riga, Elimina riga and Chiudi
                // items keep the texts set by the designer.
                this.rdmnuStrumenti.Text = this.GetMsg("861101C8-53A1-420B-BD3E-F9A3293860C0");
                this.rdmnuStrumentiConfCartelleLavoro.Text = this.GetMsg("8E17A0BE-FFA2-492E-9DD0-17743F97699D");
                this.rdmnuStrumentiImportaActiveDirectory.Text = this.GetMsg("442CB19A-C59D-4ABC-AA6E-7A6CADC5E185");
                this.rdmnuStrumentiUtenteModuli.Text = this.GetMsg("2847A8B8-AEAB-4A35-B61A-FF4F871BF484");
                this.rdmnuStrumentiUtentiGruppo.Text = this.GetMsg("9FEAED78-F02A-479B-AFC1-24A2D2EA9033");

                // Columns do not auto-size while they are being built; ReloadGrid switches the
                // mode to Fill once binding and column setup are finished.
                this.grdUtenti.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.None;
                this.grdUtenti.EnableGrouping = true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // reimposto il cursore di attesa
                Cursor.Current = Cursors.Default;
            }
        }

        #region EVENTI

        /// <summary>
        /// Chiama procedura di salvataggio contenuto griglia
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Salva commits the pending edit and saves the whole list; see Salva for when the save
            // is skipped.
            this.Salva();
        }

        /// <summary>
        /// Aggiunge una nuova riga
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            // NuovaRiga moves to the new-row line, which the designer places at the bottom of the
            // grid, and opens its first cell for typing.
            this.NuovaRiga();
        }

        /// <summary>
        /// Annulla le modifiche apportate
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Only acts while the grid is in edit mode; rows that were already committed are left
            // as they are.
            this.AnnullaModifiche(grdUtenti);
        }

        /// <summary>
        /// Elimina la riga selezionata
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // Deletion needs exactly one selected row, a current row and a Yes answer to the
            // confirmation; && evaluates left to right, so the confirmation is shown only when the
            // first two conditions hold.
            if ((this.grdUtenti.SelectedRows.Count == 1) && (this.grdUtenti.CurrentRow != null) && (ClsMessaggioCustom.show(enumErrore.eRichiediConferma, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes))
            {
                this.EliminaRiga();
            }
        }

        /// <summary>
        /// Chiude il form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            // Closing raises FormClosed, which stores the window size and the grid layout.
            this.Close();
        }

        #endregion

        #region FUNZIONI

        /// <summary>
        /// Inserisce una nuova riga nella griglia e attiva l'editing della prima colonna
        /// </summary>
        private void NuovaRiga()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //sposta il focus sull'ultima riga a cui si può accedere con le freccette
                ClsWinFormGriglie.MoveCursorToLastRow(grdUtenti);
                // After MoveCursorToLastRow, editing starts in cell 0 of the current row, which is
                // the Login column once ImpostazioniGriglia has moved it to index 0. If there is
                // no current row, the exception is reported by the catch.
                this.grdUtenti.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "NuovaRiga");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Form di impostazione delle cartelle lavoro dell'utente
        /// </summary>
        /// <remarks></remarks>

        private void ImpostaCartelleLavoro()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                int idx = this.grdUtenti.CurrentRow.Index;
                Frm_CartelleLavoroUtenti frm = new Frm_CartelleLavoroUtenti();

                // Builds a ClsUtenti from the current row's cells to hand to the dialog. Every
                // folder cell is read with Value.ToString(), so each needs a non-null value, which
                // grd_RowValidating supplies for the modified rows it validates.
                using (ClsUtenti utente = new ClsUtenti())
                {
                    utente.Login = this.grdUtenti.CurrentRow.Cells["Login"].Value.ToString();
                    utente.AttivoWeb = Convert.ToBoolean(this.grdUtenti.CurrentRow.Cells["AttivoWeb"].Value);
                    utente.Barcode_CartellaBase = this.grdUtenti.CurrentRow.Cells["Barcode_CartellaBase"].Value.ToString();
                    utente.Barcode_CartellaInputArchDiretta = this.grdUtenti.CurrentRow.Cells["Barcode_CartellaInputArchDiretta"].Value.ToString();
                    utente.Barcode_CartellaInputSpezzamento = this.grdUtenti.CurrentRow.Cells["Barcode_CartellaInputSpezzamento"].Value.ToString();
                    utente.CartellaModificati = this.grdUtenti.CurrentRow.Cells["CartellaModificati"].Value.ToString();
                    utente.CartellaReindicizzati = this.grdUtenti.CurrentRow.Cells["CartellaReindicizzati"].Value.ToString();
                    utente.CartellaScollegati = this.grdUtenti.CurrentRow.Cells["CartellaScollegati"].Value.ToString();
                    utente.CartellaSorgente = this.grdUtenti.CurrentRow.Cells["CartellaSorgente"].Value.ToString();
                    utente.CartellaEstratti = this.grdUtenti.CurrentRow.Cells["CartellaEstratti"].Value.ToString();

                    // Password and PasswordVista are copied only when their cells hold a value, so
                    // a row without a password leaves the object's own defaults in place.
                    if (this.grdUtenti.CurrentRow.Cells["Password"].Value != null)
                    {
                        utente.Password = this.grdUtenti.CurrentRow.Cells["Password"].Value.ToString();
                    }
                    
                    if (this.grdUtenti.CurrentRow.Cells["PasswordVista"].Value != null)
                    {
                        utente.PasswordVista = this.grdUtenti.CurrentRow.Cells["PasswordVista"].Value.ToString();
                    }
                    
                    // SetUtente hands the object to the modal dialog; once ShowDialog returns, the
                    // folder values are read back from that same object, and this happens
                    // regardless of the dialog result.
                    frm.SetUtente(utente);
                    frm.StartPosition = FormStartPosition.CenterScreen;
                    frm.ShowDialog(this);


                    // Only the eight folder fields are written back to the row; the login, the web
                    // flag and the passwords in the object are not copied back. Nothing is saved
                    // here, so the changes reach the database only through a later Salva.
                    this.grdUtenti.CurrentRow.Cells["Barcode_CartellaBase"].Value = utente.Barcode_CartellaBase;
                    this.grdUtenti.CurrentRow.Cells["Barcode_CartellaInputArchDiretta"].Value = utente.Barcode_CartellaInputArchDiretta;
                    this.grdUtenti.CurrentRow.Cells["Barcode_CartellaInputSpezzamento"].Value = utente.Barcode_CartellaInputSpezzamento;
                    this.grdUtenti.CurrentRow.Cells["CartellaModificati"].Value = utente.CartellaModificati;
                    this.grdUtenti.CurrentRow.Cells["CartellaReindicizzati"].Value = utente.CartellaReindicizzati;
                    this.grdUtenti.CurrentRow.Cells["CartellaScollegati"].Value = utente.CartellaScollegati;
                    this.grdUtenti.CurrentRow.Cells["CartellaSorgente"].Value = utente.CartellaSorgente;
                    this.grdUtenti.CurrentRow.Cells["CartellaEstratti"].Value = utente.CartellaEstratti;
                }

                // The dialog lives outside the using block, so it is disposed explicitly after its
                // values have been read back.
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostaCartelleLavoro");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Impostazioni della griglia (Visibilità delle colonne e sola lettura)
        /// </summary>
        private void ImpostazioniGriglia()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Hides columns produced by binding ClsUtenti, including the raw
                // idDittaOutlookAddin field, whose value is edited through the combo column added
                // in ReloadGrid, and Password, which is filled only through the password dialog in
                // grd_CellBeginEdit.
                this.grdUtenti.Columns["ModuliAssegnati"].IsVisible = false;
                this.grdUtenti.Columns["idDittaOutlookAddin"].IsVisible = false;
                this.grdUtenti.Columns["AttivoWeb"].IsVisible = false;
                this.grdUtenti.Columns["Password"].IsVisible = false;
                this.grdUtenti.Columns["CartellaSorgente"].IsVisible = false;
                this.grdUtenti.Columns["CartellaScollegati"].IsVisible = false;
                this.grdUtenti.Columns["CartellaModificati"].IsVisible = false;
                this.grdUtenti.Columns["CartellaReindicizzati"].IsVisible = false;
                this.grdUtenti.Columns["Barcode_CartellaInputSpezzamento"].IsVisible = false;
                this.grdUtenti.Columns["Barcode_CartellaBase"].IsVisible = false;
                this.grdUtenti.Columns["Barcode_CartellaInputArchDiretta"].IsVisible = false;
                this.grdUtenti.Columns["CartellaEstratti"].IsVisible = false;
                this.grdUtenti.Columns["Converita"].IsVisible = false;
                this.grdUtenti.Columns["idTema"].IsVisible = false;


                // Both date columns are also cancelled in grd_CellBeginEdit; DataModificaPassword
                // is written by code only when a password is changed through the dialog.
                this.grdUtenti.Columns["DataModificaPassword"].ReadOnly = true;
                this.grdUtenti.Columns["DataUltimoLogin"].ReadOnly = true;


                // Header texts are fixed labels and are not looked up through GetMsg.
                // idDittaOutlookAddin1 is the name under which the combo column from ReloadGrid is
                // addressed, next to the hidden bound column idDittaOutlookAddin.
                this.grdUtenti.Columns["Login"].HeaderText = "Login";
                this.grdUtenti.Columns["PasswordVista"].HeaderText = "Password";
                this.grdUtenti.Columns["WindowsUser"].HeaderText = "Utente Windows";
                this.grdUtenti.Columns["isWinUserToOutlook"].HeaderText = "Utente Windows Outlook";
                this.grdUtenti.Columns["idDittaOutlookAddin1"].HeaderText = "Ditta per Outlook";
                this.grdUtenti.Columns["isWinUserToBFlive"].HeaderText = "Utente Windows BF live master";
                this.grdUtenti.Columns["DataModificaPassword"].HeaderText = "Ultima modifica password";
                this.grdUtenti.Columns["DataUltimoLogin"].HeaderText = "Ultimo accesso";
                this.grdUtenti.Columns["Disattivo"].HeaderText = "Disabilitato";
                this.grdUtenti.Columns["ObbligoCambioPwd"].HeaderText = "Cambio password";
                this.grdUtenti.Columns["Email"].HeaderText = "E-mail";
                this.grdUtenti.Columns["note"].HeaderText = "Note";

                //Sposta le colonne
                int ultimoIdx = this.grdUtenti.Columns.Count - 1;

                // Each Move takes the column's current index and puts it at a fixed position, so
                // the order of the calls matters: Login goes to 0, PasswordVista to 1, and so on
                // up to ObbligoCambioPwd at 9.
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["Login"].Index, 0);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["PasswordVista"].Index, 1);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["WindowsUser"].Index, 2);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["isWinUserToOutlook"].Index, 3);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["idDittaOutlookAddin1"].Index, 4);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["isWinUserToBFlive"].Index, 5);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["DataModificaPassword"].Index, 6);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["DataUltimoLogin"].Index, 7);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["Disattivo"].Index, 8);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["ObbligoCambioPwd"].Index, 9);
                // ultimoIdx was taken before the moves, and Move does not change the count. Email
                // is moved to the last position, and then note is moved there too, which pushes
                // Email one place left: with 30 columns, Email ends at 28 and note at 29.
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["Email"].Index, ultimoIdx);
                this.grdUtenti.Columns.Move(this.grdUtenti.Columns["note"].Index, ultimoIdx);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostazioniGriglia");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Caricamento dinamico delle colonne
        /// </summary>
        /// <param name="grid"></param>
        /// <param name="addColumn"></param>
        private void ReloadGrid(RadGridView grid, bool addColumn)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // BeginInit and the EndInit call further down wrap the rebinding and column
                // changes so the grid applies them together.
                this.grdUtenti.BeginInit();

                List<ClsDitte> lstDitte = new List<ClsDitte>();
                using (ClsDitte ditte = new ClsDitte())
                {
                    ditte.GetDitte(out lstDitte);
                }

                // aggiunta del valore vuoto
                lstDitte.Insert(0, new ClsDitte() { Codice = "", Descrizione = ""});
                
                // A blank company with empty Codice and Descrizione was put first in lstDitte so
                // the combo can show no company. The combo stores Codice in the row's
                // idDittaOutlookAddin field and shows Descrizione; grd_RowValidating then treats a
                // non-empty value as a selected company.
                GridViewComboBoxColumn dittaCol = new GridViewComboBoxColumn();
                dittaCol.FieldName = "idDittaOutlookAddin";
                dittaCol.ValueMember = "Codice";
                dittaCol.DisplayMember = "Descrizione";
                dittaCol.DataSource = lstDitte;

                if (addColumn)
                {
                    // Only a full rebuild clears the columns; calls with false keep the existing
                    // columns, including the combo column, and only rebind the data.
                    this.grdUtenti.Columns.Clear();
                }
                
                // Binding lstUtenti supplies the columns that ImpostazioniGriglia refers to by
                // name.
                this.grdUtenti.DataSource = this.lstUtenti;
                // aggiunta colonna cmb ditte

                if (addColumn)
                {
                    // Added after binding so the bound columns already exist; a new combo column
                    // is built on every call, but it is added only on a full rebuild.
                    this.grdUtenti.Columns.Add(dittaCol);
                }
                
                // ImpostazioniGriglia addresses columns by name, so it is skipped when the grid
                // has no columns at all.
                if (this.grdUtenti.Columns.Count > 0)
                {
                    this.ImpostazioniGriglia();
                }
                
                this.grdUtenti.EndInit();
                
                // Switches to Fill only after EndInit, so the columns are sized once their final
                // set and order are in place.
                this.grdUtenti.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ReloadGrid");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Restituisce esito del salvataggio nella base dati
        /// </summary>
        private bool Salva()
        {
            Cursor.Current = Cursors.WaitCursor;

            bool result = false;

            try
            {
                // Changing the current column and row before EndEdit ends any edit in progress, so
                // its value is committed and grd_RowValidating runs on the edited row.
                this.grdUtenti.CurrentColumn = this.grdUtenti.Columns[0];
                this.grdUtenti.GridNavigator.SelectLastRow();
                this.grdUtenti.EndEdit();

                // After SelectLastRow, the current row is the last one; the save goes ahead only
                // when that row carries no error text from grd_RowValidating. SetUtenti receives
                // the entire list, not only the rows that changed.
                if (string.IsNullOrEmpty(this.grdUtenti.CurrentRow.ErrorText))
                {
                    result = ClsUtenti.SetUtenti(this.lstUtenti);
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Salva");
                // Any exception counts as a failed save.
                result = false;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            return result;
        }

        /// <summary>
        /// Elimina la riga corrente della griglia
        /// </summary>
        private void EliminaRiga()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Repeats the row checks made by btnEliminaRiga_Click, here accepting any positive
                // number of selected rows.
                if ((this.grdUtenti.SelectedRows.Count > 0) && (this.grdUtenti.CurrentRow != null)) //controllo se la griglia ha righe
                {
                    string utenteSelez = this.grdUtenti.CurrentRow.Cells["Login"].Value.ToString();
                    string utenteLoggato = ClsFramework.Login;

                    // Logins are compared case-insensitively, so "admin" or "Admin" is refused
                    // just like "ADMIN", and the same comparison refuses the login of the user
                    // running the program.
                    if (utenteSelez.ToLower() == "ADMIN".ToLower())
                    {
                        ClsException.GestException(enumErrore.eNonEliminareAmministratore, enumErrorType.INFORMAZIONE);
                        return;
                    }
                    else if (utenteSelez.ToLower() == utenteLoggato.ToLower())
                    {
                        ClsException.GestException(enumErrore.eNonEliminareSeStessi, enumErrorType.INFORMAZIONE);
                        return;
                    }
                    else
                    {
                        // The user is first removed through EliminaUtente by login, then the row
                        // is deleted from the grid, and ReloadGrid rebinds lstUtenti without
                        // rebuilding the columns.
                        new ClsUtenti().EliminaUtente(this.grdUtenti.CurrentRow.Cells["Login"].Value.ToString());

                        //cancella la riga dalla griglia
                        this.grdUtenti.Rows[this.grdUtenti.CurrentRow.Index].Delete();
                        this.ReloadGrid(this.grdUtenti, false);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EliminaRiga");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Annulla le modifiche fatte nella griglia
        /// </summary>
        /// <param name="grid"></param>
        private void AnnullaModifiche(RadGridView grid)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //controlla se è in corso una operazione
                if (grid.IsInEditMode)
                {
                    // cancelEdit is true only for the duration of these two calls;
                    // grd_RowValidating reads it to skip the login and Windows-user checks for any
                    // validation raised while the edit and the pending new row are being
                    // cancelled.
                    cancelEdit = true;
                    grid.CancelEdit();
                    // Also drops a half-typed row on the new-row line, so a new user that was
                    // never committed disappears from the grid.
                    grid.MasterView.TableAddNewRow.CancelAddNewRow();
                    cancelEdit = false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AnnullaModifiche");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region GRID

        /// <summary>
        /// Impedisce l'update del login dell'amministratore di sistema e dell'utente in sessione
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (e.Row != null)
                {
                    // A Login edit is refused for the ADMIN login, compared in upper case, and for
                    // any login that GetUtente finds. Each refusal makes the cell read-only and
                    // cancels the edit, so a stored login cannot be changed; the ReadOnly flag
                    // stays set on that cell for later edits.
                    if (e.Row != null && e.Row != null && e.Column.FieldName.Equals("Login"))
                    {
                        if (e.Row.Cells["Login"].Value != null && e.Row.Cells["Login"].Value.ToString().ToUpper().Equals("ADMIN")) //controlla se è l'amministratore di sistema
                        {
                            e.Row.Cells["Login"].ReadOnly = true;
                            e.Cancel = true;
                        }

                        // The lookup runs each time an edit of Login begins; rows with index -1
                        // skip it, so a login typed on a row at that index stays editable.
                        if (e.Row.Cells["Login"].Value != null && e.Row.Index != -1)
                        {
                            ClsUtenti tmpUtente = new ClsUtenti();
                            //ritorna tutti i dati di un utente attraverso il suo login(trova l'utente in un gruppo)
                            tmpUtente.GetUtente(e.Row.Cells["Login"].Value.ToString(), out tmpUtente);

                            //controlla che l'utente ricercato esista nel database, se si, sarà una modifica e non può modificare la proria chiave primaria
                            if (tmpUtente.Login != null)
                            {
                                e.Row.Cells["Login"].ReadOnly = true;
                                e.Cancel = true;
                            }
                        }
                    }

                    // se si effettua l'update della password ottiene la password corretta
                    if (e.Row != null && e.Column.FieldName.Equals("PasswordVista"))
                    {
                        // Starting an edit on PasswordVista opens the password dialog for the
                        // row's login instead of accepting typed text. If a new password comes
                        // back, it goes into the hidden Password cell, PasswordVista shows a fixed
                        // mask, and the change date is set to now.
                        using (Frm_RichiediPassword frm = new Frm_RichiediPassword(e.Row.Cells["Login"].Value.ToString()))
                        {
                            frm.SetProvenienza(enumProvenienzaFormRichiestaPassword.FrmUtenti);
                            frm.StartPosition = FormStartPosition.CenterScreen;
                            frm.ShowDialog();

                            if (frm.GetNuovaPassword() != null)
                            {
                                string pwd = frm.GetNuovaPassword();
                                e.Row.Cells["Password"].Value = pwd;
                                e.Row.Cells["PasswordVista"].Value = "**********"; //inserisco anche per evitare che faccia la richiesta

                                //su utente in sessione chiede il cambio pwd all'atto del successivo login
                                if (e.Row.Cells["Login"].Value != null && e.Row.Cells["Login"].Value.ToString().ToUpper().Equals(ClsFramework.Login.ToUpper()))
                                {
                                    // Changing the password of the logged-in user sets
                                    // ObbligoCambioPwd to false; for any other user it is set to
                                    // true, so that user must choose a new password at the next
                                    // login.
                                    e.Row.Cells["ObbligoCambioPwd"].Value = false; //visto che l'admin modifica la pwd deve essere visibile
                                }
                                else
                                {
                                    e.Row.Cells["ObbligoCambioPwd"].Value = true; //su nuovo utente impone cambio pwd al login
                                }

                                e.Row.Cells["DataModificaPassword"].Value = DateTime.Now;
                            }
                        }

                    }

                    // se si effettua l'update dell'utente in sessione non posso disabilitarlo
                    if (e.Row != null && e.Column.FieldName.Equals("Disattivo"))
                    {
                        // The logged-in user cannot edit their own Disattivo flag, so they cannot
                        // disable themselves; the login comparison ignores case.
                        if (e.Row.Cells["Login"].Value != null && e.Row.Cells["Login"].Value.ToString().ToUpper().Equals(ClsFramework.Login.ToUpper()))
                        {
                            e.Cancel = true;
                        }
                    }
                    // le due sottostanti non sono modificabili dall'utente
                    if (e.Row != null && e.Column.FieldName.Equals("DataUltimoLogin"))
                    {
                        // Both date columns are also ReadOnly from ImpostazioniGriglia; cancelling
                        // here keeps them locked at the edit itself.
                        e.Cancel = true;
                    }

                    if (e.Row != null && e.Column.FieldName.Equals("DataModificaPassword"))
                    {
                        e.Cancel = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grd_CellBeginEdit");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Validazione riga di dati
        /// </summary>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {


            Cursor.Current = Cursors.WaitCursor;


            try
            {
                if (e.Row != null)
                {
                    //Controlla se è una nuova riga
                    e.Row.ErrorText = string.Empty;
                    // Clears any error left from an earlier attempt, so a row that now passes ends
                    // with an empty ErrorText, which Salva requires before saving.
                    e.Cancel = false;

                    //Controlla se è in corso un inserimento oppure una modifica
                    if ((e.Row.DataBoundItem == null && e.Row.IsModified) || (e.Row is GridViewNewRowInfo && e.Row.DataBoundItem == null && e.Row.IsModified) || (e.Row.DataBoundItem != null && e.Row.IsModified))
                    {
                        // Skipped while AnnullaModifiche is cancelling, so a half-filled row
                        // raises no messages while it is being discarded.
                        if (!cancelEdit)
                        {
                            // Login must be present and at most 50 characters long: "abc" passes
                            // and a 51-character string is refused. Each failure shows a message,
                            // cancels the event so the row is not committed, puts the text on the
                            // row and returns.
                            if (e.Row.Cells["Login"].Value == null || e.Row.Cells["Login"].Value.Equals(string.Empty)) //controlla se è vuto
                            {
                                ClsException.GestException(enumErrore.eCampoObbligatorio, enumErrorType.ATTENZIONE);
                                e.Cancel = true;
                                e.Row.ErrorText = clsErrori.GetErrorDescription(enumErrore.eCampoObbligatorio);
                                return;
                            }
                            else if (e.Row.Cells["Login"].Value.ToString().Length > 50) //controlla la lunghezza del campo inserito
                            {
                                ClsException.GestException(enumErrore.eSuperatoLimiteCaratteri, enumErrorType.ATTENZIONE);
                                e.Cancel = true;
                                e.Row.ErrorText = clsErrori.GetErrorDescription(enumErrore.eSuperatoLimiteCaratteri);
                                return;
                            }
                            else if (ClsUtenti.IsUtenteEsistente(this.lstUtenti, e.Row.Cells["Login"].Value.ToString()) && e.Row is GridViewNewRowInfo) // controlla se è un nuovo login
                            {
                                //visualizza un messaggio di errore
                                ClsException.GestException(enumErrore.eLoginUtenteExist, enumErrorType.ATTENZIONE);
                                //annulla l'evento
                                e.Cancel = true;
                                //inserisce all'interno della riga l'errore
                                e.Row.ErrorText = clsErrori.GetErrorDescription(enumErrore.eLoginUtenteExist, e.Row.Cells["Login"].Value.ToString());
                                //posiziona sulla colonna del primo carattere
                                e.Row.Cells[0].Value = "";
                                e.Row.Cells[0].BeginEdit();
                                return;
                            }

                            // default colori login
                            if (e.Row.Cells["idTema"].Value == null)
                            {
                                // A row with no theme gets idTema 2 before it is committed.
                                e.Row.Cells["idTema"].Value = 2;
                            }

                            // controllo Utenti windows Addin
                            string sWindowsUser = e.Row.Cells["WindowsUser"].Value?.ToString();

                            string idDittaOutlookAddinData = e.Row.Cells["idDittaOutlookAddin"].Value?.ToString();

                            // Convert.ToBoolean returns false for a null cell, so flags that were
                            // never set count as off.
                            bool bwinUserToOutlook = Convert.ToBoolean(e.Row.Cells["isWinUserToOutlook"].Value);
                            bool bwinUserToBFlive = Convert.ToBoolean(e.Row.Cells["isWinUserToBFlive"].Value);

                            string sErr = null;

                            // The block runs when a company value is present, including the blank
                            // entry, whose code is an empty string rather than null, or when
                            // either Windows flag is set. The rules run in order: a company or the
                            // Outlook flag needs a Windows user; the Outlook flag together with a
                            // Windows user needs a company; isWinUserToBFlive needs a Windows
                            // user. Example: with the Outlook flag on, a Windows user set and the
                            // blank company, the first rule passes and the second fails.
                            if (idDittaOutlookAddinData != null | bwinUserToOutlook | bwinUserToBFlive)
                            {
                                if ((!string.IsNullOrEmpty(idDittaOutlookAddinData) | bwinUserToOutlook) && string.IsNullOrEmpty(sWindowsUser))
                                {
                                    // se è selezionata la ditta visualizzo errore
                                    sErr = clsErrori.GetErrorDescription(enumErrore.eIdUtenteDaImpostare);
                                    ClsException.GestException(sErr, enumErrorType.ATTENZIONE, "grd_RowValidating");
                                    e.Row.ErrorText = sErr;
                                    e.Cancel = true;
                                    return;
                                }
                                
                                if ((!string.IsNullOrEmpty(sWindowsUser) & bwinUserToOutlook) && string.IsNullOrEmpty(idDittaOutlookAddinData))
                                {
                                    // se manca la ditta per l'utente Outlook visualizzo errore
                                    sErr = clsErrori.GetErrorDescription(enumErrore.eIdDittaDaImpostare);
                                    ClsException.GestException(sErr, enumErrorType.ATTENZIONE, "grd_RowValidating");
                                    e.Row.ErrorText = sErr;
                                    e.Cancel = true;
                                    return;
                                }
                                
                                if (bwinUserToBFlive && string.IsNullOrEmpty(sWindowsUser))
                                {
                                    // se manca l'utente windows visualizzo errore
                                    sErr = clsErrori.GetErrorDescription(enumErrore.eUtenteWindowsVuoto);
                                    ClsException.GestException(sErr, enumErrorType.ATTENZIONE, "grd_RowValidating");
                                    e.Row.ErrorText = sErr;
                                    e.Cancel = true;
                                    return;
                                }


                                // controllo se è un nuovo login
                                bool bIsNewRow = e.Row is GridViewNewRowInfo;
                                // The Windows user is checked against lstUtenti through
                                // IsUtenteWindowOutlookEsistente, which is told through bIsNewRow
                                // whether this is the new-row line. A match rejects the row,
                                // formats the message with the Windows user name and reopens the
                                // WindowsUser cell.
                                if (!string.IsNullOrEmpty(sWindowsUser) && ClsUtenti.IsUtenteWindowOutlookEsistente(this.lstUtenti, sWindowsUser, bIsNewRow))
                                {
                                    //visualizza un messaggio di errore
                                    sErr = clsErrori.GetErrorDescription(enumErrore.eUtenteWindowsOutlookExist);
                                    ClsException.GestException(string.Format(sErr, sWindowsUser), enumErrorType.ATTENZIONE, "grd_RowValidating");
                                    //annulla l'evento
                                    e.Cancel = true;
                                    //inserisce all'interno della riga l'errore
                                    e.Row.ErrorText = string.Format(sErr, sWindowsUser);
                                    e.Row.Cells["WindowsUser"].BeginEdit();
                                    return;
                                }
                            }
                        }

                        // These defaults run for every modified row that gets this far, also while
                        // cancelEdit is set, and they replace null with an empty string in each
                        // folder cell that ImpostaCartelleLavoro reads with ToString.
                        if (e.Row.Cells["CartellaSorgente"].Value == null)
                        {
                            e.Row.Cells["CartellaSorgente"].Value = string.Empty;
                        }
                        
                        if (e.Row.Cells["CartellaScollegati"].Value == null)
                        {
                            e.Row.Cells["CartellaScollegati"].Value = string.Empty;
                        }
                        
                        if (e.Row.Cells["CartellaReindicizzati"].Value == null)
                        {
                            e.Row.Cells["CartellaReindicizzati"].Value = string.Empty;
                        }
                        
                        if (e.Row.Cells["CartellaModificati"].Value == null)
                        {
                            e.Row.Cells["CartellaModificati"].Value = string.Empty;
                        }
                        
                        if (e.Row.Cells["Barcode_CartellaBase"].Value == null)
                        {
                            e.Row.Cells["Barcode_CartellaBase"].Value = string.Empty;
                        }
                        
                        if (e.Row.Cells["Barcode_CartellaInputSpezzamento"].Value == null)
                        {
                            e.Row.Cells["Barcode_CartellaInputSpezzamento"].Value = string.Empty;
                        }
                        
                        if (e.Row.Cells["Barcode_CartellaInputArchDiretta"].Value == null)
                        {
                            e.Row.Cells["Barcode_CartellaInputArchDiretta"].Value = string.Empty;
                        }
                        
                        if (e.Row.Cells["CartellaEstratti"].Value == null)
                        {
                            e.Row.Cells["CartellaEstratti"].Value = string.Empty;
                        }
                    }

                    if (e.Row.Cells["Email"].Value != null && !e.Row.Cells["Email"].Value.Equals(string.Empty))
                    {
                        Regex validateEmail = new Regex(@"^\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*$");
                        if (!validateEmail.IsMatch(e.Row.Cells["Email"].Value.ToString()))
                        {
                            string strmsg = "L'indirizzo di posta inserito non è valido";
                            ClsException.GestException(strmsg, enumErrorType.INFORMAZIONE, "grd_RowValidating");
                            e.Cancel = true;
                            e.Row.ErrorText = strmsg;
                            e.Row.Cells["Email"].BeginEdit();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grd_RowValidating");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Form di impostazione delle associazioni utente-gruppo-permessi
        /// </summary>
        private void rdmnuStrumentiUtentiGruppi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                Cursor.Current = Cursors.WaitCursor;
                try
                {
                    //Lista delle associazioni utenti-gruppi-permessi
                    if (ClsAssociazioneGruppiUtenti.GetAssociazioneUtenti(this.grdUtenti.CurrentRow.Cells["Login"].Value.ToString(), out this.lstAssociazioneGruppiUtenti))
                    {
                        // Opened only when GetAssociazioneUtenti returns true for the current
                        // row's login; the dialog receives its origin, the login and the loaded
                        // list before it is shown modally, centred on this form.
                        Frm_AssociazioneGruppoUtenti frm = new Frm_AssociazioneGruppoUtenti();
                        frm.SetProvenienza(enumProvenienzaFormAssociazioneGruppi.FrmUtenti);
                        frm.SetUtente(this.grdUtenti.CurrentRow.Cells["Login"].Value.ToString());
                        frm.SetListaAssociazioneGruppoUtenti(this.lstAssociazioneGruppiUtenti);
                        frm.StartPosition = FormStartPosition.CenterParent;
                        frm.ShowDialog(this);
                        frm.Dispose();
                    }
                }
                catch (Exception ex)
                {
                    ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "rdmnuStrumentiUtentiGruppi_Click");
                }
                finally
                {
                    Cursor.Current = Cursors.Default;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "rdmnuStrumentiUtentiGruppi_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        private void rdmnuStrumentiUtenteModuli_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The license modules dialog gets nothing from the grid, and nothing is reloaded
                // after it closes.
                using (Frm_UtenteModuliLicenza frm = new Frm_UtenteModuliLicenza())
                {
                    frm.StartPosition = FormStartPosition.CenterScreen;
                    frm.ShowDialog(this);
                    frm.Dispose();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "rdmnuStrumentiUtenteModuli_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Imposta la cartelle lavoro dell'utente
        /// </summary>
        private void rdmnuStrumentiCartelleLavoroUtente_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The working-folders dialog opens only when the grid is not in edit mode, so
                // ImpostaCartelleLavoro reads committed cell values; otherwise the click does
                // nothing.
                if (!this.grdUtenti.IsInEditMode) 
                {
                    this.ImpostaCartelleLavoro();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "rdmnuStrumentiCartelleLavoroUtente_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Importazione utenti da Active Directory
        /// </summary>
        private void rdmnuStrumentiImportaActiveDirectory_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The import dialog is shown modally and receives no input from this form.
                frmUtenteActiveDirectory frm = new frmUtenteActiveDirectory();
                frm.StartPosition = FormStartPosition.CenterScreen;
                frm.ShowDialog();
                frm.Dispose();

                //carica la lista di oggetti nella griglia

                List<ClsUtenti> lstUt = new List<ClsUtenti>();
                // After the import, the users are read again; when GetUtenti returns false, the
                // grid keeps the previous list.
                if (ClsUtenti.GetUtenti(out lstUt))
                {
                    // The field itself is replaced because Salva and the duplicate checks in
                    // grd_RowValidating use lstUtenti; the list is then rebound without rebuilding
                    // the columns.
                    this.lstUtenti = lstUt;
                    this.ReloadGrid(this.grdUtenti, false);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "rdmnuStrumentiImportaActiveDirectory_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion
    }
}

/*
 * Shows and edits which users belong to which groups, in one of two modes the caller picks before
 * showing the form: Gruppi (all users for one group) or Utenti (all groups for one user). The
 * caller sets the mode and the group code or user name through the Set methods. Load fetches the
 * matching list and binds it through ReloadGrid, which in turn calls ImpostazioniGriglia to shape
 * the columns for that mode and apply a saved layout. Salva writes the list back by mode. On
 * close, the grid layout is saved under a per-mode key and the window size is stored, so the next
 * Load can restore it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using Telerik.WinControls.UI;


using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;


namespace TelerikWinFormGriglie
{
    public partial class Frm_AssociazioneGruppoUtenti : VELTADEX_RadForm
    {
        // ------------------------------------------------------------
        // ATTRIBUTI
        // ------------------------------------------------------------

        #region ATTRIBUTI
        private List<ClsAssociazioneGruppiUtenti> lstAssociazione;
        /// <summary>
        /// Only read in Gruppi mode; utente below is only read in Utenti mode.
        /// </summary>
        private string codGruppo;
        private string utente;
        /// <summary>
        /// Load, ImpostazioniGriglia, Salva and FormClosed all branch on this value. A value that
        /// is neither Gruppi nor Utenti leaves the grid unbound and makes Salva return true without
        /// saving.
        /// </summary>
        private enumProvenienzaFormAssociazioneGruppi provenienza;
        /// <summary>
        /// Stores and returns the form's width and height, keyed by login and the string
        /// "FORM_ASSOCIAZIONE_GRUPPO_UTENTI".
        /// </summary>
        private ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Filled through the out parameter of LoadLayoutPersonalizzato. FormClosed saves the
        /// layout only when this differs from String.Empty; the initial null also differs from it.
        /// </summary>
        private string ID_Key_Griglia_Layout;

        #endregion

        // ------------------------------------------------------------
        // METODI
        // ------------------------------------------------------------
        #region METODI


        #region SetForm
        public void SetGruppo(string codiceGruppo)
        {
            // Read by Load, so the Set methods must be called before the form is shown.
            this.codGruppo = codiceGruppo;
        }
        public void SetUtente(string utenteSelezionato)
        {
            this.utente = utenteSelezionato;
        }
        public void SetProvenienza(enumProvenienzaFormAssociazioneGruppi provenienzaChiamata)
        {
            this.provenienza = provenienzaChiamata;
        }
        /// <summary>
        /// In Gruppi or Utenti mode, Load's out argument always overwrites this field, even when
        /// the fetch returns false.
        /// </summary>
        public void SetListaAssociazioneGruppoUtenti(List<ClsAssociazioneGruppiUtenti> listaAssociazione)
        {
            this.lstAssociazione = listaAssociazione;
        }
        #endregion

        #region CostruttoreForm
        public Frm_AssociazioneGruppoUtenti()
        {

            try
            {
                // Exceptions here are passed to GestException instead of being thrown, so the
                // constructor still returns an instance.
                InitializeComponent();
                InitializeDesignComponent();
            
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, ".ctor");
            }

        }
        #endregion

        #region InitializeDesignComponent
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {               
            }

            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region Frm_AssociazioneGruppoUtenti_Load
        private void Frm_AssociazioneGruppoUtenti_Load(object sender, EventArgs e)
        {
            try
            {
                // The fetch and bind happen only when the Get call returns true. Otherwise the
                // grid stays unbound.
                if (provenienza == enumProvenienzaFormAssociazioneGruppi.Gruppi)
                {
                    if (ClsAssociazioneGruppiUtenti.GetAssociazioneGruppi(codGruppo, out lstAssociazione))
                    {
                        ReloadGrid(grd, lstAssociazione);
                    }
                }
                if (provenienza == enumProvenienzaFormAssociazioneGruppi.Utenti)
                {
                    if (ClsAssociazioneGruppiUtenti.GetAssociazioneUtenti(utente, out lstAssociazione))
                    {
                        ReloadGrid(grd, lstAssociazione);
                    }
                }

                int intWidth;
                int intHeight;
                // When no size is stored, GetRecent returns false and the designer size of 692x367
                // is kept. Centering comes after resizing, so the form is placed using its new
                // dimensions.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_GRUPPO_UTENTI", out intWidth, out intHeight))
                {
                    this.Width = intWidth;
                    this.Height = intHeight;
                    this.CenterToScreen();
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "Frm_AssociazioneGruppoUtenti_Load");
            }

        }
        #endregion              

        #region Frm_AssociazioneGruppoUtenti_FormClosed
        private void Frm_AssociazioneGruppoUtenti_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (this.ID_Key_Griglia_Layout != String.Empty)
            {
                // "gruppi" and "utenti" are the same keys ImpostazioniGriglia uses to load the
                // layout, so each mode keeps its own column arrangement.
                if (provenienza == enumProvenienzaFormAssociazioneGruppi.Gruppi)
                {
                    ClsUtilityLayoutGrid.SaveLayout(grd, this.Name, "gruppi");
                }
                else if (provenienza == enumProvenienzaFormAssociazioneGruppi.Utenti) 
                {
                    ClsUtilityLayoutGrid.SaveLayout(grd, this.Name, "utenti");
                }
            }
            try
            {
                // Saves the current size under the same key that Load reads.
                rec.SetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_GRUPPO_UTENTI", this.Width, this.Height);
            }
            catch(Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "Frm_AssociazioneGruppoUtenti_FormClosed");
            }
           
        }
        #endregion
        
        #region btnSalva_Click
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Moves the grid's current row before saving, so an edit still open in the current
                // row can be ended before Salva reads lstAssociazione.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);
                this.Salva();
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }

            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region btnNuovaRiga_Click
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Goes to the last row and opens its first cell for editing. If the grid has no
                // rows, CurrentRow is null and the exception goes to GestException.
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "btnNuovaRiga_Click");
            }

            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region btnRipristina_Click
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Only acts while a cell is being edited. Otherwise nothing happens.
                this.AnnullaModifiche(grd);
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "btnRipristina_Click");
            }

            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region btnEliminaRiga_Click
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                EliminaRiga();
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "btnEliminaRiga_Click");
            }

            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region btnChiudi_Click
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        #endregion

        #region AnnullaModifiche
        public void AnnullaModifiche(RadGridView grid)
        {
            try
            {
                if (grid.IsInEditMode)
                {
                    // CancelEdit discards the pending cell value. The rebind then redraws the grid
                    // from lstAssociazione, and SelectPreviousRow(1) moves the selection up one
                    // row.
                    grid.CancelEdit();
                    this.ReloadGrid(grid, lstAssociazione);
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "AnnullaModifiche");
            }
        }
        #endregion

        #region ImpostazioniGriglia
        /// <summary>
        /// Columns are indexed by name, so "CodGruppo", "Utente", "IsAssociato" and "NoteUtente"
        /// must exist in the bound data. A missing one throws, and the exception goes to
        /// GestException. The saved layout loads after the defaults are set, so it is applied on
        /// top of them.
        /// </summary>
        void ImpostazioniGriglia()
        {
            try
            {
                if (provenienza == enumProvenienzaFormAssociazioneGruppi.Gruppi)
                {
                    // GetMsg supplies a format string. Its {0} is replaced by the group code; in
                    // Utenti mode it is replaced by the user name.
                    this.Text = String.Format(base.GetMsg("6A430BF6-6F16-4C74-9F37-78006A96A838"), codGruppo);
                    // Rows cannot be added or deleted from the grid itself. Only IsAssociato stays
                    // editable in each mode.
                    grd.AllowAddNewRow = false;
                    grd.AllowDeleteRow = false;
                    grd.Columns["CodGruppo"].IsVisible = false;
                    grd.Columns["Utente"].ReadOnly = true;
                    grd.Columns["IsAssociato"].HeaderText = "Associato";
                    grd.Columns["NoteUtente"].ReadOnly = true;
                    grd.Columns["NoteUtente"].HeaderText = "Note";

                    ClsUtilityLayoutGrid.LoadLayoutPersonalizzato(this.grd, this.Name, "gruppi", out ID_Key_Griglia_Layout);
                }
                if (provenienza == enumProvenienzaFormAssociazioneGruppi.Utenti)
                {
                    this.Text = String.Format(base.GetMsg("DE925E67-07BE-489C-91FB-BEA5EECEB18B"), utente);
                    grd.AllowAddNewRow = false;
                    grd.AllowDeleteRow = false;
                    grd.Columns["Utente"].IsVisible = false;
                    grd.Columns["CodGruppo"].ReadOnly = true;
                    grd.Columns["CodGruppo"].HeaderText = "Gruppo";
                    grd.Columns["IsAssociato"].HeaderText = "Associato";
                    grd.Columns["NoteUtente"].IsVisible = false;

                    ClsUtilityLayoutGrid.LoadLayoutPersonalizzato(this.grd, this.Name, "utenti", out ID_Key_Griglia_Layout);
                }
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "ImpostazioniGriglia");
            }
        }
        #endregion

        #region ReloadGrid
        /// <summary>
        /// Binds the grd field; the grid parameter is not read. ImpostazioniGriglia runs only when
        /// binding produced at least one column.
        /// </summary>
        public void ReloadGrid(RadGridView grid, List<ClsAssociazioneGruppiUtenti> lst)
        {
            try
            {
                grd.DataSource = lst;

                if (grd.Columns.Count > 0)
                {
                    ImpostazioniGriglia();
                }
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "ReloadGrid");
            }
        }
        #endregion        

        #region Salva
        private bool Salva()
        {
            try
            {
                // A static field shared by every instance; it is set to this form before each
                // save.
                ClsAssociazioneGruppiUtenti.senderStatico = this;

                // The whole list is sent with the key for the current mode: the group code in
                // Gruppi mode, the user name in Utenti mode.
                if (provenienza == enumProvenienzaFormAssociazioneGruppi.Gruppi)
                {
                    ClsAssociazioneGruppiUtenti.SetAssociazioneGruppi(this.lstAssociazione, codGruppo);
                }
                if (provenienza == enumProvenienzaFormAssociazioneGruppi.Utenti)
                {
                    // controlliamo che non siamo nella situazione in cui l'utente amministratore vuole rimuovere
                    // da se stesso il ruolo di Amministratore
                    for (int i = 0; i < lstAssociazione.Count; i++)
                    {
                        if (lstAssociazione[i].CodGruppo == "Amministratori")
                        {
                            // The user comparison ignores case. For example, utente "ADMIN" and
                            // login "admin" match, so unchecking IsAssociato on the Amministratori
                            // row reports E053 and returns false without saving.
                            if (!lstAssociazione[i].IsAssociato &&
                                utente.ToLower() == ClsFramework.Login.ToLower())
                            {
                                // Non puoi toglierti l'amministrazione da te stesso...
                                ClsException.GestException(enumErrore.E053, enumErrorType.INFORMAZIONE);
                                return false;
                            }
                            break;
                        }
                    }

                    // Procedo normalmente
                    ClsAssociazioneGruppiUtenti.SetAssociazioneUtenti(this.lstAssociazione, utente);
                }

                // btnSalva_Click ignores this return value.
                return true;
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "Salva");
            }

            return false;
        }

        #endregion

        #region EliminaRiga
        private void EliminaRiga()
        {
            try
            {
                // Deletes only when exactly one row is selected and there is a current row. The
                // grid is then rebound from lstAssociazione.
                if (this.grd.SelectedRows.Count == 1 && this.grd.CurrentRow != null)
                {
                    this.grd.Rows[this.grd.CurrentRow.Index].Delete();
                    this.ReloadGrid(grd, lstAssociazione);
                }
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "EliminaRiga");
            }
        }

        #endregion


        #endregion
    }
}

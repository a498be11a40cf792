/*
 * Shows every record returned by ClsASZalveNixAnagrafiDitte.GetAllCollection in a read-only grid
 * and handles the menu actions on the selected row. The constructor builds the controls, applies
 * the localized texts and loads the data through ReloadGrid, which also runs after every
 * duplication and whenever a management form opened from here raises currentDittaChanged. New and
 * edit open frm_DittaZalveNixormaticaGestione without blocking; delete and duplicate act on the
 * bound object and then update the grid. The window size is saved under one key when the form
 * closes and restored from it when the form loads. Every handler passes exceptions to
 * ClsException.GestException instead of rethrowing them.
 */
using System;
using System.Drawing.Printing;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class frm_DitteZalveNixormatica : VELTADEX_RadForm
    {
        public frm_DitteZalveNixormatica()
        {
            // A failure here is reported and swallowed, so the form still opens, possibly with an
            // empty grid.
            try
            {
                InitializeComponent();
                InitializeDesignComponent();

                // This runs after InitializeComponent, so the grid exists before data is bound to
                // it.
                ReloadGrid();

            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        public void ReloadGrid()
        {
            try
            {
                // Each reload replaces the whole collection with a fresh one. Edits made in other
                // forms show up only after this call.
                collDitte = ClsASZalveNixAnagrafiDitte.GetAllCollection();

                // Preferences are applied before binding, so the rebound grid already has these
                // settings.
                SetPreferences();

                BindToCustomObjects();

            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "ReloadGrid");

            }
        }

        private void SetPreferences()
        {
            try
            {
                this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
                this.grd.ShowGroupPanel = false;

                this.grd.MasterTemplate.EnableGrouping = false;
                this.grd.EnableHotTracking = true;
                // The grid itself accepts no adds, deletes or edits. Every change goes through the
                // menu buttons and the separate forms they open.
                this.grd.AllowAddNewRow = false;
                this.grd.AllowDeleteRow = false;
                this.grd.AllowEditRow = false;


            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "SetPreferences");

            }
        }

        private void BindToCustomObjects()
        {
            try
            {
                // AutoGenerateColumns is set before DataSource, so the grid builds columns from
                // the bound objects' properties when the binding takes effect.
                this.grd.MasterTemplate.AutoGenerateColumns = true;
                this.grd.DataSource = collDitte;

            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "BindToCustomObjects");

            }
        }

        private void grd_DoubleClick(object sender, EventArgs e)
        {
            // Double-click uses the same path as the Modifica button.
            ApriDitta();
        }

        #region Design

        /// <summary>
        /// Inizializza componenti grafiche via codice
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor covers the message lookups, and the finally block restores it even
            // when a lookup throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // GetMsg takes message keys and replaces the designer's fixed texts with the
                // localized ones.
                this.Text = GetMsg("9FDB79ED-1F9B-4FA6-BE54-23AA50420B5A");

                this.btnDuplica.Text = GetMsg("CBDBE8AC-5E17-43EB-A2BF-8E26AAD79D56");
                this.btnDuplicaPec.Text = GetMsg("C8007C2B-5C8B-4E82-8A6F-9C01A637F544");

            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region Eventi

        private void frm_DitteZalveNixormatica_Load(object sender, EventArgs e)
        {
            Int32 iWidth, iHeight;

            try
            {
                // The saved size is applied only when GetRecent returns true. Otherwise the
                // designer size stays and the form is not recentred.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DITTE_IMPRONTA_INFORMATICA_ELENCO", out iWidth, out iHeight) == true)
                {
                    this.Width = iWidth;
                    this.Height = iHeight;

                    this.CenterToScreen();
                }
            }
            catch (System.Exception Err)
            {
                // A failure in size persistence is reported as ATTENZIONE rather than ERRORE.
                ClsException.GestException(Err.ToString(), enumErrorType.ATTENZIONE, "frm_DitteZalveNixormatica_Load");
            }
        }

        private void frm_DitteZalveNixormatica_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // The key must stay identical to the one used in the Load handler, or the saved
                // size is never read back.
                rec.SetRecent(ClsFramework.Login, "FORM_DITTE_IMPRONTA_INFORMATICA_ELENCO", this.Width, this.Height);
            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ATTENZIONE, "frm_DitteZalveNixormatica_FormClosed");
            }
        }

        private void frm_currentDittaChanged(object sender, EventArgs e)
        {
            // Raised by the management forms opened from this list, so the grid reloads after they
            // change a record.
            ReloadGrid();
        }

        private void btnNuova_Click(object sender, EventArgs e)
        {
            try
            {
                // Passing null instead of a code opens the management form for a new record. The
                // form is shown modeless, and its change event triggers the reload.
                frm_DittaZalveNixormaticaGestione DittaGestione = new frm_DittaZalveNixormaticaGestione(null);
                DittaGestione.currentDittaChanged += frm_currentDittaChanged;
                DittaGestione.SetText(this);

                DittaGestione.Show();
                DittaGestione.Select();

            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "btnNuova_Click");
            }
        }

        private void btnModifica_Click(object sender, EventArgs e)
        {
            ApriDitta();
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.grd.MasterView.CurrentRow != null)
                {
                    // A direct cast is used here, so a bound item of another type throws
                    // InvalidCastException, which the catch reports.
                    ClsASZalveNixAnagrafiDitte Ditta = (ClsASZalveNixAnagrafiDitte)this.grd.MasterView.CurrentRow.DataBoundItem;

                    if (Ditta != null)
                    {
                        Ditta.senderPerGestore = this;

                        // The confirmation text gets the record's Descrizione as its only
                        // argument.
                        DialogResultBF dlgRes = ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ELIMINA_OGGETTO_RICHIESTO, new string[] { Ditta.Descrizione });

                        if (dlgRes == DialogResultBF.Yes)
                        {
                            // A Delete result of zero or more counts as success and removes the
                            // current row from the grid without a reload. A negative result leaves
                            // the row in place.
                            if (Ditta.Delete() >= 0)
                            {
                                this.grd.MasterView.CurrentRow.Delete();
                            }
                        }
                    }
                }
                else
                {
                    // This is reached only when no row is current.
                    ClsException.GestException(enumErrore.SELEZIONARE_RIGA_DA_MODIFICARE, enumErrorType.ATTENZIONE);
                }
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "btnElimina_Click");
            }
        }

        private void btnDuplicaDittaImpInf_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.grd.MasterView.CurrentRow != null)
                {
                    // Unlike the other handlers, the as cast gives null for an item of another
                    // type, which the null check then skips silently.
                    ClsASZalveNixAnagrafiDitte Ditta = this.grd.MasterView.CurrentRow.DataBoundItem as ClsASZalveNixAnagrafiDitte;

                    if (Ditta != null)
                    {
                        Ditta.senderPerGestore = this;

                        DialogResultBF dlgRes = ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.DUPLICA_DITTA, new string[] { });

                        if (dlgRes == DialogResultBF.Yes)
                        {
                            string nuovoCod = "";

                            frm_sceltaNomeDitta fActCss = new frm_sceltaNomeDitta();
                            // The code dialog is modal. Its CodiceNew is read only after the user
                            // closes it.
                            fActCss.ShowDialog();

                            nuovoCod = fActCss.CodiceNew;

                            // A null or empty code ends the operation with no duplication and no
                            // reload.
                            if (String.IsNullOrEmpty(nuovoCod))
                                return;

                            // A reload follows only when Duplica returns true. The new record is
                            // then fetched with the rest of the collection.
                            if (Ditta.Duplica(nuovoCod) == true)
                            {
                                ClsException.GestException(Utility.enumErrore.NOTIFICA_POSITIVA_OPERAZIONE, enumErrorType.ATTENZIONE, new string[] { });
                                ReloadGrid();
                            }

                            fActCss.Dispose();
                        }
                    }
                }
                else
                {
                    ClsException.GestException(enumErrore.SELEZIONARE_RIGA_DA_MODIFICARE, enumErrorType.ATTENZIONE);
                }
            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "btnDuplicaDittaImpInf_Click");
            }
        }

        private void btnDuplicaPec_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.grd.MasterView.CurrentRow != null)
                {
                    ClsASZalveNixAnagrafiDitte Ditta = (ClsASZalveNixAnagrafiDitte)this.grd.MasterView.CurrentRow.DataBoundItem;

                    if (Ditta != null)
                    {
                        // The PEC duplication form gets only the selected record's Codice and is
                        // shown modeless, with no event hooked back to this list.
                        frm_DuplicaPec DittaDupl = new frm_DuplicaPec(Ditta.Codice);
                        DittaDupl.SetText(this);

                        DittaDupl.Show();
                        DittaDupl.Select();

                        // Returning here keeps the warning below for the cases where no row is
                        // current or the bound item is null.
                        return;
                    }
                }

                ClsException.GestException(enumErrore.SELEZIONARE_RIGA_DA_MODIFICARE, enumErrorType.ATTENZIONE);
            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "btnDuplicaPec_Click");
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        #endregion

        #region Funzioni

        private void ApriDitta()
        {
            try
            {
                if (this.grd.MasterView.CurrentRow != null)
                {
                    ClsASZalveNixAnagrafiDitte Ditta = (ClsASZalveNixAnagrafiDitte)this.grd.MasterView.CurrentRow.DataBoundItem;

                    if (Ditta != null)
                    {
                        // Passing the selected Codice opens the management form on that record.
                        // Subscribing to currentDittaChanged makes saves there refresh this grid.
                        frm_DittaZalveNixormaticaGestione DittaGestione = new frm_DittaZalveNixormaticaGestione(Ditta.Codice);
                        DittaGestione.currentDittaChanged += frm_currentDittaChanged;
                        DittaGestione.SetText(this);

                        DittaGestione.Show();
                        DittaGestione.Select();

                        return;
                    }
                }

                // This is reached when no row is current or the current row has no bound object.
                ClsException.GestException(enumErrore.SELEZIONARE_RIGA_DA_MODIFICARE, enumErrorType.ATTENZIONE);

            }
            catch (System.Exception Err)
            {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "ApriDitta");
            }
        }
        #endregion
    }
}

/*
 * Shows log rows for a chosen business company and processing run, filtered by record type. On
 * load, LoadCombo binds the company, run and alert lists and then calls loadGriglia, which builds
 * the grid query from the current selections. Every combo change, radio click and the Aggiorna
 * button call loadGriglia again, so the grid always follows the current controls. The window size
 * is saved per login when the form closes and restored on the next load.
 */
namespace TorroTia
{
    using VelnoZo;
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Lanveren.BusinessObject.Utilities.Utility;
    using System;
    using System.Collections.Generic;
    using System.Windows.Forms;
    using Telerik.WinControls.UI;
    using Telerik.WinControls.UI.Data;

    public partial class Frm_VisualizzaLog : VELTADEX_RadForm
    {
        /// <summary>
        /// Also assigned to the form's Name in InitializeComponent, so it has to stay a
        /// compile-time constant.
        /// </summary>
        private const string NomeClasse = "Frm_VisualizzaLog";
        /// <summary>
        /// Saves and restores the window size under the key "FORM_VISUALIZZALOG"; Load and
        /// FormClosed must use the same key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #region Initialization

        public Frm_VisualizzaLog()
        {
            try
            {
                // InitializeDesignComponent overwrites texts of controls created here, so it must
                // run second. Any exception is only reported, so the form can still open
                // half-initialised.
                this.InitializeComponent();
                this.InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Error, ".ctor");
            }
        }

        #endregion Initialization

        #region InitializeComponent

        private void Frm_Ditte_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_VISUALIZZALOG", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Error, "Frm_Ditte_FormClosed");
            }
        }

        #endregion InitializeComponent

        private void Frm_Ditte_Load(object sender, EventArgs e)
        {
            try
            {
                // LoadCombo returns false when no business company is set or binding throws; the
                // filter panel is then disabled, but the form still opens with an empty grid.
                if (!this.LoadCombo())
                {
                    this.pnRighePerTipo.Enabled = false;
                }
                // Set here as well because LoadCombo skips this step when it returns early.
                this.opTutti.IsChecked = true;

                #region RISTORO LAST FORM DIMENSION

                int width = 0, height = 0;
                // GetRecent returns false when nothing was stored; the designer size of 692x467 is
                // then kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_VISUALIZZALOG", out width,
                                 out height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }

                #endregion RISTORO LAST FORM DIMENSION

                // The alert combo starts hidden; loadGriglia shows it only while opAvvertimenti is
                // checked.
                this.cmbAvvertimenti.Visible = false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Error, "Frm_Ditte_Load");
            }
        }

        private bool LoadCombo()
        {
            var recClsNtsGestDiffLog = new clsGestione_Diff_Log();
            try
            {
                // The data source is cleared first so the display and value members are set before
                // the new list is bound.
                this.cmbDitteBusiness.DataSource = null;
                var listDitte = new List<ClsBusDitte>();
                listDitte = new ClsBusDitte().GetAllCollection();
                if (listDitte != null)
                {
                    this.cmbDitteBusiness.DisplayMember = "DittaBed";
                    this.cmbDitteBusiness.ValueMember = "DittaBusiness";
                    this.cmbDitteBusiness.DataSource = listDitte;
                    // Preselects the company code held by the framework; loadGriglia later reads
                    // this combo's value as the company to query.
                    this.cmbDitteBusiness.SelectedValue = ClsFramework.CodiceDitta;
                }

                this.cmdDataLog.DataSource = null;
                // Without a framework company, the run list stays empty and a warning is raised
                // instead of an error.
                if (string.IsNullOrEmpty(ClsFramework.DittaBusiness))
                {
                    ClsException.GestException(enumErrore.BadDitte,
                                   enumErrorType.Warning);
                    return false;
                }

                // Lists the distinct runs: Note is shown and Id_Elab is the value that loadGriglia
                // passes as the run key. Any reload fired while this combo is still empty finds no
                // selected run and only clears the grid.
                this.cmdDataLog.DataSource = clsDiff_log.GetByDataElabDistinct(ClsFramework.DittaBusiness);
                this.cmdDataLog.DisplayMember = "Note";
                this.cmdDataLog.ValueMember = "Id_Elab";
                // loadGriglia reads each entry as a KeyValuePair<string,string>; index 0 means no
                // specific alert.
                this.cmbAvvertimenti.DataSource = new clsGestione_Diff_Log().get_Alert();
                this.opTutti.IsChecked = true;
                this.loadGriglia();
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Error, "LoadCombo");
                return false;
            }
        }

        /// <summary>
        /// Returns without touching the grid if the framework company or the selected company is
        /// missing. Each branch overwrites diffLog, so if more than one radio were checked, the
        /// last matching test would win. With no run selected, diffLog stays null and the grid ends
        /// up empty.
        /// </summary>
        private void loadGriglia()
        {
            if (string.IsNullOrEmpty(ClsFramework.DittaBusiness))
            {
                return;
            }
            if (this.cmbDitteBusiness.SelectedValue == null)
            {
                return;
            }

            // Queries use the company chosen in the combo, which can differ from the framework
            // company used to fill the run list.
            var curDittaBusiness = this.cmbDitteBusiness.SelectedValue.ToString();
            this.cmbAvvertimenti.Visible = this.opAvvertimenti.IsChecked;
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                List<clsDiff_log> diffLog = null;
                // Cleared before querying, so a failing query leaves an empty grid rather than the
                // previous rows.
                this.grdLog.DataSource = null;
                // Manage filtro se il combo è aperto
                if (this.cmbAvvertimenti.Visible && this.cmbAvvertimenti.SelectedIndex != -1 && this.cmdDataLog.SelectedValue!=null)
                {
                    // An index above 0 filters the run by that alert's Key. Index 0 loads every
                    // row of the run, the same as Tutti.
                    if (this.cmbAvvertimenti.SelectedIndex > 0)
                    {
                        KeyValuePair<string, string> kvp = (KeyValuePair<string, string>)this.cmbAvvertimenti.SelectedValue;
                        diffLog = clsDiff_log.GetByPkEsito(curDittaBusiness,Convert.ToInt32(this.cmdDataLog.SelectedValue), kvp.Key);
                    }
                    else
                    {
                        diffLog = clsDiff_log.GetByPk(curDittaBusiness, (int)this.cmdDataLog.SelectedValue);
                    }
                }
                else
                {
                    if (this.opTutti.IsChecked && (this.cmdDataLog.SelectedValue != null))
                    {
                        diffLog = clsDiff_log.GetByPk(curDittaBusiness, (int)this.cmdDataLog.SelectedValue);
                    }
                    if (this.opInformazioni.IsChecked && (this.cmdDataLog.SelectedValue != null))
                    {
                        // Esito is passed as a pattern ending in %, such as "I%" for Informazioni,
                        // "W%" for Avvisi and "E%" for Errori.
                        diffLog = clsDiff_log.GetByPkEsito(curDittaBusiness, Convert.ToInt32(this.cmdDataLog.SelectedValue), "I%");
                    }
                    if (this.opAvvertimenti.IsChecked && (this.cmdDataLog.SelectedValue != null))
                    {
                        diffLog = clsDiff_log.GetByPkEsito(curDittaBusiness, Convert.ToInt32(this.cmdDataLog.SelectedValue), "W%");
                    }
                    if (this.opErrori.IsChecked && (this.cmdDataLog.SelectedValue != null))
                    {
                        diffLog = clsDiff_log.GetByPkEsito(curDittaBusiness, Convert.ToInt32(this.cmdDataLog.SelectedValue), "E%");
                    }
                }
                
                this.grdLog.DataSource = diffLog;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Error, "loadGriglia");
            }
            finally
            {
                // Runs on success and on failure, so the wait cursor is never left on.
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Replaces the designer texts with messages looked up through GetMsg; the trailing
        /// comments show the default texts. Because it is public, it can be called again to refresh
        /// the labels.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = this.GetMsg("05D6101B-E834-4527-B151-D9DF8A5E36C6"); // Visualizza log
                this.AbilitaFiltri.Text = this.GetMsg("D2B74AD3-58D4-40F2-B20A-29759957F070"); // Abilita Filtri
                this.grpFiltri.Text = this.GetMsg("8F3BF6AA-F1BA-4A16-9370-B867D4D836D5"); // Filtra per tipo record
                this.lblDitte.Text = this.GetMsg("0FA1BBD7-715B-40BA-BCA6-5D20E538AAC6"); // Ditte Business File
                this.lbLog.Text = this.GetMsg("403B7F8D-8B19-43F8-8EE0-DFF2935727D9"); // Log
                this.opAvvertimenti.Text = this.GetMsg("24AACA03-E61E-4CF7-A3D7-AC00791EBEB7"); // Avvisi
                this.opErrori.Text = this.GetMsg("5A33F9FA-9365-46A5-B194-B7179DF34B3E"); // Errori
                this.opInformazioni.Text = this.GetMsg("3468E81F-808F-4346-B519-55929DA56688"); // Informazioni
                this.opTutti.Text = this.GetMsg("A5A535D2-1CDA-4C06-A1D8-19EA34706597"); // Tutti
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Error, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Wired to the Aggiorna menu item and only reloads the grid with the current filters.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            this.loadGriglia();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Shows or hides the alert combo; loadGriglia also syncs its visibility on every reload.
        /// </summary>
        private void opAvvertimenti_CausesValidationChanged(object sender, EventArgs e)
        {
            if (this.opAvvertimenti.IsChecked)
            {
                this.cmbAvvertimenti.Visible = true;
            }
            else
            {
                this.cmbAvvertimenti.Visible = false;
            }
        }

        private void cmdDataLog_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            loadGriglia();
        }

        private void cmbDitteBusiness_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            loadGriglia();
        }

        /// <summary>
        /// Sets the radio button explicitly before reloading, so loadGriglia reads the new choice
        /// rather than the old one.
        /// </summary>
        private void opTutti_MouseClick(object sender, MouseEventArgs e)
        {
            this.opTutti.IsChecked = true;
            this.loadGriglia();
        }

        private void opInformazioni_MouseClick(object sender, MouseEventArgs e)
        {
            this.opInformazioni.IsChecked = true;
            this.loadGriglia();
        }

        private void opAvvertimenti_MouseClick(object sender, MouseEventArgs e)
        {
            this.opAvvertimenti.IsChecked = true;
            this.loadGriglia();
        }

        private void opErrori_MouseClick(object sender, MouseEventArgs e)
        {
            this.opErrori.IsChecked = true;
            this.loadGriglia();
        }

        /// <summary>
        /// Choosing a different alert reloads the grid; the alert filter only applies while the
        /// combo is visible.
        /// </summary>
        private void cmbAvvertimenti_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            this.loadGriglia();
        }
    }
}

/*
 * Shows the PEC mailbox parameter records (ClsMail_Parametri) in a grid and lets the user tick
 * rows, add, edit, delete or process them through the menu. The constructor flag
 * bGestioneAmministratore switches between two modes: administrator mode loads every record and
 * hides processing and company change, while the other mode loads records by company. Delete and
 * process both gather the ticked rows the same way, reading the "Selezionata" checkbox cell and
 * casting DataBoundItem to ClsMail_Parametri. After every change the grid is rebuilt by
 * LoadGriglia. The window size is saved per login on close and restored on load.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Form per la gestione della definizione delle caselle pec
    /// </summary>
    public partial class frm_ImpostazionePecMail : VELTADEX_RadForm
    {
        /// <summary>
        /// Set only in the constructor. It drives the button rules in Load, the edit rules in
        /// CellBeginEdit and the record source in LoadGriglia.
        /// </summary>
        private bool bGestioneAmministratore = false;

        /// <summary>
        /// Keeps the window width and height under the key "FORM_IMPOSTAZIONI_PEC_MAIL" for the
        /// logged-in user.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="_bGestioneAmministratore"></param>
        public frm_ImpostazionePecMail(bool _bGestioneAmministratore)
        {
            // Exceptions are reported through ClsException instead of being rethrown. If an
            // earlier step throws, the mode flag is never assigned and keeps its default false.
            try
            {
                InitializeComponent();

                InitializeDesignComponent();

                bGestioneAmministratore = _bGestioneAmministratore;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Inizializzazione della form
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor covers the message lookups. The finally block puts the default
            // cursor back even when a lookup throws.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Replaces the designer captions of the title and the three Strumenti subitems
                // with texts looked up by key. All other items keep their designer text.
                this.Text = base.GetMsg("FE20A985-E009-415E-A92C-0633A2C2F068");
                this.btnCambioDitta.Text = this.GetMsg("0C8F22F3-E245-4B0D-B4C6-0678D8FFD839");
                this.btnDeselezionaTutti.Text = this.GetMsg("64434C1E-5453-47E4-9B36-6E800AB4C571");
                this.btnSelectAll.Text = this.GetMsg("459D0473-8325-4670-B195-F2D1606CDCD4");
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Evento di load della form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frm_ImpostazionePecMail_Load(object sender, EventArgs e)
        {
            try
            {
                // New, Edit and Delete stay enabled only when the user is an administrator and the
                // form was also opened in administrator mode. For example, an administrator who
                // opens the form in company mode still gets them disabled.
                if (!ClsFramework.IsAmministratore || !bGestioneAmministratore)
                {
                    btnNuovo.Enabled = false;
                    btnEdit.Enabled = false;
                    btnElimina.Enabled = false;
                }

                // Administrator mode hides processing and company change whatever the user's role.
                if (bGestioneAmministratore)
                {
                    btnElabora.Enabled = false;
                    btnElabora.Visibility = ElementVisibility.Collapsed;
                    btnCambioDitta.Enabled = false;
                    btnCambioDitta.Visibility = ElementVisibility.Collapsed;
                }

                LoadGriglia();

                int iRecentWith;
                int iRecentHeight;
                // GetRecent returns false when no size is stored, and then the designer size of
                // 692x367 is kept. CenterToScreen runs again because the start position was worked
                // out for the old size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_PEC_MAIL", out iRecentWith, out iRecentHeight))
                {
                    this.Width = iRecentWith;
                    this.Height = iRecentHeight;
                    CenterToScreen();
                }

            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Evento di chiusura della form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frm_ImpostazionePecMail_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saving the size runs on every close. A failure is reported only at information
                // level.
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_PEC_MAIL", this.Width, this.Height);
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.INFORMAZIONE);
            }
        }

        /// <summary>
        /// Evento di click del pulsante seleziona tutti
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSelectAll_Click(object sender, EventArgs e)
        {
            cambiaSeleziona(true);
        }

        /// <summary>
        /// Evento di click del pulsante deseleziona tutti
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnDeselezionaTutti_Click(object sender, EventArgs e)
        {
            cambiaSeleziona(false);
        }

        /// <summary>
        /// Writes the same value into the checkbox cell of each row in grdMittenti.Rows. It is
        /// shared by the select-all and deselect-all items.
        /// </summary>
        private void cambiaSeleziona(bool bSelezione)
        {
            try
            {
                for (int i = 0; i < grdMittenti.Rows.Count; i++)
                {
                    grdMittenti.Rows[i].Cells["Selezionata"].Value = bSelezione;
                }

            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Evento di click del pulsante chiudi
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Evento di click del pulsante elimina
        /// Permette la cancellazione di più caselle PEC contemporaneamente
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnElimina_Click(object sender, EventArgs e)
        {
            try
            {
                // Commits a checkbox edit still in progress, so the box the user last clicked is
                // counted.
                grdMittenti.EndEdit();

                ClsMail_Parametri_Collection oColl = new ClsMail_Parametri_Collection();

                foreach (GridViewRowInfo item in grdMittenti.Rows)
                {
                    bool bSelezionata = false;
                    // A row that was never ticked holds null and is skipped. Otherwise TryParse
                    // reads the text "True" or "False", and any other text leaves the row
                    // unselected.
                    if (item.Cells["Selezionata"].Value != null)
                    {

                        bool.TryParse(item.Cells["Selezionata"].Value.ToString(), out bSelezionata);
                        if (bSelezionata)
                        {
                            oColl.Add((ClsMail_Parametri)item.DataBoundItem);
                        }
                    }
                }

                // With rows ticked, the confirmation shows how many. Answering No returns before
                // anything is deleted. With no rows ticked, a generic error is shown and the grid
                // is not reloaded.
                if (oColl.Count > 0)
                {
                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.Msg612, new string[] { oColl.Count.ToString() }) == DialogResultBF.No)
                    {
                        return;
                    }
                    string sMsg = "";
                    foreach (ClsMail_Parametri item in oColl)
                    {
                        // The ticked records are deleted one after another in grid order. The grid
                        // is then reloaded, so deleted rows disappear and all ticks are cleared.
                        item.Delete(out sMsg);
                    }
                }
                else
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.ErroreGenerico), enumErrorType.ERRORE);
                    return;
                }

                LoadGriglia();

            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Evento di click del pulsante elabora 
        /// Permette la lettura delle caselle selezionate in griglia e scrive il log dell'elaborazione
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnElabora_Click(object sender, EventArgs e)
        {
            // Declared outside the try, but it is used only inside it.
            ClsMail_Parametri_Collection oColl = new ClsMail_Parametri_Collection();
            try
            {
                grdMittenti.EndEdit();

                foreach (GridViewRowInfo item in grdMittenti.Rows)
                {
                    bool bSelezionata = false;
                    if (item.Cells["Selezionata"].Value != null)
                    {

                        bool.TryParse(item.Cells["Selezionata"].Value.ToString(), out bSelezionata);
                        if (bSelezionata)
                        {
                            oColl.Add((ClsMail_Parametri)item.DataBoundItem);
                        }
                    }
                }

                // When nothing is ticked, null is passed to ReadMailPec instead of an empty
                // collection.
                if (oColl.Count == 0)
                {
                    oColl = null;
                }

                string sDataCorrezione = "";
                string sOraCorrezione = "";
                // GetDataCompleta fills the date and time strings. In the date, each "/" becomes
                // "_" and each ":" is dropped so it can sit in a file name. The time string is not
                // used afterwards.
                ClsHelper.GetDataCompleta(ref sDataCorrezione, ref sOraCorrezione);
                sDataCorrezione = sDataCorrezione.Replace("/", "_").Replace(":", "");

                // The name holds only the date part, so every run on the same date uses the same
                // log file name.
                string sLogEmailBatchFileName = "ErroriStartBatch_" + sDataCorrezione + ".txt";
                // The log folder sits under the application path and is built from the framework's
                // log folder setting.
                string sPathLogEmail = System.IO.Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog);


                string sTesto = "";
                string sFirma = "";
                string sFilePath = "";



                // ReadMailPec returns whether processing succeeded and fills sTesto with its text.
                // Both branches write that text to the same file and differ only in the header
                // line.
                if (!clsArchiviaEmailPec.ReadMailPec(sPathLogEmail, "I", null, null, 0, oColl, ref sTesto, ref sFirma))
                {

                    sTesto = $"LOG ELABORAZIONE BATCH TERMINATA IN ERRORE" + Environment.NewLine + sDataCorrezione + Environment.NewLine + sTesto;
                    Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.ScriviFile(sPathLogEmail, sLogEmailBatchFileName, sTesto, true, ref sFilePath);
                    return;
                }
                else
                {
                    sTesto = $"LOG ELABORAZIONE BATCH " + Environment.NewLine + sDataCorrezione + Environment.NewLine + sTesto;
                    Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.ScriviFile(sPathLogEmail, sLogEmailBatchFileName, sTesto, true, ref sFilePath);
                }

                return;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Evento di inizio modifica di una cella della griglia
        /// Consente la modifica solo delle colonne di selezione, data fine recupero e numero giorni recupero
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grdMittenti_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // The first check allows editing only the selection, end-of-recovery date and days
            // columns. The second check, in administrator mode, narrows this to the selection
            // column alone. For example, in administrator mode DataFineRecupero passes the first
            // check but is cancelled by the second.
            if (e.Column.Name != "Selezionata" && e.Column.Name != "DataFineRecupero" && e.Column.Name != "NumeroGiorniRecuperoEmail")
            {
                e.Cancel = true;
            }

            if (bGestioneAmministratore && e.Column.Name != "Selezionata")
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Evento di click del pulsante nuovo 
        /// Permette l'apertura della form di inserimento di una nuova casella PEC
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            try
            {
                // Opens the dialog on a new, empty record. A form shown with ShowDialog is not
                // disposed when it closes, hence the explicit Dispose. The grid is reloaded
                // however the dialog was closed.
                frmImpostazioniPecGestione frmGestione = new frmImpostazioniPecGestione(new ClsMail_Parametri());
                frmGestione.SetText(this);
                frmGestione.ShowDialog();
                frmGestione.Dispose();
                LoadGriglia();
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Evento di click del pulsante modifica 
        /// Permette l'apertura della form di modifica caselle PEC
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEdit_Click(object sender, EventArgs e)
        {
            try
            {
                // Opens the dialog only when the grid has rows and the current row is bound to a
                // record. That record is cast to ClsMail_Parametri and passed to the dialog.
                if (grdMittenti.Rows.Count() > 0 && grdMittenti.CurrentRow.DataBoundItem != null)
                {
                    frmImpostazioniPecGestione frmGestione = new frmImpostazioniPecGestione((ClsMail_Parametri)grdMittenti.CurrentRow.DataBoundItem);
                    frmGestione.SetText(this);
                    frmGestione.ShowDialog();
                    frmGestione.Dispose();
                    LoadGriglia();
                }

            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Evento di click del pulsante cambio ditta 
        /// Permette l'apertura della form di cambio ditta
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnCambioDitta_Click(object sender, EventArgs e)
        {
            // Runs outside any try/catch. The reload afterwards refreshes the grid, whose
            // company-mode list comes from GetAllCollectionByDitta.
            frm_CambioDitta frm = new frm_CambioDitta();
            frm.ShowDialog();
            frm.Dispose();
            LoadGriglia();

        }

        /// <summary>
        /// Riempimento della griglia di definizione caselle PEC
        /// </summary>
        private void LoadGriglia()
        {
            try
            {
                //aggiorno combo categoria
                GridViewComboBoxColumn comboBoxColumn = (GridViewComboBoxColumn)this.grdMittenti.Columns["Categoria"];
                // The lookup columns are rebound on every load. Both category columns get their
                // own call to the same ordered category list and show Descrizione for the stored
                // Codice, as set in the designer.
                comboBoxColumn.WrapText = true;
                comboBoxColumn.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");

                GridViewComboBoxColumn comboBoxNotifiche = (GridViewComboBoxColumn)this.grdMittenti.Columns["Notifiche"];
                comboBoxNotifiche.WrapText = true;
                comboBoxNotifiche.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");

                //aggiorno combo ditta
                GridViewComboBoxColumn comboBoxDitte = (GridViewComboBoxColumn)this.grdMittenti.Columns["CodiceDitta"];
                comboBoxDitte.WrapText = true;
                ClsDitte oDitte = new ClsDitte();
                comboBoxDitte.DataSource = oDitte.GetAllCollection();

                //modifico la stringa di formattaione delle date in modo tale da non avere la visualizzazione con ore minuti e secondi
                GridViewDateTimeColumn dataFineRecupero = (GridViewDateTimeColumn)this.grdMittenti.Columns["DataFineRecupero"];
                // FormatString sets how the cell text is displayed, and CustomFormat sets the
                // editor's format. This replaces the Short format set in the designer, so no time
                // part is shown.
                dataFineRecupero.FormatString = "{0:dd/MM/yyyy}";
                dataFineRecupero.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
                dataFineRecupero.CustomFormat = "dd/MM/yyyy";

                GridViewDateTimeColumn dataUltimoAggiornamento = (GridViewDateTimeColumn)this.grdMittenti.Columns["DataUltimoAggiornamento"];
                dataUltimoAggiornamento.FormatString = "{0:dd/MM/yyyy}";
                dataUltimoAggiornamento.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
                dataUltimoAggiornamento.CustomFormat = "dd/MM/yyyy";

                ClsMail_Parametri_Collection oColl = null;

                // Administrator mode lists every record, and the other mode lists records by
                // company.
                if (bGestioneAmministratore)
                {
                    oColl = ClsMail_Parametri.GetAllCollection();
                }
                else
                {
                    oColl = ClsMail_Parametri.GetAllCollectionByDitta();
                }
                // Replacing the data source rebuilds the rows. The "Selezionata" column has no
                // FieldName, so it is unbound and every rebuilt row starts unticked.
                this.grdMittenti.DataSource = oColl;

            }
            catch (Exception Err)
            {
                ClsException.GestException(Err, enumErrorType.ERRORE);
            }
        }
    }
}

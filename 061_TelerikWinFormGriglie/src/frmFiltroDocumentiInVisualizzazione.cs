/*
 * Shows the documents put in view ("in visione") for the logged-in user in a grid, with an unbound
 * checkbox column added in front. On load, the all-users menu item is enabled only for users
 * allowed to use the protocol. If the user has no documents, the form shows a message and stops.
 * Otherwise it loads the grid and restores the window size saved for this login, which FormClosed
 * saves again. Menu actions collect the DocumentiVisioneID of every checked row and either mark
 * those documents as read or open them in a viewer, while a double-click opens the current row.
 * LoadGriglia is the single loading path, and it rebuilds the checkbox column each time, so every
 * reload clears all checks.
 */
using	System;
using	System.Collections.Generic;
using	System.Linq;
using	System.Drawing;
using	System.Data;
using	System.Windows.Forms;
using   Telerik.WinControls;
using   Telerik.WinControls.UI;
using   Telerik.WinControls.UI.Docking;
using   Lanveren.BusinessObject.GestoreFramework;
using   Lanveren.BusinessObject.Utilities.Utility;
using   Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frmFiltroDocumentiInVisualizzazione : VELTADEX_RadForm
    {
        #region "NomeClasse"

        private const string NomeClasse = "frmFiltroDocumentiInVisualizzazione";

        #endregion "NomeClasse"

        /// <summary>
        /// Keeps the window size per login under the key "FORM_DOCUMENTI_IN_VISONE_VISUALIZZA",
        /// read in Load and written in FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #region "Constructor"

        public frmFiltroDocumentiInVisualizzazione()
        {
            InitializeComponent();
            // Runs after InitializeComponent so that its icons and captions replace the values set
            // by the designer.
            InitializeDesignComponent();
        }

        #endregion "Constructor"

        #region "Events"

        private void frmFiltroDocumentiInVisualizzazione_Load(object sender, EventArgs e)
        {
            try
            {
                // Starts disabled so the item stays off unless the permission check below
                // succeeds, including when the check throws.
                btnVisualizzatuttiUtenti.Enabled = false;
                if (ClsUtenti.IsUtenteAbilitatoProtocollo())
                {
                    btnVisualizzatuttiUtenti.Enabled = true;
                }
                // With a count of zero the form shows the message and returns, so the grid stays
                // empty and the saved size is not applied.
                if (ClsDocumentiVisione.GetCountAllCollectionByLoginDitta() == 0)
                {
                    ClsException.GestException(enumErrore.TNRFM_MSG_NESSUN_DOCUMENTO_IN_VISIONE, enumErrorType.ERRORE);
                    return;
                }

                // The flag pair (true, false) is the same one used by refresh and after marking
                // documents as read.
                LoadGriglia(true, false);
                int width;
                int height;
                // Only when a size was stored for this login: the form is re-centred because its
                // size changes after the designer has already centred it.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DOCUMENTI_IN_VISONE_VISUALIZZA", out width, out height))
                {
                    Width = width;
                    Height = height;
                    base.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "frmFiltroDocumentiInVisualizzazione_Load");
            }
        }

        private void frmFiltroDocumentiInVisualizzazione_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // A failure here is reported as INFORMAZIONE rather than ERRORE, so closing the
                // form still goes ahead.
                rec.SetRecent(ClsFramework.Login, "FORM_DOCUMENTI_IN_VISONE_VISUALIZZA", Width, Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "frmFiltroDocumentiInVisualizzazione_FormClosed");
            }
        }

        #endregion "Events"

        #region "Methods"

        public void InitializeDesignComponent()
        {
            // The wait cursor set here is always restored in the finally block, even when an
            // exception is caught.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // BeginInit/EndInit bracket the alignment and icon changes of the two top menu
                // items so they are applied together.
                radMenu.BeginInit();
                //
                // btnDocumentoLetto
                //
                btnDocumentoLetto.TextAlignment = ContentAlignment.MiddleCenter;
                btnDocumentoLetto.TextImageRelation = TextImageRelation.ImageAboveText;
                btnDocumentoLetto.DisplayStyle = DisplayStyle.ImageAndText;
                btnDocumentoLetto.ImageAlignment = ContentAlignment.MiddleCenter;
                btnDocumentoLetto.Image = ClsUtilityTelerik.GetResourceIcon("icon_salva");
                //
                // btnRefresh
                //
                btnRefresh.TextAlignment = ContentAlignment.MiddleCenter;
                btnRefresh.TextImageRelation = TextImageRelation.ImageAboveText;
                btnRefresh.DisplayStyle = DisplayStyle.ImageAndText;
                btnRefresh.ImageAlignment = ContentAlignment.MiddleCenter;
                btnRefresh.Image = ClsUtilityTelerik.GetResourceIcon("icon_aggiorna_attributi");

                

                radMenu.EndInit();
               

                // Captions come from GetMsg lookups keyed by fixed identifiers, replacing the
                // designer's Italian texts; btnEsci and rdmnuStrumenti keep their designer
                // captions.
                this.Text = GetMsg("0ABED5EE-981D-40C4-AF5F-2BE95ECCD702");
                btnRefresh.Text = GetMsg("E59F6452-12F3-4E0B-9D1B-236200CDE71F");
                btnSelezionaTutti.Text = GetMsg("459D0473-8325-4670-B195-F2D1606CDCD4");
                btnDeselezionaTutti.Text = GetMsg("64434C1E-5453-47E4-9B36-6E800AB4C571");
                btnDocumentoLetto.Text = GetMsg("9BB29ED8-8990-4FE5-A8D7-59E2A4E7339D");
                btnImpostaVisibilita.Text = GetMsg("4918A796-4309-497B-91D2-53EA73201378");                
                btnViewDoc.Text = GetMsg("31A0BAEE-95D8-4140-A2A8-039BF362624E");
                btnVisualizzaDocumenti.Text = GetMsg("7EE6B9D7-2D58-41A7-A418-B6938FDA4CA6");
                btnVisualizzaTutti.Text = GetMsg("745F8D08-885B-4EF0-8207-9EF9EB3F68E0");
                btnVisualizzatuttiUtenti.Text = GetMsg("82B18FE8-6A1C-4616-BF47-12E143E5DDB7");
                // Turns grouping on even though the designer sets MasterTemplate.EnableGrouping to
                // false.
                this.grdElencodocVis.EnableGrouping = true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnDeselezionaTutti_Click(object sender, EventArgs e)
        {
            try
            {
                radMenu.Focus();
                // Overwrites the checkbox of every row in grdElencodocVis.Rows; with an empty grid
                // the loop does nothing.
                foreach (GridViewRowInfo row in grdElencodocVis.Rows)
                {
                    row.Cells["Seleziona"].Value = false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnDeselezionaTutti_Click");
            }
        }

        private void btnSelezionaTutti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                radMenu.Focus();
                foreach (GridViewRowInfo row in grdElencodocVis.Rows)
                {
                    row.Cells["Seleziona"].Value = true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnSelezionaTutti_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnDocumentoLetto_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Commits any pending checkbox edit first, so a click the user just made is
                // counted in the loop below.
                grdElencodocVis.EndEdit();
                List<int> listId = new List<int>();
                foreach (GridViewRowInfo row in grdElencodocVis.Rows)
                {
                    // A row whose checkbox was never touched holds null and counts as unchecked.
                    // For example, rows checked true, null and false yield one id.
                    if (row.Cells["Seleziona"].Value != null)
                    {
                        if ((bool)row.Cells["Seleziona"].Value)
                        {
                            // The cast assumes the hidden DocumentiVisioneID column holds int
                            // values.
                            listId.Add((int)row.Cells["DocumentiVisioneID"].Value);
                        }
                    }
                }

                // With nothing checked, the user gets a selection error and setLetto is never
                // called.
                if (listId.Count == 0)
                {
                    ClsException.GestException(enumErrore.TNRFM_SELEZIONARE_ROWS, enumErrorType.ERRORE);
                    return;
                }
                // The grid is reloaded only when setLetto reports success, and the reload clears
                // all checkboxes.
                if (ClsDocumentiVisione.setLetto(listId))
                {
                    LoadGriglia(true, false);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnDocumentoLetto_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnVisualizzaTutti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Same first flag value as a refresh would not use: false here, true in Aggiorna,
                // with all-users left off, so LoadGriglia re-enables the two buttons.
                LoadGriglia(false, false);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnVisualizzaTutti_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnVisualizzatuttiUtenti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // With bAllUser true, LoadGriglia ends by disabling btnDocumentoLetto and
                // btnViewDoc.
                LoadGriglia(false,true);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnVisualizzatuttiUtenti_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnVisualizzaDocumenti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Same checked-row collection as btnDocumentoLetto_Click: commit the edit, skip
                // null checkboxes, and require at least one id.
                grdElencodocVis.EndEdit();
                List<int> listId = new List<int>();
                foreach (GridViewRowInfo row in grdElencodocVis.Rows)
                {
                    if (row.Cells["Seleziona"].Value != null)
                    {
                        if ((bool)row.Cells["Seleziona"].Value)
                        {
                            listId.Add((int)row.Cells["DocumentiVisioneID"].Value);
                        }
                    }
                }

                if (listId.Count == 0)
                {
                    ClsException.GestException(enumErrore.TNRFM_SELEZIONARE_ROWS, enumErrorType.ERRORE);
                    return;
                }
                // The dictionary returned for the chosen ids is passed unchanged to the viewer.
                Dictionary<int, List<int>> listaDoc = ClsDocumentiVisione.GetAllDocByListId(listId);
                ViewVisualizzatore (listaDoc);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "BtnVisualizzaDocumenti_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnImpostaVisibilita_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Unlike the checkbox actions, this uses only the current row; the checked rows
                // are ignored.
                grdElencodocVis.EndEdit();
                if (grdElencodocVis.CurrentRow == null)
                {
                    return;
                }

                Int32 DocumentiVisioneID = 0;
                // TryParse leaves 0 when the value is not numeric, and the > 0 test below then
                // skips the dialog.
                Int32.TryParse(grdElencodocVis.CurrentRow.Cells["DocumentiVisioneID"].Value.ToString(), out DocumentiVisioneID);
                if (DocumentiVisioneID > 0)
                {                    
                    ClsDocumentiVisione objDocVis = ClsDocumentiVisione.GetByPk(DocumentiVisioneID);
                    if(objDocVis != null)
                    {
                        // The assignment dialog is modal and disposed when it closes; the grid is
                        // not reloaded afterwards.
                        using (frmAssegnaDocumentiVisione frmAssegna = new frmAssegnaDocumentiVisione(objDocVis.CodiceCategoria, objDocVis.IdCampo))
                        {
                            frmAssegna.ShowDialog();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnImpostaVisibilita_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnRefresh_Click(object sender, EventArgs e)
        {
            Aggiorna();
        }

        /// <summary>
        /// Public entry point with the same effect as the refresh button: reloads with (true,
        /// false) under a wait cursor.
        /// </summary>
        public void Aggiorna()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                LoadGriglia(true, false);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "Aggiorna");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion "Methods"

        #region "Functions (Metodi diversi da quelli standard di windows)"

        private void grdElencodocVis_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                // The comparison ignores case, and every column except Seleziona has editing
                // cancelled, so only the checkbox can change.
                if (e.Column.Name.ToString().ToLower() != "Seleziona".ToLower())
                {
                    e.Cancel = true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "grdElencodocVis_CellBeginEdit");
            }
        }

        /// <summary>
        /// Single loader for the grid: it binds the data chosen by the two flags, rebuilds the
        /// checkbox column, hides the key columns, formats dates, and sets which buttons are
        /// enabled.
        /// </summary>
        private void LoadGriglia(bool bNonLetto, bool bAllUser)
        {
            try
            {
                // Re-enabled on every load so that moving back from the all-users view restores
                // them; the bAllUser branch at the end may switch them off again.
                btnDocumentoLetto.Enabled = true;
                btnViewDoc.Enabled = true;
                grdElencodocVis.DataSource = ClsDocumentiVisione.GetdtDocumentiByUser(bNonLetto, bAllUser);
                // Removes a Seleziona column left from a previous load so the insert below does
                // not add a second one.
                if (grdElencodocVis.Columns.GetColumnByFieldName("Seleziona") != null)
                {
                    grdElencodocVis.Columns.Remove("Seleziona");
                }
                GridViewCheckBoxColumn colCheckBox = new GridViewCheckBoxColumn();
                colCheckBox.FormatString = "";
                colCheckBox.HeaderText = "Seleziona";
                colCheckBox.Name = "Seleziona";
                colCheckBox.Width = 50;
                // The column is added and the key columns hidden only when the data source
                // produced columns. The hiding needs idcampo, CodiceCategoria and
                // DocumentiVisioneID to exist in the data.
                if (grdElencodocVis.Columns.Count > 0)
                {
                    grdElencodocVis.Columns.Insert(0, colCheckBox);
                    grdElencodocVis.Columns["idcampo"].IsVisible = false;
                    grdElencodocVis.Columns["CodiceCategoria"].IsVisible = false;
                    grdElencodocVis.Columns["DocumentiVisioneID"].IsVisible = false;
                }

                for (int i = 0; i < grdElencodocVis.Columns.Count; i++)
                {
                    // Matches columns by type name, so every date column is shown as two-digit
                    // day, two-digit month and four-digit year.
                    if(grdElencodocVis.Columns[i].GetType().Name.ToLower() == "GridViewDateTimeColumn".ToLower())
                    {
                        grdElencodocVis.Columns[i].FormatString = "{0:dd/MM/yyyy}";                        
                    }
                }

                // Placed last so the disable wins over the enable at the top. An exception earlier
                // in the method skips it.
                if(bAllUser)
                {
                    btnDocumentoLetto.Enabled = false;
                    btnViewDoc.Enabled = false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "LoadGriglia");
            }
        }

        private void grdElencodocVis_DoubleClick(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The double-click can land anywhere on the grid; only the current row is used,
                // and with no current row nothing happens.
                if (grdElencodocVis.CurrentRow == null)
                {
                    return;
                }

                Int32 DocumentiVisioneID = 0;
                Int32.TryParse(grdElencodocVis.CurrentRow.Cells["DocumentiVisioneID"].Value.ToString(), out DocumentiVisioneID);
                if (DocumentiVisioneID > 0)
                {
                    // The single id is wrapped in a list so it follows the same path as a
                    // multi-row selection.
                    Dictionary<int, List<int>> listaDoc = ClsDocumentiVisione.GetAllDocByListId(new List<int>() { DocumentiVisioneID });
                    ViewVisualizzatore(listaDoc);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "grdElencodocVis_DoubleClick");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void ViewVisualizzatore(Dictionary<int, List<int>> listaDoc)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The viewer opens modeless with this form's ParentForm as its MDI parent, and
                // Select brings it to the front.
                frm_Visualizzatore frmViewer = new frm_Visualizzatore(listaDoc,true);
                frmViewer.MdiParent = this.ParentForm;
                frmViewer.Show();
                frmViewer.Select();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "ViewVisualizzatore");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void grdElencodocVis_RowFormatting(object sender, RowFormattingEventArgs e)
        {
            // Formatting applies only when both Note_Assegnazione and Letto have values. A
            // non-empty note on an unread row turns bold, and an empty note resets the cell style.
            // A non-empty note on a read row is left as it is.
            if (e.RowElement.RowInfo.Cells["Note_Assegnazione"].Value != null && e.RowElement.RowInfo.Cells["Letto"].Value != null)
            {
                if (string.IsNullOrEmpty(e.RowElement.RowInfo.Cells["Note_Assegnazione"].Value.ToString()) == false)
                {
                    if (!(bool)e.RowElement.RowInfo.Cells["Letto"].Value)
                    {
                        e.RowElement.RowInfo.Cells["Note_Assegnazione"].Style.Font = new Font("Segoe UI", 9, FontStyle.Bold);//Evidenzio la nota.
                    }
                }
                else
                {
                    e.RowElement.RowInfo.Cells["Note_Assegnazione"].Style.Reset();
                }
            }
        }

        #endregion "Functions (Metodi diversi da quelli standard di windows)"
    }
}

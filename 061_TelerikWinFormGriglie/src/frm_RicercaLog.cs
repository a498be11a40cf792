/*
 * Form for searching logged events, with filters and export. On Load, ImpostazioniFiltri fills
 * each filter drop-down from the log and from the category, user and company lists, adding a "*"
 * wildcard entry where needed. The grid starts empty. Applying filters passes every selected value
 * to ClsGDPR_Log.GetAllByfiltri and binds the returned collection to grdLog. Resetting selects the
 * wildcards again and empties the grid. Export writes the grid to a file through Excel interop or
 * a Telerik exporter, chosen by extension. The window size is saved and restored through
 * ClsRecent, keyed by the user's login and "FORM_LOG_GDPR".
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Excel = Microsoft.Office.Interop.Excel;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.RadDock;
using Telerik.WinControls.UI.Data;
using Telerik.WinControls;

namespace TelerikWinFormGriglie
{
    public partial class frm_RicercaLog : VELTADEX_RadForm
    {
        /// <summary>
        /// Used only for the window size: GetRecent on Load and SetRecent on close, under the same
        /// key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        public ClsGDPR_Log _Logs = new ClsGDPR_Log();
        /// <summary>
        /// The designer layout must be built first, because InitializeDesignComponent changes the
        /// controls it creates. Any exception is logged with the tag ".ctor" and not rethrown, so
        /// the form is still created, perhaps only partly set up.
        /// </summary>
        public frm_RicercaLog()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception e)
            {
                Utility.ClsException.GestException(e.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }

        public void InitializeDesignComponent()
        {
            // The wait cursor is reset in the finally block, so it goes back to default even when
            // a label lookup throws.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // BeginInit/EndInit wrap the menu item changes, so the menu applies them together
                // instead of after each property.
                radMenuPrincipale.BeginInit();

                #region Menu principale
      
                //Bottoni Principali del Menu'
                this.btnApplicaFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
                this.btnApplicaFiltri.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                this.btnApplicaFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                // These icons replace the images the designer loaded from the form's resources.
                this.btnApplicaFiltri.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_filtri");

                this.btnResetFiltri.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
                this.btnResetFiltri.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                this.btnResetFiltri.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                this.btnResetFiltri.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_annulla_filtri");

                #endregion Menu principale

                radMenuPrincipale.EndInit();

                #region Traduzione labels

                // Each caption is fetched by key through GetMsg and overwrites the designer's
                // fixed text. If one lookup throws, the catch below skips the rest, and those
                // labels keep their designer text.
                this.Text = GetMsg("E3A0B4C8-DA17-4831-AF79-72EB4BE5F72A");
                this.btnApplicaFiltri.Text = GetMsg("986B383B-8E03-41B1-8F4F-11452E5CE8DF");
                this.btnEsporta.Text = GetMsg("53D023F3-B6A7-42F8-BD8E-4A7EC4D728B8");
                this.btnResetFiltri.Text = GetMsg("B0D88A1B-DA19-4FF3-91B2-2CE7FD5C3313");

                lblDataA.Text = GetMsg("5777B220-FD94-47A0-9C9F-D8A534DE7288");

                //Groupbox: Criteri di ricerca
                this.radLabel1.Text = GetMsg("CFC994D0-D61C-4FC9-8874-6F3EFA3E845B");
                this.radLabel13.Text = GetMsg("B87B8C8F-11CA-4675-9F36-15D0D4240E10");
                this.radLabel2.Text = GetMsg("C84558BC-718E-4AC5-8299-77DCECE42DBA");
                this.radLabel3.Text = GetMsg("5926000F-1BB8-47F9-8D56-6719A3B66B9C");
                this.radLabel4.Text = GetMsg("3F9C217F-D82C-4F12-930E-8A0708DCD3EB");
                this.radLabel5.Text = GetMsg("C6D9F396-C2BF-41B7-BC1A-2B64D25210A3");
                this.radLabel6.Text = GetMsg("A6185643-E512-4A82-9534-41F7BAC11F3B");
                this.radLabel7.Text = GetMsg("7F975647-D0D4-47EC-B9A5-79072F114E57");
                this.radLabel8.Text = GetMsg("3367C893-F502-44C8-9849-9F38BE439988");

                #endregion Traduzione labels
            }
            catch (Exception e)
            {
                Utility.ClsException.GestException(e.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        #region Metodi per Ricerca e Gestione Filtri

        /// <summary>
        /// The filters are filled before anything else, so the drop-downs hold their lists and
        /// wildcard selections before the form is shown. The saved size is applied only when
        /// GetRecent returns true. Otherwise the designer's 692x367 client size stays.
        /// </summary>
        void frm_RicercaLog_Load(object sender, System.EventArgs e)
        {
            try
            {
                ImpostazioniFiltri();

                int WIDTH_WNDW, HEIGHT_WNDW;

                if (rec.GetRecent(ClsFramework.Login, "FORM_LOG_GDPR", out WIDTH_WNDW, out HEIGHT_WNDW))
                {
                    this.Width = WIDTH_WNDW;
                    this.Height = HEIGHT_WNDW;

                    // The form is centred after resizing, so the centring uses the restored size.
                    this.CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frm_RicercaLog_Load");
            }

        }



        /// <summary>
        /// The key must match the one read in frm_RicercaLog_Load, or the stored size is never
        /// found again.
        /// </summary>
        void frm_RicercaLog_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            try
            {
                //MEMORIZZO LE DIMENSIONI E POSIZIONE  
                rec.SetRecent(ClsFramework.Login, "FORM_LOG_GDPR", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frm_RicercaLog_FormClosed");
            }
        }

        /// <summary>
        /// Imposta gli elementi dei filtri quali caricamento ComboBox di analisi
        /// </summary>
        private void ImpostazioniFiltri()
        {
            // The four lists of distinct log values are bound as they come back. No wildcard entry
            // is added to them here.
            cmbIdMacchina.DataSource = ClsGDPR_Log.GetdistinctIdMacchina();


            cmbNomePc.DataSource = ClsGDPR_Log.GetdistinctNomePc();

            cmbNomeProgramma.DataSource = ClsGDPR_Log.GetdistinctNomeProgramma();

            cmbEvento.DataSource = ClsGDPR_Log.GetdistinctEvento();


            // A null result becomes an empty list, so the wildcard can still be inserted and the
            // drop-down still binds.
            List<TestaCategoria> testate = ClsCategoria.GetTestateOrderBy("Descrizione");
            if (testate == null)
            {
                testate = new List<TestaCategoria>();
            }

            // The category wildcard goes in at index 0 with Codice -1. SelectedValue = -1 selects
            // it now, and btnResetFiltri_Click picks the same entry with SelectedIndex = 0.
            TestaCategoria categoriaJOLLY = new TestaCategoria(null);
            {
                categoriaJOLLY.Descrizione = "*";
                categoriaJOLLY.Codice = -1;
            };

            testate.Insert(0, categoriaJOLLY);
            // DisplayMember and ValueMember are set before DataSource, so the first binding
            // already uses Descrizione and Codice.
            cmbCategorie.DisplayMember = "Descrizione";
            cmbCategorie.ValueMember = "Codice";
            cmbCategorie.DataSource = testate;
            this.cmbCategorie.SelectedValue = -1;  // Def selezione * //

            List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
            ClsUtenti.GetUtenti(out lstUtenti);

            // Unlike the category wildcard, the user wildcard is added at the end of the list, so
            // it is selected by its value "*" and not by its index.
            ClsUtenti utenteJOLLY = new ClsUtenti();
            utenteJOLLY.Login = "*";
            lstUtenti.Add(utenteJOLLY);

            cmbUtente.ValueMember = "login";
            cmbUtente.DisplayMember = "login";
            cmbUtente.DataSource = lstUtenti;
            this.cmbUtente.SelectedValue = "*";  // Def selezione *


            List<ClsDitte> ditte = new List<ClsDitte>();
            ClsDitte ditta = new ClsDitte();
            ditta.GetDitte(out ditte);


            // The company wildcard also goes at the end, with "*" as both code and description,
            // and is selected by value.
            ClsDitte ditteJOLLY = new ClsDitte();
            ditteJOLLY.Codice = "*";
            ditteJOLLY.Descrizione = "*";
            ditte.Add(ditteJOLLY);

            cmbDitta.ValueMember = "Codice";
            cmbDitta.DisplayMember = "Descrizione";
            cmbDitta.DataSource = ditte;
            this.cmbDitta.SelectedValue = "*";  // Def selezione *


            // Old items are cleared before the operator list is bound. Its entries expose Key and
            // Value: Value is shown, and Key is read back in btnApplicaFiltri_Click and cast to
            // Utility.TipoFiltro.
            ddlOperatore1DocData.Items.Clear();

            ddlOperatore1DocData.DataSource = Utility.ClsOperatoreFiltro.Operatori("D");

            ddlOperatore1DocData.DisplayMember = "Value";
            ddlOperatore1DocData.ValueMember = "Key";


            // An empty collection shows the grid columns with no rows until filters are applied.
            grdLog.DataSource = new ClsGDPR_Log_Collection();

        }

        /// <summary>
        /// Both the second date picker and its "A" label are hidden first and shown again only when
        /// the operator text is exactly "da". Any other operator leaves the filter with a single
        /// date.
        /// </summary>
        void ddlOperatore1DocData_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            this.lblDataA.Visible = false;
            this.dtDocDataA.Visible = false;

            if (ddlOperatore1DocData.Text == "da")
            {
                this.dtDocDataA.Visible = true;
                this.lblDataA.Visible = true;
            }
        }

        void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        void btnApplicaFiltri_Click(object sender, EventArgs e)
        {
            // The selected operator's Key is unboxed to Utility.TipoFiltro, so an operator must be
            // selected. Unboxing a null SelectedValue throws.
            Utility.TipoFiltro operDocdataFilter = (Utility.TipoFiltro)ddlOperatore1DocData.SelectedValue;
            // The second date stays DateTime.MinValue unless its picker is visible. For example,
            // with operator "da" both picker values are sent. With any other operator only
            // dtDocDataDA's value goes with MinValue.
            DateTime FiltroDocdataA = DateTime.MinValue;
            // Popolo il filtro DocdataA il filtro data impostato come "Da"
            if (this.dtDocDataA.Visible)
            {
                FiltroDocdataA = this.dtDocDataA.Value;
            }


            // Each drop-down's SelectedValue is turned into a string, so wildcards arrive as "*"
            // and the category wildcard as "-1". The note text is passed as typed, including an
            // empty string.
            ClsGDPR_Log_Collection logfiltrate = ClsGDPR_Log.GetAllByfiltri(
                                                                              this.cmbUtente.SelectedValue.ToString(),
                                                                              this.cmbEvento.SelectedValue.ToString(),
                                                                              this.txtNote.Text,  //note
                                                                              this.cmbDitta.SelectedValue.ToString(),
                                                                              this.cmbCategorie.SelectedValue.ToString(),// con ID
                                                                              this.cmbNomePc.SelectedValue.ToString(),
                                                                              this.cmbNomeProgramma.SelectedValue.ToString(),
                                                                              this.cmbIdMacchina.SelectedValue.ToString(),
                                                                              this.dtDocDataDA.Value,
                                                                              operDocdataFilter,  //Filtro - Campo DocData
                                                                              FiltroDocdataA     //Filtro da data
                                                                            );

            // The filtered collection replaces the grid's data source, so earlier results are
            // discarded.
            grdLog.DataSource = logfiltrate;
        }


        /// <summary>
        /// Restores the selections made by ImpostazioniFiltri: the wildcard by value for most lists
        /// and by index 0 for categories, whose wildcard comes first.
        /// </summary>
        void btnResetFiltri_Click(object sender, EventArgs e)
        {

            this.cmbIdMacchina.SelectedValue = "*";

            this.cmbNomePc.SelectedValue = "*";
            this.cmbNomeProgramma.SelectedValue = "*";
            this.cmbEvento.SelectedValue = "*";

            this.cmbCategorie.SelectedIndex = 0;
            this.cmbUtente.SelectedValue = "*";
            this.cmbDitta.SelectedValue = "*";

            // Index 0 selects the first operator. The second date controls are hidden here
            // directly too, whatever that operator's text is.
            this.ddlOperatore1DocData.SelectedIndex = 0;
            this.lblDataA.Visible = false;
            this.dtDocDataA.Visible = false;

            // Both pickers get DateTime.MinValue and then an empty Text, which clears what they
            // display.
            this.dtDocDataDA.Value = DateTime.MinValue;
            this.dtDocDataA.Value = DateTime.MinValue;
            this.dtDocDataA.Text = "";
            this.dtDocDataDA.Text = "";

            // The grid is emptied the same way as on first load, so no old results stay after a
            // reset.
            this.grdLog.DataSource = new ClsGDPR_Log_Collection();
        }
        #endregion Metodi per Ricerca e Gestione Filtri


        #region Metodi per Export Excel / CSV / HTML / PDF
        /// <summary>
        /// The dialog offers xlsx, csv and html. The switch also handles ".xls" and ".pdf" when the
        /// typed name ends that way. The match is case-sensitive, so an extension such as ".XLSX"
        /// matches no case, result stays false, and the error path runs with an empty msgErrore.
        /// </summary>
        void btnEsporta_Click(object sender, System.EventArgs e)
        {
            #region CreazioneSaveFileDialog

            string filtri = "Excel Workbook (*.xlsx) |*.xlsx|";

            filtri += "CSV File (*.csv)|*.csv        |Html File (*.html)|*.html ";

            saveFileDialog.Filter = filtri;

            #endregion CreazioneSaveFileDialog

            if (saveFileDialog.ShowDialog() == DialogResult.OK)
            {
                if (!saveFileDialog.FileName.Equals(String.Empty))
                {
                    string filename = saveFileDialog.FileName;

                    string msgErrore = "";
                    string estensione = System.IO.Path.GetExtension(filename);

                    // The button is turned off during the export and turned back on after the
                    // success or error message.
                    this.btnEsporta.Enabled = false;

                    bool result = false;

                    switch (estensione)
                    {
                        case ".xls":
                            result = RunExportToExcelML(filename, ref msgErrore);
                            break;

                        case ".xlsx":
                            result = RunExportToExcelML_XLSX(filename, ref msgErrore);
                            break;

                        case ".csv":
                            result = RunExportToCSV(filename, ref msgErrore);
                            break;

                        case ".html":
                            result = RunExportToHTML(filename, ref msgErrore);
                            break;

                        case ".pdf":
                            result = RunExportToPDF(filename, ref msgErrore);
                            break;
                    }


                    if (result)
                    {
                        Utility.ClsException.GestException(Utility.enumErrore.Export_OK, Utility.enumErrorType.INFORMAZIONE);
                    }
                    else
                    {
                        Utility.ClsException.GestException(msgErrore, Utility.enumErrorType.ERRORE, "btnEsporta_Click");
                    }

                    this.btnEsporta.Enabled = true;
                }
            }
        }

        /// <summary>
        /// Builds the workbook cell by cell through Excel interop: a new workbook, the header row,
        /// then one sheet row per grid row. It then replaces any existing file, saves, closes and
        /// quits Excel.
        /// </summary>
        private bool RunExportToExcelML_XLSX(string fileName, ref string errore)
        {
            
            Microsoft.Office.Interop.Excel._Application excel = new Microsoft.Office.Interop.Excel.Application();
            Microsoft.Office.Interop.Excel._Workbook workbook = excel.Workbooks.Add(Type.Missing);
            Microsoft.Office.Interop.Excel._Worksheet worksheet = null;

            try
            {
                worksheet = (Excel._Worksheet)workbook.ActiveSheet;
                worksheet.Name = "ExportedLog";

                int rigaFoglio = 1;
                int colonnaFoglio = 1;

                // The loop starts at -1 so the first pass writes the header row. While
                // rigaFoglio is 1, Rows[i] is never read, so index -1 is never used.
                for (int i = -1; i < grdLog.Rows.Count; i++)
                {
                    // colonnaFoglio goes up for hidden columns too, so the sheet keeps the grid's
                    // column positions. With the designer's 14 columns, whose last three are
                    // hidden, sheet columns 1 to 11 are filled and 12 to 14 stay empty.
                    for (int j = 0; j < grdLog.Columns.Count; j++)
                    {
                        if (grdLog.Columns[j].IsVisible)
                        {
                            if (rigaFoglio == 1)
                            {
                                worksheet.Cells[rigaFoglio, colonnaFoglio] = grdLog.Columns[j].HeaderText;
                            }
                            else
                            {
                                // A null cell is written as an empty string. Any other value is
                                // written as its ToString() text.
                                if (grdLog.Rows[i].Cells[j].Value != null)
                                    worksheet.Cells[rigaFoglio, colonnaFoglio] = grdLog.Rows[i].Cells[j].Value.ToString();
                                else
                                    worksheet.Cells[rigaFoglio, colonnaFoglio] = "";
                            }
                        }
                        colonnaFoglio++;
                    }
                    colonnaFoglio = 1;
                    rigaFoglio++;
                }


                // Any existing file is deleted first, so SaveAs writes to a path that no longer
                // exists.
                if (System.IO.File.Exists(fileName))
                {
                    System.IO.File.Delete(fileName);
                }

                workbook.SaveAs(fileName, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Excel.XlSaveAsAccessMode.xlNoChange, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing);

                // The workbook is closed and Excel is quit on both the success path and the
                // IOException path.
                workbook.Close(true, Type.Missing, Type.Missing);
                workbook = null;

                excel.Quit();
                excel = null;

                return true;
            }
            catch (System.IO.IOException exc)
            {
                errore = exc.ToString();

                workbook.Close(true, Type.Missing, Type.Missing);
                workbook = null;
               
                excel.Quit();
                excel = null;

                return false;
            }

        }

        /// <summary>
        /// Writes the older .xls format through Telerik's ExcelML exporter, with the grid's visual
        /// settings and all summaries. The sheet is named after the grid's Text and limited to
        /// 65536 rows.
        /// </summary>
        private bool RunExportToExcelML(string fileName, ref string errore)
        {
            Telerik.WinControls.UI.Export.ExportToExcelML obj = new Telerik.WinControls.UI.Export.ExportToExcelML(this.grdLog);
            obj.ExportVisualSettings = true;
            obj.SheetName = this.grdLog.Text;
            obj.SheetMaxRows = Telerik.WinControls.UI.Export.ExcelMaxRows._65536;
            obj.SummariesExportOption = Telerik.WinControls.UI.Export.SummariesOption.ExportAll;


            try
            {
                obj.RunExport(fileName);


                return true;
            }
            catch (System.IO.IOException exc)
            {
                errore = exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Telerik CSV export of grdLog with all summaries. An IOException is returned as the error
        /// text.
        /// </summary>
        private bool RunExportToCSV(string fileName, ref string errore)
        {
            Telerik.WinControls.UI.Export.ExportToCSV obj = new Telerik.WinControls.UI.Export.ExportToCSV(this.grdLog);
            obj.SummariesExportOption = Telerik.WinControls.UI.Export.SummariesOption.ExportAll;

            try
            {
                obj.RunExport(fileName);


                return true;
            }
            catch (System.IO.IOException exc)
            {
                errore = exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Telerik HTML export of grdLog with all summaries. It catches only IOException, like the
        /// other exporters.
        /// </summary>
        private bool RunExportToHTML(string fileName, ref string errore)
        {
            Telerik.WinControls.UI.Export.ExportToHTML obj = new Telerik.WinControls.UI.Export.ExportToHTML(this.grdLog);

            obj.SummariesExportOption = Telerik.WinControls.UI.Export.SummariesOption.ExportAll;

            try
            {
                obj.RunExport(fileName);


                return true;
            }
            catch (System.IO.IOException exc)
            {
                errore = exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// The page width 297 is larger than the height 210, so pages are landscape. FitToPageWidth
        /// scales the columns to that width, and the grid's Text becomes both the document title
        /// and the page title.
        /// </summary>
        private bool RunExportToPDF(string fileName, ref string errore)
        {
            Telerik.WinControls.UI.Export.ExportToPDF obj = new Telerik.WinControls.UI.Export.ExportToPDF(this.grdLog);

            obj.PdfExportSettings.Title = this.grdLog.Text;
            obj.PdfExportSettings.PageWidth = 297;
            obj.PdfExportSettings.PageHeight = 210;
            obj.PageTitle = this.grdLog.Text;
            obj.FitToPageWidth = true;


            obj.SummariesExportOption = Telerik.WinControls.UI.Export.SummariesOption.ExportAll;

            try
            {
                obj.RunExport(fileName);


                return true;
            }
            catch (System.IO.IOException exc)
            {
                errore = exc.ToString();
                return false;
            }
        }


    

        #endregion Metodi per Export Excel

    }
}

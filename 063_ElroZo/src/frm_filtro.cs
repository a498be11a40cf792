/*
 * Builds a search form at runtime: it asks IntegrazioneOutlook.OUTLOOK_ZoomOggettoBusienss for the
 * columns of CodiceOggetto, creates one row of filter controls per column inside pnlControlli, and
 * reloads the grid through the same call each time a filter control changes. Controls are found
 * again only by name, built from a fixed prefix plus the column name, so the prefixes tie
 * VisualizzaFiltri, GetFiltri, cmb_SelectedIndexChanged and btnAnnullaFiltro together.
 * battivaFiltri blocks refreshes until all controls exist. The caller reads
 * ElencoChiaviBusSalvataggioImpostate after the form closes: it is filled from the double-clicked
 * row, is empty after Chiudi, and stays null if the form is closed any other way.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Sdk.IntegrazioneSdk;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlTypes;
using System.Drawing;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.UI;

namespace ElroZo
{
    public partial class frm_filtro : VELTADEX_RadForm
    {
        /// <summary>
        /// Set only by grd_DoubleClick (one entry per key of ElencoChiaviBusSalvataggio, valued
        /// from the chosen row) or by btnEsci_Click (empty); null until one of them runs.
        /// </summary>
        public Dictionary<string, string> ElencoChiaviBusSalvataggioImpostate;
        /// <summary>
        /// Name prefixes for the generated controls; each control is named prefix + column name.
        /// "dta_" is also a prefix of "dta_A_F_", and "txt_" is also a prefix of "txt_A_F_", which
        /// matters for the StartsWith searches in btnAnnullaFiltro_Click; "txtLabel_A_" does not
        /// start with "txt_".
        /// </summary>
        private const string C_PREVISSO_DATA_TIME_PICKER = "dta_";
        private const string C_PREVISSO_LABEL = "lbl_";
        private const string C_PREVISSO_COMBO = "cmb_";
        private const string C_PREVISSO_TEXT = "txt_";
        private const string C_PREVISSO_TEXT_A_LABEL = "txtLabel_A_";
        private const string C_PREVISSO_TEXT_A = "txt_A_F_";
        private const string C_PREVISSO_DATA_TIME_PICKER_A = "dta_A_F_";

        string CodiceOggetto = "";
        /// <summary>
        /// Fixed filters passed unchanged to every OUTLOOK_ZoomOggettoBusienss call.
        /// </summary>
        private Dictionary<string, string> ElencoFiltriBase = new Dictionary<string, string>();
        /// <summary>
        /// Only the keys are used: grd_DoubleClick reads them as column names of the selected row.
        /// </summary>
        private Dictionary<string, string> ElencoChiaviBusSalvataggio = new Dictionary<string, string>();
        /// <summary>
        /// Column names in the order returned by the first query; GetFiltri walks this list to
        /// rebuild the filters.
        /// </summary>
        private List<string> ElencoFiltri = new List<string>();
        /// <summary>
        /// False while VisualizzaFiltri creates controls, so the change events raised during setup
        /// do not trigger FiltraRecord.
        /// </summary>
        bool battivaFiltri = false;
        ClsRecent rec = new ClsRecent();



        /// <summary>
        /// Both InitializeComponent and InitializeDesignComponent must run first, because
        /// lblParametriFissi and the translated texts must exist before they are filled here.
        /// </summary>
        public frm_filtro(string _CodiceOggetto, Dictionary<string, string> _ElencoFiltriBase, Dictionary<string, string> _ElencoFiltriBaseDecodificati ,Dictionary<string, string> _ElencoChiaviBusSalvataggio)
        {
            InitializeComponent();
            InitializeDesignComponent();
            CodiceOggetto = _CodiceOggetto;
            ElencoFiltriBase = _ElencoFiltriBase;
            ElencoChiaviBusSalvataggio = _ElencoChiaviBusSalvataggio;

            // Entries are appended back to back with no separator, and entries with an empty key
            // are skipped; e.g. {"A":"1","":"x"} adds only the description of "A" followed by " =
            // 1".
            lblParametriFissi.Text = "";
            lblParametriFissi.AutoSize = true;
            foreach (KeyValuePair<string, string> val in _ElencoFiltriBaseDecodificati)
            {
                if (val.Key != string.Empty)
                {
                    lblParametriFissi.Text += ClsDecodifica.GetDescrizione(val.Key) + " = " + val.Value;
                }
            }
        }



        #region InizializzaMaschera / Load
        /// <summary>
        /// Metodo per la Tradudione nella Lingua Scelta dall'utente di tutti i label, button, tabpage
        /// Per utilizzare devi fare  
        /// label1.Text = System.Convert.ToString(GetMsg("Descrizione"));
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor is restored in finally, so an exception from GetMsg still resets it;
            // errors are passed to ClsException.GestException instead of escaping the constructor.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {

                this.Text = GetMsg("C57C084B-9738-4CB9-B9F2-59A2AF636C5E");
                radLabel1.Text = GetMsg("14D47126-6395-4C06-A4B5-B0F40B18C03E");
                InizializzaLayoutGrigliePers = true;
            }
            catch (Exception eccezione)
            {
                ClsException.GestException(eccezione.ToString(), enumErrorType.Interface, "InitializeDesignComponent");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }
        #endregion

        #region VisualizzaFiltri
        /// <summary>
        /// Runs once from frm_filtro_Load. The first query, with top 1 and no filter list, is used
        /// here only for the columns of dt; its rows are not shown.
        /// </summary>
        public void VisualizzaFiltri()
        {
            // Reset so a repeated call does not append duplicate column names.
            ElencoFiltri = new List<string>();
            DataTable dt = new DataTable();
            string Errore = "";
            if (!IntegrazioneOutlook.OUTLOOK_ZoomOggettoBusienss(CodiceOggetto, ElencoFiltriBase, 1, true, null, ref dt, ref Errore))
            {
                ClsException.GestException(Errore, enumErrorType.GlobalNts, "VisualizzaFiltri");
                this.Close();
            }


            // Each column takes one 28-pixel row: label at x 10, operator combo at 140, first
            // value at 250, "A" box at 358, second value at 390.
            int curY = 10;
            foreach (DataColumn dc in dt.Columns)
            {
                ElencoFiltri.Add(dc.ColumnName);
                #region creazione controlli
                // The type code picks the controls: "D" gets date pickers, every other code gets
                // text boxes, and codes other than "A" also get numeric-only keys and MaxLength 9.
                string CampoTipo = ClsOperatoreFiltro.SQLBusinessFileType(dc);

                RadLabel lbl = new RadLabel();
                lbl.AutoSize = false;
                lbl.Text = ClsDecodifica.GetDescrizione(dc.ColumnName);
                lbl.Name = C_PREVISSO_LABEL + dc.ColumnName;
                lbl.Location = new Point(10, curY);
                lbl.Size = new Size(130, 25);
                pnlControlli.Controls.Add(lbl);

                RadDropDownList cmb = new RadDropDownList();
                cmb.ThemeName = "";
                cmb.AutoSize = false;
                cmb.Name = C_PREVISSO_COMBO + dc.ColumnName;
                cmb.Location = new Point(140, curY);
                cmb.Size = new Size(100, 25);
                Dictionary<string, string> TipiFiltro = ClsOperatoreFiltro.GetTipiFiltro(CampoTipo);
                // Setting DataSource can raise SelectedIndexChanged; with battivaFiltri still
                // false the handler only toggles visibility and does not query.
                cmb.DataSource = TipiFiltro;
                cmb.DisplayMember = "Value";
                cmb.ValueMember = "Key";
                // cmb_SelectedIndexChanged uses Tag to find the other controls of the same column.
                cmb.Tag = dc.ColumnName;
                cmb.SelectedIndexChanged += cmb_SelectedIndexChanged;
                pnlControlli.Controls.Add(cmb);

                if (CampoTipo != "D")
                {
                    RadTextBox txt = new RadTextBox();
                    txt.ThemeName = "";
                    txt.AutoSize = false;
                    txt.Name = C_PREVISSO_TEXT + dc.ColumnName;
                    txt.Location = new Point(250, curY);
                    txt.Size = new Size(100, 25);
                    txt.Tag = dc.ColumnName;
                    if (CampoTipo != "A")
                    {
                        txt.KeyPress += txt_KeyPress;
                        txt.MaxLength = 9;
                    }
                    txt.TextChanged += txt_TextChanged;
                    pnlControlli.Controls.Add(txt);
                }
                else
                {
                    VELTADEX_RadDateTimePicker dtime = new VELTADEX_RadDateTimePicker();
                    dtime.AutoSize = false;
                    dtime.Name = C_PREVISSO_DATA_TIME_PICKER + dc.ColumnName;
                    dtime.Location = new Point(250, curY);
                    dtime.Size = new Size(100, 25);
                    dtime.Format = DateTimePickerFormat.Custom;
                    dtime.CustomFormat = "dd/MM/yyyy";
                    dtime.ValueChanged += dtime_ValueChanged;
                    pnlControlli.Controls.Add(dtime);
                    dtime.Focus();
                };

                // A disabled text box showing "A" that separates the two range values; it is shown
                // only for the "between" operator.
                RadTextBox txtLabelA = new RadTextBox();
                txtLabelA.ThemeName = "";
                txtLabelA.AutoSize = false;
                txtLabelA.Name = C_PREVISSO_TEXT_A_LABEL + dc.ColumnName;
                txtLabelA.Location = new Point(358, curY);
                txtLabelA.Size = new Size(25, 25);
                txtLabelA.Text = "A";
                txtLabelA.Enabled = false;
                txtLabelA.Visible = false;
                pnlControlli.Controls.Add(txtLabelA);

                // The second value control is created hidden; cmb_SelectedIndexChanged shows it
                // for "between". Only non-"A" text boxes here get the numeric key filter and the
                // TextChanged refresh.
                if (CampoTipo != "D")
                {
                    RadTextBox txtValoreA = new RadTextBox();
                    txtValoreA.ThemeName = "";
                    txtValoreA.AutoSize = false;
                    txtValoreA.Name = C_PREVISSO_TEXT_A + dc.ColumnName;
                    txtValoreA.Location = new Point(390, curY);
                    txtValoreA.Size = new Size(100, 25);
                    txtValoreA.Visible = false;
                    txtValoreA.Tag = dc.ColumnName;
                    if (CampoTipo != "A")
                    {
                        txtValoreA.KeyPress += txtA_KeyPress;
                        txtValoreA.TextChanged += txt_TextChanged;
                        txtValoreA.MaxLength = 9;
                    }
                    pnlControlli.Controls.Add(txtValoreA);
                }
                else
                {
                    VELTADEX_RadDateTimePicker dtime = new VELTADEX_RadDateTimePicker();
                    dtime.AutoSize = false;
                    dtime.Name = C_PREVISSO_DATA_TIME_PICKER_A + dc.ColumnName;
                    dtime.Location = new Point(390, curY);
                    dtime.Size = new Size(100, 25);
                    dtime.Visible = false;
                    dtime.Format = DateTimePickerFormat.Custom;
                    dtime.CustomFormat = "dd/MM/yyyy";
                    dtime.ValueChanged += dtime_ValueChanged;
                    pnlControlli.Controls.Add(dtime);
                };

                // Advances to the next row; with 5 columns the last row starts at y = 10 + 4 * 28
                // = 122.
                curY += 28;
                #endregion
            }
            // Messages queued while the controls were built are processed here while battivaFiltri
            // is still false, and only then are the change handlers allowed to query.
            Application.DoEvents();
            battivaFiltri = true;

        }

        /// <summary>
        /// Refreshes only if the picker text parses as a date inside the SqlDateTime range
        /// (1753-01-01 to 9999-12-31); otherwise it returns without touching the grid.
        /// </summary>
        private void dtime_ValueChanged(object sender, EventArgs e)
        {
            VELTADEX_RadDateTimePicker dtime = (VELTADEX_RadDateTimePicker)sender;

            DateTime DataTime;
            if (DateTime.TryParse(dtime.Text, out DataTime))
            {
                SqlDateTime dataMin = SqlDateTime.MinValue;
                if (DateTime.Compare(Convert.ToDateTime(dataMin.Value), DataTime) > 0)
                {
                    return;
                }
                SqlDateTime dataMax = SqlDateTime.MaxValue;
                if (DateTime.Compare(Convert.ToDateTime(dataMax.Value), DataTime) < 0)
                {
                    return;
                }
                if (battivaFiltri)
                {
                    FiltraRecord(false);               
                }
            }
        }

        /// <summary>
        /// Shared by the first-value text boxes and the non-"A" range boxes; each keystroke that
        /// changes the text reruns the query.
        /// </summary>
        private void txt_TextChanged(object sender, EventArgs e)
        {
            if (battivaFiltri)
            {
               FiltraRecord(false);               
            }

        }

        private void txtA_KeyPress(object sender, KeyPressEventArgs e)
        {
            Numeric(sender, e);
        }

        /// <summary>
        /// Lets through control keys (such as backspace), digits, '.' and ','; any other character
        /// is marked handled and never reaches the box. Pasted text does not go through KeyPress.
        /// </summary>
        private static void Numeric(object sender, KeyPressEventArgs e)
        {
            if (!(char.IsControl(e.KeyChar) || char.IsDigit(e.KeyChar) || (e.KeyChar == '.') || (e.KeyChar == ',')))
            {
                e.Handled = true;
            }
        }

        private void txt_KeyPress(object sender, KeyPressEventArgs e)
        {
            Numeric(sender,e);
        }

        /// <summary>
        /// For "between" the range controls are shown and no query runs yet, so the grid is not
        /// filtered with a missing second value. For any other operator they are hidden and the
        /// grid refreshes. Exceptions, for example a null SelectedValue, are swallowed.
        /// </summary>
        private void cmb_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                RadDropDownList cmb = (RadDropDownList)sender;
                string nomeColonna = cmb.Tag.ToString();
                bool Visibile = false;
                if (cmb.SelectedValue.ToString().Trim().ToLower() == "between".ToLower())
                {
                    Visibile = true;
                }

                // The indexer looks up a direct child by Name and returns null when none exists,
                // so a column has either the date or the text range control and only the one
                // present is toggled.
                if (pnlControlli.Controls[C_PREVISSO_DATA_TIME_PICKER_A + nomeColonna] != null)
                {
                    pnlControlli.Controls[C_PREVISSO_DATA_TIME_PICKER_A + nomeColonna].Visible = Visibile;
                }
                if (pnlControlli.Controls[C_PREVISSO_TEXT_A + nomeColonna] != null)
                {
                    pnlControlli.Controls[C_PREVISSO_TEXT_A + nomeColonna].Visible = Visibile;
                }
                if (pnlControlli.Controls[C_PREVISSO_TEXT_A_LABEL + nomeColonna] != null)
                {
                    pnlControlli.Controls[C_PREVISSO_TEXT_A_LABEL + nomeColonna].Visible = Visibile;
                }
                if (Visibile == false)
                {
                    if (battivaFiltri)
                    {
                        FiltraRecord(false);
                    }
                }
         
            }
            catch (Exception)
            { }
        }
        #endregion

        #region Evento Scatenati

        /// <summary>
        /// Passes true so GetFiltri reports invalid dates or incomplete ranges to the user;
        /// automatic refreshes pass false and fail silently.
        /// </summary>
        private void btnFiltra_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

            try
            {
                twFiltri.Show();
                twFiltri.DockState = Telerik.WinControls.UI.Docking.DockState.Docked;
                twFiltri.Select();
                FiltraRecord(true);
            }
            catch (Exception eccezione)
            {
                ClsException.GestException(eccezione.ToString(), enumErrorType.Interface, "btnFiltra_Click");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// Setting each combo to index 0, each picker to now and each text box to "" raises the
        /// change handlers, so the grid may be queried several times during the reset.
        /// </summary>
        private void btnAnnullaFiltro_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

            try
            {
                twFiltri.DockState = Telerik.WinControls.UI.Docking.DockState.AutoHide;
                foreach (Control control in FilterControls(pnlControlli,
                                                c => c.Name != null && c.Name.StartsWith(C_PREVISSO_COMBO)))
                {
                    ((RadDropDownList)control).SelectedIndex = 0;
                }

                // This prefix also matches the "dta_A_F_" pickers, so range end dates are reset as
                // well; the next loop only hides them.
                foreach (Control control in FilterControls(pnlControlli,
                     c => c.Name != null && c.Name.StartsWith(C_PREVISSO_DATA_TIME_PICKER)))
                {
                    ((VELTADEX_RadDateTimePicker)control).Value = DateTime.Now;
                }
                foreach (Control control in FilterControls(pnlControlli,
                     c => c.Name != null && c.Name.StartsWith(C_PREVISSO_DATA_TIME_PICKER_A)))
                {
                    control.Visible = false;
                }
                // "txt_" also matches the "txt_A_F_" boxes, so range values are cleared too, while
                // the disabled "A" boxes ("txtLabel_A_") keep their text.
                foreach (Control control in FilterControls(pnlControlli,
                    c => c.Name != null && c.Name.StartsWith(C_PREVISSO_TEXT)))
                {
                    ((RadTextBox)control).Text = "";
                }
                foreach (Control control in FilterControls(pnlControlli,
                     c => c.Name != null && c.Name.StartsWith(C_PREVISSO_TEXT_A)))
                {
                    control.Visible = false;
                }
                foreach (Control control in FilterControls(pnlControlli,
                     c => c.Name != null && c.Name.StartsWith(C_PREVISSO_TEXT_A_LABEL)))
                {
                    control.Visible = false;
                }

            }
            catch 
            {   }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// A non-numeric txtTop gives top 0. When GetFiltri fails, the method returns and the grid
        /// keeps its previous rows.
        /// </summary>
        private void FiltraRecord(bool byBtn)
        {
            DataTable dt = new DataTable();
            string Errore = "";
            int idTop = 0;
            int.TryParse(txtTop.Text, out idTop);
            List<ClsFiltroGenerico> listFiltri = new List<ClsFiltroGenerico>();
            if (!GetFiltri(byBtn, ref listFiltri))
            { return; }

            if (!IntegrazioneOutlook.OUTLOOK_ZoomOggettoBusienss(CodiceOggetto, ElencoFiltriBase, idTop, false, listFiltri, ref dt, ref Errore))
            {
                ClsException.GestException(Errore, enumErrorType.GlobalNts, "FiltraRecord");
                // Close does not stop this method, so the grid below is still bound to dt.
                this.Close();
            }

            grd.DataSource = dt;

            // Headers start as the raw column names of dt and are replaced by their descriptions
            // on each rebind.
            foreach (GridViewDataColumn col in grd.Columns)
            {
                col.HeaderText = ClsDecodifica.GetDescrizione(col.HeaderText);
            }


        }

        #endregion

        #region Carico dei Campi
        /// <summary>
        /// Order matters: controls must exist before FiltraRecord reads them, and txtTop must hold
        /// the top value before the first query. txtTop is "0" when ClsParametri.GetTopGriglia
        /// returns null.
        /// </summary>
        private void frm_filtro_Load(object sender, EventArgs e)
        {
            VisualizzaFiltri();
            int? topVisualizzati = ClsParametri.GetTopGriglia();
            txtTop.Text = "0";
            if (topVisualizzati != null)
            {
                txtTop.Text = topVisualizzati.ToString();
            }
            FiltraRecord(false);
            int w, h;
            // The saved size is stored per login under a fixed form key; the form is centred again
            // after resizing because the size changes after the form was first placed.
            if (rec.GetRecent(ClsFramework.Login, "FORM_FILTRO_OUTLOOK_ADDIN", out w, out h))
            {
                this.Width = w;
                this.Height = h;
                this.CenterToScreen();

            }
        }

        /// <summary>
        /// Saves the current size on every close, whatever the result, so the next Load restores
        /// it.
        /// </summary>
        private void frm_filtro_FormClosed(object sender, FormClosedEventArgs e)
        {
            rec.SetRecent(ClsFramework.Login, "FORM_FILTRO_OUTLOOK_ADDIN", this.Width, this.Height);
        }

        /// <summary>
        /// A key of ElencoChiaviBusSalvataggio missing from the row's columns makes drv[val.Key]
        /// throw; a null cell would also fail on ToString.
        /// </summary>
        private void grd_DoubleClick(object sender, EventArgs e)
        {
            if (grd.CurrentRow != null)
            {
                ElencoChiaviBusSalvataggioImpostate = new Dictionary<string, string>();
                DataRowView drv = (DataRowView)grd.CurrentRow.DataBoundItem;
                foreach (KeyValuePair<string, string> val in ElencoChiaviBusSalvataggio)
                {
                    ElencoChiaviBusSalvataggioImpostate.Add(val.Key, drv[val.Key].ToString());
                }
                this.Close();
            }
        }

        #endregion
        /// <summary>
        /// Filtra Control
        /// </summary>
        private Control[] FilterControls(Control start, Func<Control, bool> isMatch)
        {
            List<Control> matches = new List<Control>();
            Action<Control> filter = null;
            filter = c =>
            {
                if (isMatch(c))
                    matches.Add(c);
                foreach (Control child in c.Controls)
                    filter(child);
            };
            filter(start);
            return matches.ToArray();
        }

        /// <summary>
        /// Builds one ClsFiltroGenerico for each column whose operator value is not "" and that has
        /// at least one non-empty value. It returns false, and the caller skips the query, on the
        /// first invalid date, on an incomplete "between" or on any exception; a message is shown
        /// only when byBtn is true.
        /// </summary>
        private bool GetFiltri(bool byBtn, ref List<ClsFiltroGenerico> listFiltri)
        {
            try
            {
                listFiltri = new List<ClsFiltroGenerico>();
                foreach (string nomeColonna in ElencoFiltri)
                {
                    if (pnlControlli.Controls[C_PREVISSO_COMBO + nomeColonna] != null)
                    {
                        RadDropDownList cmb = (RadDropDownList)pnlControlli.Controls[C_PREVISSO_COMBO + nomeColonna];
                        if ((cmb != null) && (cmb.SelectedValue.ToString() != ""))
                        {
                            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                            filtro.Operatore = cmb.SelectedValue.ToString();
                            filtro.NomeFiltro = nomeColonna;
                            string Valore1 = "";
                            string Valore2 = "";
                            // Date columns have both pickers even when the range is hidden, so
                            // Valore2 is read from the hidden end picker as well. A failed
                            // TryParse leaves DateTime.MinValue, which lies before 1753-01-01 and
                            // also fails the range test.
                            if (pnlControlli.Controls[C_PREVISSO_DATA_TIME_PICKER + nomeColonna] != null)
                            {
                                Valore1 = pnlControlli.Controls[C_PREVISSO_DATA_TIME_PICKER + nomeColonna].Text;

                                bool FlagDate = true;
                                DateTime DataTime;
                                if (!DateTime.TryParse(Valore1, out DataTime))
                                {
                                    FlagDate = false;
                                }
                                SqlDateTime dataMin = SqlDateTime.MinValue;
                                if (DateTime.Compare(Convert.ToDateTime(dataMin.Value), DataTime) > 0)
                                {
                                    FlagDate = false;
                                }
                                SqlDateTime dataMax = SqlDateTime.MaxValue;
                                if (DateTime.Compare(Convert.ToDateTime(dataMax.Value), DataTime) < 0)
                                {
                                    FlagDate = false;
                                }
                                if (!FlagDate)
                                {
                                    if (byBtn)
                                    {
                                        ClsException.GestException("Attenzione il formato data :'" + Valore1 + "' per il campo '" + nomeColonna + "' non è corretto.", enumErrorType.GlobalNts, "GetFiltri");
                                    }
                                    return false;
                                }
                            }
                            if (pnlControlli.Controls[C_PREVISSO_DATA_TIME_PICKER_A + nomeColonna] != null)
                            {
                                Valore2 = pnlControlli.Controls[C_PREVISSO_DATA_TIME_PICKER_A + nomeColonna].Text;

                                bool FlagDate = true;
                                DateTime DataTime;
                                if (!DateTime.TryParse(Valore2, out DataTime))
                                {
                                    FlagDate = false;
                                }
                                SqlDateTime dataMin = SqlDateTime.MinValue;
                                if (DateTime.Compare(Convert.ToDateTime(dataMin.Value), DataTime) > 0)
                                {
                                    FlagDate = false;
                                }
                                SqlDateTime dataMax = SqlDateTime.MaxValue;
                                if (DateTime.Compare(Convert.ToDateTime(dataMax.Value), DataTime) < 0)
                                {
                                    FlagDate = false;
                                }
                                if (!FlagDate)
                                {
                                    if (byBtn)
                                    {
                                        ClsException.GestException("Attenzione il formato data :'" + Valore2 + "' per il campo '" + nomeColonna + "' non è corretto.", enumErrorType.GlobalNts, "GetFiltri");
                                    }
                                    return false;
                                }
                            }
                            // Text and date controls never share a column, so these reads do not
                            // overwrite the date values above.
                            if (pnlControlli.Controls[C_PREVISSO_TEXT + nomeColonna] != null)
                            {
                                Valore1 = pnlControlli.Controls[C_PREVISSO_TEXT + nomeColonna].Text;
                            }

                            if (pnlControlli.Controls[C_PREVISSO_TEXT_A + nomeColonna] != null)
                            {
                                Valore2 = pnlControlli.Controls[C_PREVISSO_TEXT_A + nomeColonna].Text;
                            }

                            // E.g. "between" with "10" and "" returns false, so no partial range
                            // is sent; other operators accept a single value.
                            if (filtro.Operatore.ToLower() == "between")
                            {
                                if (Valore1 == "" || Valore2 == "")
                                {
                                    if (byBtn)
                                    {
                                        ClsException.GestException("Attenzione si è impostato un operatore 'da' ma non si sono impstati i due valori.", enumErrorType.GlobalNts, "GetFiltri");
                                    }
                                    return false;
                                }
                            }
                            // Because pickers always have text, a date column with an operator
                            // always yields a filter, while a text column with both boxes empty is
                            // left out.
                            if (Valore1 != "" || Valore2 != "")
                            {
                                filtro.Valore = Valore1;
                                filtro.Valore2 = Valore2;
                                listFiltri.Add(filtro);
                            }

                        }
                    }

                }



                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// An empty, non-null dictionary tells the caller the form was closed through Chiudi
        /// without choosing a row.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            ElencoChiaviBusSalvataggioImpostate = new Dictionary<string, string>();
            this.Close();
        }
    }

}

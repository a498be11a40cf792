/*
 * Lets the user pick a document type, filter its indexed documents, collect a selection across
 * several searches and build a signed distribution package from it. Load fills the type dropdown,
 * dropping types a verifier may not see, and VisualizzaFiltriTipoDocumento builds one row of
 * filter controls per field of the chosen type, each named by GetNome so that
 * cmb_SelectedIndexChanged and GetFiltriImpostati can find them later. btnCerca turns those
 * controls into ClsFiltroGenerico objects and binds the rows returned by
 * ClsPacchettoDistribuzione.GetMetadatiFiltrati to the grid. btnSalvaSelezione adds the checked
 * rows to lstDocumentiSelezionati, and btnPdV packages that list after the zip and signature
 * dialogs. The battivaTextChange flag, the current field list and the selection list are the state
 * these handlers share.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Data;
using System.Collections.Generic;
using System.Drawing;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls.UI;
using Telerik.WinControls;

namespace TelerikWinFormGriglie
{
    public partial class frmPacchettoDistribuzione : VELTADEX_RadForm
    {
        /// <summary>
        /// Field definitions of the type whose filter rows are on screen.
        /// VisualizzaFiltriTipoDocumento sets it before building the rows and GetFiltriImpostati
        /// walks it, so the filters are read back against the same list that produced the controls.
        /// </summary>
        private CorpoTipoDocumento_Collection collTipiDocumento_Campi;
        /// <summary>
        /// Keeps the filter pane size per login under the key "FORM_PACCHETTO_DI_DISTRIBUZIONE":
        /// Load reads it back and FormClosed writes it.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// While false, VisualizzaFiltriTipoDocumento returns at once without rebuilding anything.
        /// Load clears it while the dropdown is bound, and GetFiltriImpostati clears it while it
        /// reads the controls.
        /// </summary>
        public bool battivaTextChange = true;
        /// <summary>
        /// Documents picked so far, kept across searches and filter resets. An entry counts as a
        /// duplicate when IdLotto matches and the trimmed, lower-cased file name matches. Only
        /// ResetDocumentiSelezionati empties it.
        /// </summary>
        List<DocumentoConservazione> lstDocumentiSelezionati = new List<DocumentoConservazione>();

        public frmPacchettoDistribuzione()
        {
            InitializeComponent();
            // Runs after InitializeComponent because it overwrites captions on controls that must
            // already exist.
            InitializeDesignComponent();
        }
        #region Form Events

        private void frmPacchettoDistribuzione_Load(object sender, EventArgs e)
        {
            try
            {
                int top;
                // Binding the DataSource can raise SelectedIndexChanged, so the rebuild is held
                // off until the data is in place.
                battivaTextChange = false;
                ddlTipologiaDocumento.DisplayMember = "Descrizione";
                ddlTipologiaDocumento.ValueMember = "Codice";
                
                TestaTipoDocumento_Collection collTipoDoc = TestaTipoDocumento.GetAllCollection();
                // True only for a user who is a verifier and not a conservator. The error text
                // from the verifier check is not used.
                bool isVerificatore = !ClsASLottiTestata.IsUtenteConservatore() && ClsASLottiTestata.IsUtenteVerificatore(out string error);

                if (isVerificatore)
                {
                    ClsAS_VisibilitaVerificatore_Collection collTipoDocVisibilitaVerificatore = ClsAS_VisibilitaVerificatore.GetAllCollection();
                    // The loop walks backwards so that removing item i leaves the indexes still to
                    // visit unchanged. With 3 types, removing index 2 and then index 1 still
                    // reaches index 0.
                    for (int i = collTipoDoc.Count() - 1; i >= 0; i--)
                    {
                        // A type is kept only when some visibility record carries the same type
                        // code.
                        var visibile = collTipoDocVisibilitaVerificatore.Find(x => x.CodiceTipoDocumento.Value == collTipoDoc[i].Codice.Value);
                        if (visibile == null)
                            collTipoDoc.Remove(collTipoDoc[i]);
                    }
                }

                ddlTipologiaDocumento.DataSource = collTipoDoc;

                battivaTextChange = true;

                // Selects the first type and builds its filter rows explicitly now that the guard
                // is back on. If no types are left, the filter panel stays empty.
                if (collTipoDoc.Count > 0)
                {
                    ddlTipologiaDocumento.SelectedIndex = 0;
                    // SelectedValue is the Codice, because ValueMember is set to it. A code that
                    // does not parse as an int leaves the filter rows unbuilt.
                    string a = ddlTipologiaDocumento.SelectedValue.ToString();
                    int i = 0; if (int.TryParse(a, out i)) { VisualizzaFiltriTipoDocumento(i); }
                }

                grdMetadatiIndici.DataSource = null;
                // The top count shows "0" unless a configured grid top exists, in which case that
                // value replaces it.
                txtTop.Text = "0";
                if (ClsParametri.GetTopGriglia() != null)
                {
                    top = (int)ClsParametri.GetTopGriglia();
                    txtTop.Text = top.ToString();
                }

                // Verifiers only view documents: every selection and packaging action is disabled
                // and the checkbox column is hidden.
                if (isVerificatore)
                {
                    btnSalvaSelezione.Enabled = false;
                    btnSelezionatutti.Enabled = false;
                    btnPdV.Enabled = false;
                    btnDeSelezionatutti.Enabled = false;
                    btnAnnullaSelezione.Enabled = false;
                    btnVisualizzaIPdD.Enabled = false;
                    grdMetadatiIndici.Columns["Seleziona"].IsVisible = false;
                }    

                // When a size was saved for this login, it becomes the width and height of the
                // filter strip. The window is then taken to AutoHide and back to Docked and
                // selected, so it reappears docked at that size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_PACCHETTO_DI_DISTRIBUZIONE", out int h1, out int h2))
                {
                    toolTabStrip1.SizeInfo.AbsoluteSize = new Size(h1, h2);
                    twFiltri.DockState = DockState.AutoHide;
                    twFiltri.DockState = DockState.Docked;
                    twFiltri.Select();
                }
            }
            catch (Exception ex)
            {
                // A failure here is reported as information only, and the form stays open with
                // whatever was set before the error.
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "frmPacchettoDistribuzione_Load");
            }
        }

        private void frmPacchettoDistribuzione_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                //Salvataggio layout griglie
                ClsUtilityLayoutGrid.SaveLayoutGriglie(this);

                // Saves the pane size in effect at closing, which Load applies the next time the
                // form opens.
                rec.SetRecent(ClsFramework.Login, "FORM_PACCHETTO_DI_DISTRIBUZIONE", toolTabStrip1.SizeInfo.AbsoluteSize.Width, toolTabStrip1.SizeInfo.AbsoluteSize.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "frmPacchettoDistribuzione_FormClosed");
            }
        }

        #endregion

        #region Inizializzazione componenti

        /// <summary>
        /// Replaces the designer captions with messages looked up by key through GetMsg. If a
        /// lookup throws, the remaining captions keep their designer text, and the cursor is
        /// restored in the finally block either way.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                Text = GetMsg("B9361930-82D6-408D-9E0D-2857D7C71979");// "Pacchetto di distribuzione";

                btnSelezionatutti.Text = GetMsg("459D0473-8325-4670-B195-F2D1606CDCD4");//Seleziona tutto
                btnDeSelezionatutti.Text = GetMsg("64434C1E-5453-47E4-9B36-6E800AB4C571");//Deseleziona tutto
                btnPdV.Text = GetMsg("B226C1E5-DCC4-49AF-AE7D-AB44BF78E498");//Crea pacchetto di distribuzione
                btnVisualizzaIPdD.Text = GetMsg("85228237-7D0E-4075-8116-A6018C9FBBD5");//Visualizza indici pacchetto di distribuzione
                chkNotifiche.Text = GetMsg("FB4557E5-5031-4803-BEF0-C87ABAD51EFD");
                lblTipologiaDocumento.Text = GetMsg("8B1E6421-CFB4-4B5D-B3F2-D32B7CF198A6");
                lblRecordVisibili.Text = GetMsg("14D47126-6395-4C06-A4B5-B0F40B18C03E");
                lblRecordSelezionati.Text = GetMsg("00C2C7AB-8D5A-4A82-8078-D53438217D00");
                twFiltri.Text = GetMsg("986B383B-8E03-41B1-8F4F-11452E5CE8DF");//Filtri
                btnCerca.Text = GetMsg("87C85201-53F0-4EE6-AB5B-A23CA239E48B");
                btnAnnullaFiltri.Text = GetMsg("40EA7AAD-2374-4A09-B7E0-0E992911FB90");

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
        /// <summary>
        /// Also removes the designer template controls (lblMaster, cmbMaster and the rest) from the
        /// panel. They stay referenced by their fields, and VisualizzaFiltriTipoDocumento still
        /// reads their Location and Size as layout templates.
        /// </summary>
        private void RimuoviCampi()
        {
            //Rimozione tutti i controlli all'interno del pannello
            pnlCampi.BeginInit();
            pnlCampi.Controls.Clear();
            pnlCampi.EndInit();
        }

        /// <summary>
        /// Builds one filter per field in collTipiDocumento_Campi, and adds it even when no
        /// operator is chosen; such a filter carries only CampoSelect and Alias. CampoSelect joins
        /// type and field codes, so type 5, field 12 gives "5-12". Controls are found by the names
        /// GetNome produces, so it works only after VisualizzaFiltriTipoDocumento has built them
        /// for the same list.
        /// </summary>
        private List<ClsFiltroGenerico> GetFiltriImpostati()
        {
            battivaTextChange = false;

            List<ClsFiltroGenerico> lst = new List<ClsFiltroGenerico>();
            foreach (var v in collTipiDocumento_Campi)
            {
                ClsFiltroGenerico obj = new ClsFiltroGenerico();

                obj.CampoSelect = v.CodTipoDocumento.ToString() + "-" + v.CodCampo.ToString();
                obj.Alias = v.Descrizione;

                // This new combo is only a way to compute the control name. It is replaced by the
                // control with that name on the panel, if there is one.
                VELTADEX_RadDropDownList cmb = new VELTADEX_RadDropDownList();
                cmb.Name = GetNome("cmb", v);
                if (pnlCampi.Controls[cmb.Name] != null)
                {
                    cmb = (VELTADEX_RadDropDownList)pnlCampi.Controls[cmb.Name];
                    // A blank operator means this field is not filtered. For non-text types the
                    // blank item is a real choice in the list.
                    if (cmb.Text.Trim() != string.Empty)
                    {
                        obj.Operatore = cmb.Text.Trim();
                        obj.Tipo = Tipo.GetTipoGenericByLettera(v.Tipo);

                        // Date fields read their values from the pickers; every other type reads
                        // the text box, and a blank text box leaves NomeFiltro and Valore unset.
                        if (!v.Tipo.Equals("D"))
                        {
                            RadTextBox txt = new RadTextBox();
                            txt.Name = GetNome("txt", v);
                            if (pnlCampi.Controls[txt.Name] != null)
                            {
                                txt = (RadTextBox)pnlCampi.Controls[txt.Name];
                                if (txt.Text.Trim() != string.Empty)
                                {
                                    obj.NomeFiltro = obj.CampoSelect;
                                    obj.Valore = txt.Text;

                                    RadTextBox txt2 = new RadTextBox();
                                    txt2.Name = GetNome("txtA", v);
                                    if (pnlCampi.Controls[txt2.Name] != null)
                                    {
                                        txt2 = (RadTextBox)pnlCampi.Controls[txt2.Name];
                                        // The second value is taken only while its control is
                                        // visible, which cmb_SelectedIndexChanged allows only for
                                        // the "da" operator, so a range entered and then abandoned
                                        // is ignored.
                                        if (txt2.Visible)
                                        {
                                            obj.Valore2 = txt2.Text;
                                        }
                                    }
                                }
                            }
                        }
                        else
                        {
                            VELTADEX_RadDateTimePicker dtp = new VELTADEX_RadDateTimePicker();
                            dtp.Name = GetNome("dt", v);
                            if (pnlCampi.Controls[dtp.Name] != null)
                            {
                                // For dates, the picker text is used whenever an operator is set,
                                // even if the user never changed the picker.
                                dtp = (VELTADEX_RadDateTimePicker)pnlCampi.Controls[dtp.Name];
                                obj.NomeFiltro = obj.CampoSelect;
                                obj.Valore = dtp.Text;

                                VELTADEX_RadDateTimePicker dtp2 = new VELTADEX_RadDateTimePicker();
                                dtp2.Name = GetNome("dtA", v);
                                if (pnlCampi.Controls[dtp2.Name] != null)
                                {
                                    dtp2 = (VELTADEX_RadDateTimePicker)pnlCampi.Controls[dtp2.Name];
                                    if (dtp2.Visible)
                                    {
                                        obj.Valore2 = dtp2.Text;
                                    }
                                }
                            }
                        }

                    }
                }
                lst.Add(obj);
            }

            battivaTextChange = true;
            return lst;
        }

        /// <summary>
        /// Rebuilds the filter rows for one document type. Each field gets a label, an operator
        /// combo, a hidden cmbA, a text box, a hidden second text box and, for type "D", two hidden
        /// date pickers. Each column's X position and size come from the matching designer template
        /// control, and rows start at y = 12 and step by 29, so fields 0, 1 and 2 sit at 12, 41 and
        /// 70.
        /// </summary>
        private void VisualizzaFiltriTipoDocumento(int codTipoDocumento)
        {
            if (battivaTextChange == false) { return; }
            int dy = 12;
            RimuoviCampi();
            // Lets the cleared panel be processed before it is hidden and refilled. The panel is
            // shown again even if building a row throws, because that exception is swallowed.
            Application.DoEvents();
            pnlCampi.Hide();
            // Loaded before the loop and kept in the field, so a later search reads the same list
            // that was used here.
            collTipiDocumento_Campi = CorpoTipoDocumento.GetByCodTipoDocumento(codTipoDocumento);

            try
            {
                foreach (CorpoTipoDocumento v in collTipiDocumento_Campi)
                {
                    #region LABEL
                    RadLabel lbl = new RadLabel();
                    lbl.AutoSize = false;
                    lbl.Text = v.Descrizione.Trim();
                    lbl.Name = GetNome("lbl", v);
                    lbl.Location = new Point(lblMaster.Location.X, dy);
                    lbl.Size = new Size(lblMaster.Size.Width, lblMaster.Size.Height);
                    // The panel was just cleared, so a control is skipped only if an earlier field
                    // produced the same name.
                    if (pnlCampi.Controls[lbl.Name] == null) //Se il controllo non esiste lo aggiungo
                    {
                        pnlCampi.Controls.Add(lbl);
                    }
                    #endregion
                    #region cmd
                    VELTADEX_RadDropDownList cmb = new VELTADEX_RadDropDownList();
                    cmb.AutoSize = false;
                    cmb.Name = GetNome("cmb", v);
                    // CaricaCombo fills and preselects the operator before the handler is attached
                    // just below, so that preselection does not run cmb_SelectedIndexChanged.
                    cmb = CaricaCombo(cmb, v.Tipo);
                    cmb.Location = new Point(cmbMaster.Location.X, dy);
                    cmb.Size = new Size(cmbMaster.Size.Width, cmbMaster.Size.Height);
                    cmb.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(cmb_SelectedIndexChanged);
                    if (pnlCampi.Controls[cmb.Name] == null) //Se il controllo non esiste lo aggiungo
                    {
                        pnlCampi.Controls.Add(cmb);
                    }
                    #endregion
                    #region cmbA

                    VELTADEX_RadDropDownList cmbA = new VELTADEX_RadDropDownList();
                    cmbA.AutoSize = false;
                    cmbA.Name = GetNome("cmbA", v);
                    // Holds the single item "a", matching the designer cmbMaster2, and starts
                    // hidden until "da" is chosen.
                    cmbA.DataSource = GetListComboA();
                    cmbA.Location = new Point(cmbMaster2.Location.X, dy);
                    cmbA.Size = new Size(cmbMaster2.Size.Width, cmbMaster2.Size.Height);
                    cmbA.Visible = false;
                    if (pnlCampi.Controls[cmbA.Name] == null) //Se il controllo non esiste lo aggiungo
                    {
                        pnlCampi.Controls.Add(cmbA);
                    }
                    #endregion
                    #region txt
                    RadTextBox txt = new RadTextBox();
                    txt.Name = GetNome("txt", v);
                    txt.AutoSize = false;
                    txt.Location = new Point(txtMaster.Location.X, dy);
                    txt.Size = new Size(txtMaster.Size.Width, txtMaster.Size.Height);
                    // Marks the box as numeric for types other than "A" and "D", so keystrokes
                    // that would make it non-numeric are rejected.
                    AddradTxt_TextChanging(txt, v.Tipo);
                    if (pnlCampi.Controls[txt.Name] == null) //Se il controllo non esiste lo aggiungo
                    {
                        pnlCampi.Controls.Add(txt);
                    }
                    #endregion
                    #region txtA
                    RadTextBox txtA = new RadTextBox();
                    txtA.Name = GetNome("txtA", v);
                    txtA.Visible = false;
                    txtA.AutoSize = false;
                    txtA.Location = new Point(txtMaster2.Location.X, dy);
                    txtA.Size = new Size(txtMaster2.Size.Width, txtMaster2.Size.Height);
                    AddradTxt_TextChanging(txtA, v.Tipo);
                    if (pnlCampi.Controls[txtA.Name] == null) //Se il controllo non esiste lo aggiungo
                    {
                        pnlCampi.Controls.Add(txtA);
                    }
                    #endregion
                    #region dt tipo data
                    // Both pickers start hidden. The first is shown once a non-blank operator is
                    // picked and the second only for "da", and in both cases the picker hides or
                    // replaces the text box on that row.
                    if (v.Tipo.Equals("D"))
                    {
                        //DATA PICKER
                        VELTADEX_RadDateTimePicker dtp = new VELTADEX_RadDateTimePicker();
                        dtp.AutoSize = false;
                        dtp.Name = GetNome("dt", v);
                        dtp.Visible = false;
                        dtp.Location = new Point(dtMaster.Location.X, dy);
                        dtp.Size = new Size(dtMaster.Size.Width, dtMaster.Size.Height);
                        dtp.Format = DateTimePickerFormat.Short;

                        if (pnlCampi.Controls[dtp.Name] == null) //Se il controllo non esiste lo aggiungo
                        {
                            pnlCampi.Controls.Add(dtp);
                        }

                        //DATA PICKER 2
                        VELTADEX_RadDateTimePicker dtp2 = new VELTADEX_RadDateTimePicker();
                        dtp2.AutoSize = false;
                        dtp2.Name = GetNome("dtA", v);
                        dtp2.Visible = false;
                        dtp2.Location = new Point(dtMaster2.Location.X, dy);
                        dtp2.Size = new Size(dtMaster2.Size.Width, dtMaster2.Size.Height);
                        dtp2.Format = DateTimePickerFormat.Short;

                        if (pnlCampi.Controls[dtp2.Name] == null) //Se il controllo non esiste lo aggiungo
                        {
                            pnlCampi.Controls.Add(dtp2);
                        }

                    }
                    // Fixed row pitch, so every control of one field shares the same Y.
                    dy += 29; //Aumento il delta di spostamento sulla pagina
                    #endregion
                }
            }
            catch
            { }
            pnlCampi.Show();
        }

        /// <summary>
        /// Finds the controls of the changed row from the combo's name by dropping its first three
        /// characters. "cmb_5_12" gives "_5_12", so the second text box is "txtA_5_12" and the date
        /// pickers are "dt_5_12" and "dtA_5_12". Several of the blocks below can run for one
        /// change; for a blank operator, the second and fourth blocks both run.
        /// </summary>
        private void cmb_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Batches the visibility and position changes into one layout pass, which ResumeLayout
            // at the end releases.
            this.SuspendLayout();
            string nomeCmb = ((VELTADEX_RadDropDownList)sender).Name;
            string nomeCmb2 = "cmbA" + nomeCmb.Substring(3);
            string nomeTxt = "txtA" + nomeCmb.Substring(3);
            string nomeDt = "dtA" + nomeCmb.Substring(3);
            string nomeBtn = "btn2" + nomeCmb.Substring(3);

            // "da" opens a range. A date row shows its second picker; any other row shows the
            // second text box, because the else-if prefers the picker.
            if (((VELTADEX_RadDropDownList)sender).SelectedValue != null && ((VELTADEX_RadDropDownList)sender).Text.Equals("da"))
            {
                if (pnlCampi.Controls[nomeCmb2] != null)
                {
                    pnlCampi.Controls[nomeCmb2].Visible = true;
                    pnlCampi.Controls[nomeCmb2].Location = new Point(cmbMaster2.Location.X, pnlCampi.Controls[nomeCmb].Location.Y);
                }
                if (pnlCampi.Controls[nomeDt] != null)
                {
                    pnlCampi.Controls[nomeDt].Visible = true;
                    pnlCampi.Controls[nomeDt].Location = new Point(dtMaster2.Location.X, pnlCampi.Controls[nomeCmb].Location.Y);
                }
                else if (pnlCampi.Controls[nomeTxt] != null)
                {
                    pnlCampi.Controls[nomeTxt].Visible = true;
                    pnlCampi.Controls[nomeTxt].Location = new Point(txtMaster2.Location.X, pnlCampi.Controls[nomeCmb].Location.Y);
                }
                if (pnlCampi.Controls[nomeBtn] != null)
                {
                    pnlCampi.Controls[nomeBtn].Visible = true;
                    pnlCampi.Controls[nomeBtn].Location = new Point(btnMaster2.Location.X, pnlCampi.Controls[nomeBtn].Location.Y);
                }

            }
            // Any operator other than "da" hides every second-value control on the row, including
            // cmbA.
            if (((VELTADEX_RadDropDownList)sender).SelectedValue != null && !((VELTADEX_RadDropDownList)sender).Text.Equals("da"))
            {
                if (pnlCampi.Controls[nomeCmb2] != null)
                {
                    pnlCampi.Controls[nomeCmb2].Visible = false;
                }
                if (pnlCampi.Controls[nomeTxt] != null)
                {
                    pnlCampi.Controls[nomeTxt].Visible = false;
                }
                if (pnlCampi.Controls[nomeDt] != null)
                {
                    pnlCampi.Controls[nomeDt].Visible = false;
                }
                if (pnlCampi.Controls[nomeBtn] != null)
                {
                    pnlCampi.Controls[nomeBtn].Visible = false;
                }

            }

            // A non-blank operator on a date row shows the first picker in place of the text box.
            // Rows without a picker are left unchanged here.
            if (((VELTADEX_RadDropDownList)sender).SelectedValue != null && !((VELTADEX_RadDropDownList)sender).Text.Equals(""))
            {
                string nomeData = "dt" + nomeCmb.Substring(3);
                if (pnlCampi.Controls[nomeData] != null)
                {
                    pnlCampi.Controls[nomeData].Visible = true;
                    pnlCampi.Controls[nomeData].Location = new Point(dtMaster.Location.X, pnlCampi.Controls[nomeCmb].Location.Y);
                    string nomeText = "txt" + nomeCmb.Substring(3);
                    if (pnlCampi.Controls[nomeText] != null)
                    {
                        pnlCampi.Controls[nomeText].Visible = false;
                    }
                }
            }
            // A blank operator clears and shows the first text box and clears and hides the second
            // one, so a cleared row leaves no stale value for GetFiltriImpostati to read.
            if (((VELTADEX_RadDropDownList)sender).SelectedValue != null && ((VELTADEX_RadDropDownList)sender).Text.Equals(""))
            {
                string nomeText = "txt" + nomeCmb.Substring(3);
                if (pnlCampi.Controls[nomeText] != null)
                {
                    pnlCampi.Controls[nomeText].Text = "";
                    pnlCampi.Controls[nomeText].Visible = true;
                }
                if (pnlCampi.Controls[nomeTxt] != null)
                {
                    pnlCampi.Controls[nomeTxt].Visible = false;
                    pnlCampi.Controls[nomeTxt].Text = "";
                }

                string nomeData = "dt" + nomeCmb.Substring(3);
                if (pnlCampi.Controls[nomeData] != null)
                {
                    pnlCampi.Controls[nomeData].Visible = false;
                }
                if (pnlCampi.Controls[nomeDt] != null)
                {
                    pnlCampi.Controls[nomeDt].Visible = false;
                }
            }
            this.ResumeLayout();
        }

        #endregion

        #region Griglia

        /// <summary>
        /// Shows the file of the double-clicked row. The file is copied into a fresh
        /// App\PdD_Tmp_View folder under the application path, opened in a modal viewer and then
        /// deleted. A closed lot ("F") with no PDA state supplies the signed document file; any
        /// other lot supplies the copy stored in the lot's PDA folder under the package path.
        /// </summary>
        private void grdMetadatiIndici_CellDoubleClick(object sender, GridViewCellEventArgs e)
        {

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //Creazione della cartella temporanea per il tracciato IPdD
                string pathDirectoryApp = ClsFramework.PATH_APPLICAZIONE + "\\App";

                if (!ClsGestoreFiles.EsistenzaCartella(pathDirectoryApp, false))
                {
                    ClsException.GestException(enumErrore.Directory_Non_Trovata, enumErrorType.INFORMAZIONE, new string[0]);
                    return;
                }

                string directoryName = "PdD_Tmp_View";

                // The folder is deleted and recreated, so each view starts with an empty folder.
                if (ClsGestoreFiles.EsistenzaCartella(Path.Combine(pathDirectoryApp, directoryName), false))
                {
                    ClsGestoreFiles.DeleteDirectory(Path.Combine(pathDirectoryApp, directoryName), false);
                }

                if (!ClsGestoreFiles.CreaCartellaSeInesistente(pathDirectoryApp, directoryName, false))
                {
                    ClsException.GestException(enumErrore.Errore_Creazione_Cartella, enumErrorType.INFORMAZIONE, new string[0]);
                    return;
                }

                directoryName = Path.Combine(pathDirectoryApp, directoryName);

                // The grid rows must carry NomeFileOriginaleSistema, CodiceLotto, IdCategoria and
                // IdCampo. CodiceLotto is cast directly to int.
                string nomeFileOriginaleSistema = e.Row.Cells["NomeFileOriginaleSistema"].Value.ToString();
                string pathFile = Path.Combine(directoryName, nomeFileOriginaleSistema);

                //Recupero il lotto contenente il file
                var lotto = ClsASLottiTestata.GetByPk((int)e.Row.Cells["CodiceLotto"].Value);

                //Se il lotto è chiuso e non è un lotto PDA, copio il file firmato
                if (lotto.Stato == "F" && (lotto.PDA_Stato == null || lotto.PDA_Stato == ""))
                {
                    string idCategoria = e.Row.Cells["IdCategoria"].Value.ToString();
                    string idCampo = e.Row.Cells["IdCampo"].Value.ToString();

                    int _idCategoria = 0;
                    int _idCampo = 0;
                    // If either id does not parse, nothing is copied and the viewer is not opened.
                    if (int.TryParse(idCategoria, out _idCategoria) && int.TryParse(idCampo, out _idCampo))
                    {
                        ClsDocumento doc = ClsDocumento.GetDocumentoById(_idCategoria, _idCampo, false);
                        ClsGestoreFiles.CopiaFile(doc.PathCompletoFileFirmato, pathFile, TipoImpersonator.Tutto);
                    }
                }
                else //Altrimenti recupero il pacchetto dall'indice del pacchetto
                {
                    //Leggo il pacchetto di distribuzione dall'indice
                    ClsASFDParametri param = new ClsASFDParametri(null);
                    param = ClsASFDParametri.GetRecordParametri();

                    // A missing or unreachable package path stops the view with a message before
                    // any path is built.
                    if (String.IsNullOrEmpty(param.PathPacchettiVersamento))
                    {
                        ClsException.GestException(enumErrore.Path_PacchettoVersamento_Non_Valorizzato, enumErrorType.INFORMAZIONE, new string[0]);
                        return;
                    }

                    if (!ClsGestoreFiles.EsistenzaCartella(param.PathPacchettiVersamento, true))
                    {
                        ClsException.GestException(enumErrore.Directory_PacchettiVersamento_Non_Trovata, enumErrorType.INFORMAZIONE, new string[0]);
                        return;
                    }

                    string nomeDirectoryLotto = lotto.AnnoImpostaZalveNix.ToString() + "_PDA";
                    string path_PdD = Path.Combine(param.PathPacchettiVersamento, nomeDirectoryLotto);
                    // The lot code is padded to nine digits, so Codice 42 with year value 2021
                    // gives the folder 2021_PDA\2021_PDA_000000042 under 2021_PDA.
                    nomeDirectoryLotto = lotto.AnnoImpostaZalveNix.ToString() + "_PDA_" + (String.Format("{0:000000000}", lotto.Codice));
                    path_PdD = Path.Combine(Path.Combine(path_PdD, nomeDirectoryLotto), nomeFileOriginaleSistema);

                    if (ClsGestoreFiles.EsistenzaFile(path_PdD, true))
                    {
                        ClsGestoreFiles.CopiaFile(path_PdD, pathFile, TipoImpersonator.Tutto);
                    }
                }


                //Visualizzo il file
                if (ClsGestoreFiles.EsistenzaFile(pathFile, false))
                {
                    // Opens only if a copy succeeded. The delete below runs in both cases.
                    frmVisualizzatoreFileFirmato frm = new frmVisualizzatoreFileFirmato(pathFile, directoryName);
                    frm.ShowDialog();
                    frm.Dispose();
                }

                //Dopo aver aperto il file elimino il file temporaneo
                ClsGestoreFiles.DeleteFile(pathFile, false);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grdMetadatiIndici_CellDoubleClick");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Evento che si scatena prima di editare la cella, questo elimina la possibilità di digitare valori nella colonna selezioni
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grdMetadatiIndici_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // Cancels editing in every column except the checkbox, so the data cells stay
            // read-only.
            if (e.Column.Name != "Seleziona")
            {
                e.Cancel = true;
            }
        }

        #endregion

        #region Metodi e funzioni ausiliari
        /// <summary>
        /// Se la colonna non è numerica il valore che verrà inserito dopo non dovrà provocare la chiamata dell'evento textchanging
        /// con questo metodo imposto il tag della colonna a nulla,  in modo da far sapere dopo quando il textbox è stato uusato per digitare numeri
        /// </summary>
        /// <param name="txt"></param>
        /// <param name="Tipo"></param>
        private void AddradTxt_TextChanging(RadTextBox txt, string Tipo)
        {
            // Types "A" and "D" get no Tag; every other type gets "N", which txt_TextChanging
            // checks.
            if (Tipo.Equals("A") || Tipo.Equals("D")) { } else { txt.Tag = "N"; }
            txt.TextChanging += txt_TextChanging;
        }
        /// <summary>
        /// Also handles txtTop through the designer wiring. A box whose Tag is not "N" accepts any
        /// text, because Convert.ToString of a null Tag gives an empty string.
        /// </summary>
        private void txt_TextChanging(object sender, TextChangingEventArgs e)
        {
            if (Convert.ToString(((RadTextBox)sender).Tag) == "N")
            {
                if (IsNumber(e.NewValue) == false)
                {
                    e.Cancel = true;
                }
            }
        }
        /// <summary>
        /// Judges the text the box would hold after the change. Null or empty gives true so the box
        /// can be cleared, and a lone "-" gives true so a negative number can be typed. Anything
        /// else must parse as a decimal in the current culture, so "abc" gives false and the
        /// keystroke is cancelled.
        /// </summary>
        private bool IsNumber(string text)
        {
            bool bret = true;
            try
            {
                if (!string.IsNullOrEmpty(text))
                {
                    if (!(text.Length == 1 && text == "-"))
                    {
                        decimal val = Decimal.Parse(text, System.Globalization.CultureInfo.CurrentCulture);
                    }
                }
            }
            catch
            {
                bret = false;
            }

            return bret;
        }
        /// <summary>
        /// The single item used by every cmbA.
        /// </summary>
        private List<string> GetListComboA()
        {
            return new List<string> { "a" };
        }
        /// <summary>
        /// Builds control names such as "cmb_5_12" for prefix "cmb", type 5, field 12.
        /// cmb_SelectedIndexChanged strips exactly three characters, so the combo prefix must stay
        /// three letters long.
        /// </summary>
        private static string GetNome(string intestazione, CorpoTipoDocumento v)
        {
            return intestazione + "_" + v.CodTipoDocumento.ToString() + "_" + v.CodCampo.ToString();
        }
        /// <summary>
        /// Fills the operator list for a field type. Text ("A") offers comparison and substring
        /// operators with "contiene" preselected and has no "da", so text rows never show a range.
        /// Dates preselect the blank item, and other types preselect "=". Both of these include
        /// "da".
        /// </summary>
        private VELTADEX_RadDropDownList CaricaCombo(VELTADEX_RadDropDownList cmb, string Tipo)
        {
            cmb.Items.Clear();
            if (Tipo.Equals("A"))
            {
                cmb.Items.Add(new RadListDataItem("=", "="));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));

                RadListDataItem itemContiene = new RadListDataItem("contiene", "contiene");
                itemContiene.Selected = true;
                cmb.Items.Add(itemContiene);

                cmb.Items.Add(new RadListDataItem("non contiene", "non contiene"));
                cmb.Items.Add(new RadListDataItem("inizia per", "inizia per"));
                cmb.Items.Add(new RadListDataItem("finisce per", "finisce per"));
                cmb.Items.Add(new RadListDataItem("", ""));
            }
            else if (Tipo.Equals("D"))
            {
                RadListDataItem item = new RadListDataItem("", "");
                item.Selected = true;
                cmb.Items.Add(item);
                cmb.Items.Add(new RadListDataItem("=", "="));
                cmb.Items.Add(new RadListDataItem("<", "<"));
                cmb.Items.Add(new RadListDataItem("<=", "<="));
                cmb.Items.Add(new RadListDataItem(">=", ">="));
                cmb.Items.Add(new RadListDataItem(">", ">"));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                cmb.Items.Add(new RadListDataItem("da", "da"));
            }
            else
            {
                cmb.Items.Add(new RadListDataItem("", ""));
                RadListDataItem itemUguale = new RadListDataItem("=", "=");
                itemUguale.Selected = true;
                cmb.Items.Add(itemUguale);
                cmb.Items.Add(new RadListDataItem("<", "<"));
                cmb.Items.Add(new RadListDataItem("<=", "<="));
                cmb.Items.Add(new RadListDataItem(">=", ">="));
                cmb.Items.Add(new RadListDataItem(">", ">"));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                cmb.Items.Add(new RadListDataItem("da", "da"));
            }

            return cmb;
        }

        #endregion

        #region Menù events

        /// <summary>
        /// Evento click sul menù filtra, si occupa di aprirlo
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnFiltra_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Opens the pane only when it is not already docked.
                if (twFiltri.DockState != DockState.Docked)
                {
                    ApriToolWindow();
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnFiltra_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Show comes first so an auto-hidden or closed window can then be docked and focused.
        /// </summary>
        private void ApriToolWindow()
        {
            twFiltri.Show();
            twFiltri.DockState = DockState.Docked;
            twFiltri.Select();
        }

        /// <summary>
        /// Evento click sul bottone "rimuovi filtri"
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnFiltraRimuovi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Hides the pane and reuses the cancel handler, which clears the grid and rebuilds
                // empty filter rows.
                this.twFiltri.DockState = DockState.AutoHide;
                this.btnAnnullaFiltri_Click(this, new EventArgs());
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnFiltraRimuovi_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Runs the search for the selected type. A type code that does not parse becomes 0, and a
        /// blank or non-numeric top count also becomes 0. On success the returned table replaces
        /// the grid contents; the checkbox column binds to its IsSelezionato field.
        /// </summary>
        private void btnCerca_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                //Carico la lista dei filtri impostati
                List<ClsFiltroGenerico> lst = GetFiltriImpostati();

                DataTable dtb = new DataTable();
                string ErrMsg = "";

                //Estrapolo il numero di record da visualizzare nella griglia
                if (ddlTipologiaDocumento.SelectedValue == null) { return; }
                // GetFiltriImpostati has already run by this point, even when this returns early
                // for a missing type.
                string value = ddlTipologiaDocumento.SelectedValue.ToString();
                int _value = 0; int.TryParse(value, out _value);
                int _txt = 0;
                int.TryParse(txtTop.Text, out _txt);

                //Se il risultato sarà negativo restituisco un errore
                if (!ClsPacchettoDistribuzione.GetMetadatiFiltrati(_value, lst, _txt, ref dtb, ref ErrMsg))
                {
                    ClsException.GestException(ErrMsg, enumErrorType.INFORMAZIONE, "btnCerca_Click");
                    return;
                }

                grdMetadatiIndici.DataSource = dtb;
                grdMetadatiIndici.BestFitColumns();
                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnCerca_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Clears the results, rebuilds the filter rows so every value returns to its default, and
        /// blanks the top count and the shown selection count. The selection list itself is left as
        /// it is.
        /// </summary>
        private void btnAnnullaFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                grdMetadatiIndici.DataSource = null;

                if (ddlTipologiaDocumento.SelectedValue == null) { return; }
                string value = ddlTipologiaDocumento.SelectedValue.ToString();
                int _value = 0;
                if (int.TryParse(value, out _value))
                {
                    VisualizzaFiltriTipoDocumento(_value);
                }

                //Rimuovo i record selezionati
                txtNumDocSelezionati.Text = string.Empty;
                txtTop.Text = string.Empty;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnAnnullaFiltri_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnPdV_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //Metto focus nel controllo radmenu perchè talvolta risulta nell'ultimo testo index cambiato
                radMenu.Focus();

                // An empty selection is rejected before any dialog opens.
                if (lstDocumentiSelezionati.Count == 0) { ClsException.GestException(enumErrore.Numero_Documenti_Non_Valido, enumErrorType.INFORMAZIONE, new string[0]); return; }

                string errorMsg = "";

                // Proposes a default zip name built from the current date and time without zero
                // padding; month 3, day 5, hour 9, minute 7 give "PdD_<year>_3_5_9_7.zip".
                frm_ParametriZip f = new frm_ParametriZip(@"PdD_" +
                   System.DateTime.Now.Year.ToString() + "_" +
                   System.DateTime.Now.Month.ToString() + "_" +
                   System.DateTime.Now.Day.ToString() + "_" +
                   System.DateTime.Now.Hour.ToString() + "_" +
                   System.DateTime.Now.Minute.ToString() + ".zip", true);
                f.ShowDialog();

                Cursor.Current = Cursors.WaitCursor;

                string pathFileZip = f.PathFileZip;
                // An empty path is taken as a cancelled dialog.
                if (string.IsNullOrEmpty(pathFileZip))
                {
                    f.Dispose();
                    return;
                }

                string motivazione = f.Motivazione;

                frm_DigitaSignLogin frm = new frm_DigitaSignLogin(true, true);
                frm.ShowDialog();

                Cursor.Current = Cursors.WaitCursor;

                //Gestisco la firma digitale
                ClsDigitalSign objDigitalSign = frm.objDigitalSign;
                int idCertificatoFirmaDigitalSign = frm.idCertificatoFirmaDigitalSign;

                // Nothing is packaged unless the signature dialog confirms the signature.
                if (frm.bChekFirmaDigitalSign == false)
                {
                    ClsException.GestException("Firma non verificata." + Environment.NewLine + "Elaborazione sospesa", enumErrorType.ERRORE, "btnPdV_Click");
                    f.Dispose();
                    frm.Dispose();
                    return;
                }

                // With notifications checked, the children of each selected document are gathered
                // into a separate list and appended only after the loop, since the selected list
                // cannot change while it is being enumerated. A child is skipped when its lot and
                // file name already appear in either list.
                if (chkNotifiche.Checked)
                {
                    List<DocumentoConservazione> lstDocumentiPadre = new List<DocumentoConservazione>();
                    //Cerco se il documento scelto è un padre e aggiungo i documenti legalti (figli) al padre
                    foreach (var item in lstDocumentiSelezionati)
                    {
                        var colct = ClsAS_IndiciConser.GetAllByPadre(item.CodiceDitta, item.idCategoria, item.idDocumento);
                        //Elementi trovati: aggiungo la lista alla collection dei documenti
                        if (colct != null)
                        {
                            foreach (var it in colct)
                            {
                                DocumentoConservazione doc = new DocumentoConservazione();
                                doc.nomeFile = it.NomeFile;
                                doc.IdLotto = it.CodiceLotto.Value;
                                doc.CodiceDitta = it.CodiceDitta;
                                doc.idCategoria = it.IdCategoria.Value;
                                doc.idDocumento = it.IdCampo.Value;

                                //Aggiungo solo se non esiste un altro elemento uguale già presente nella collection
                                if (lstDocumentiSelezionati.Find(x => x.IdLotto == doc.IdLotto && x.nomeFile.Trim().ToLower() == doc.nomeFile.Trim().ToLower()) == null && lstDocumentiPadre.Find(y => y.IdLotto == doc.IdLotto && y.nomeFile.Trim().ToLower() == doc.nomeFile.Trim().ToLower()) == null)
                                {
                                    lstDocumentiPadre.Add(doc);
                                }
                            }
                        }
                    }

                    //Aggiungo alla lista principale la collection trovata con la ricerca
                    foreach (DocumentoConservazione dr in lstDocumentiPadre)
                    {
                        lstDocumentiSelezionati.Add(dr);
                    }
                }

                // On success the selection is reset. On failure it is kept, including any children
                // added above, so a retry packages them again.
                if (!ClsPacchettoDistribuzione.CreaPacchettoDistribuzione(lstDocumentiSelezionati, objDigitalSign, idCertificatoFirmaDigitalSign, frm.bApplicaMarcheTemporali, pathFileZip, motivazione, ref errorMsg))
                {
                    ClsException.GestException(errorMsg, enumErrorType.INFORMAZIONE, "btnPdV_Click");
                }
                else
                {
                    ClsException.GestException(enumErrore.Pacchetto_Creato_Successo, enumErrorType.INFORMAZIONE, new string[0]);

                    //Metodi da richiamare subito dopo che il pacchetto è stato creato:
                    ResetDocumentiSelezionati();

                    //Poi posso pulire la memoria
                    f.Dispose();
                    frm.Dispose();
                    return;
                }

                f.Dispose();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnPdV_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Unchecks every grid row. Entries already saved in the selection list are not removed.
        /// </summary>
        private void btnDeSelezionatutti_Click(object sender, EventArgs e)
        {
            radMenu.Focus();
            foreach (var v in grdMetadatiIndici.Rows)
            {
                v.Cells["Seleziona"].Value = false;
            }
        }

        /// <summary>
        /// Only checks the boxes; documents join the selection when btnSalvaSelezione runs.
        /// </summary>
        private void btnSelezionatutti_Click(object sender, EventArgs e)
        {
            radMenu.Focus();
            foreach (var v in grdMetadatiIndici.Rows)
            {
                v.Cells["Seleziona"].Value = true;
            }
        }

        /// <summary>
        /// Adds every checked row to the selection and shows the new total. Rows that are unchecked
        /// do not remove earlier entries, so the list only grows until it is reset.
        /// </summary>
        private void btnSalvaSelezione_Click(object sender, EventArgs e)
        {
            //Prima di andare avanti verifico se sto editando una cella per farle perdere il focus
            grdMetadatiIndici.EndEdit();

            foreach (var v in grdMetadatiIndici.Rows)
            {
                if (v.Cells["Seleziona"].Value != null && (bool)v.Cells["Seleziona"].Value == true)
                {
                    DocumentoConservazione doc = new DocumentoConservazione();
                    doc.nomeFile = v.Cells["NomeFileOriginaleSistema"].Value.ToString();
                    doc.IdLotto = (int)v.Cells["CodiceLotto"].Value;
                    doc.CodiceDitta = v.Cells["CodiceDitta"].Value.ToString();
                    doc.idCategoria = (int)v.Cells["IdCategoria"].Value;
                    doc.idDocumento = (int)v.Cells["IdCampo"].Value;

                    //Aggiungi solo se il documento non è già presente in lstDocumentiSelezionati
                    if (lstDocumentiSelezionati.Find(x => x.IdLotto == doc.IdLotto && x.nomeFile.Trim().ToLower() == doc.nomeFile.Trim().ToLower()) == null)
                    {
                        lstDocumentiSelezionati.Add(doc);
                    }
                }
            }

            txtNumDocSelezionati.Text = lstDocumentiSelezionati.Count().ToString();
        }

        private void btnAnnullaSelezione_Click(object sender, EventArgs e)
        {
            ResetDocumentiSelezionati();
        }

        /// <summary>
        /// Replaces the list rather than clearing it and shows "0" as the count.
        /// </summary>
        private void ResetDocumentiSelezionati()
        {
            lstDocumentiSelezionati = new List<DocumentoConservazione>();
            txtNumDocSelezionati.Text = "0";
        }
        #endregion

        private void btnVisualizzaIPdD_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Loads every stored index document of kind IPdD. The viewer opens only if at
                // least one exists; otherwise an error message is shown.
                var dict = ClsAS_IndiciPacchetti.GetAllDocByTipo(ClsAS_IndiciPacchetti.TipoDoc.IPdD.ToString());
                if (dict.Count > 0)
                {
                    frm_Visualizzatore f = new frm_Visualizzatore(dict, true);
                    f.WindowState = FormWindowState.Normal;
                    f.ShowDialog();
                    f.Dispose();
                }
                else
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.Nessun_Dato_Nella_Tabella_IPdD), enumErrorType.ERRORE, "btnVisualizzaIPdD_Click");
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(enumErrore.Errore_Visualizzazione_IPdD, enumErrorType.ERRORE, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Clears the previous results and rebuilds the filter rows for the new type. While
        /// battivaTextChange is false the grid is still cleared, but the rebuild is skipped.
        /// </summary>
        private void ddlTipologiaDocumento_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if(ddlTipologiaDocumento.SelectedValue != null)
            {
                int tipoDoc;
                
                if(int.TryParse(ddlTipologiaDocumento.SelectedValue.ToString(), out tipoDoc))
                {
                    //Rimuovo la griglia per non visualizzare i risultati della ricerca precedente
                    grdMetadatiIndici.DataSource = null;
                    VisualizzaFiltriTipoDocumento(tipoDoc);
                }
            }
        }
    }
}

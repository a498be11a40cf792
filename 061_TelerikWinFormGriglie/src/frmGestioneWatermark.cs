/*
 * Lets the user edit a category's watermark settings: a header page with an enable flag, text,
 * font and colour, and a grid of per-row watermark parameters. On load, the header controls are
 * filled from _categoria.TestataCAT and the grid is bound to _categoria.ParametriWatermark.
 * SetDataSource then swaps several bound columns for combo, colour and check-box columns and
 * copies each row's stored values into them. Cell events keep each row consistent with its chosen
 * usage. Save reads the controls and every grid row back into the category and closes the form
 * only when no error message results; window size is remembered per login under FORM_WATERMARK.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Text;
using System.Linq;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class frmGestioneWatermark : VELTADEX_RadForm
    {
        /// <summary>
        /// Category being edited. It is assigned once in the constructor, read by nearly every
        /// method and written to by Save, so the caller's instance is changed in place.
        /// </summary>
        private readonly ClsCategoria _categoria = null;

        /// <summary>
        /// Returns the same instance the form edits, so a caller reading it after closing sees
        /// whatever Save wrote, including header values written before a failed grid validation.
        /// </summary>
        public ClsCategoria GetCategoria
        {
            get { return _categoria; }
        }

        /// <summary>
        /// Installed font families, read by both EnumerateInstalledFonts overloads to fill the
        /// header font list and the grid font column.
        /// </summary>
        private readonly InstalledFontCollection _ifc = new InstalledFontCollection();
        /// <summary>
        /// Stores and returns the form's last width and height per login and key.
        /// </summary>
        private readonly ClsRecent _recent = new ClsRecent();

        #region COSTRUTTORI

        /// <summary>
        /// InitializeComponent must run before InitializeDesignComponent, because the latter sets
        /// captions and attaches grid handlers on controls that the designer code creates.
        /// </summary>
        public frmGestioneWatermark(ClsCategoria categoria)
        {
            _categoria = categoria;
            InitializeComponent();
            InitializeDesignComponent();
        }

        /// <summary>
        /// Fills the header page first, then binds and restructures the grid, and finally applies
        /// the saved window size.
        /// </summary>
        private void frmGestioneWatermark_Load(object sender, EventArgs e)
        {
            try
            {
                // Copies the TestataCAT header fields into the Base page controls.
                LoadTextCombo();

                //Carico le griglie;
                LoadGrid(grdRecord, _categoria.ParametriWatermark);

                //Visualizzo il form in base alle dimensioni salvate;
                int          formWidth, formHeight;
                // When GetRecent returns false, the form keeps its designer size and start
                // position.
                if (_recent.GetRecent(ClsFramework.Login, "FORM_WATERMARK",
                                      out formWidth, out formHeight))
                {
                    // A stored 1×1 is not a real size but the marker FormClosed writes for a
                    // maximized window.
                    if (formWidth == 1 && formHeight == 1)
                        WindowState = FormWindowState.Maximized;
                    else
                    {
                        // A stored 900×600, for example, sets those dimensions and then recentres
                        // the form, since changing the size moves it off centre.
                        Width  = formWidth;
                        Height = formHeight;
                        CenterToScreen();
                    }
                }
            }
            catch (Exception ex)
            {
                // A failure anywhere in loading is reported through the shared handler, and the
                // form stays open with whatever was loaded up to that point.
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE,
                                                   nameof(frmGestioneWatermark_Load));
            }
        }

        #endregion

        #region EVENTI

        /// <summary>
        /// Runs on every close, whether through Salva, Chiudi or the window frame, so the size is
        /// saved even when nothing else is.
        /// </summary>
        private void frmGestioneWatermark_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                //Salvo le dimensioni del form;
                _recent.SetRecent(ClsFramework.Login, "FORM_WATERMARK", Width,
                                  Height);
                // When maximized, the screen-sized Width and Height just saved are overwritten
                // with 1×1, so the next load maximizes instead of opening a normal window at
                // full-screen size.
                if (WindowState == FormWindowState.Maximized)
                {
                    _recent.SetRecent(ClsFramework.Login, "FORM_WATERMARK", 1, 1);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE,
                                                   nameof(frmGestioneWatermark_FormClosed));
            }
        }

        #region PAGE IMPOSTAZIONI

        /// <summary>
        /// Each time the Avanzato page is selected, the first-page checkbox is reset from the
        /// category, discarding any unsaved change made to it before switching away.
        /// </summary>
        private void pvSetting_SelectedPageChanged(object sender, EventArgs e)
        {
            // Gestione Delle Pagine Presenti
            RadPageView pageView = (RadPageView) sender;
            // Pages are matched by Name, not by reference.
            if (pageView.SelectedPage.Name == pvpAvanzate.Name)
            {
                chkPrimaPagPdf.Checked = _categoria.TestataCAT.FlWatermarkPaginaEmptyPdf;
            }
        }

        #endregion

        #region PAGE AVANZATE

        /// <summary>
        /// After a committed cell edit, updates the dependent cells of the same row.
        /// </summary>
        private void grdRecord_CellValidated(object sender, CellValidatedEventArgs e)
        {
            try
            {
                // Events without a column have nothing to react to.
                if (e.Column == null) return;
                // Reacts only when the usage cell is the current cell of the edited row and holds
                // a value.
                if (e.Column.FieldName == "cmbUtilizzo"
                    && e.Row != null
                    && e.Row.Cells["cmbUtilizzo"] != null
                    && e.Row.Cells["cmbUtilizzo"].IsCurrent
                    && e.Row.Cells["cmbUtilizzo"].Value != null)
                {
                    // The new-row placeholder gets a Progressivo one above the size of the bound
                    // list: with 3 entries in ParametriWatermark the proposal is 4.
                    if (e.Row is GridViewNewRowInfo)
                    {
                        e.Row.Cells["Progressivo"].Value = _categoria.ParametriWatermark.Count + 1;
                    }
                    else
                    {
                        // On existing rows, choosing a usage locks Progressivo against further
                        // edits.
                        e.Row.Cells["Progressivo"].ReadOnly = true;
                    }

                    // Usage COS keeps Valore and clears the field number and its type; any other
                    // usage clears Valore instead, so after this step a row holds either Valore or
                    // a field reference, not both.
                    if (e.Row.Cells["cmbUtilizzo"].Value.Equals("COS"))
                    {
                        e.Row.Cells["cmbNumCampo"].Value = null;
                        e.Row.Cells["txtTipo"].Value     = null;
                    }
                    else
                    {
                        e.Row.Cells["Valore"].Value = null;
                    }
                }

                // When a field number is chosen, its type is looked up and shown in txtTipo; a
                // failed lookup writes null.
                if (e.Column.FieldName == "cmbNumCampo"
                    && e.Row != null
                    && e.Row.Cells["cmbNumCampo"] != null
                    && e.Row.Cells["cmbNumCampo"].IsCurrent
                    && e.Row.Cells["cmbNumCampo"].Value != null)
                {
                    e.Row.Cells["txtTipo"].Value =
                        ValorizzaTipo(_categoria.TestataCAT.Codice, e.Row.Cells["cmbNumCampo"].Value);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE,
                                                   nameof(grdRecord_CellValidated));
            }
        }

        /// <summary>
        /// Clears error text left from an earlier validation so stale messages don't remain on the
        /// row.
        /// </summary>
        private void grdRecord_RowValidating(object sender, RowValidatingEventArgs e)
        {
            try
            {
                if (e.Row != null)
                {
                    e.Row.ErrorText = string.Empty;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE,
                                                   nameof(grdRecord_RowValidating));
            }
        }

        /// <summary>
        /// Blocks edits to cells that don't apply to the row's usage: Valore is editable only for
        /// COS, while cmbNumCampo and Lunghezza are editable only for other usages. A row with no
        /// usage chosen allows all three.
        /// </summary>
        private void grdRecord_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name == "Valore" && e.Row.Cells["cmbUtilizzo"].Value != null &&
                !e.Row.Cells["cmbUtilizzo"].Value.Equals("COS"))
                e.Cancel = true;

            if (e.Column.Name == "cmbNumCampo" && e.Row.Cells["cmbUtilizzo"].Value != null &&
                e.Row.Cells["cmbUtilizzo"].Value.Equals("COS"))
                e.Cancel = true;

            if (e.Column.Name == "Lunghezza" && e.Row.Cells["cmbUtilizzo"].Value != null &&
                e.Row.Cells["cmbUtilizzo"].Value.Equals("COS"))
                e.Cancel = true;
        }

        /// <summary>
        /// Escape while a row is current abandons the edit through the same path as the Ripristina
        /// button.
        /// </summary>
        private void grdRecord_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (grdRecord.CurrentRow != null &&
                e.KeyData == (Keys.Escape))
            {
                Cancel();
            }
        }

        /// <summary>
        /// Delete shows the confirmation and removes the row itself, so the grid's own removal is
        /// always cancelled afterwards to keep the row from being deleted twice or without
        /// confirmation.
        /// </summary>
        private void grdRecord_UserDeletingRow(object sender, GridViewRowCancelEventArgs e)
        {
            Delete();
            e.Cancel = true;
        }

        /// <summary>
        /// Defaults for a fresh row: Arial Black, a colour built from a fixed signed ARGB integer,
        /// page 0, position 0,0, all pages on and prompt off. ValorizzaClasseByInterfaccia uses the
        /// same flag defaults for empty cells.
        /// </summary>
        private void grdRecord_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
            e.Row.Cells["cmbFontWatermark"].Value      = "Arial Black";
            e.Row.Cells["cmbArgbFontWatermark"].Value  = Color.FromArgb(-1762704316);
            e.Row.Cells["Pagina"].Value                = 0;
            e.Row.Cells["Pos_X"].Value                 = 0;
            e.Row.Cells["Pos_Y"].Value                 = 0;
            e.Row.Cells["ckFlTuttePagine"].Value       = true;
            e.Row.Cells["ckFlPrompt"].Value            = false;
        }

        #endregion

        #region PAGE TOOLSTRIP

        /// <summary>
        /// The form closes only when Save returns true; on a validation failure it stays open with
        /// the user's edits intact.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (Save())
                {
                    Close();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, nameof(btnSalva_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Closes without saving; FormClosed still stores the window size.
        /// </summary>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Close();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, nameof(btnChiudi_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Commits any pending edit before moving to the new-row placeholder, so a half-edited cell
        /// is not left open.
        /// </summary>
        private void tlbNuovaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                GridViewEndEdit();
                GridViewAddNewRow();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,
                                                   nameof(tlbNuovaRiga_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Same action as pressing Escape in the grid.
        /// </summary>
        private void tlbRipristinaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Cancel();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,
                                                   nameof(tlbRipristinaRiga_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Same path as deleting a row from the grid, including the confirmation prompt.
        /// </summary>
        private void tlbEliminaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Delete();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE,
                                                   nameof(tlbEliminaRiga_Click));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #endregion

        #region METODI

        /// <summary>
        /// Called by the constructor after InitializeComponent. Each caption is fetched by key
        /// through the base form's GetMsg, replacing the fixed designer texts.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                //Settaggi Multi Lingua
                Text = base.GetMsg("E22ED00D-F4F9-48EA-B2E9-7240B266BFE1");
                pvpImpostazioni.Text       = base.GetMsg("BA3F04F3-8B93-4C9A-8EAC-6CB9C6901F13");
                pvpAvanzate.Text           = base.GetMsg("FE5E8060-DBF2-4D01-9B86-E2075B95D5A0");
                chkAbilitaWatermark.Text   = base.GetMsg("89F5C618-3D4A-4938-B096-1CB5C02BA61E");
                lblTestoWatermark.Text     = base.GetMsg("DD53C380-C4FD-4F34-9B07-47ECF1E95879");
                lblFontNome.Text           = base.GetMsg("BFE742FD-2E15-4411-AFE6-E05DA085D338");
                lblFontColore.Text         = base.GetMsg("695D6550-7711-4232-AFA6-92743BCCFD74");
                chkPrimaPagPdf.Text        = base.GetMsg("F65A8C2B-8408-4B07-AE61-384E204EA24E");

                // These grid-level settings override the designer's template values, which had
                // grouping and row deletion turned off.
                grdRecord.EnableGrouping = true;
                grdRecord.ShowGroupedColumns = true;
                grdRecord.AllowDeleteRow = true;
                // Grid handlers are attached here, not in the designer code, so they only exist
                // once this method has run.
                grdRecord.CellValidated += grdRecord_CellValidated;
                grdRecord.RowValidating += grdRecord_RowValidating;
                grdRecord.CellBeginEdit += grdRecord_CellBeginEdit;
                grdRecord.PreviewKeyDown += grdRecord_PreviewKeyDown;
                grdRecord.UserDeletingRow += grdRecord_UserDeletingRow;
                grdRecord.CellBeginEdit += grdRecord_CellBeginEdit;
                grdRecord.DefaultValuesNeeded += grdRecord_DefaultValuesNeeded;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE,
                                                   nameof(InitializeDesignComponent));
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Fills the Base page controls from TestataCAT.
        /// </summary>
        private void LoadTextCombo()
        {
            try
            {
                // The font list must be filled before SelectedValue is assigned, so the stored
                // font name has an item to match.
                EnumerateInstalledFonts(cbFontNome);
                chkAbilitaWatermark.Checked = _categoria.TestataCAT.AbilitaWatermark;
                txtTestoWatermark.Text      = _categoria.TestataCAT.TestoWatermark;
                cbFontNome.SelectedValue    = _categoria.TestataCAT.FontWatermark;
                // The colour is stored as an ARGB integer; Color.FromArgb turns it into a Color
                // here, and Save converts it back with ToArgb.
                txtFontColore.Value         = Color.FromArgb(_categoria.TestataCAT.ArgbFontWatermark);
                chkPrimaPagPdf.Checked = _categoria.TestataCAT.FlWatermarkPaginaEmptyPdf;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, nameof(LoadTextCombo));
            }
        }

        /// <summary>
        /// Binding must precede SetGridView, which hides, renames and reorders the columns
        /// SetDataSource creates.
        /// </summary>
        private void LoadGrid(RadGridView grv, List<ClsParametriWatermark> lParametriWatermark)
        {
            try
            {
                SetDataSource(grv, lParametriWatermark);
                SetGridView(grv);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, nameof(LoadGrid));
            }
        }

        /// <summary>
        /// Binds the list, then replaces several bound fields with editor columns whose values are
        /// copied from the bound cells row by row.
        /// </summary>
        private void SetDataSource(RadGridView grv, List<ClsParametriWatermark> lParametriWatermark)
        {
            try
            {
                grv.DataSource = null;
                grv.DataSource = lParametriWatermark;

                // The editor columns added below are removed by name first, so a repeated call
                // does not add them twice.
                grv.Columns.Remove("cmbUtilizzo");
                grv.Columns.Remove("cmbNumCampo");
                grv.Columns.Remove("txtTipo");
                grv.Columns.Remove("cmbFontWatermark");
                grv.Columns.Remove("cmbArgbFontWatermark");
                grv.Columns.Remove("ckFlTuttePagine");
                grv.Columns.Remove("ckFlPrompt");

                // Usage combo filled from GetValoriUtilizzo as key/value pairs: the Key is stored
                // in the cell and the Value is shown.
                GridViewComboBoxColumn cbUtilizzo = new GridViewComboBoxColumn();
                cbUtilizzo.FieldName = "cmbUtilizzo";
                grv.Columns.Add(cbUtilizzo);
                cbUtilizzo.DataSource = new BindingSource(ClsParametriWatermark.GetValoriUtilizzo(), null);
                cbUtilizzo.Width = 150;
                cbUtilizzo.DisplayMember = "Value";
                cbUtilizzo.ValueMember = "Key";


                // Field combo listing the category's CorpoCAT entries, showing Descrizione and
                // storing NumCampo.
                GridViewComboBoxColumn cbNumCampo = new GridViewComboBoxColumn();
                cbNumCampo.FieldName = "cmbNumCampo";
                grv.Columns.Add(cbNumCampo);
                cbNumCampo.DataSource = _categoria.CorpoCAT;
                cbNumCampo.Width = 150;
                cbNumCampo.DisplayMember = "Descrizione";
                cbNumCampo.ValueMember = "NumCampo";
                // Holds the looked-up field type; SetGridView hides it.
                GridViewTextBoxColumn txtTipo = new GridViewTextBoxColumn();
                txtTipo.FieldName = "txtTipo";
                grv.Columns.Add(txtTipo);


                // Font combo whose dictionary uses the family name as both key and shown value.
                GridViewComboBoxColumn cbFontWatermark = new GridViewComboBoxColumn();
                cbFontWatermark.FieldName = "cmbFontWatermark";
                grv.Columns.Add(cbFontWatermark);
                EnumerateInstalledFonts(cbFontWatermark);
                cbFontWatermark.Width = 150;
                cbFontWatermark.DisplayMember = "Value";
                cbFontWatermark.ValueMember = "Key";


                // Colour column holding Color values, while the bound ArgbFontWatermark column
                // keeps the integer.
                GridViewColorColumn cbArgbFontWatermark = new GridViewColorColumn();
                cbArgbFontWatermark.FieldName = "cmbArgbFontWatermark";
                grv.Columns.Add(cbArgbFontWatermark);
                cbArgbFontWatermark.Width = 200;

                GridViewCheckBoxColumn _ckFlTuttePagine = new GridViewCheckBoxColumn();
                _ckFlTuttePagine.FieldName = "ckFlTuttePagine";
                _ckFlTuttePagine.Width = 150;
                grv.Columns.Add(_ckFlTuttePagine);


                GridViewCheckBoxColumn _ckFlPrompt = new GridViewCheckBoxColumn();
                _ckFlPrompt.FieldName = "ckFlPrompt";
                _ckFlPrompt.Width = 150;
                grv.Columns.Add(_ckFlPrompt);

                //Set the values in the combobox
                for (int i = 0; i < grv.Rows.Count; i++)
                {
                    // The editor columns start empty, so each row's bound values are copied into
                    // them; ValorizzaClasseByInterfaccia later reads these fields only from the
                    // editor columns.
                    grv.Rows[i].Cells["cmbUtilizzo"].Value    = grv.Rows[i].Cells["Utilizzo"].Value;
                    grv.Rows[i].Cells["cmbNumCampo"].Value    = grv.Rows[i].Cells["NumCampo"].Value;
                    grv.Rows[i].Cells["txtTipo"].Value        = ValorizzaTipo(_categoria.TestataCAT.Codice,
                                                                              grv.Rows[i].Cells["NumCampo"].Value);
                    grv.Rows[i].Cells["cmbFontWatermark"].Value = grv.Rows[i].Cells["FontWatermark"].Value;
                    // The stored integer becomes a Color: for example, -16777216 gives opaque
                    // black.
                    grv.Rows[i].Cells["cmbArgbFontWatermark"].Value =
                        Color.FromArgb(Convert.ToInt32(grv.Rows[i].Cells["ArgbFontWatermark"].Value));
                    grv.Rows[i].Cells["ckFlTuttePagine"].Value = grv.Rows[i].Cells["FlTuttePagine"].Value;
                    grv.Rows[i].Cells["ckFlPrompt"].Value      = grv.Rows[i].Cells["FlPrompt"].Value;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE,
                                                   nameof(SetDataSource));
            }
        }

        /// <summary>
        /// Hides the bound columns mirrored by editor columns along with internal fields, sets
        /// headers and fixes the column order.
        /// </summary>
        private void SetGridView(RadGridView grv)
        {
            try
            {
                grv.Columns["CodCategoria"].IsVisible           = false;
                grv.Columns["Utilizzo"].IsVisible               = false;
                grv.Columns["NumCampo"].IsVisible               = false;
                grv.Columns["txtTipo"].IsVisible                = false;
                grv.Columns["FontWatermark"].IsVisible          = false;
                grv.Columns["ArgbFontWatermark"].IsVisible      = false;
                grv.Columns["FlTuttePagine"].IsVisible          = false;
                grv.Columns["FlPrompt"].IsVisible               = false;
                grv.Columns["IsNew"].IsVisible                  = false;
                grv.Columns["IsAvanzato"].IsVisible             = false;

                grv.Columns["cmbUtilizzo"].HeaderText = "Utilizzo";
                grv.Columns["cmbNumCampo"].HeaderText = "Campo Categoria";
                grv.Columns["cmbFontWatermark"].HeaderText      = "Font";
                grv.Columns["cmbArgbFontWatermark"].HeaderText  = "Colore";
                grv.Columns["Pos_X"].HeaderText                 = "Pos X";
                grv.Columns["Pos_Y"].HeaderText                 = "Pos Y";
                grv.Columns["ckFlTuttePagine"].HeaderText       = "Tutte le Pagine";
                grv.Columns["ckFlPrompt"].HeaderText            = "Prompt Finestra";
                
                // Moves run in ascending target order, placing usage, Valore, field, length and
                // Progressivo ahead of font, colour, page, position and flag columns; index 0 is
                // never a target.
                grv.Columns.Move(grv.Columns["cmbUtilizzo"].Index, 1);
                grv.Columns.Move(grv.Columns["Valore"].Index, 2);
                grv.Columns.Move(grv.Columns["cmbNumCampo"].Index, 3);
                grv.Columns.Move(grv.Columns["Lunghezza"].Index, 4);
                grv.Columns.Move(grv.Columns["Progressivo"].Index, 5);
                grv.Columns.Move(grv.Columns["cmbFontWatermark"].Index, 6);
                grv.Columns.Move(grv.Columns["cmbArgbFontWatermark"].Index, 7);
                grv.Columns.Move(grv.Columns["Pagina"].Index, 8);
                grv.Columns.Move(grv.Columns["Pos_X"].Index, 9);
                grv.Columns.Move(grv.Columns["Pos_Y"].Index, 10);
                grv.Columns.Move(grv.Columns["ckFlTuttePagine"].Index, 11);
                grv.Columns.Move(grv.Columns["ckFlPrompt"].Index, 12);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, nameof(SetGridView));
            }
        }

        /// <summary>
        /// Rebuilds the parameter list from the grid rows. Valid rows are returned and every error
        /// is appended to msgErrore, so an empty message means success; an exception returns null
        /// with the exception's message.
        /// </summary>
        private List<ClsParametriWatermark> ValorizzaClasseByInterfaccia(out string msgErrore)
        {
            try
            {
                msgErrore = "";
                var lParametriWatermark = new List<ClsParametriWatermark>();
                int    conv;
                string msg;
                foreach (GridViewRowInfo gvRowInfo in grdRecord.Rows)
                {
                    using (ClsParametriWatermark parWatermark = new ClsParametriWatermark())
                    {
                        // Every parameter is stamped with the current category's code, whatever
                        // the bound CodCategoria cell held.
                        parWatermark.CodCategoria = _categoria.TestataCAT.Codice;
                        // A missing Progressivo becomes 0.
                        if (gvRowInfo.Cells["Progressivo"].Value != null)
                        {
                            parWatermark.Progressivo = Convert.ToInt32(gvRowInfo.Cells["Progressivo"].Value);
                        }
                        else
                            parWatermark.Progressivo = 0;

                        if (gvRowInfo.Cells["Valore"].Value != null)
                            parWatermark.Valore = gvRowInfo.Cells["Valore"].Value.ToString();
                        else
                            parWatermark.Valore = "";

                        // Lunghezza defaults to the length of Valore: Valore "BOZZA" with an empty
                        // Lunghezza cell gives 5. A non-numeric entry such as "abc" makes TryParse
                        // fail and set 0.
                        conv = parWatermark.Valore.Length;
                        if (gvRowInfo.Cells["Lunghezza"].Value != null)
                            int.TryParse(gvRowInfo.Cells["Lunghezza"].Value.ToString(), out conv);
                        parWatermark.Lunghezza = conv;

                        if (gvRowInfo.Cells["cmbUtilizzo"].Value != null)
                            parWatermark.Utilizzo = gvRowInfo.Cells["cmbUtilizzo"].Value.ToString();
                        else
                            parWatermark.Utilizzo = "";

                        // Reset so an empty field cell gives 0 rather than the length left over
                        // from above.
                        conv = 0;
                        if (gvRowInfo.Cells["cmbNumCampo"].Value != null)
                            int.TryParse(gvRowInfo.Cells["cmbNumCampo"].Value.ToString(), out conv);
                        parWatermark.NumCampo = conv;

                        // Font and colour are set only when present; otherwise they keep whatever
                        // the new parameter object starts with.
                        if (gvRowInfo.Cells["cmbFontWatermark"].Value != null)
                            parWatermark.FontWatermark = gvRowInfo.Cells["cmbFontWatermark"].Value.ToString();

                        if (gvRowInfo.Cells["cmbArgbFontWatermark"].Value != null)
                            parWatermark.ArgbFontWatermark = ((Color) gvRowInfo.Cells["cmbArgbFontWatermark"].Value).ToArgb();

                        if (gvRowInfo.Cells["Pagina"].Value != null)
                            parWatermark.Pagina = Convert.ToInt32(gvRowInfo.Cells["Pagina"].Value);
                        else
                            parWatermark.Pagina = 0;

                        if (gvRowInfo.Cells["Pos_X"].Value != null)
                            parWatermark.Pos_X = Convert.ToInt32(gvRowInfo.Cells["Pos_X"].Value);
                        else
                            parWatermark.Pos_X = 0;

                        if (gvRowInfo.Cells["Pos_Y"].Value != null)
                            parWatermark.Pos_Y = Convert.ToInt32(gvRowInfo.Cells["Pos_Y"].Value);
                        else
                            parWatermark.Pos_Y = 0;


                        // Empty flag cells default to all pages on and prompt off, matching
                        // DefaultValuesNeeded.
                        if (gvRowInfo.Cells["ckFlTuttePagine"].Value != null)
                            parWatermark.FlTuttePagine = Convert.ToBoolean(gvRowInfo.Cells["ckFlTuttePagine"].Value);
                        else
                            parWatermark.FlTuttePagine = true;

                        if (gvRowInfo.Cells["ckFlPrompt"].Value != null)
                            parWatermark.FlPrompt = Convert.ToBoolean(gvRowInfo.Cells["ckFlPrompt"].Value);
                        else
                            parWatermark.FlPrompt = false;

                        // Invalid rows are left out of the list; their message is appended with
                        // the row's Progressivo, one line per row.
                        if (parWatermark.ValidaParametriWatermark(_categoria.CorpoCAT, out msg))
                        {
                            lParametriWatermark.Add(parWatermark);
                        }
                        else
                        {
                            msgErrore = msgErrore + Environment.NewLine + " Progressivo = " +
                                        parWatermark.Progressivo + ". Err: " + msg;
                        }
                    }
                }

                // Checks every pair and returns at the first duplicate, so only one is reported:
                // with Progressivo 2, 5, 2 the pair at indexes 0 and 2 adds "Progressivo=2
                // duplicato."
                for (int i = 0; i < lParametriWatermark.Count; i++)
                {
                    for (int j = 0; j < lParametriWatermark.Count; j++)
                    {
                        if (i != j && lParametriWatermark[i].Progressivo == lParametriWatermark[j].Progressivo)
                        {
                            msgErrore = msgErrore + Environment.NewLine + " Progressivo=" +
                                        lParametriWatermark[j].Progressivo + " duplicato.";
                            return lParametriWatermark;
                        }
                    }
                }

                return lParametriWatermark;
            }
            catch (Exception ex)
            {
                // A non-empty message makes Save stop and show it.
                msgErrore = ex.Message;
                return null;
            }
        }

        /// <summary>
        /// Returns the type of one category field, looked up by category code and field number. It
        /// returns null when either argument is missing, no field matches, or the lookup throws.
        /// </summary>
        private string ValorizzaTipo(int? codCategoria, object numCampo)
        {
            try
            {
                if (codCategoria.HasValue && numCampo != null)
                {
                    int            numCamp = Convert.ToInt32(numCampo);
                    CorpoCategoria cC      = CorpoCategoria.GetByPk(codCategoria.Value, numCamp);
                    if (cC != null)
                        return cC.Tipo;
                }

                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE,
                                                   nameof(ValorizzaTipo));
                return null;
            }
        }

        #region METODI DI SUPPORTO

        //LIST OF THE FONTS IN DATASOURCE. 

        private void EnumerateInstalledFonts(GridViewComboBoxColumn cbFontName)
        {
            // Families without a Regular style are skipped.
            Dictionary<string, string> listaValoriFonts = new Dictionary<string, string>();
            // The data source is cleared before the new dictionary is assigned.
            cbFontName.DataSource = null;
            FontFamily[] fontFamily = _ifc.Families;
            for (int i = 0; i < _ifc.Families.Length; i++)
            {
                if (_ifc.Families[i].IsStyleAvailable(FontStyle.Regular))
                {
                    listaValoriFonts.Add(_ifc.Families[i].Name, _ifc.Families[i].Name);
                }
            }

            cbFontName.DataSource = listaValoriFonts;
        }

        //LIST OF THE FONTS IN RADDROPDOWNLIST

        private void EnumerateInstalledFonts(VELTADEX_RadDropDownList dropDownList)
        {
            // Clearing first keeps a repeated call from listing every font twice.
            dropDownList.Items.Clear();
            FontFamily[] fontFamily = _ifc.Families;
            for (int i = 0; i < _ifc.Families.Length; i++)
            {
                if (_ifc.Families[i].IsStyleAvailable(FontStyle.Regular))
                {
                    dropDownList.Items.Add(new RadListDataItem(_ifc.Families[i].Name, _ifc.Families[i].Name));
                }
            }
        }

        /// <summary>
        /// Cancels the open cell edit, clears the row's error text and, if the placeholder is
        /// current, drops the row being added.
        /// </summary>
        private void GridViewCancelEdit()
        {
            grdRecord.CancelEdit();
            if (grdRecord.CurrentRow != null) grdRecord.CurrentRow.ErrorText = string.Empty;
            // Only the placeholder is discarded; values already committed to existing rows stay as
            // they are.
            if (grdRecord.MasterView.TableAddNewRow.IsCurrent)
                grdRecord.MasterView.TableAddNewRow.CancelAddNewRow();
        }

        private void GridViewEndEdit()
        {
            // Validate pushes the focused control's pending value before the grid closes its
            // editor.
            Validate();
            grdRecord.EndEdit();
        }

        private void GridViewAddNewRow()
        {
            // Makes the placeholder current and opens cell 1, which SetGridView put the usage
            // column at.
            grdRecord.CurrentRow = grdRecord.MasterView.TableAddNewRow;
            grdRecord.CurrentRow.Cells[1].BeginEdit();
        }

        #endregion

        /// <summary>
        /// Commits edits, checks the header fields, writes them to TestataCAT, then rebuilds
        /// ParametriWatermark from the grid; it returns true only when every check passes.
        /// </summary>
        private bool Save()
        {
            // Committing first makes sure the last typed value is included.
            GridViewEndEdit();
            // Empty text or font stops Save before anything is written to the category.
            if (string.IsNullOrEmpty(txtTestoWatermark.Text))
            {
                Utility.ClsException.GestException(Utility.enumErrore.WatermarkStringaNonValida, Utility.enumErrorType.ERRORE);
                return false;
            }

            if (string.IsNullOrEmpty(cbFontNome.SelectedValue?.ToString()))
            {
                Utility.ClsException.GestException(Utility.enumErrore.WatermarkStirngaFontNonValida, Utility.enumErrorType.ERRORE);
                return false;
            }
            // These writes happen before the grid is checked, so they remain on the category even
            // when Save later returns false.
            _categoria.TestataCAT.AbilitaWatermark = chkAbilitaWatermark.Checked;
            _categoria.TestataCAT.TestoWatermark   = txtTestoWatermark.Text;
            _categoria.TestataCAT.FontWatermark    = cbFontNome.SelectedValue.ToString();
            _categoria.TestataCAT.ArgbFontWatermark = txtFontColore.Value.ToArgb();
            _categoria.TestataCAT.FlWatermarkPaginaEmptyPdf = chkPrimaPagPdf.Checked;
            string msgErrore;
            // ParametriWatermark is replaced whatever the outcome: on errors it holds only the
            // rows that passed validation, or null if building them threw.
            _categoria.ParametriWatermark = ValorizzaClasseByInterfaccia(out msgErrore);
            if (!string.IsNullOrEmpty(msgErrore))
            {
                Utility.ClsException.GestException(msgErrore, Utility.enumErrorType.ERRORE, nameof(Save));
                return false;
            }

            return true;
        }

        private void Delete()
        {
            // Deletes only when a row is current and the user confirms with OK.
            if (grdRecord.CurrentRow != null &&
                ClsMessaggioCustom.showOptionOKCancel(Utility.enumErrore.EliminareRiga) == Utility.DialogResultBF.OK)
            {
                grdRecord.CurrentRow.Delete();
            }
        }

        private void Cancel()
        {
            GridViewCancelEdit();
        }

        #region METODI DI SUPPORTO WATERMARK

        /// <summary>
        /// Parses "A,R,G,B" into four integers: "128,0,0,255" gives A 128, R 0, G 0, B 255. Any
        /// other part count keeps the defaults 60, 255, 0, 0, and a part that fails conversion
        /// leaves the earlier parts already assigned.
        /// </summary>
        private void GetArgbFromString(string argbFontWatermark, out int A, out int R, out int G, out int B)
        {
            A = 60;
            R = 255;
            G = 0;
            B = 0;
            try
            {
                string[] splitArgb = argbFontWatermark.Split(',');
                if (splitArgb.Length == 4)
                {
                    A = Convert.ToInt32(splitArgb[0]);
                    R = Convert.ToInt32(splitArgb[1]);
                    G = Convert.ToInt32(splitArgb[2]);
                    B = Convert.ToInt32(splitArgb[3]);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE,
                                                   nameof(GetArgbFromString));
            }
        }

        /// <summary>
        /// Inverse of GetArgbFromString: 128, 0, 0, 255 gives "128,0,0,255".
        /// </summary>
        private string SetArgbFromValue(int A, int R, int G, int B)
        {
            try
            {
                return string.Join(",", A, R, G, B);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE,
                                                   nameof(SetArgbFromValue));
            }

            return null;
        }

        #endregion

        #endregion
    }
}

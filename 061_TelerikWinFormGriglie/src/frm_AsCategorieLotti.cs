/*
 * A WinForms window that maps the fields of a lot category onto the fields of a document type,
 * shows that mapping in a Telerik grid and saves it. Picking a category runs CaricaCategoria,
 * which reads the category's stored document type and grouping class, loads its mapping rows into
 * collCategorieCampi and the type's fields into collTipiDocumento_Campi. LoadGrid then binds both
 * collections to the grid. Changing the document type may first ask for confirmation, then reloads
 * the type's fields and clears every mapping row, while choosing a field in a row copies that
 * field's length, type and progressive flags into the row. Two flags, bCaricaAutomaticaCategorie
 * and bAbilitaChk, silence the selection and checkbox handlers whenever the code itself changes
 * those controls.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// GetMsg is not declared here, so it comes from the VELTADEX_RadForm base chain; every caption
    /// set after InitializeComponent is looked up through it by key.
    /// </summary>
    public class frm_AsCategorieLotti : VELTADEX_RadForm
    {
        #region " Dichiarazioni "

        private IContainer components;
        private RadLabel lblCodice;
        private RadDropDownList ddlClasseRaggruppamento;
        private RadLabel radLabel2;
        private RadDropDownList ddlTipologiaDocumento;
        private RadLabel radLabel1;
        private RadDropDownList ddlCategoria;
        private VELTADEX_RadGridView grd;
        private VELTADEX_RadMenuItem rdmnuSalva;
        private VELTADEX_RadMenuItem rdmnuRipristinaRiga;
        private VELTADEX_RadMenuItem rdmnuChiudi;
        private RadMenu radMenu;
        private RadCheckBox chkCampiObbligatori;
        private RadCheckBox chkCampiSistema;
        private RadPanel radPanel1;
        /// <summary>
        /// Reads and writes the window size per login under the key "FORM_ASSOCIAZIONE_CATEGORIE",
        /// at load and at close.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// While false, CaricaCategoria, LoadTipoDocumento and LoadTipologieDocumento return at
        /// once, so filling or setting the dropdowns from code does not reload data, ask questions
        /// or wipe the mappings.
        /// </summary>
        private bool bCaricaAutomaticaCategorie = true;
        /// <summary>
        /// Cleared only while CaricaCategoria ticks chkCampiSistema from code; this stops the
        /// toggle handler from calling CaricaCategoria again.
        /// </summary>
        private bool bAbilitaChk = true;
        /// <summary>
        /// Mapping rows for the current category; the grid binds to this collection and Salva
        /// writes it back, so edits made in the grid are what get saved.
        /// </summary>
        ClsAsCategorieDocumentiCorpo_Collection collCategorieCampi = new ClsAsCategorieDocumentiCorpo_Collection();
        /// <summary>
        /// Fields of the current document type; it feeds the TipiDocumento_CodCampo combo column
        /// and is searched by editingComboBox_ValueChanged.
        /// </summary>
        CorpoTipoDocumento_Collection collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();

        #endregion

        #region " Costruttore "

        public frm_AsCategorieLotti()
        {
            try
            {
                // InitializeComponent must run first because InitializeDesignComponent writes
                // captions onto the controls it creates.
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        #endregion

        #region " Metodi "


        private void frm_AsCategorieLotti_Load(object sender, EventArgs e)
        {
            try
            {
                // Binding the three dropdowns fires their selection events; with the flag off
                // those events do nothing, and the current category is loaded once, explicitly,
                // below.
                bCaricaAutomaticaCategorie = false;
                CaricaCategorie();
                CaricaClasseRaggruppamento();
                CaricaTipologiaDocumenti();
                bCaricaAutomaticaCategorie = true;

                // After binding, ddlCategoria may already show its first item; that category is
                // loaded here because the handlers were muted while it was selected.
                if (ddlCategoria.SelectedValue != null)
                {
                    int iCodCategoria = 0;
                    if (int.TryParse(ddlCategoria.SelectedValue.ToString(), out iCodCategoria))
                    {
                        CaricaCategoria(iCodCategoria);
                    }
                }

                int iHeight, iWidth;
                // The stored size is applied only when GetRecent finds an entry; otherwise the
                // designer size of 692 by 367 is kept.
                if (rec.GetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_ASSOCIAZIONE_CATEGORIE", out iWidth, out iHeight))
                {
                    Width = iWidth;
                    Height = iHeight;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_AsCategorieLotti_Load");
            }

        }

        private void frm_AsCategorieLotti_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Stores the final size under the same login and key that the Load handler reads.
                rec.SetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_ASSOCIAZIONE_CATEGORIE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_AsCategorieLotti_FormClosed");

            }
        }

        /// <summary>
        /// Imposta le proprietà dei controlli della form.
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor covers the caption lookups and is reset in finally, even when a
            // lookup throws.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //******************** Modifico le proprietà dei controlli ***********************************

                this.Text = GetMsg("484CCF9E-D97A-468B-8876-2E85400D0808");

                // Each caption comes from GetMsg by key and replaces the designer text.
                chkCampiObbligatori.Text = GetMsg("2428C506-CBDF-4F5A-98D3-B1BB6AA74DFC");
                chkCampiSistema.Text = GetMsg("44C0A727-F074-46D7-A57F-46B3AF016A8C");
                lblCodice.Text = GetMsg("02D7CD3D-DC80-445A-82EF-E3218F934E22");
                radLabel1.Text = GetMsg("7C175B6B-9694-4850-B2D6-F0F16B3550D0");
                radLabel2.Text = GetMsg("6A73E4F6-3110-44E4-A201-70B1C876307C");
                rdmnuRipristinaRiga.Text = GetMsg("C4971978-9AA5-4B09-B943-C0ADA084D3CE");
                rdmnuChiudi.Text = GetMsg("F5DEC66C-9F5C-4F2D-8C31-479060059805");
                rdmnuSalva.Text = GetMsg("E6FE094C-99F1-4B96-A96D-6DB48517891E");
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
        /// Carica i dati dal DB.
        /// </summary>
        private void BtnRipristina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                int iCodCategoria;
                // Re-reads the selected category from the database, discarding unsaved edits in
                // the grid and the header choices.
                if (int.TryParse(ddlCategoria.SelectedValue.ToString(), out iCodCategoria))
                {
                    CaricaCategoria(iCodCategoria);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "BtnRipristina_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Salva i dati nel DB.
        /// </summary>
        private void BtnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // After a successful save the category is reloaded, so the grid shows what was
                // stored, including any values the save filled in.
                if (Salva())
                {
                    ClsException.GestException(enumErrore.UPDATE_SUCCESS, enumErrorType.INFORMAZIONE);

                    int iCodCategoria;
                    if (int.TryParse(ddlCategoria.SelectedValue.ToString(), out iCodCategoria))
                    {
                        CaricaCategoria(iCodCategoria);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "BtnSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region " Metodi "

        private bool Salva()
        {
            try
            {
                // Commits a cell that is still being edited; without it the last typed value would
                // not be in collCategorieCampi when it is saved.
                grd.EndEdit();
                int iCodCategoria;
                // A failed parse is ignored and leaves 0 as the category code.
                int.TryParse(ddlCategoria.SelectedValue.ToString(), out iCodCategoria);

                // With no grouping class selected, the empty string is passed on to the save.
                string sCodClasseRaggruppamento = string.Empty;
                if (ddlClasseRaggruppamento.SelectedValue != null)
                {
                    sCodClasseRaggruppamento = ddlClasseRaggruppamento.SelectedValue.ToString();
                }

                int iCodTipologiaDocumento;
                // A blank document type fails the parse and passes 0.
                int.TryParse(ddlTipologiaDocumento.SelectedValue.ToString(), out iCodTipologiaDocumento);

                string sError = string.Empty;

                ClsAsCategorieDocumentiCorpo clsRepertCampi = new ClsAsCategorieDocumentiCorpo(this);
                // The error text returned through sError is not shown; only the boolean result
                // reaches BtnSalva_Click.
                return clsRepertCampi.Salva(collCategorieCampi, iCodCategoria, iCodTipologiaDocumento, sCodClasseRaggruppamento, chkCampiObbligatori.Checked, out sError);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Salva");
                return false;
            }
        }

        #endregion

        private void btnEsci_Click(object sender, EventArgs e)
        {

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Closing raises FormClosed, which stores the window size.
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnEsci_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void chkCampiSistema_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            // When false, the toggle was made by CaricaCategoria itself and is ignored.
            if (bAbilitaChk)
            {
                Cursor.Current = Cursors.WaitCursor;

                try
                {
                    int iCodCategoria;
                    // Reloading with the new checkbox state fetches the mapping rows again, with
                    // the checkbox value passed to GetByCodiceCategoria.
                    if (int.TryParse(ddlCategoria.SelectedValue.ToString(), out iCodCategoria))
                    {
                        CaricaCategoria(iCodCategoria);
                    }

                    // This rebinds the grid even when CaricaCategoria returned early because
                    // bCaricaAutomaticaCategorie was off.
                    LoadGrid();
                }
                catch (Exception ex)
                {
                    ClsException.GestException(ex, enumErrorType.ERRORE, "chkCampiSistema_ToggleStateChanged");
                }
                finally
                {
                    Cursor.Current = Cursors.Default;
                }
            }

        }

        private void CaricaCategorie()
        {
            try
            {
                // Display and value members are set before DataSource, so the bound items use
                // Descrizione as text and Codice as SelectedValue.
                ddlCategoria.DisplayMember = "Descrizione";
                ddlCategoria.ValueMember = "Codice";
                ddlCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CaricaCategorie");
            }
        }

        private void CaricaClasseRaggruppamento()
        {
            try
            {
                ddlClasseRaggruppamento.DisplayMember = "Descrizione";
                ddlClasseRaggruppamento.ValueMember = "Codice";
                ddlClasseRaggruppamento.DataSource = ClsClassiRaggruppamento.GetAllCollection();

                // The empty item is the one CaricaCategoria selects by setting SelectedValue to
                // string.Empty when a category has no class.
                ddlClasseRaggruppamento.Items.Add(new RadListDataItem("", ""));
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CaricaClasseRaggruppamento");
            }
        }

        private void CaricaTipologiaDocumenti()
        {
            try
            {
                // The flag is saved and restored rather than forced to true, so a caller that had
                // it off (the Load handler) keeps it off.
                bool bVal = bCaricaAutomaticaCategorie;
                bCaricaAutomaticaCategorie = false;

                ddlTipologiaDocumento.DisplayMember = "Descrizione";
                ddlTipologiaDocumento.ValueMember = "Codice";
                ddlTipologiaDocumento.DataSource = TestaTipoDocumento.GetAllCollection();

                // The empty item lets the type be left unset; LoadTipoDocumento skips its check
                // when the target item has no bound object.
                ddlTipologiaDocumento.Items.Add(new RadListDataItem("", ""));

                bCaricaAutomaticaCategorie = bVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CaricaTipologiaDocumenti");
            }
        }

        private void grd_CellEditorInitialized(object sender, GridViewCellEventArgs e)
        {
            try
            {
                // Only the document-field column gets the handler that copies field properties
                // into the row.
                if (e.Column.Name == "TipiDocumento_CodCampo")
                {
                    ((RadDropDownListEditor)((GridViewEditManager)sender).ActiveEditor).ValueChanged += new EventHandler(editingComboBox_ValueChanged);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grd_CellEditorInitialized");
            }
        }

        private void editingComboBox_ValueChanged(object sender, EventArgs e)
        {
            try
            {
                // Dependent cells are cleared first, so a choice with no matching field leaves the
                // row blank, not showing the previous field's data.
                grd.CurrentRow.Cells["Lunghezza"].Value = null;
                grd.CurrentRow.Cells["ProgressivoNumerico"].Value = false;
                grd.CurrentRow.Cells["ProgressivoDataDa"].Value = false;
                grd.CurrentRow.Cells["ProgressivoDataA"].Value = false;
                grd.CurrentRow.Cells["Tipo"].Value = "";

                // Convert.ToInt32 turns a null value into 0, which skips the lookup below.
                int iCaricaCorpoSelez = Convert.ToInt32(((Telerik.WinControls.UI.RadDropDownListEditor)sender).Value);

                // The selected CodCampo is looked up by value in collTipiDocumento_Campi.
                CorpoTipoDocumento campo = iCaricaCorpoSelez > 0 ? collTipiDocumento_Campi.Find(c => c.CodCampo == iCaricaCorpoSelez) : null;

                // Example: choosing the field with CodCampo 7 finds that entry and copies its
                // Lunghezza, Tipo and three progressive flags into the current row; choosing the
                // blank entry leaves them cleared.
                if (campo != null)
                {
                    grd.CurrentRow.Cells["Lunghezza"].Value = campo.Lunghezza;
                    grd.CurrentRow.Cells["ProgressivoNumerico"].Value = campo.ProgressivoNumerico;
                    grd.CurrentRow.Cells["ProgressivoDataDa"].Value = campo.ProgressivoDataDa;
                    grd.CurrentRow.Cells["ProgressivoDataA"].Value = campo.ProgressivoDataA;
                    grd.CurrentRow.Cells["Tipo"].Value = campo.Tipo;
                }


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "editingComboBox_ValueChanged");
            }
        }

        private void CaricaCategoria(int codCategoria)
        {
            // The checkbox is re-enabled before any other step, and stays enabled even when the
            // early return below is taken.
            chkCampiSistema.Enabled = true;

            try
            {
                // Starts from the user's choice; it is forced to true further down for associated
                // categories.
                bool val = chkCampiSistema.Checked;

                // Muted while another routine is setting the dropdowns from code.
                if (!bCaricaAutomaticaCategorie)
                    return;



                // May return null for a category with no saved settings; the header dropdowns are
                // then left cleared and the type field list is empty.
                ClsCategorieAs categoria = ClsCategorieAs.GetByCodCategoria(codCategoria);


                // Clearing first keeps the previous category's class and type from showing when
                // this one has none.
                if (ddlClasseRaggruppamento != null)
                    ddlClasseRaggruppamento.SelectedValue = string.Empty;

                if (ddlClasseRaggruppamento != null)
                    ddlClasseRaggruppamento.SelectedText = string.Empty;

                if (ddlTipologiaDocumento != null)
                    ddlTipologiaDocumento.SelectedText = string.Empty;

                if (ddlTipologiaDocumento != null)
                    ddlTipologiaDocumento.Text = string.Empty;

                if (categoria != null)
                {
                    // The type dropdown is set with the flag off so LoadTipologieDocumento does
                    // not treat the change as a user choice and reset every mapping row.
                    bCaricaAutomaticaCategorie = false;

                    if (ddlClasseRaggruppamento != null)
                        ddlClasseRaggruppamento.SelectedValue = categoria.CodClasseRaggruppamento;

                    if (ddlTipologiaDocumento != null)
                        ddlTipologiaDocumento.SelectedValue = categoria.CodTipoDocumento;

                    bCaricaAutomaticaCategorie = true;

                    // For an associated category the system fields are always shown: the box is
                    // ticked with bAbilitaChk off to avoid a reload loop, then locked.
                    if (ClsCategorieAs.ChekCodCategoriaAssociata(codCategoria))
                    {
                                                if (!chkCampiSistema.Checked)
                        {
                            bAbilitaChk = false;
                            chkCampiSistema.Checked = true;
                            bAbilitaChk = true;
                        }

                        chkCampiSistema.Enabled = false;
                        val = true;
                    }
                }

                // Example: box unchecked and category not associated gives val false; an
                // associated category gives true whatever the user chose.
                collCategorieCampi = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(codCategoria, val);
                // Without stored settings there is no document type, so an empty field list is
                // used.
                if (categoria != null)
                    collTipiDocumento_Campi = CorpoTipoDocumento.GetByCodTipoDocumento(categoria.CodTipoDocumento);
                else
                    collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();

                LoadGrid();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CaricaCategoria");
            }
        }


        public void LoadGrid()
        {
            try
            {
                // Column captions and layout are applied before the data is bound.
                SetPreferences();
                BindToCustomObjects();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadGrid");
            }
        }

        private void SetPreferences()
        {
            try
            {
                this.grd.Columns["ProgressivoNumerico"].HeaderText = "Prog. Numerico";
                this.grd.Columns["ProgressivoDataDa"].HeaderText = "Prog. Data da";
                this.grd.Columns["ProgressivoDataA"].HeaderText = "Prog. Data a";
                this.grd.Columns["ChiavePrimaria"].HeaderText = "Chiave primaria";
                this.grd.Columns["DescrizioneTabellaBase"].HeaderText = "Descr. Tabella base";

                // Replaces the designer's Fill mode so BestFitColumns at the end of binding can
                // size each column to its content.
                this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.None;

                this.grd.ShowGroupPanel = false;
                this.grd.MasterTemplate.EnableGrouping = false;

                this.grd.EnableHotTracking = true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetPreferences");
            }
        }

        private void BindToCustomObjects()
        {
            try
            {
                // An open editor is closed before the data sources are swapped.
                if (grd.IsInEditMode)
                {
                    grd.EndEdit();
                }

                // The list of types comes from Tipo.GetTipoGenericForAS and supplies the combo
                // values of both type columns.
                List<Lanveren.BusinessObject.Utilities.Utility.Tipo> listTipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericForAS();
                ((GridViewComboBoxColumn)grd.Columns["CategoriaTipo"]).DataSource = listTipo;
                // The blank Tipo matches the empty string that editingComboBox_ValueChanged writes
                // into the Tipo cell.
                listTipo.Add(new Lanveren.BusinessObject.Utilities.Utility.Tipo("", ""));

                ((GridViewComboBoxColumn)grd.Columns["Tipo"]).DataSource = listTipo;

                // Display and value members are set each time so the combo shows Descrizione and
                // stores CodCampo.
                GridViewComboBoxColumn colTipiDocumento_CodCampo = (GridViewComboBoxColumn)grd.Columns["TipiDocumento_CodCampo"];

                colTipiDocumento_CodCampo.DisplayMember = "Descrizione";
                colTipiDocumento_CodCampo.ValueMember = "CodCampo";

                if (collTipiDocumento_Campi == null)
                {
                    collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();
                }

                // A blank CorpoTipoDocumento is appended so a row can be left with no document
                // field chosen.
                collTipiDocumento_Campi.Add(new CorpoTipoDocumento());
                colTipiDocumento_CodCampo.DataSource = collTipiDocumento_Campi;

                if (collTipiDocumento_Campi == null)
                {
                    colTipiDocumento_CodCampo.ReadOnly = true;
                }
                else
                {
                    colTipiDocumento_CodCampo.ReadOnly = collTipiDocumento_Campi.Count == 0;
                }

                // Grid columns are generated from the bound objects, on top of the designer
                // columns.
                this.grd.MasterTemplate.AutoGenerateColumns = true;

                // Binding comes after the combo sources are set, so the combo cells of the rows
                // can resolve their values.
                this.grd.DataSource = collCategorieCampi;

                // BestFitColumns needs the rows to be bound to measure their contents.
                this.grd.BestFitColumns();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "BindToCustomObjects");

            }
        }


        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                // Only the mapping to a document field is guarded; other columns follow their own
                // ReadOnly settings.
                if (e.Column.Name == "TipiDocumento_CodCampo")
                {
                    // With open lots in the selected category the mapping cannot change: an
                    // information message is shown and the edit is cancelled.
                    if (ClsASLottiCorpo.IsLottiApertiInCategoria(Convert.ToInt32(ddlCategoria.SelectedValue.ToString())))
                    {
                        ClsException.GestException(enumErrore.IMPS_TIPOLOGIA__CAMPO_TIPODOC_LOTTOAPERTO_MODIFICA, enumErrorType.INFORMAZIONE);

                        e.Cancel = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grd_CellBeginEdit");

            }

        }

        private void ddlTipologiaDocumento_SelectedIndexChanging(object sender, Telerik.WinControls.UI.Data.PositionChangingCancelEventArgs e)
        {
            LoadTipoDocumento(e);
        }

        private void LoadTipoDocumento(Telerik.WinControls.UI.Data.PositionChangingCancelEventArgs e)
        {
            try
            {
                // Changes made from code pass without a question.
                if (!bCaricaAutomaticaCategorie)
                    return;

                int iCodCategoria;
                if (int.TryParse(ddlCategoria.SelectedValue.ToString(), out iCodCategoria))
                {
                    ClsCategorieAs categoria = ClsCategorieAs.GetByCodCategoria(iCodCategoria);

                    int codTipoDoc = 0;
                    if (categoria != null)
                    {
                        // Any lot in the category means a question for every change of type,
                        // whatever the target.
                        if (ClsASLottiCorpo.IsLottiInCategoria(categoria.CodCategoria.Value))
                        {
                            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.IMPS_TIPOLOGIA_CAMBIA__CORPO) != DialogResultBF.Yes)
                            {
                                e.Cancel = true;
                            }
                        }
                        else
                        {
                            // e.Position is the index of the item being selected; the empty item
                            // has no bound TestaTipoDocumento and passes without a question.
                            if (ddlTipologiaDocumento.Items[e.Position].DataBoundItem != null && ((TestaTipoDocumento)ddlTipologiaDocumento.Items[e.Position].DataBoundItem).Codice != null)
                            {
                                codTipoDoc = (int)((TestaTipoDocumento)ddlTipologiaDocumento.Items[e.Position].DataBoundItem).Codice;
                                // Without lots, a question is asked only when moving to a real
                                // type other than the stored one, so re-selecting the saved type
                                // passes silently.
                                if (codTipoDoc != categoria.CodTipoDocumento && codTipoDoc > 0)
                                {
                                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.IMPS_TIPOLOGIA_CAMBIA__CORPO) != DialogResultBF.Yes)
                                    {
                                        e.Cancel = true;
                                    }
                                }
                            }
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadTipoDocumento");
            }
        }

        private void ddlCategoria_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                // The header fields are cleared before CaricaCategoria fills them from the new
                // category.
                ddlClasseRaggruppamento.SelectedText = string.Empty;
                ddlTipologiaDocumento.SelectedText = string.Empty;

                int iCodCategoria;
                // A value that is not an integer loads nothing, and the grid keeps its previous
                // rows.
                if (int.TryParse(ddlCategoria.SelectedValue.ToString(), out iCodCategoria))
                {
                    CaricaCategoria(iCodCategoria);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlCategoria_SelectedIndexChanged");
            }
        }

        private void ddlTipologiaDocumento_SelectedValueChanged(object sender, EventArgs e)
        {
            LoadTipologieDocumento();
        }

        private void LoadTipologieDocumento()
        {
            // Muted while code sets the type, as in CaricaCategoria, so saved mappings survive
            // loading.
            if (!bCaricaAutomaticaCategorie)
                return;

            int tipoDocumento;
            // With the empty item selected the parse fails and collTipiDocumento_Campi keeps the
            // previous type's fields, though the rows are still reset below.
            if (ddlTipologiaDocumento != null && ddlTipologiaDocumento.Items != null && ddlTipologiaDocumento.Items.Count > 0 && ddlTipologiaDocumento.SelectedValue != null && int.TryParse(ddlTipologiaDocumento.SelectedValue.ToString(), out tipoDocumento))
            {
                collTipiDocumento_Campi = CorpoTipoDocumento.GetByCodTipoDocumento(tipoDocumento);
            }

            // Every mapping row is reset, keeping its category keys, because the old mappings
            // point to fields of the previous type. Saving is needed to store the reset.
            foreach (ClsAsCategorieDocumentiCorpo item in collCategorieCampi)
            {
                item.CodCampoTipoDocumento = null;
                item.Lunghezza = 0;
                item.Tipo = "";
                item.ProgressivoNumerico = false;
                item.ProgressivoDataA = false;
                item.ProgressivoDataDa = false;
                item.Descrizione = "";
                item.CodTipoDocumento = null;
                item.CampoRottura = false;
                item.Obbligatorio = false;
                item.CampoControlloProgrLottoPrecedenti = false;
                item.TipiDocumento_CodCampo = null;
            }

            LoadGrid();
        }

        #endregion

        #region " Dispose "

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // components is disposed only during an explicit Dispose, not from the finalizer.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion

        #region " Codice generato da Progettazione Windows Form "

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn2 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn3 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn2 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn3 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn4 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn3 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn4 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn5 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn6 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn7 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn8 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn9 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn5 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn6 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn7 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn8 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn9 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn10 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn11 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn10 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn6 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn12 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn13 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn14 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn7 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn15 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn11 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn12 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AsCategorieLotti));
            chkCampiSistema = new Telerik.WinControls.UI.RadCheckBox();
            chkCampiObbligatori = new Telerik.WinControls.UI.RadCheckBox();
            ddlClasseRaggruppamento = new Telerik.WinControls.UI.RadDropDownList();
            radLabel2 = new Telerik.WinControls.UI.RadLabel();
            ddlTipologiaDocumento = new Telerik.WinControls.UI.RadDropDownList();
            radLabel1 = new Telerik.WinControls.UI.RadLabel();
            ddlCategoria = new Telerik.WinControls.UI.RadDropDownList();
            lblCodice = new Telerik.WinControls.UI.RadLabel();
            grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            radMenu = new Telerik.WinControls.UI.RadMenu();
            rdmnuSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            rdmnuRipristinaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            rdmnuChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)chkCampiSistema).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkCampiObbligatori).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ddlClasseRaggruppamento).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radLabel2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ddlTipologiaDocumento).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radLabel1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ddlCategoria).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lblCodice).BeginInit();
            ((System.ComponentModel.ISupportInitialize)grd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)grd.MasterTemplate).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radMenu).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radPanel1).BeginInit();
            radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this).BeginInit();
            SuspendLayout();


            chkCampiSistema.Location = new System.Drawing.Point(389, 42);
            chkCampiSistema.Name = "chkCampiSistema";
            chkCampiSistema.Size = new System.Drawing.Size(171, 18);
            chkCampiSistema.TabIndex = 33;
            chkCampiSistema.Text = "Visualizza campi di sistema";
            chkCampiSistema.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            chkCampiSistema.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(chkCampiSistema_ToggleStateChanged);


            chkCampiObbligatori.Location = new System.Drawing.Point(389, 18);
            chkCampiObbligatori.Name = "chkCampiObbligatori";
            chkCampiObbligatori.Size = new System.Drawing.Size(222, 18);
            chkCampiObbligatori.TabIndex = 32;
            chkCampiObbligatori.Text = "Imposta campi categoria obbligatori";


            ddlClasseRaggruppamento.Location = new System.Drawing.Point(155, 69);
            ddlClasseRaggruppamento.Name = "ddlClasseRaggruppamento";
            ddlClasseRaggruppamento.Size = new System.Drawing.Size(213, 23);
            ddlClasseRaggruppamento.TabIndex = 30;


            radLabel2.Location = new System.Drawing.Point(12, 73);
            radLabel2.Name = "radLabel2";
            radLabel2.Size = new System.Drawing.Size(137, 19);
            radLabel2.TabIndex = 29;
            radLabel2.Text = "Classe raggruppamento";


            ddlTipologiaDocumento.Location = new System.Drawing.Point(155, 41);
            ddlTipologiaDocumento.Name = "ddlTipologiaDocumento";
            ddlTipologiaDocumento.Size = new System.Drawing.Size(213, 23);
            ddlTipologiaDocumento.TabIndex = 28;
            ddlTipologiaDocumento.SelectedIndexChanging += new Telerik.WinControls.UI.Data.PositionChangingEventHandler(ddlTipologiaDocumento_SelectedIndexChanging);
            ddlTipologiaDocumento.SelectedValueChanged += new System.EventHandler(ddlTipologiaDocumento_SelectedValueChanged);


            radLabel1.Location = new System.Drawing.Point(12, 45);
            radLabel1.Name = "radLabel1";
            radLabel1.Size = new System.Drawing.Size(123, 19);
            radLabel1.TabIndex = 27;
            radLabel1.Text = "Tipologia documento";


            ddlCategoria.Location = new System.Drawing.Point(155, 13);
            ddlCategoria.Name = "ddlCategoria";
            ddlCategoria.Size = new System.Drawing.Size(213, 23);
            ddlCategoria.TabIndex = 27;
            ddlCategoria.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(ddlCategoria_SelectedIndexChanged);


            lblCodice.Location = new System.Drawing.Point(12, 17);
            lblCodice.Name = "lblCodice";
            lblCodice.Size = new System.Drawing.Size(59, 19);
            lblCodice.TabIndex = 12;
            lblCodice.Text = "Categoria";


            grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            grd.Dock = System.Windows.Forms.DockStyle.Fill;
            grd.Location = new System.Drawing.Point(0, 178);
            grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            grd.MasterTemplate.AllowAddNewRow = false;
            grd.MasterTemplate.AllowCellContextMenu = false;
            grd.MasterTemplate.AllowDeleteRow = false;
            grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            gridViewTextBoxColumn1.FieldName = "CategoriaDescrizione";
            gridViewTextBoxColumn1.HeaderText = "Campo categoria";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "CategoriaDescrizione";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 121;
            gridViewComboBoxColumn1.DisplayMember = "Descrizione";
            gridViewComboBoxColumn1.FieldName = "CategoriaTipo";
            gridViewComboBoxColumn1.HeaderText = "Tipo";
            gridViewComboBoxColumn1.Name = "CategoriaTipo";
            gridViewComboBoxColumn1.ReadOnly = true;
            gridViewComboBoxColumn1.ValueMember = "lettera";
            gridViewComboBoxColumn1.Width = 52;
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<short>);
            gridViewDecimalColumn1.FieldName = "CategoriaLunghezza";
            gridViewDecimalColumn1.HeaderText = "Lunghezza";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "CategoriaLunghezza";
            gridViewDecimalColumn1.ReadOnly = true;
            gridViewDecimalColumn1.Width = 86;
            gridViewTextBoxColumn2.FieldName = "Descrizione";
            gridViewTextBoxColumn2.HeaderText = "Campo Tipologia Documenti";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.IsVisible = false;
            gridViewTextBoxColumn2.Name = "Descrizione";
            gridViewTextBoxColumn2.Width = 45;
            gridViewComboBoxColumn2.FieldName = "TipiDocumento_CodCampo";
            gridViewComboBoxColumn2.HeaderText = "Campo Tipologia Documento";
            gridViewComboBoxColumn2.Name = "TipiDocumento_CodCampo";
            gridViewComboBoxColumn2.Width = 189;
            gridViewComboBoxColumn3.DisplayMember = "Descrizione";
            gridViewComboBoxColumn3.FieldName = "Tipo";
            gridViewComboBoxColumn3.HeaderText = "Tipo";
            gridViewComboBoxColumn3.Name = "Tipo";
            gridViewComboBoxColumn3.ReadOnly = true;
            gridViewComboBoxColumn3.ValueMember = "lettera";
            gridViewComboBoxColumn3.Width = 52;
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<short>);
            gridViewDecimalColumn2.FieldName = "Lunghezza";
            gridViewDecimalColumn2.HeaderText = "Lunghezza";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "Lunghezza";
            gridViewDecimalColumn2.ReadOnly = true;
            gridViewDecimalColumn2.Width = 42;
            gridViewCheckBoxColumn1.FieldName = "ProgressivoNumerico";
            gridViewCheckBoxColumn1.HeaderText = "ProgressivoNumerico";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "ProgressivoNumerico";
            gridViewCheckBoxColumn1.ReadOnly = true;
            gridViewCheckBoxColumn1.Width = 20;
            gridViewCheckBoxColumn2.FieldName = "ProgressivoDataDa";
            gridViewCheckBoxColumn2.HeaderText = "ProgressivoDataDa";
            gridViewCheckBoxColumn2.IsAutoGenerated = true;
            gridViewCheckBoxColumn2.Name = "ProgressivoDataDa";
            gridViewCheckBoxColumn2.ReadOnly = true;
            gridViewCheckBoxColumn2.Width = 20;
            gridViewCheckBoxColumn3.FieldName = "ProgressivoDataA";
            gridViewCheckBoxColumn3.HeaderText = "ProgressivoDataA";
            gridViewCheckBoxColumn3.IsAutoGenerated = true;
            gridViewCheckBoxColumn3.Name = "ProgressivoDataA";
            gridViewCheckBoxColumn3.ReadOnly = true;
            gridViewCheckBoxColumn3.Width = 20;
            gridViewCheckBoxColumn4.FieldName = "ChiavePrimaria";
            gridViewCheckBoxColumn4.HeaderText = "ChiavePrimaria";
            gridViewCheckBoxColumn4.Name = "ChiavePrimaria";
            gridViewCheckBoxColumn4.ReadOnly = true;
            gridViewCheckBoxColumn4.Width = 20;
            gridViewTextBoxColumn3.FieldName = "DescrizioneTabellaBase";
            gridViewTextBoxColumn3.HeaderText = "DescrizioneTabellaBase";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "DescrizioneTabellaBase";
            gridViewTextBoxColumn3.ReadOnly = true;
            gridViewTextBoxColumn3.Width = 40;
            gridViewDecimalColumn3.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn3.FieldName = "CodScheda";
            gridViewDecimalColumn3.HeaderText = "CodScheda";
            gridViewDecimalColumn3.IsAutoGenerated = true;
            gridViewDecimalColumn3.IsVisible = false;
            gridViewDecimalColumn3.Name = "CodScheda";
            gridViewDecimalColumn3.ReadOnly = true;
            gridViewDecimalColumn3.Width = 15;
            gridViewDecimalColumn4.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn4.FieldName = "NumCampo";
            gridViewDecimalColumn4.HeaderText = "NumCampo";
            gridViewDecimalColumn4.IsAutoGenerated = true;
            gridViewDecimalColumn4.IsVisible = false;
            gridViewDecimalColumn4.Name = "NumCampo";
            gridViewDecimalColumn4.ReadOnly = true;
            gridViewDecimalColumn4.Width = 15;
            gridViewDecimalColumn5.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn5.FieldName = "CodGruppo";
            gridViewDecimalColumn5.HeaderText = "CodGruppo";
            gridViewDecimalColumn5.IsAutoGenerated = true;
            gridViewDecimalColumn5.IsVisible = false;
            gridViewDecimalColumn5.Name = "CodGruppo";
            gridViewDecimalColumn5.ReadOnly = true;
            gridViewDecimalColumn5.Width = 15;
            gridViewDecimalColumn6.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn6.FieldName = "CodCategoria";
            gridViewDecimalColumn6.HeaderText = "CodCategoria";
            gridViewDecimalColumn6.IsAutoGenerated = true;
            gridViewDecimalColumn6.IsVisible = false;
            gridViewDecimalColumn6.Name = "CodCategoria";
            gridViewDecimalColumn6.ReadOnly = true;
            gridViewDecimalColumn6.Width = 15;
            gridViewDecimalColumn7.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn7.FieldName = "CodCampoCategoria";
            gridViewDecimalColumn7.HeaderText = "CodCampoCategoria";
            gridViewDecimalColumn7.IsAutoGenerated = true;
            gridViewDecimalColumn7.IsVisible = false;
            gridViewDecimalColumn7.Name = "CodCampoCategoria";
            gridViewDecimalColumn7.ReadOnly = true;
            gridViewDecimalColumn7.Width = 15;
            gridViewDecimalColumn8.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn8.FieldName = "CodCampoTipoDocumento";
            gridViewDecimalColumn8.HeaderText = "CodCampoTipoDocumento";
            gridViewDecimalColumn8.IsAutoGenerated = true;
            gridViewDecimalColumn8.IsVisible = false;
            gridViewDecimalColumn8.Name = "CodCampoTipoDocumento";
            gridViewDecimalColumn8.ReadOnly = true;
            gridViewDecimalColumn8.Width = 15;
            gridViewDecimalColumn9.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn9.FieldName = "CodTipoDocumento";
            gridViewDecimalColumn9.HeaderText = "CodTipoDocumento";
            gridViewDecimalColumn9.IsAutoGenerated = true;
            gridViewDecimalColumn9.IsVisible = false;
            gridViewDecimalColumn9.Name = "CodTipoDocumento";
            gridViewDecimalColumn9.ReadOnly = true;
            gridViewDecimalColumn9.Width = 15;
            gridViewCheckBoxColumn5.FieldName = "CampoDiSistema";
            gridViewCheckBoxColumn5.HeaderText = "CampoDiSistema";
            gridViewCheckBoxColumn5.IsAutoGenerated = true;
            gridViewCheckBoxColumn5.IsVisible = false;
            gridViewCheckBoxColumn5.Name = "CampoDiSistema";
            gridViewCheckBoxColumn5.ReadOnly = true;
            gridViewCheckBoxColumn5.Width = 20;
            gridViewCheckBoxColumn6.FieldName = "Visibile";
            gridViewCheckBoxColumn6.HeaderText = "Visibile";
            gridViewCheckBoxColumn6.IsAutoGenerated = true;
            gridViewCheckBoxColumn6.IsVisible = false;
            gridViewCheckBoxColumn6.Name = "Visibile";
            gridViewCheckBoxColumn6.ReadOnly = true;
            gridViewCheckBoxColumn6.Width = 20;
            gridViewCheckBoxColumn7.FieldName = "CampoRottura";
            gridViewCheckBoxColumn7.HeaderText = "CampoRottura";
            gridViewCheckBoxColumn7.IsAutoGenerated = true;
            gridViewCheckBoxColumn7.IsVisible = false;
            gridViewCheckBoxColumn7.Name = "CampoRottura";
            gridViewCheckBoxColumn7.ReadOnly = true;
            gridViewCheckBoxColumn7.Width = 20;
            gridViewCheckBoxColumn8.FieldName = "Obbligatorio";
            gridViewCheckBoxColumn8.HeaderText = "Obbligatorio";
            gridViewCheckBoxColumn8.IsAutoGenerated = true;
            gridViewCheckBoxColumn8.IsVisible = false;
            gridViewCheckBoxColumn8.Name = "Obbligatorio";
            gridViewCheckBoxColumn8.ReadOnly = true;
            gridViewCheckBoxColumn8.Width = 20;
            gridViewCheckBoxColumn9.FieldName = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn9.HeaderText = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn9.IsAutoGenerated = true;
            gridViewCheckBoxColumn9.IsVisible = false;
            gridViewCheckBoxColumn9.Name = "CampoControlloProgrLottoPrecedenti";
            gridViewCheckBoxColumn9.ReadOnly = true;
            gridViewCheckBoxColumn9.Width = 20;
            gridViewTextBoxColumn4.FieldName = "CodiceMetadatoPostel";
            gridViewTextBoxColumn4.HeaderText = "CodiceMetadatoPostel";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.IsVisible = false;
            gridViewTextBoxColumn4.Name = "CodiceMetadatoPostel";
            gridViewTextBoxColumn4.ReadOnly = true;
            gridViewTextBoxColumn4.Width = 15;
            gridViewCheckBoxColumn10.FieldName = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn10.HeaderText = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn10.IsAutoGenerated = true;
            gridViewCheckBoxColumn10.IsVisible = false;
            gridViewCheckBoxColumn10.Name = "DataInizioValiditaDocumenti";
            gridViewCheckBoxColumn10.ReadOnly = true;
            gridViewCheckBoxColumn10.Width = 20;
            gridViewCheckBoxColumn11.FieldName = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn11.HeaderText = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn11.IsAutoGenerated = true;
            gridViewCheckBoxColumn11.IsVisible = false;
            gridViewCheckBoxColumn11.Name = "DataFineValiditaDocumenti";
            gridViewCheckBoxColumn11.ReadOnly = true;
            gridViewCheckBoxColumn11.Width = 20;
            gridViewDecimalColumn10.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn10.FieldName = "CodCampo";
            gridViewDecimalColumn10.HeaderText = "CodCampo";
            gridViewDecimalColumn10.IsAutoGenerated = true;
            gridViewDecimalColumn10.IsVisible = false;
            gridViewDecimalColumn10.Name = "CodCampo";
            gridViewDecimalColumn10.ReadOnly = true;
            gridViewDecimalColumn10.Width = 15;
            gridViewTextBoxColumn5.FieldName = "Nome";
            gridViewTextBoxColumn5.HeaderText = "Nome";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "Nome";
            gridViewTextBoxColumn5.ReadOnly = true;
            gridViewTextBoxColumn5.Width = 15;
            gridViewTextBoxColumn6.FieldName = "ValDefault";
            gridViewTextBoxColumn6.HeaderText = "ValDefault";
            gridViewTextBoxColumn6.IsAutoGenerated = true;
            gridViewTextBoxColumn6.IsVisible = false;
            gridViewTextBoxColumn6.Name = "ValDefault";
            gridViewTextBoxColumn6.ReadOnly = true;
            gridViewTextBoxColumn6.Width = 15;
            gridViewCheckBoxColumn12.FieldName = "CampoAggiuntivo";
            gridViewCheckBoxColumn12.HeaderText = "CampoAggiuntivo";
            gridViewCheckBoxColumn12.IsAutoGenerated = true;
            gridViewCheckBoxColumn12.IsVisible = false;
            gridViewCheckBoxColumn12.Name = "CampoAggiuntivo";
            gridViewCheckBoxColumn12.ReadOnly = true;
            gridViewCheckBoxColumn12.Width = 20;
            gridViewCheckBoxColumn13.FieldName = "Univoco";
            gridViewCheckBoxColumn13.HeaderText = "Univoco";
            gridViewCheckBoxColumn13.IsAutoGenerated = true;
            gridViewCheckBoxColumn13.IsVisible = false;
            gridViewCheckBoxColumn13.Name = "Univoco";
            gridViewCheckBoxColumn13.ReadOnly = true;
            gridViewCheckBoxColumn13.Width = 20;
            gridViewCheckBoxColumn14.FieldName = "CampoCategoriaObbligatorio";
            gridViewCheckBoxColumn14.HeaderText = "CampoCategoriaObbligatorio";
            gridViewCheckBoxColumn14.IsAutoGenerated = true;
            gridViewCheckBoxColumn14.IsVisible = false;
            gridViewCheckBoxColumn14.Name = "CampoCategoriaObbligatorio";
            gridViewCheckBoxColumn14.ReadOnly = true;
            gridViewCheckBoxColumn14.Width = 20;
            gridViewTextBoxColumn7.FieldName = "Metadato";
            gridViewTextBoxColumn7.HeaderText = "Metadato";
            gridViewTextBoxColumn7.IsAutoGenerated = true;
            gridViewTextBoxColumn7.IsVisible = false;
            gridViewTextBoxColumn7.Name = "Metadato";
            gridViewTextBoxColumn7.ReadOnly = true;
            gridViewTextBoxColumn7.Width = 15;
            gridViewCheckBoxColumn15.FieldName = "NascondiAdUtente";
            gridViewCheckBoxColumn15.HeaderText = "NascondiAdUtente";
            gridViewCheckBoxColumn15.IsAutoGenerated = true;
            gridViewCheckBoxColumn15.IsVisible = false;
            gridViewCheckBoxColumn15.Name = "NascondiAdUtente";
            gridViewCheckBoxColumn15.ReadOnly = true;
            gridViewCheckBoxColumn15.Width = 20;
            gridViewDecimalColumn11.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn11.FieldName = "CodTabella";
            gridViewDecimalColumn11.HeaderText = "CodTabella";
            gridViewDecimalColumn11.IsAutoGenerated = true;
            gridViewDecimalColumn11.IsVisible = false;
            gridViewDecimalColumn11.Name = "CodTabella";
            gridViewDecimalColumn11.ReadOnly = true;
            gridViewDecimalColumn11.Width = 15;
            gridViewDecimalColumn12.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn12.FieldName = "Posizione";
            gridViewDecimalColumn12.HeaderText = "Posizione";
            gridViewDecimalColumn12.IsAutoGenerated = true;
            gridViewDecimalColumn12.IsVisible = false;
            gridViewDecimalColumn12.Name = "Posizione";
            gridViewDecimalColumn12.ReadOnly = true;
            gridViewDecimalColumn12.Width = 9;
            grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] { gridViewTextBoxColumn1, gridViewComboBoxColumn1, gridViewDecimalColumn1, gridViewTextBoxColumn2, gridViewComboBoxColumn2, gridViewComboBoxColumn3, gridViewDecimalColumn2, gridViewCheckBoxColumn1, gridViewCheckBoxColumn2, gridViewCheckBoxColumn3, gridViewCheckBoxColumn4, gridViewTextBoxColumn3, gridViewDecimalColumn3, gridViewDecimalColumn4, gridViewDecimalColumn5, gridViewDecimalColumn6, gridViewDecimalColumn7, gridViewDecimalColumn8, gridViewDecimalColumn9, gridViewCheckBoxColumn5, gridViewCheckBoxColumn6, gridViewCheckBoxColumn7, gridViewCheckBoxColumn8, gridViewCheckBoxColumn9, gridViewTextBoxColumn4, gridViewCheckBoxColumn10, gridViewCheckBoxColumn11, gridViewDecimalColumn10, gridViewTextBoxColumn5, gridViewTextBoxColumn6, gridViewCheckBoxColumn12, gridViewCheckBoxColumn13, gridViewCheckBoxColumn14, gridViewTextBoxColumn7, gridViewCheckBoxColumn15, gridViewDecimalColumn11, gridViewDecimalColumn12 });
            grd.MasterTemplate.EnableFiltering = true;
            grd.MasterTemplate.EnableGrouping = false;
            grd.MasterTemplate.MultiSelect = true;
            grd.MasterTemplate.ShowFilteringRow = false;
            grd.MasterTemplate.ShowHeaderCellButtons = true;
            grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            grd.Name = "grd";
            grd.ShowHeaderCellButtons = true;
            grd.Size = new System.Drawing.Size(692, 189);
            grd.TabIndex = 30;
            grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(grd_CellBeginEdit);
            grd.CellEditorInitialized += new Telerik.WinControls.UI.GridViewCellEventHandler(grd_CellEditorInitialized);


            radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] { rdmnuSalva, rdmnuRipristinaRiga, rdmnuChiudi });
            radMenu.Location = new System.Drawing.Point(0, 0);
            radMenu.Name = "radMenu";
            radMenu.Size = new System.Drawing.Size(692, 53);
            radMenu.TabIndex = 5;


            rdmnuSalva.BorderHighlightColor = System.Drawing.Color.White;
            rdmnuSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            rdmnuSalva.Image = (System.Drawing.Image)resources.GetObject("rdmnuSalva.Image");
            rdmnuSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            rdmnuSalva.Name = "rdmnuSalva";
            rdmnuSalva.Text = "Salva";
            rdmnuSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            rdmnuSalva.ToolTipText = "Salva";
            rdmnuSalva.Click += new System.EventHandler(BtnSalva_Click);


            rdmnuRipristinaRiga.AccessibleDescription = "Ripristina riga";
            rdmnuRipristinaRiga.AccessibleName = "Ripristina riga";
            rdmnuRipristinaRiga.BorderHighlightColor = System.Drawing.Color.White;
            rdmnuRipristinaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            rdmnuRipristinaRiga.Image = (System.Drawing.Image)resources.GetObject("rdmnuRipristinaRiga.Image");
            rdmnuRipristinaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            rdmnuRipristinaRiga.Name = "rdmnuRipristinaRiga";
            rdmnuRipristinaRiga.Tag = "";
            rdmnuRipristinaRiga.Text = "Annulla";
            rdmnuRipristinaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            rdmnuRipristinaRiga.ToolTipText = "Ripristina riga";
            rdmnuRipristinaRiga.Click += new System.EventHandler(BtnRipristina_Click);


            rdmnuChiudi.BorderHighlightColor = System.Drawing.Color.White;
            rdmnuChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            rdmnuChiudi.Image = (System.Drawing.Image)resources.GetObject("rdmnuChiudi.Image");
            rdmnuChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            rdmnuChiudi.Name = "rdmnuChiudi";
            rdmnuChiudi.Tag = "";
            rdmnuChiudi.Text = "Chiudi";
            rdmnuChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            rdmnuChiudi.ToolTipText = "Chiudi";
            rdmnuChiudi.Click += new System.EventHandler(btnEsci_Click);


            radPanel1.Controls.Add(chkCampiSistema);
            radPanel1.Controls.Add(chkCampiObbligatori);
            radPanel1.Controls.Add(ddlClasseRaggruppamento);
            radPanel1.Controls.Add(radLabel2);
            radPanel1.Controls.Add(ddlTipologiaDocumento);
            radPanel1.Controls.Add(radLabel1);
            radPanel1.Controls.Add(ddlCategoria);
            radPanel1.Controls.Add(lblCodice);
            radPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            radPanel1.Location = new System.Drawing.Point(0, 53);
            radPanel1.MinimumSize = new System.Drawing.Size(25, 25);
            radPanel1.Name = "radPanel1";


            radPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            radPanel1.Size = new System.Drawing.Size(692, 125);
            radPanel1.TabIndex = 1;


            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(692, 367);
            Controls.Add(grd);
            Controls.Add(radPanel1);
            Controls.Add(radMenu);
            Name = "frm_AsCategorieLotti";
            RootElement.ApplyShapeToControl = true;
            Text = "Impostazioni per categorie lotti";
            FormClosed += new System.Windows.Forms.FormClosedEventHandler(frm_AsCategorieLotti_FormClosed);
            Load += new System.EventHandler(frm_AsCategorieLotti_Load);
            ((System.ComponentModel.ISupportInitialize)chkCampiSistema).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkCampiObbligatori).EndInit();
            ((System.ComponentModel.ISupportInitialize)ddlClasseRaggruppamento).EndInit();
            ((System.ComponentModel.ISupportInitialize)radLabel2).EndInit();
            ((System.ComponentModel.ISupportInitialize)ddlTipologiaDocumento).EndInit();
            ((System.ComponentModel.ISupportInitialize)radLabel1).EndInit();
            ((System.ComponentModel.ISupportInitialize)ddlCategoria).EndInit();
            ((System.ComponentModel.ISupportInitialize)lblCodice).EndInit();
            ((System.ComponentModel.ISupportInitialize)grd.MasterTemplate).EndInit();
            ((System.ComponentModel.ISupportInitialize)grd).EndInit();
            ((System.ComponentModel.ISupportInitialize)radMenu).EndInit();
            ((System.ComponentModel.ISupportInitialize)radPanel1).EndInit();
            radPanel1.ResumeLayout(false);
            radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this).EndInit();
            ResumeLayout(false);
            PerformLayout();

        }

        #endregion
    }
}

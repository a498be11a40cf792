/*
 * Provides a Telerik WinForms form for defining document categories. Each category has a header
 * (name, versioning, protocol type and series, notification mode) and a grid of field rows bound
 * to the list clsCat.CorpoCAT. The form works in two modes switched by bIsNuovo: editing an
 * existing category picked in cmbCategoria, or building a new or duplicated one named in
 * txtNomeCategoria. Picking a category loads it into clsCat, copies its header into the controls
 * and rebinds the grid through ReloadGrid. Saving reads the controls and every grid row back into
 * clsCat in ValorizzaClasseCategoriaByInterfaccia, asks for a password, then lets clsCat persist.
 * Toolbar commands open modal dialogs that exchange clsCat or its lists with the form.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace TelerikWinFormGriglie
{
    public class Frm_Categorie : VELTADEX_RadForm
    {
        /// <summary>
        /// Category being edited: TestataCAT holds the header, CorpoCAT the field rows and the
        /// grid's data source, with further lists for rights, visibility, barcode mapping,
        /// file-name rules and watermark parameters. It is created in the constructor and replaced
        /// by the object the barcode and file-name dialogs return.
        /// </summary>
        private ClsCategoria clsCat;
        /// <summary>
        /// Stores and restores the form's width and height under the key "FORM_CATEGORIE" for the
        /// current login.
        /// </summary>
        private readonly ClsRecent rec = new();
        /// <summary>
        /// Entry appended, with description "---", to the metadata combo list on every ReloadGrid,
        /// so a field can show a choice of no metadata. The same instance is reused for each
        /// freshly fetched list.
        /// </summary>
        private readonly ClsMetadato metadatoNull = new();
        /// <summary>
        /// Detached copy of a row's cell values, taken in grdCategoria_CellValidating when the user
        /// first reaches a row that has a Nome; btnRipristinaCampo_Click writes it back over the
        /// current row.
        /// </summary>
        private GridViewRowInfo? riga;
        /// <summary>
        /// Index of the row last copied into riga; -999 means no copy, so the next validating event
        /// takes a new one. grdCategoria_RowValidating resets it after a row passes validation.
        /// </summary>
        private int iRowIndex = -999;
        /// <summary>
        /// Code of the category in use, 0 while a new one is being built; used to fetch rights,
        /// visibility and barcode mapping and passed to the visibility and barcode dialogs.
        /// </summary>
        private int iCodiceCategoria;
        /// <summary>
        /// True while a new or duplicated category is built, false while an existing one is edited.
        /// It starts true so the first ModificaCategoria, run from Load, switches to edit mode
        /// without asking.
        /// </summary>
        private bool bIsNuovo = true;
        /// <summary>
        /// Set when a row fails validation or when AnnullaModifiche cancels an edit.
        /// </summary>
        private bool bAnnullaModifiche;
        /// <summary>
        /// Set when an edit leaves a row modified; cleared by ReloadGrid and after a row deletion,
        /// and passed to clsCat.ValidaEliminazioneListaCorpo.
        /// </summary>
        private bool bGridCambiata;
        /// <summary>
        /// Posizione of the row picked by the first double-click of a move, or -1 when no move is
        /// pending.
        /// </summary>
        private int indexPartenza = -1;
        /// <summary>
        /// Prompt shown as cmbCategoria's null text whenever its selection is cleared; loaded in
        /// InitializeDesignComponent.
        /// </summary>
        private string MSG_CMB_SELEZIONA;
        /// <summary>
        /// Builds the controls, applies the localized captions, creates clsCat for this form and
        /// binds the grid to its field list sorted by Posizione. Exceptions are reported through
        /// ClsException and not rethrown, so the form can still open with only part of this done.
        /// </summary>
        public Frm_Categorie()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();

                clsCat = new ClsCategoria(this);
                // Must follow the creation of clsCat, because ValorizzaDataSource reads
                // clsCat.CorpoCAT and puts an empty list in its place when it is null.
                ReloadGrid(grdCategoria);
                ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Replaces the designer captions with texts fetched by message key through GetMsg and
        /// loads the combo prompt. The wait cursor is shown while the lookups run, and the finally
        /// block restores it even when a lookup throws.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("8C527473-9196-4261-B882-E19B3559A458"); //'Categorie'
                this.btnDirittiDitta.Text = GetMsg("2965AFDD-AAC4-46E7-AC2B-0210AC0E0228"); //"Diritti ditta"
                this.btnDirittiGruppo.Text = GetMsg("1AE25505-1A14-4A31-B604-CDB4DAC5CD83"); //"Diritti gruppo"
                this.btnDuplicaCategoria.Text = GetMsg("CC8342A3-8A79-43F1-ABC1-862FD7DACCC9"); //"Duplica categoria"
                this.btnGestioneCampiPersonalizzati.Text = GetMsg("26379ABF-1BF1-4DAD-88E5-8292ACEE269D"); //"Gestione campi personalizzati"
                this.btnGestioneCampiTabellaBase.Text = GetMsg("4F0B1EB6-C594-4002-9661-BF62F9094765"); //"Gestione campi tabella base"
                this.btnMappaturaBarcode.Text = GetMsg("5B7D4C48-B78A-4107-A0CE-762896815B6D"); //"Mappatura barcode"
                this.btnRegolaNomeFile.Text = GetMsg("ACD38EB9-4692-4AC8-BD00-B019C709D29E"); //"Regola nome file"
                this.btnSpostaGiu.Text = GetMsg("720C8A66-FBDC-4F51-A401-FD408A615679"); //"Sposta campo sottostante(INVIO)"
                this.btnSpostaSu.Text = GetMsg("6DC49B77-17C1-4A98-B53A-DFB78A113E01"); //"Sposta campo sovrastante(MAIUSC+INVIO)"
                this.btnVisibilitaUtente.Text = GetMsg("36D45EA4-7003-4378-8444-31281B7AA5EA"); //"Visibilità utente"
                this.chkAbilitaModificaProtocollo.Text = GetMsg("3171B988-6714-42AA-A415-FE5EAB0ABA6D"); //"Abilita modifica protocollo"
                this.chkRinomina.Text = GetMsg("458F6C9C-5DFB-4598-ABFE-827972CC41E7"); //"Rinomina"
                this.chkVersion.Text = GetMsg("9E63C55A-C7F0-4336-AF05-E87D5D80600C"); //"Revisioni automatiche"
                this.gbProtocollo.Text = GetMsg("93F56076-C948-4EE2-8659-2B9AB25CE98D"); //"Associazione categoria - protocollo"
                this.lblCampoCorrente.Text = GetMsg("422FF48C-BC2F-4746-9B6F-C45A6F8FCD36"); //"Sposta ordine campo selezionato"
                this.radGroupBox1.Text = GetMsg("900E16CD-BA2E-4C54-9CC3-C78AD8E67774"); //"Documenti in visione"
                this.radLabel3.Text = GetMsg("2A72FE7D-68DA-4DCC-BE24-51BB21068874"); //"Tipo"
                this.radLabel4.Text = GetMsg("DEB7BD45-0790-4EDC-B8F0-BF060B0C01E3"); //"Serie"
                this.txtRinomina.NullText = GetMsg("CE63B4E7-ADA9-4BCD-A564-106123E46D00"); //"Nuovo nome Categoria"
                this.lblNuovaCategoria.Text = GetMsg("4DF79646-BD1D-4269-BADD-8822B40C0350"); //"Nome categoria"
                this.tlbGestioneWatermark.Text = GetMsg("0D2640AD-C3EA-4F79-AA34-9A031FB527F6");//"Gestione Watermark"
                // Stored, not applied: ReloadComboCategoria and SalvaModificaCategoria assign it
                // to cmbCategoria.NullText when they clear the selection.
                MSG_CMB_SELEZIONA = GetMsg("5581E966-E4B9-4703-A361-03798BE79304");//"- Selezionare -";
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        #region " Gestione Eventi "

        /// <summary>
        /// Restores the saved size, switches to edit mode and binds the protocol-type and
        /// notification combos. Because bIsNuovo is still true here, ModificaCategoria takes its
        /// branch without confirmation, binds cmbCategoria and leaves it with no selection.
        /// </summary>
        private void Frm_Categorie_Load(object sender, EventArgs e)
        {
            try
            {
                int iWidth, iHeight;
                // GetRecent returns false when no size was stored; the designer size and the
                // centred start position are then kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_CATEGORIE", out iWidth, out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    // Recentred because the new size would otherwise leave the form off centre.
                    this.CenterToScreen();
                }

                ModificaCategoria();
                ddlCategoriaTipo.ValueMember = "Tipo";
                ddlCategoriaTipo.DisplayMember = "Descrizione";
                ddlCategoriaTipo.DataSource = ClsProtocolloTipo.GetAllCollection();
                // The item with value "" is what cmbCategoria_SelectedIndexChanged and
                // AbilitaGestioneNuovaCategoria select when a category has no protocol type, and
                // it disables the series controls through ddlCategoriaTipo_SelectedIndexChanged.
                ddlCategoriaTipo.Items.Add(new RadListDataItem("", ""));//per ricevere stringa vuota

                cmbDocumentiVisione.DisplayMember = "Value";
                cmbDocumentiVisione.ValueMember = "Key";
                // Items expose Key and Value; the Key is what ends up in
                // TestataCAT.NotificheUtenti and what is selected back when a category loads.
                cmbDocumentiVisione.DataSource = Enumeration.GetAll<ClsStrutture.TipoNotificheVisione>();
            }
            catch (Exception ex)
            {
                // Load failures are reported at ATTENZIONE level, unlike most handlers here, which
                // use ERRORE.
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE);
            }

        }
        /// <summary>
        /// Saves the current size under the same key that Load reads, so the next opening restores
        /// it.
        /// </summary>
        private void Frm_Categorie_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_CATEGORIE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE);
            }
        }
        /// <summary>
        /// Loads the chosen category into clsCat by code, copies its header into the controls and
        /// rebinds the grid to its fields. ValorizzaClasseCategoriaByCodice runs only when a value
        /// and an index are present; if it returns false nothing is copied and only the Posizione
        /// sort is reapplied.
        /// </summary>
        private void cmbCategoria_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                // A double-click move started on the previous category's rows is dropped, since
                // its Posizione refers to that category.
                indexPartenza = -1;
                if (cmbCategoria.SelectedValue is not null && cmbCategoria.SelectedIndex != -1 && clsCat.ValorizzaClasseCategoriaByCodice(Convert.ToInt32(cmbCategoria.SelectedValue)))
                {
                    if (clsCat is not null)
                    {
                        Cursor.Current = Cursors.WaitCursor;

                        txtCodiceCategoria.Text = (cmbCategoria.SelectedValue).ToString();
                        chkVersion.Checked = clsCat.TestataCAT.Versioning;
                        {
                            // An empty TipoProtocollo selects the "" item that Load adds to the
                            // protocol list.
                            if (clsCat.TestataCAT.TipoProtocollo != string.Empty)
                            {
                                ddlCategoriaTipo.SelectedValue = clsCat.TestataCAT.TipoProtocollo;
                            }
                            else
                            {
                                ddlCategoriaTipo.SelectedValue = "";
                            }
                        }
                        {
                            if (clsCat.TestataCAT.SerieProtocollo != string.Empty)
                            {
                                txtSerieProtocollo.Text = clsCat.TestataCAT.SerieProtocollo;
                            }
                            else
                            {
                                txtSerieProtocollo.Text = "";
                            }
                        }


                        chkAbilitaModificaProtocollo.Checked = clsCat.TestataCAT.AmmettiCambioProtocollo;
                        if (clsCat.TestataCAT.NotificheUtenti.ToString() != string.Empty)
                        {
                            cmbDocumentiVisione.SelectedValue = clsCat.TestataCAT.NotificheUtenti;
                        }


                        // Set before ReloadGrid; in new mode it is put back to 0 below, so the
                        // loaded code counts only while editing.
                        iCodiceCategoria = Convert.ToInt32(cmbCategoria.SelectedValue);
                        ReloadGrid(grdCategoria);
                        Cursor.Current = Cursors.Default;

                        if (!bIsNuovo)
                        {
                            iCodiceCategoria = Convert.ToInt32(cmbCategoria.SelectedValue);
                            // Rebuilds clsCat's header and fields from the controls just filled,
                            // so clsCat matches the grid. Where its rights, visibility or barcode
                            // lists are empty it fetches them for this code, and it warns when the
                            // grid has no rows.
                            ValorizzaClasseCategoriaByInterfaccia(enumOperazione.Modifica);
                            ClsWinFormGriglie.MoveCursorToFirstRow(grdCategoria);
                            // Grid cells become editable only for an existing category, and then
                            // only in the columns ImpostazioniGrigliaCategoria leaves writable.
                            this.grdCategoria.ReadOnly = false;
                        }
                        else
                        {
                            iCodiceCategoria = 0;
                        }
                    }
                    else
                    {
                        this.grdCategoria.ReadOnly = true;
                    }
                }
                // Runs for every selection change, including a cleared one, so the rows stay
                // ordered by Posizione.
                ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Marks the grid as changed when an edit leaves its row modified. Obbligatorio edits do
        /// not count, so toggling that checkbox alone leaves bGridCambiata unchanged.
        /// </summary>
        private void grdCategoria_CellEndEdit(object? sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            try
            {
                if (e.Column.Name == "Obbligatorio")
                {
                    return;
                }
                if (e.Row.IsModified == true)
                {
                    this.bGridCambiata = true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Runs before focus leaves a row. A modified bound row, or a modified new row with no
        /// bound item, is turned into a CorpoCategoria that validates itself. On failure the row
        /// keeps focus through e.Cancel and shows the message as ErrorText. On success the values
        /// the object holds after validation are written back into the row's cells, and the object
        /// replaces the CorpoCAT entry with the same Nome.
        /// </summary>
        private void grdCategoria_RowValidating(object? sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
        {
            string MessaggioErrore = string.Empty;
            try
            {
                if (this.grdCategoria.CurrentRow != null)
                {
                    // Cleared first so that a row that now passes shows no leftover error.
                    this.grdCategoria.CurrentRow.ErrorText = string.Empty;
                    e.Cancel = false;
                    bAnnullaModifiche = false;
                    if (bAnnullaModifiche == false)
                    {
                        CorpoCategoria? corpoAppValidazione;
                        // Rows that are not modified produce no object, so moving through
                        // unchanged rows skips validation entirely.
                        if (this.grdCategoria.CurrentRow is not GridViewNewRowInfo && this.grdCategoria.CurrentRow.DataBoundItem != null && this.grdCategoria.CurrentRow.IsModified ||
                            (this.grdCategoria.CurrentRow is GridViewNewRowInfo && this.grdCategoria.CurrentRow.DataBoundItem == null && this.grdCategoria.CurrentRow.IsModified))
                        {
                            corpoAppValidazione = GetCorpoCategoriaByInterfaccia(this.grdCategoria.CurrentRow);
                        }
                        else
                        {
                            corpoAppValidazione = null;
                        }
                        if (corpoAppValidazione != null)
                        {
                            corpoAppValidazione.senderPerGestore = this;
                            if (corpoAppValidazione.ValidaRigaCorpoCategoria(out MessaggioErrore) == false)
                            {
                                e.Cancel = true;
                                bAnnullaModifiche = true;
                                this.grdCategoria.CurrentRow.ErrorText = MessaggioErrore;
                            }
                            else
                            {
                                this.grdCategoria.CurrentRow.Cells["Tipo"].Value = corpoAppValidazione.Tipo;
                                this.grdCategoria.CurrentRow.Cells["ChiavePrimaria"].Value = corpoAppValidazione.ChiavePrimaria;
                                this.grdCategoria.CurrentRow.Cells["Univoco"].Value = corpoAppValidazione.Univoco;
                                this.grdCategoria.CurrentRow.Cells["Visibile"].Value = corpoAppValidazione.Visibile;
                                this.grdCategoria.CurrentRow.Cells["Metadato"].Value = corpoAppValidazione.Metadato;
                                this.grdCategoria.CurrentRow.Cells["CodTabella"].Value = corpoAppValidazione.CodTabella;
                                this.grdCategoria.CurrentRow.Cells["CodCampo"].Value = corpoAppValidazione.CodCampo;
                                this.grdCategoria.CurrentRow.Cells["Obbligatorio"].Value = corpoAppValidazione.Obbligatorio;
                                this.grdCategoria.CurrentRow.Cells["NascondiAdUtente"].Value = corpoAppValidazione.NascondiAdUtente;

                                // Resetting lets the next CellValidating take a fresh copy even on
                                // this same row, so riga holds the values just accepted.
                                iRowIndex = -999;
                                if (clsCat.CorpoCAT != null)
                                {
                                    // Remove then Add moves the entry to the end of the list;
                                    // display order comes from the Posizione sort, not list order.
                                    // With no entry of that Nome, r is null, Remove removes
                                    // nothing and the object is simply appended.
                                    CorpoCategoria? r = clsCat.CorpoCAT.Find(c => c.Nome == corpoAppValidazione.Nome);
                                    clsCat.CorpoCAT.Remove(r);
                                    clsCat.CorpoCAT.Add(corpoAppValidazione);
                                }
                            }
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Fires as the current cell changes. On reaching a row with a non-empty Nome whose index
        /// differs from iRowIndex, it copies every cell value into a new row that is not added to
        /// the grid and keeps it in riga. For a data row it then opens the editor on Descrizione.
        /// </summary>
        private void grdCategoria_CellValidating(object? sender, Telerik.WinControls.UI.CellValidatingEventArgs e)
        {
            //PROBLEMA: questo evento parte in automatico prima del click e viceversa, perciò non creare context menu su GridView!!
            try
            {
                if (e.Column == null)
                {
                    return;
                }
                // Skipping the Obbligatorio checkbox column lets it toggle without a snapshot and
                // without editing jumping to Descrizione.
                if (e.Column.Name == "Obbligatorio")
                {
                    return;
                }

                //SALVO TEMP LA RIGA
                if (e.Row != null && e.Row.Cells["Nome"].Value != null && !e.Row.Cells["Nome"].Value.ToString().Equals(string.Empty) && e.RowIndex != iRowIndex)
                {
                    iRowIndex = e.RowIndex;
                    // Built on the same view so the copy has the same columns; values are copied
                    // by column name.
                    GridViewRowInfo clone = new GridViewDataRowInfo(e.Row.ViewInfo);
                    foreach (GridViewCellInfo cell in e.Row.Cells)
                    {
                        clone.Cells[cell.ColumnInfo.Name].Value = cell.Value;
                    }
                    riga = clone;
                }

                // Index -1 marks the new-row placeholder, which gets no Descrizione editor.
                if (e.Row != null && e.Row.Index != -1)
                {
                    //BeginEdit sulla colonna descrizione
                    e.Row.Cells["Descrizione"].BeginEdit();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Runs for each cell as it is painted, so the check repeats for every visible cell. Once
        /// ValDefault holds "*" the comparison no longer matches and the value stays as it is.
        /// </summary>
        private void grdCategoria_CellFormatting(object? sender, CellFormattingEventArgs e)
        {

            if (e.Row.Cells["ValDefault"] != null && e.Row.Cells["ValDefault"].Value != null)
            {
                // Assigning Value replaces the cell's data, not just its displayed text. Any later
                // read of ValDefault from the grid, such as GetCorpoCategoriaByInterfaccia, gets
                // "*" instead of the date; ClsCategoria.GetCorpoDB saves "*" as that date again.
                if (e.Row.Cells["ValDefault"].Value.ToString() == "01/01/1800")
                {
                    e.Row.Cells["ValDefault"].Value = "*";
                }
            }
        }

        #endregion

        #region " Gestioni toolbar e menù "

        /// <summary>
        /// Clears the category selection and the code box, shows the prompt as null text and
        /// empties clsCat through SvuotaClsCategoria(false). Any exception is discarded without a
        /// message.
        /// </summary>
        private void ReloadComboCategoria()
        {
            try
            {
                this.cmbCategoria.DropDownListElement.Focus();
                cmbCategoria.NullText = this.MSG_CMB_SELEZIONA;
                cmbCategoria.SelectedIndex = -1;
                this.txtCodiceCategoria.Text = String.Empty;
                this.SvuotaClsCategoria(false);
            }
            catch
            {
            }
        }
        /// <summary>
        /// Fills clsCat's association data from its current fields, lets the user edit that data in
        /// a modal dialog, then copies it back into the fields. The refresh must come first because
        /// the dialog works on AssociazioneTipoDocumento; the caller reloads the grid afterwards
        /// because the fields may have changed.
        /// </summary>
        public void ImpostaCampiArchiviazioneSostitutiva()
        {
            try
            {
                clsCat.AggiornaCorpoAssociazioneDaCorpoCategoria();
                Frm_AssociaCampiArchSost frm_AssociaCampiArchSost = new Frm_AssociaCampiArchSost(clsCat.AssociazioneTipoDocumento);
                frm_AssociaCampiArchSost.ShowDialog();
                clsCat.AggiornaCorpoCategoriaDaCorpoAssociazione();
                frm_AssociaCampiArchSost.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Moves the current field one step up or down by Posizione. A real data row is required,
        /// and the grid must be sorted by Posizione: when it is not, the user is only offered the
        /// sort and must press the button again. After the move, selection is restored by grid
        /// index, not by field, so it lands on whichever field now fills that index.
        /// </summary>
        private void SpostaCampo(enumDirezioni direzione)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (this.grdCategoria.CurrentRow == null)
                {
                    return;
                }
                if ((this.grdCategoria.CurrentRow.Index == -1)) //New Row
                {
                    return;
                }
                if (!ClsWinFormGriglie.IsGridOrdinato(this.grdCategoria, "Posizione"))
                {
                    if (ClsMessaggioCustom.show(enumErrore.DesiderateRiordinareGrigliaPerProsecutoOperazione, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                    {
                        ClsWinFormGriglie.OrdinaGrid(this.grdCategoria, "Posizione");
                    }
                }
                else
                {
                    int iCurrentIndex = this.grdCategoria.CurrentRow.Index;
                    // Example: a current row with Posizione 4 and direction Alto calls
                    // clsCat.Sposta(4, Alto).
                    int iPosizione = Convert.ToInt32((this.grdCategoria.CurrentRow.Cells["Posizione"].Value).ToString());
                    this.grdCategoria.ClearSelection();
                    this.clsCat.Sposta(iPosizione, direzione);
                    ReloadGrid(this.grdCategoria);
                    ClsWinFormGriglie.OrdinaGrid(this.grdCategoria, "Posizione");
                    this.grdCategoria.ClearSelection();
                    this.grdCategoria.Rows[iCurrentIndex].IsSelected = true;
                    this.grdCategoria.CurrentRow = this.grdCategoria.Rows[iCurrentIndex];
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Switches the form to edit mode: shows the combo and the rename checkbox, hides and
        /// clears the name box, clears clsCat, rebinds cmbCategoria and enables delete. Rights are
        /// then fetched for the combo's current value; when nothing is selected,
        /// Convert.ToInt32(null) gives 0, so code 0 is used.
        /// </summary>
        private void AbilitaGestioneModificaCategoria()
        {
            try
            {
                this.chkRinomina.Visible = true;
                this.chkRinomina.Checked = false;
                this.txtRinomina.Text = string.Empty;
                this.cmbCategoria.Visible = true;
                this.txtNomeCategoria.Visible = false;
                this.txtNomeCategoria.Text = string.Empty;
                this.bIsNuovo = false;
                SvuotaClsCategoria(false);

                // Also clears the grid rows, so no fields of the previous category remain visible.
                LoadComboCategoria();
                this.btnElimina.Enabled = true;
                this.iCodiceCategoria = Convert.ToInt32(this.cmbCategoria.SelectedValue);
                this.clsCat.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", iCodiceCategoria);
                this.clsCat.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", iCodiceCategoria);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Resets clsCat before a change of operation. With bDuplica false the header, fields and
        /// visibility are dropped. With bDuplica true the fields are kept for a copy: rows with
        /// CampoDiSistema are left out, the rest are renumbered 1, 2, 3 in list order with
        /// CodCategoria 0, and the source category's visibility rows are fetched and moved to the
        /// new numbers. In both cases rights and barcode mapping are dropped and the file-name
        /// rules and watermark lists start empty.
        /// </summary>
        private void SvuotaClsCategoria(bool bDuplica)
        {
            if (!bDuplica)
            {
                this.clsCat.TestataCAT = null;
                this.clsCat.CorpoCAT = null;
                this.clsCat.UtenteVisibilita = null;
            }
            else
            {
                int iCodCategoriaUtenteVisibilita = 0;
                // Without a header code no visibility is fetched, and UtenteVisibilita keeps
                // whatever it held before.
                if (this.clsCat.TestataCAT.Codice.HasValue)
                {
                    iCodCategoriaUtenteVisibilita = (this.clsCat.TestataCAT.Codice.Value);
                    this.clsCat.UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(iCodCategoriaUtenteVisibilita);
                }
                this.clsCat.TestataCAT = null;
                int numCampoNuovo = 0;
                List<CorpoCategoria> cpList = new List<CorpoCategoria>();
                // Duplicate mode needs clsCat.CorpoCAT to be set; iterating a null list throws
                // here and is reported by the caller.
                foreach (CorpoCategoria item in clsCat.CorpoCAT)
                {
                    if (!item.CampoDiSistema)
                    {
                        numCampoNuovo++; //num campo
                        if (this.clsCat.UtenteVisibilita != null && this.clsCat.UtenteVisibilita.Count > 0)
                        {
                            // Copiato marks rows already moved, so they are not moved again.
                            // Example: fields with NumCampo 2 then 1. The first becomes 1 and its
                            // rows go from 2 to 1 with Copiato set. The second becomes 2 and takes
                            // only the rows that were 1 from the start, not those just moved to 1.
                            // ToList fixes the matching set before any row is changed.
                            foreach (ClsUtenteVisibilita uv in this.clsCat.UtenteVisibilita.Where(x => (x.CodCampo == item.NumCampo) && (x.Copiato == false)).ToList())
                            {
                                uv.CodCampo = numCampoNuovo;
                                uv.Copiato = true;
                            }
                        }
                        // Written only after the visibility lookup above, which needs the old
                        // number.
                        item.NumCampo = numCampoNuovo; //num campo
                        item.CodCategoria = 0;     //nuova categoria
                        cpList.Add(item);
                    }
                }
                this.clsCat.CorpoCAT = null;
                this.clsCat.CorpoCAT = cpList;
            }

            this.clsCat.DirittiDitta = null;
            this.clsCat.DirittiGruppi = null;
            this.clsCat.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            this.clsCat.ParametriWatermark = new List<ClsParametriWatermark>();
            this.clsCat.BarcodeMappatura = null;
        }
        /// <summary>
        /// Enters new-category mode, either empty (bDuplica false) or holding a renumbered copy of
        /// the current fields (true). The grid is rebound to the prepared CorpoCAT, the header
        /// controls are reset, the combo and rename controls are hidden, the name box is shown and
        /// focused, delete is disabled, and rights are fetched for code 0.
        /// </summary>
        private void AbilitaGestioneNuovaCategoria(bool bDuplica)
        {
            try
            {
                SvuotaClsCategoria(bDuplica);

                //ORA svuoto CA GRID E FACCIO RELOAD DELLA CLSCAT
                this.grdCategoria.Rows.Clear();
                ReloadGrid(grdCategoria);

                this.chkRinomina.Visible = false;
                this.chkVersion.Checked = false;
                this.ddlCategoriaTipo.SelectedValue = "";
                // 0 is the notification value a fresh category starts with.
                this.cmbDocumentiVisione.SelectedValue = 0;
                this.txtSerieProtocollo.Text = "";
                this.chkAbilitaModificaProtocollo.Checked = false;

                this.txtRinomina.Visible = false;
                this.cmbCategoria.Visible = false;
                this.txtCodiceCategoria.Text = string.Empty;
                this.txtNomeCategoria.Text = string.Empty;
                this.txtNomeCategoria.Visible = true;
                this.bIsNuovo = true;
                ClsWinFormGriglie.MoveCursorToFirstRow(this.grdCategoria);
                this.txtNomeCategoria.Focus();
                this.btnElimina.Enabled = false;
                // Code 0 stands for a category not saved yet; rights fetched with it carry no
                // existing category's settings.
                this.iCodiceCategoria = 0;
                this.clsCat.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", iCodiceCategoria);
                this.clsCat.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", iCodiceCategoria);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Copies the form into clsCat before a save and reports whether it may go on. The name
        /// comes from txtNomeCategoria in new mode, otherwise from the combo text, replaced by
        /// txtRinomina when rename is checked with a non-blank text that differs from the compared
        /// placeholder. The save fails with a warning when the grid has no rows. All rows then
        /// become CorpoCAT, empty side lists are fetched for iCodiceCategoria, and
        /// clsCat.ValidaDati gives the final answer.
        /// </summary>
        private bool ValorizzaClasseCategoriaByInterfaccia(enumOperazione operazione)
        {
            try
            {
                // Only Nuovo creates a header when missing; for Modifica the header loaded on
                // selection is reused, so it must already be set.
                if (operazione == enumOperazione.Nuovo)
                {
                    if (clsCat.TestataCAT == null)
                    {
                        clsCat.TestataCAT = new TestaCategoria(this);
                    }
                    txtCodiceCategoria.Text = string.Empty;
                }


                string descrizioneCategoria = string.Empty;
                if (this.bIsNuovo)
                {
                    if (txtNomeCategoria.Text == null || txtNomeCategoria.Text.Equals(string.Empty))
                    {
                        ClsException.GestException(enumErrore.ErroreCampoRequisito, enumErrorType.ATTENZIONE);
                        return false;
                    }
                    descrizioneCategoria = txtNomeCategoria.Text;
                }
                else
                {
                    if (cmbCategoria.SelectedItem.Text == null || cmbCategoria.SelectedItem.Text.Equals(string.Empty))
                    {
                        ClsException.GestException(enumErrore.ErroreCampoRequisito, enumErrorType.ERRORE);
                        return false;
                    }
                    descrizioneCategoria = cmbCategoria.SelectedItem.Text;
                    if (this.chkRinomina.Checked && !string.IsNullOrEmpty(txtRinomina.Text.Trim()) && !txtRinomina.Text.Equals("Nuovo nome Categoria"))
                    {
                        descrizioneCategoria = txtRinomina.Text;
                    }
                }

                clsCat.TestataCAT.Descrizione = descrizioneCategoria;
                clsCat.TestataCAT.Versioning = chkVersion.Checked;

                // With a protocol type selected, even the "" one, series and flag come from the
                // controls. Example: series "abc" is stored as "ABC".
                if (ddlCategoriaTipo.SelectedValue != null)
                {
                    clsCat.TestataCAT.TipoProtocollo = ddlCategoriaTipo.SelectedValue.ToString();
                    clsCat.TestataCAT.SerieProtocollo = this.txtSerieProtocollo.Text.ToUpper();
                    clsCat.TestataCAT.AmmettiCambioProtocollo = chkAbilitaModificaProtocollo.Checked;
                }
                else
                {
                    clsCat.TestataCAT.TipoProtocollo = "";
                    clsCat.TestataCAT.SerieProtocollo = "";
                    clsCat.TestataCAT.AmmettiCambioProtocollo = false;
                }

                if (cmbDocumentiVisione.SelectedValue != null)
                {
                    int intNotificheUtenti = 0;
                    // TryParse leaves 0 when the selected value is not an integer.
                    int.TryParse(cmbDocumentiVisione.SelectedValue.ToString(), out intNotificheUtenti);
                    clsCat.TestataCAT.NotificheUtenti = intNotificheUtenti;
                }
                else
                {
                    clsCat.TestataCAT.NotificheUtenti = 0;
                }
                clsCat.TestataCAT.NotificheUtenti = 0;
                if (cmbDocumentiVisione.SelectedValue != null)
                {
                    int intNotificheUtenti = 0;
                    int.TryParse(cmbDocumentiVisione.SelectedValue.ToString(), out intNotificheUtenti);
                    clsCat.TestataCAT.NotificheUtenti = intNotificheUtenti;
                }



                if (!this.bIsNuovo)
                {
                    // In edit mode the header code is taken from the combo, not kept from the
                    // loaded header.
                    clsCat.TestataCAT.Codice = Convert.ToInt32(this.cmbCategoria.SelectedValue);
                }



                // Checked before CorpoCAT is rebuilt, so an empty grid leaves the existing fields
                // in clsCat as they were.
                if (this.grdCategoria.Rows.Count <= 0)
                {
                    ClsException.GestException("Per proseguire occorre specificare almeno un campo per la categoria corrente.", enumErrorType.ATTENZIONE);
                    return false;
                }
                // Every grid row is rebuilt, so edits made in Descrizione, Obbligatorio and
                // NascondiAdUtente reach clsCat here.
                clsCat.CorpoCAT = GetListaCorpoCategoriaByGridViewRows(grdCategoria.Rows);

                // Fetched only when empty, so lists changed in the rights, visibility or barcode
                // dialogs are kept.
                if (clsCat.DirittiGruppi == null || clsCat.DirittiGruppi.Count == 0)
                {
                    this.clsCat.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", iCodiceCategoria);
                }
                if (clsCat.DirittiDitta == null || clsCat.DirittiDitta.Count == 0)
                {
                    this.clsCat.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", iCodiceCategoria);
                }
                if (this.clsCat.UtenteVisibilita == null || this.clsCat.UtenteVisibilita.Count == 0)
                {
                    this.clsCat.UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(iCodiceCategoria);
                }
                if (this.clsCat.BarcodeMappatura == null || this.clsCat.BarcodeMappatura.Count == 0)
                {
                    clsCat.BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(iCodiceCategoria);
                }

                if (!clsCat.ValidaDati(operazione, false))
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return false;
            }
        }
        /// <summary>
        /// Same mapping as the public overload, applied to the selected rows only; used when
        /// deleting fields. Returns null after reporting if the loop throws.
        /// </summary>
        private List<CorpoCategoria> GetListaCorpoCategoriaByGridViewRows(GridViewSelectedRowsCollection gridViewSelectedRowsCollection)
        {
            try
            {

                List<CorpoCategoria> retVal = new List<CorpoCategoria>();
                foreach (GridViewRowInfo riga in gridViewSelectedRowsCollection)
                {

                    CorpoCategoria corpoApp = new CorpoCategoria(this);
                    corpoApp = GetCorpoCategoriaByInterfaccia(riga);

                    retVal.Add(corpoApp);
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return null;
            }
        }
        /// <summary>
        /// Maps each row of the collection with GetCorpoCategoriaByInterfaccia. A row whose mapping
        /// fails adds a null entry; a failure in the loop itself returns null.
        /// </summary>
        public List<CorpoCategoria> GetListaCorpoCategoriaByGridViewRows(GridViewRowCollection gridViewRowCollection)
        {
            try
            {

                List<CorpoCategoria> retVal = new List<CorpoCategoria>();
                foreach (GridViewRowInfo riga in gridViewRowCollection)
                {

                    CorpoCategoria corpoApp = new CorpoCategoria(this);
                    corpoApp = GetCorpoCategoriaByInterfaccia(riga);

                    retVal.Add(corpoApp);
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return null;
            }
        }
        /// <summary>
        /// Maps one grid row to a new CorpoCategoria by column name. Boolean columns are true only
        /// when non-null and convertible to true; numeric columns go through Convert, where a null
        /// cell gives 0. Tipo and Metadato are read from the combo columns cmbTipo and cmbMetadato,
        /// not from the hidden Tipo and Metadato columns. Any conversion error is reported and null
        /// returned; for example a Lunghezza of 40000 overflows Convert.ToInt16.
        /// </summary>
        public CorpoCategoria GetCorpoCategoriaByInterfaccia(GridViewRowInfo riga)
        {
            try
            {
                return new CorpoCategoria(this)
                {
                    CodCategoria = Convert.ToInt32(riga.Cells["CodCategoria"].Value),
                    NumCampo = Convert.ToInt32(riga.Cells["NumCampo"].Value),
                    CampoDiSistema = riga.Cells["CampoDiSistema"].Value != null && (Convert.ToBoolean(riga.Cells["CampoDiSistema"].Value)) ? true : false,
                    CampoAggiuntivo = riga.Cells["CampoAggiuntivo"].Value != null && (Convert.ToBoolean(riga.Cells["CampoAggiuntivo"].Value)) ? true : false,
                    NascondiAdUtente = riga.Cells["NascondiAdUtente"].Value != null && (Convert.ToBoolean(riga.Cells["NascondiAdUtente"].Value)) ? true : false,
                    ChiavePrimaria = riga.Cells["ChiavePrimaria"].Value != null && (Convert.ToBoolean(riga.Cells["ChiavePrimaria"].Value)) ? true : false,
                    CodCampo = Convert.ToInt32(riga.Cells["CodCampo"].Value),
                    CodGruppo = Convert.ToInt32(riga.Cells["CodGruppo"].Value),
                    Descrizione = riga.Cells["Descrizione"].Value == null ? string.Empty : riga.Cells["Descrizione"].Value.ToString(),
                    CodTabella = Convert.ToInt32(riga.Cells["CodTabella"].Value),
                    Posizione = Convert.ToInt32(riga.Cells["Posizione"].Value),
                    Nome = (riga.Cells["Nome"].Value == null ? string.Empty : riga.Cells["Nome"].Value.ToString()),
                    Lunghezza = Convert.ToInt16(riga.Cells["Lunghezza"].Value),
                    Obbligatorio = riga.Cells["Obbligatorio"].Value != null && (Convert.ToBoolean(riga.Cells["Obbligatorio"].Value)) ? true : false,
                    Tipo = (riga.Cells["cmbTipo"].Value == null ? null : riga.Cells["cmbTipo"].Value.ToString()),
                    Univoco = riga.Cells["Univoco"].Value != null && (Convert.ToBoolean(riga.Cells["Univoco"].Value)) ? true : false,
                    ValDefault = (riga.Cells["ValDefault"].Value != null ? riga.Cells["ValDefault"].Value.ToString() : string.Empty),
                    Metadato = (riga.Cells["cmbMetadato"].Value == null ? null : riga.Cells["cmbMetadato"].Value.ToString()),
                    TabellaBaseProvenienza = (riga.Cells["TabellaBaseProvenienza"].Value == null ? string.Empty : riga.Cells["TabellaBaseProvenienza"].Value.ToString()),
                    Visibile = true //sempre visibile o non visibile gestito solo da pannello visibilità gruppi
                };

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return null;
            }
        }
        /// <summary>
        /// Cancels the edit in progress and rebinds the grid from CorpoCAT, dropping cell changes
        /// that were never validated. When no edit is active but the new-row placeholder is
        /// current, that row is deleted first. In both cases selection then moves one row up.
        /// </summary>
        public void AnnullaModifiche(RadGridView grid)
        {
            if (grid.IsInEditMode)
            {
                grid.CancelEdit();
                bAnnullaModifiche = true;
                ReloadGrid(grid);
                grid.GridNavigator.SelectPreviousRow(1);
            }
            else
            {
                if (grid.CurrentRow is GridViewNewRowInfo)
                {
                    grid.CancelEdit();
                    bAnnullaModifiche = true;
                    grid.CurrentRow.Delete();
                    grid.CurrentRow.Dispose();
                    ReloadGrid(grid);
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
        }
        /// <summary>
        /// Saves a new category: fills clsCat as Nuovo, asks for the password, calls
        /// clsCat.SalvaCategoria, then returns to edit mode with no category selected. Returns
        /// false when filling fails, the password dialog does not allow going on, or the save
        /// fails.
        /// </summary>
        public bool SalvaCategoria()
        {
            try
            {
                if (ValorizzaClasseCategoriaByInterfaccia(enumOperazione.Nuovo))
                {
                    bool ProcediOk = true;
                    Frm_RichiediPassword frm = new Frm_RichiediPassword();
                    frm.SetProvenienza(enumProvenienzaFormRichiestaPassword.Categoria);
                    frm.ShowDialog();
                    // The initial true is always overwritten by the dialog's answer.
                    ProcediOk = frm.GetProcedi();
                    frm.Dispose();
                    if (ProcediOk && clsCat.SalvaCategoria(enumOperazione.Nuovo))
                    {
                        AbilitaGestioneModificaCategoria();
                        ReloadComboCategoria();
                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            return false;
        }

        /// <summary>
        /// In edit mode a category must be selected. Opens the rights dialog for company rights,
        /// with code 0 and no name for a new category, otherwise the header's code and description.
        /// The list in clsCat.DirittiDitta is handed over and replaced with the one the dialog
        /// returns.
        /// </summary>
        public void ImpostaDirittiDitta()
        {
            try
            {
                if (this.cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsException.GestException(enumErrore.SelezionareUnaCategoriaPerProsecutoOperazione, enumErrorType.ERRORE);
                        return;
                    }
                }
                Frm_DirittiGruppo frm = new Frm_DirittiGruppo();

                if (this.bIsNuovo)
                {
                    frm.SetCodiceCategoria(0, null);
                }
                else
                {
                    frm.SetCodiceCategoria(Convert.ToInt32(clsCat.TestataCAT.Codice), clsCat.TestataCAT.Descrizione);
                }
                frm.SetProvenienza(enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Ditta);
                frm.SetTipoGestione(enumOggettiPerDiritti.Categoria);
                frm.SetListaDirittiDitta(this.clsCat.DirittiDitta);
                frm.ShowDialog();
                this.clsCat.DirittiDitta = frm.GetListaDirittiDitta();
                frm.Dispose();

            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di lancio form per impostare i diritti ditta associati alla tabella base attuale:" + ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Same flow as ImpostaDirittiDitta for group rights, exchanging clsCat.DirittiGruppi; a
        /// missing selection is reported as a warning.
        /// </summary>
        public void ImpostaDirittiGruppo()
        {
            try
            {
                if (this.cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsException.GestException(enumErrore.SelezionareUnaCategoriaPerProsecutoOperazione, enumErrorType.ATTENZIONE);
                        return;
                    }
                }
                Frm_DirittiGruppo frm = new Frm_DirittiGruppo();

                if (this.bIsNuovo)
                {
                    frm.SetCodiceCategoria(0, null);
                }
                else
                {
                    frm.SetCodiceCategoria(Convert.ToInt32(clsCat.TestataCAT.Codice), clsCat.TestataCAT.Descrizione);
                }
                frm.SetProvenienza(enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppo);
                frm.SetTipoGestione(enumOggettiPerDiritti.Categoria);
                frm.SetListaDirittiGruppi(this.clsCat.DirittiGruppi);
                frm.ShowDialog();
                this.clsCat.DirittiGruppi = frm.GetListaDirittiGruppi();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Saves an edited category: fills clsCat as Modifica, asks for the password, saves, then
        /// returns to edit mode with the selection and clsCat cleared. Returns false at the first
        /// step that fails.
        /// </summary>
        public bool SalvaModificaCategoria()
        {
            try
            {
                if (!ValorizzaClasseCategoriaByInterfaccia(enumOperazione.Modifica))
                {
                    return false;
                }

                bool ProcediOk = true;
                Frm_RichiediPassword frm = new Frm_RichiediPassword();
                frm.SetProvenienza(enumProvenienzaFormRichiestaPassword.Categoria);
                frm.ShowDialog();
                ProcediOk = frm.GetProcedi();
                frm.Dispose();

                if (ProcediOk)
                {
                    clsCat.senderPerGestore = this;
                    if (clsCat.SalvaCategoria(enumOperazione.Modifica))
                    {
                        int iCodiceSalvato = iCodiceCategoria;
                        AbilitaGestioneModificaCategoria();
                        cmbCategoria.Select();
                        cmbCategoria.SelectedIndex = -1;
                        cmbCategoria.NullText = this.MSG_CMB_SELEZIONA;
                        SvuotaClsCategoria(false);

                        // iCodiceSalvato holds the saved category's code, taken before
                        // AbilitaGestioneModificaCategoria reassigned iCodiceCategoria from the
                        // reloaded combo. The stored filter layout is reset only when that value
                        // is non-zero. Example key for code 12:
                        // "frmfiltrodinamico_grd_KEY_P_12".
                        if (iCodiceSalvato != 0)
                        {
                            ClsRecentLayout.ResetFilterLayout($"frmfiltrodinamico_grd_KEY_P_{iCodiceSalvato}");
                        }

                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            return false;
        }
        /// <summary>
        /// Enters edit mode. When already editing, it asks for confirmation first, since clsCat is
        /// cleared; from new mode, and on the first Load, it switches without asking.
        /// </summary>
        private void ModificaCategoria()
        {
            try
            {
                if (!this.bIsNuovo)
                {
                    if ((ClsMessaggioCustom.show(enumErrore.DesiderateCambiareOperazione, MessageBoxButtonsBF.OKCancel).Equals(DialogResultBF.OK)))
                    {
                        AbilitaGestioneModificaCategoria();
                        this.bIsNuovo = false;
                        SvuotaClsCategoria(false);
                        ReloadComboCategoria();
                    }
                }
                else
                {
                    AbilitaGestioneModificaCategoria();
                    this.bIsNuovo = false;
                    ReloadComboCategoria();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Available only for a saved category selected in the combo. clsCat itself is handed to
        /// the dialog, and nothing is read back afterwards.
        /// </summary>
        public void GestioneWatermark()
        {
            try
            {
                if (this.cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsException.GestException(enumErrore.SelezionareUnaCategoriaPerProsecutoOperazione, enumErrorType.ERRORE);
                        return;
                    }
                }

                if (this.bIsNuovo)
                {
                    ClsException.GestException(enumErrore.OperazioneNonDisponibilePerNuovaCategoria, enumErrorType.ATTENZIONE);
                    return;
                }
                frmGestioneWatermark frm = new frmGestioneWatermark(clsCat);
                frm.SetText(this);
                frm.ShowDialog();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE);
            }
        }

        #endregion

        #region " Click Events"

        /// <summary>
        /// Needs a selected category in edit mode; the grid is reloaded afterwards because the
        /// dialog's data is copied back into the fields.
        /// </summary>
        private void btnAssociaCampiArchiviazioneSostitutiva_Click(object? sender, EventArgs e)
        {
            if (this.cmbCategoria.Visible)
            {
                if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                {
                    ClsException.GestException(enumErrore.SpecificareGruppoPerProsecutoOperazione, enumErrorType.ATTENZIONE);//"Specificare un gruppo per procedere con l'operazione richiesta."
                    return;
                }
            }

            ImpostaCampiArchiviazioneSostitutiva();
            ReloadGrid(grdCategoria);
        }
        /// <summary>
        /// Closing raises FormClosed, which stores the form size.
        /// </summary>
        private void btnChiudi_Click(object? sender, EventArgs e)
        {
            this.Close();
        }
        private void btnModificaCategoria_Click(object? sender, EventArgs e)
        {
            ModificaCategoria();
        }
        /// <summary>
        /// In edit mode a category must be selected. The name box is focused, then new mode starts
        /// with a renumbered copy of the current fields without system fields, ready to be saved
        /// under a new name.
        /// </summary>
        private void btnDuplicazioneCategoria_Click(object? sender, EventArgs e)
        {
            if (this.cmbCategoria.Visible)
            {
                if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                {
                    ClsException.GestException(enumErrore.SpecificareGruppoPerProsecutoOperazione, enumErrorType.ATTENZIONE);//"Specificare un gruppo per procedere con l'operazione richiesta."
                    return;
                }
            }
            this.txtNomeCategoria.TextBoxElement.TextBoxItem.HostedControl.Select();
            this.txtNomeCategoria.TextBoxElement.TextBoxItem.Focus();
            AbilitaGestioneNuovaCategoria(true);

        }
        /// <summary>
        /// Asks for confirmation only when work would be lost: new mode with rows, or a name
        /// already typed. Either way the grid ends up empty and focus goes to the name box.
        /// </summary>
        private void btnNuovaCategoria_Click(object? sender, EventArgs e)
        {
            try
            {
                if ((this.bIsNuovo && this.grdCategoria.Rows.Count > 0) || (!this.txtNomeCategoria.Text.Equals(String.Empty)))
                {
                    if ((ClsMessaggioCustom.show(enumErrore.OperazioneAnnullerannoDatiVerraEseguitaPerNuovaOperazione, MessageBoxButtonsBF.OKCancel).Equals(DialogResultBF.OK)))
                    {
                        AbilitaGestioneNuovaCategoria(false);
                        this.grdCategoria.Rows.Clear();
                    }
                }
                else
                {
                    AbilitaGestioneNuovaCategoria(false);
                    this.grdCategoria.Rows.Clear();
                }
                this.txtNomeCategoria.TextBoxElement.TextBoxItem.HostedControl.Select();
                this.txtNomeCategoria.TextBoxElement.TextBoxItem.Focus();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// In edit mode a category must be selected. After a Yes, bIsNuovo decides between creating
        /// and updating; only the update path shows a success message here.
        /// </summary>
        private void btnSalva_Click(object? sender, EventArgs e)
        {
            if (this.cmbCategoria.Visible)
            {
                if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                {
                    ClsException.GestException(enumErrore.SelezionareUnaCategoriaPerProsecutoOperazione, enumErrorType.ERRORE);
                    return;
                }
            }
            if (ClsMessaggioCustom.show(enumErrore.DesiderateSalvareOperazione, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
            {
                if (bIsNuovo)
                {
                    SalvaCategoria();
                }
                else
                {
                    if (SalvaModificaCategoria())
                    {
                        ClsException.GestException(enumErrore.OperazioneEseguitaCorrettamente, enumErrorType.ERRORE);
                        ReloadComboCategoria();
                    }
                }
            }
        }
        /// <summary>
        /// Moves to the last row and opens the editor on its Nome cell.
        /// </summary>
        private void btnNuovoCampo_Click(object? sender, EventArgs e)
        {
            this.grdCategoria.Select();
            this.grdCategoria.Focus();
            ClsWinFormGriglie.MoveCursorToLastRow(this.grdCategoria);
            this.grdCategoria.CurrentRow.Cells["Nome"].IsSelected = true;
            this.grdCategoria.CurrentRow.Cells["Nome"].BeginEdit();
        }
        /// <summary>
        /// Only moves focus to the name box; committing the row is left to the grid's own
        /// validation events.
        /// </summary>
        private void btnSalvaCampo_Click(object? sender, EventArgs e)
        {
            this.txtNomeCategoria.Focus();
        }
        /// <summary>
        /// With the new-row placeholder current, it deletes the grid row at the end where
        /// AddNewRowPosition places new rows (last for Bottom, first otherwise). On a data row it
        /// writes the values saved in riga back into the current row's cells.
        /// </summary>
        private void btnRipristinaCampo_Click(object? sender, EventArgs e)
        {
            if (clsCat.CorpoCAT == null)
                return;
            try
            {
                if (this.grdCategoria.CurrentRow != null)
                {
                    if (this.grdCategoria.SelectedRows.Count > 0 || this.grdCategoria.CurrentRow.Index == -1)
                    {
                        if (this.grdCategoria.CurrentRow.Index == -1)
                        {
                            //SE seleziono una nuova riga la remuovo
                            if (this.grdCategoria.CurrentRow is GridViewNewRowInfo && this.grdCategoria.Rows.Count > 0)
                            {
                                if (this.grdCategoria.MasterTemplate.AddNewRowPosition == SystemRowPosition.Bottom)
                                {
                                    this.grdCategoria.Rows[grdCategoria.Rows.Count - 1].Delete();
                                }
                                else
                                {
                                    this.grdCategoria.Rows[0].Delete();
                                }
                            }
                        }
                        else
                        {
                            if (riga != null)
                            {
                                foreach (GridViewCellInfo cell in riga.Cells)
                                {
                                    this.grdCategoria.CurrentRow.Cells[cell.ColumnInfo.Name].Value = cell.Value;
                                }
                            }
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Shows the wait cursor around the group-rights dialog and restores it in finally.
        /// </summary>
        private void btnDirittiGruppo_Click(object? sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ImpostaDirittiGruppo();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Shows the wait cursor around the company-rights dialog and restores it in finally.
        /// </summary>
        private void btnDirittiDitta_Click(object? sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ImpostaDirittiDitta();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Available only for a saved, selected category. The dialog gets bIsNuovo, the code and
        /// clsCat, and from here on the form works on the category object it returns.
        /// </summary>
        private void btnMappaturaBarcode_Click(object? sender, EventArgs e)
        {
            try
            {
                if (this.cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsException.GestException(enumErrore.SelezionareUnaCategoriaPerProsecutoOperazione, enumErrorType.ATTENZIONE);
                        return;
                    }
                }

                if (bIsNuovo)
                {
                    ClsException.GestException(enumErrore.SalvareCategoriaCorrentePerProsecutoModifiche, enumErrorType.ATTENZIONE);
                    return;
                }
                Frm_MappaturaBarcode frm = new Frm_MappaturaBarcode();

                frm.SetBarcodeMappatura(bIsNuovo, iCodiceCategoria, this.clsCat);
                frm.ShowDialog();
                this.clsCat = frm.GetCategoria();

                frm.Dispose();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        //Elimina categoria
        private void btnEliminaCategoria_Click(object? sender, EventArgs e)
        {
            // Deletes the selected category after a Yes and the password: reloads it by code, then
            // calls EliminaCategoria with bEliminaArchiviStorici, bEliminaIterAssociato and
            // bEliminaDocumentiArchiviati all false. On success it returns to edit mode with the
            // selection cleared; on false it shows the message asking for another operation first.
            if (this.cmbCategoria.Visible)
            {
                if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                {
                    ClsException.GestException(enumErrore.SelezionareUnaCategoriaPerProsecutoOperazione, enumErrorType.ATTENZIONE);
                    return;
                }
            }
            try
            {
                if (ClsMessaggioCustom.show(enumErrore.DesiderateEliminareOperazione, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    bool ProcediOk = true;
                    Frm_RichiediPassword frm = new Frm_RichiediPassword();
                    frm.SetProvenienza(enumProvenienzaFormRichiestaPassword.Categoria);
                    frm.ShowDialog();
                    ProcediOk = frm.GetProcedi();
                    frm.Dispose();

                    if (ProcediOk && clsCat.ValorizzaClasseCategoriaByCodice(Convert.ToInt32(cmbCategoria.SelectedValue)))
                    {
                        bool bEliminaArchiviStorici = false;
                        bool bEliminaIterAssociato = false;
                        bool bEliminaDocumentiArchiviati = false;
                        if (clsCat.EliminaCategoria(bEliminaArchiviStorici, bEliminaIterAssociato, bEliminaDocumentiArchiviati))
                        {
                            //OPERAZIONE EFFETTUATA CON SUCCESSO
                            ClsException.GestException(enumErrore.OperazioneEffettuataConSuccesso, enumErrorType.ERRORE);
                            AbilitaGestioneModificaCategoria();
                            ReloadComboCategoria();
                        }
                        else
                        {
                            //Effettuare un'altra operazione prima di eliminare questa categoria
                            ClsException.GestException(enumErrore.EffettuareUnAltraOperazione, enumErrorType.ATTENZIONE);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Shows the rename box when checked. When unchecked it hides the box and writes
        /// placeholder text, and ValorizzaClasseCategoriaByInterfaccia ignores the box while
        /// unchecked.
        /// </summary>
        private void chkRinomina_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            if (chkRinomina.Checked)
            {
                this.txtRinomina.Visible = true;
                this.txtRinomina.SelectAll();
            }
            else
            {
                this.txtRinomina.Visible = false;
                this.txtRinomina.Text = "Nuovo nome categoria";
            }
        }
        /// <summary>
        /// Needs a saved category whose header and fields are loaded; the dialog edits it, and the
        /// returned object replaces clsCat.
        /// </summary>
        private void btnRegolaNomeFile_Click(object? sender, EventArgs e)
        {
            try
            {
                if (this.cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsException.GestException(enumErrore.SelezionareUnaCategoriaPerProsecutoOperazione, enumErrorType.ATTENZIONE);
                        return;
                    }
                }
                if (this.bIsNuovo)
                {
                    ClsException.GestException(enumErrore.OperazioneNonDisponibilePerNuovaCategoria, enumErrorType.ATTENZIONE);
                }
                else
                {
                    if (clsCat is not null && clsCat.TestataCAT is not null && this.clsCat.CorpoCAT is not null)
                    {
                        Frm_RegolaNomeFile frm = new Frm_RegolaNomeFile();
                        frm.SetText(this);
                        frm.SetCategoria(this.clsCat);
                        frm.ShowDialog();
                        this.clsCat = frm.GetCategoria();

                        frm.Dispose();
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.ErroreNonGestito, enumErrorType.ATTENZIONE);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// The dialog gets only the category code; afterwards UtenteVisibilita is fetched again for
        /// that code, so clsCat reflects what the dialog left stored.
        /// </summary>
        private void btnDirittiUtente_Click(object? sender, EventArgs e)
        {
            try
            {
                if (this.cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsException.GestException(enumErrore.SpecificareGruppoPerProsecutoOperazione, enumErrorType.ATTENZIONE);//"Specificare un gruppo per procedere con l'operazione richiesta."
                        return;
                    }
                }

                if (this.bIsNuovo)
                {
                    ClsException.GestException(enumErrore.SalvareCategoriaCorrentePerProsecutoModifiche, enumErrorType.ATTENZIONE);
                    return;
                }
                Frm_UtenteGruppiVisibilita frm = new Frm_UtenteGruppiVisibilita(iCodiceCategoria);
                frm.ShowDialog();

                this.clsCat.UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(this.iCodiceCategoria);

                ClsWinFormGriglie.OrdinaGrid(this.grdCategoria, "Posizione");
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Opens the field picker with clsCat and a new base-table object. With no group returned,
        /// the chosen base table's fields are merged through AggiornaCorpoByTabellaBase; with a
        /// group, its number is passed as well. A table counts only with a non-zero Codice, and the
        /// grid reloads only when the merge reports success.
        /// </summary>
        private void btnGestioneCampiTabellaBase_Click(object? sender, EventArgs e)
        {
            try
            {
                if (this.cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsException.GestException(enumErrore.SelezionareUnaCategoriaPerProsecutoOperazione, enumErrorType.ERRORE);
                        return;
                    }
                }
                Frm_SceltaCampiPerCategoria frm = new Frm_SceltaCampiPerCategoria();
                ClsTabellaBase tabBase = new ClsTabellaBase(this);

                frm.SetCategoria(clsCat);
                frm.SetTabellaBase(tabBase);
                frm.StartPosition = FormStartPosition.CenterScreen;
                frm.ShowDialog();
                tabBase = frm.GetTabellaBase();
                if ((frm.GetGruppo()) == null)
                {
                    if ((tabBase != null) && (tabBase.TestataTB != null) && tabBase.TestataTB.Codice.HasValue && tabBase.TestataTB.Codice != 0)
                    {
                        if (tabBase.CorpoTB != null && tabBase.CorpoTB.Count > 0)
                        {
                            if (clsCat.CorpoCAT == null)
                            {
                                clsCat.CorpoCAT = new List<CorpoCategoria>();
                            }
                            if (clsCat.AggiornaCorpoByTabellaBase(tabBase.CorpoTB, Convert.ToInt32(tabBase.TestataTB.Codice)))
                            {
                                this.ReloadGrid(this.grdCategoria);

                            }
                        }
                    }
                }
                else
                {
                    if ((tabBase != null) && (tabBase.TestataTB != null) && tabBase.TestataTB.Codice.HasValue && tabBase.TestataTB.Codice != 0)
                    {
                        if ((tabBase.CorpoTB != null) && (clsCat.AggiornaCorpoByTabellaBase(tabBase.CorpoTB, Convert.ToInt32(tabBase.TestataTB.Codice), Convert.ToInt32(frm.GetGruppo()))))
                        {
                            this.ReloadGrid(this.grdCategoria);
                        }
                    }
                    frm.Dispose();
                }

                ClsWinFormGriglie.OrdinaGrid(this.grdCategoria, "Posizione");

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        /// <summary>
        /// Takes clsCat's current custom fields, lets the user edit them, and when the dialog
        /// returns a list removes all existing custom fields and adds the returned ones. Removal
        /// must succeed before anything is added; a null result leaves the fields untouched.
        /// </summary>
        private void btnGestioneCampiPersonalizzati_Click(object? sender, EventArgs e)
        {
            try
            {
                if (this.cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsException.GestException(enumErrore.SelezionareUnaCategoriaPerProsecutoOperazione, enumErrorType.ATTENZIONE);
                        return;
                    }
                }

                Frm_InserCampiExtraCategoria frm = new Frm_InserCampiExtraCategoria();

                List<CorpoCategoria> lstCpCategorie = clsCat.ValorizzaCampiPersonalizzatiByClasseCategoria();

                frm.SetCategoria(lstCpCategorie);
                frm.ShowDialog();
                lstCpCategorie = frm.GetCategoria();

                if ((lstCpCategorie != null) && (clsCat.RimuoviCampiPersonalizzatiByClasseCategoria()))
                {
                    if (clsCat.AggiungiCorpoByCampiPersonalizzati(lstCpCategorie))
                    {
                        ReloadGrid(this.grdCategoria);
                    }
                }
                ClsWinFormGriglie.OrdinaGrid(this.grdCategoria, "Posizione");
                frm.Dispose();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Only for a saved category; the dialog receives the combo's code.
        /// </summary>
        private void btnAssociazioneTabBase_Click(object? sender, EventArgs e)
        {
            try
            {
                if (this.cmbCategoria.Visible)
                {
                    if (cmbCategoria.SelectedItem == null || cmbCategoria.SelectedItem.Value.ToString() == "")
                    {
                        ClsException.GestException(enumErrore.SpecificareGruppoPerProsecutoOperazione, enumErrorType.ERRORE);//"Specificare un gruppo per procedere con l'operazione richiesta."
                        return;
                    }
                }
                if (this.bIsNuovo)
                {
                    ClsException.GestException(enumErrore.SalvareCategoriaCorrentePerProsecutoModifiche, enumErrorType.ERRORE);
                    return;
                }
                frmCategoriaTabBase frm = new frmCategoriaTabBase();

                frm.CodCategoria = Convert.ToInt32(cmbCategoria.SelectedValue);
                frm.ShowDialog();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Deletes selected fields. In new mode, after confirmation and validation, rows are
        /// deleted from the highest index down, and before each deletion any copied visibility rows
        /// for that NumCampo are removed. In edit mode a single row is allowed: a system field is
        /// refused with a message, otherwise the CorpoCAT entry with that NumCampo and the grid row
        /// are removed.
        /// </summary>
        private void btnCancellaCampo_Click(object? sender, EventArgs e)
        {
            if (clsCat.CorpoCAT == null)
                return;
            try
            {
                if (this.bIsNuovo)
                {
                    if ((ClsMessaggioCustom.show(enumErrore.DesiderateEliminareRigheSelezionate, MessageBoxButtonsBF.OKCancel).Equals(DialogResultBF.OK)))
                    {
                        if (this.grdCategoria.SelectedRows.Count > 0)
                        {
                            List<CorpoCategoria>? corpi = new List<CorpoCategoria>();
                            corpi = this.GetListaCorpoCategoriaByGridViewRows(this.grdCategoria.SelectedRows);
                            if (clsCat.ValidaEliminazioneListaCorpo(bGridCambiata, corpi))
                            {
                                int[] iIndexRighe = new int[this.grdCategoria.SelectedRows.Count];
                                for (int i = 0; i < (this.grdCategoria.SelectedRows.Count); i++)
                                {
                                    iIndexRighe[i] = this.grdCategoria.SelectedRows[i].Index;
                                }
                                // Deleting from the highest index keeps the other saved indexes
                                // valid. Example: selected [1, 4, 2] sorts to [1, 2, 4] and
                                // reverses to [4, 2, 1].
                                Array.Sort(iIndexRighe);
                                Array.Reverse(iIndexRighe);
                                // Rimuovo dagli UtenteVisibilita le righe copiate se ne ho, così non avrò problemi quando devo riordinare
                                for (int i = 0; i < iIndexRighe.Length; i++)
                                {
                                    if ((clsCat != null) && (clsCat.UtenteVisibilita != null) && (clsCat.UtenteVisibilita.Count > 0))
                                    {
                                        int NumCampo = Convert.ToInt32(this.grdCategoria.Rows[iIndexRighe[i]].Cells["NumCampo"].Value);
                                        if (NumCampo > 0)
                                        {
                                            // Drops visibility rows that were copied during
                                            // duplication for this field number, so they cannot
                                            // attach to a field renumbered later.
                                            clsCat.UtenteVisibilita.RemoveAll(x => ((x.Copiato == true) && (x.CodCampo == NumCampo)));
                                        }
                                    }
                                    this.grdCategoria.Rows[iIndexRighe[i]].Delete();
                                }
                                //OPERAZIONE EFFETTUATA CON SUCCESSO
                                bGridCambiata = false;
                                this.clsCat.iMaxNumCampo = this.clsCat.iMaxNumCampo - 1;
                            }

                        }
                    }
                }
                else
                {
                    // Edit mode accepts one row at a time.
                    if (this.grdCategoria.SelectedRows.Count > 1)
                    {
                        ClsException.GestException(enumErrore.ImpossibileEliminareDatiGruppiPerCategoria, enumErrorType.ATTENZIONE);
                        return;
                    }
                    if ((ClsMessaggioCustom.show(enumErrore.DesiderateEliminareRigheSelezionate, MessageBoxButtonsBF.OKCancel).Equals(DialogResultBF.OK)))
                    {
                        if (this.grdCategoria.SelectedRows.Count > 0)
                        {
                            List<CorpoCategoria>? corpi = new List<CorpoCategoria>();
                            corpi = this.GetListaCorpoCategoriaByGridViewRows(this.grdCategoria.SelectedRows);
                            if (clsCat.ValidaEliminazioneListaCorpo(bGridCambiata, corpi))
                            {

                                for (int i = 0; i < this.grdCategoria.SelectedRows.Count; i++)
                                {
                                    bool bCampoSistema = false;
                                    if (Convert.ToBoolean(this.grdCategoria.SelectedRows[i].Cells["CampoDiSistema"].Value))
                                    {
                                        bCampoSistema = true;
                                    }
                                    else
                                    {
                                        int numCampoAttuale = Convert.ToInt32($"{this.grdCategoria.SelectedRows[i].Cells["numCampo"].Value}");
                                        CorpoCategoria? c = clsCat.CorpoCAT.Find(x => (x.NumCampo == numCampoAttuale));
                                        if (c != null)
                                        {
                                            clsCat.CorpoCAT.Remove(c);
                                        }
                                        bGridCambiata = false;
                                        this.grdCategoria.SelectedRows[i].Delete();
                                    }

                                    if (bCampoSistema)
                                    {
                                        ClsException.GestException(enumErrore.ImpossibileEliminareCampiSistema, enumErrorType.ERRORE);
                                    }
                                }
                            }

                        }
                    }
                }


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Moves the current field one step up.
        /// </summary>
        private void btnSpostaSu_Click(object? sender, EventArgs e)
        {
            SpostaCampo(enumDirezioni.Alto);
        }
        /// <summary>
        /// Moves the current field one step down.
        /// </summary>
        private void btnSpostaGiu_Click(object? sender, EventArgs e)
        {
            SpostaCampo(enumDirezioni.Basso);
        }

        #endregion

        /// <summary>
        /// Shows the wait cursor around the watermark dialog and restores it in finally.
        /// </summary>
        private void tlbGestioneWatermark_Click(object? sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                GestioneWatermark();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region " Funzioni Griglia "

        /// <summary>
        /// Rebinds the grid to clsCat.CorpoCAT and reapplies the column setup; bGridCambiata is
        /// cleared because the grid now matches the list. Called after every change made to
        /// CorpoCAT outside the grid.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            this.bGridCambiata = false;
            ValorizzaDataSource(grid);
            ImpostazioniGrigliaCategoria(grid);

        }
        /// <summary>
        /// Binds the grid to CorpoCAT, creating it when null, and recreates two extra combo
        /// columns: cmbTipo with the type choices and cmbMetadato with the metadata choices. Each
        /// row's combo cells are filled from its Tipo and Metadato, and TabellaBaseProvenienza from
        /// a base-table lookup. System-field rows get a read-only Descrizione cell.
        /// </summary>
        public void ValorizzaDataSource(RadGridView grid)
        {
            grid.DataSource = null;

            if (clsCat.CorpoCAT is null)
            {
                clsCat.CorpoCAT = new List<CorpoCategoria>();
            }

            grid.DataSource = clsCat.CorpoCAT;

            //colonna CMB per selezionare TIPO
            grid.Columns.Remove("cmbTipo");
            grid.Columns.Remove("cmbMetadato");
            GridViewComboBoxColumn comboBoxColumn = new GridViewComboBoxColumn();
            comboBoxColumn.FieldName = "cmbTipo";
            comboBoxColumn.HeaderText = "Tipo";
            this.grdCategoria.Columns.Add(comboBoxColumn);
            comboBoxColumn.DataSource = Tipo.GetTipoGeneric();
            comboBoxColumn.Width = 100;
            comboBoxColumn.DisplayMember = "Descrizione";
            // A cell shows the Descrizione of the type whose Lettera equals its value.
            comboBoxColumn.ValueMember = "Lettera";
            //colonna CMB per selezionare METADATO
            //gestire anche NULL
            GridViewComboBoxColumn comboBoxColumnMetadati = new GridViewComboBoxColumn();
            List<ClsMetadato> lst = new ClsMetadato().GetAllCollection();
            metadatoNull.Descrizione = "---";
            lst.Add(metadatoNull);
            comboBoxColumnMetadati.DataSource = lst;
            comboBoxColumnMetadati.FieldName = "cmbMetadato";
            comboBoxColumnMetadati.HeaderText = "Metadato categoria";
            this.grdCategoria.Columns.Add(comboBoxColumnMetadati);
            comboBoxColumnMetadati.Width = 200;
            comboBoxColumnMetadati.DisplayMember = "Descrizione";
            comboBoxColumnMetadati.ValueMember = "Nome";

            for (int i = 0; i < grid.Rows.Count; i++)
            {
                if (this.grdCategoria.Rows[i].Cells["CodTabella"].Value != null)
                {
                    // One lookup per row with a CodTabella. Example: a table described "X" and
                    // CodGruppo 2 gives "X (gruppo 2)".
                    TestaTabellaBase? testTb = TestaTabellaBase.GetByPk(Convert.ToInt32(this.grdCategoria.Rows[i].Cells["CodTabella"].Value));

                    if (testTb is not null)
                    {
                        grdCategoria.Rows[i].Cells["TabellaBaseProvenienza"].Value = testTb.Descrizione + " (gruppo " + Convert.ToInt32(grdCategoria.Rows[i].Cells["CodGruppo"].Value).ToString() + ")";
                    }
                }

                // Copies Tipo into the combo cell so the combo shows it;
                // GetCorpoCategoriaByInterfaccia reads it back from cmbTipo.
                grid.Rows[i].Cells["cmbTipo"].Value = grid.Rows[i].Cells["Tipo"].Value;
                // A null Metadato becomes a single space.
                grid.Rows[i].Cells["cmbMetadato"].Value = this.grdCategoria.Rows[i].Cells["Metadato"].Value == null ? " " : this.grdCategoria.Rows[i].Cells["Metadato"].Value.ToString();
                if (Convert.ToBoolean(this.grdCategoria.Rows[i].Cells["CampoDiSistema"].Value))
                {
                    this.grdCategoria.Rows[i].Cells["Descrizione"].ReadOnly = true;
                }
            }
        }
        /// <summary>
        /// Sets, after each bind, which columns are read-only or visible, the header texts, widths
        /// and order. Only Descrizione, Obbligatorio and NascondiAdUtente stay editable at column
        /// level. MantieniVideo is hidden only when the bound type has it.
        /// </summary>
        public void ImpostazioniGrigliaCategoria(RadGridView grid)
        {
            if (grid.Columns.Contains("MantieniVideo"))
            {
                this.grdCategoria.Columns["MantieniVideo"].IsVisible = false;
            }

            this.grdCategoria.Columns["CampoDiSistema"].ReadOnly = true;
            this.grdCategoria.Columns["CampoAggiuntivo"].ReadOnly = true;
            this.grdCategoria.Columns["ChiavePrimaria"].ReadOnly = true;
            this.grdCategoria.Columns["CodCampo"].ReadOnly = true;
            this.grdCategoria.Columns["CodCategoria"].ReadOnly = true;
            this.grdCategoria.Columns["CodGruppo"].ReadOnly = true;
            this.grdCategoria.Columns["CodTabella"].ReadOnly = true;
            this.grdCategoria.Columns["Descrizione"].ReadOnly = false;
            this.grdCategoria.Columns["Lunghezza"].ReadOnly = true;
            this.grdCategoria.Columns["Metadato"].ReadOnly = true;
            this.grdCategoria.Columns["Nome"].ReadOnly = true;
            this.grdCategoria.Columns["NumCampo"].ReadOnly = true;
            this.grdCategoria.Columns["Obbligatorio"].ReadOnly = false;
            this.grdCategoria.Columns["Posizione"].ReadOnly = true;
            this.grdCategoria.Columns["Tipo"].ReadOnly = true;
            this.grdCategoria.Columns["Univoco"].ReadOnly = true;
            this.grdCategoria.Columns["NascondiAdUtente"].ReadOnly = false;
            this.grdCategoria.Columns["ValDefault"].ReadOnly = true;
            this.grdCategoria.Columns["Visibile"].ReadOnly = true;
            this.grdCategoria.Columns["TabellaBaseProvenienza"].ReadOnly = true;
            this.grdCategoria.Columns["cmbTipo"].ReadOnly = true;
            this.grdCategoria.Columns["cmbMetadato"].ReadOnly = true;

            this.grdCategoria.Columns["Tipo"].IsVisible = false;
            this.grdCategoria.Columns["CampoDiSistema"].IsVisible = false;
            this.grdCategoria.Columns["CodCampo"].IsVisible = false;
            this.grdCategoria.Columns["CodCategoria"].IsVisible = false;
            this.grdCategoria.Columns["CodGruppo"].IsVisible = false;
            this.grdCategoria.Columns["CodTabella"].IsVisible = false;
            this.grdCategoria.Columns["Metadato"].IsVisible = false;
            this.grdCategoria.Columns["Nome"].IsVisible = false;
            this.grdCategoria.Columns["ValDefault"].IsVisible = true;
            this.grdCategoria.Columns["Visibile"].IsVisible = false;

            this.grdCategoria.Columns["Descrizione"].HeaderText = "Nome Campo";
            this.grdCategoria.Columns["CampoAggiuntivo"].HeaderText = "Campo Personalizzato";
            this.grdCategoria.Columns["TabellaBaseProvenienza"].HeaderText = "Tabella Base Provenienza";

            // The two explicit widths are applied after ImpostaLarghezza so they override its
            // result.
            ClsUtilityTelerik.ImpostaLarghezza(this.grdCategoria);
            this.grdCategoria.Columns["TabellaBaseProvenienza"].Width = 100;
            this.grdCategoria.Columns["CampoAggiuntivo"].Width = 100;

            // Each Move uses the column's current index, so later moves can shift columns placed
            // earlier; the final order is the result of the whole sequence, with Univoco sent to
            // 13 before the others fill 6 to 12.
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["Descrizione"].Index, 0);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["cmbTipo"].Index, 1);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["Lunghezza"].Index, 2);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["cmbMetadato"].Index, 3);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["Obbligatorio"].Index, 4);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["NascondiAdUtente"].Index, 5);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["Univoco"].Index, 13);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["CampoAggiuntivo"].Index, 7);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["TabellaBaseProvenienza"].Index, 6);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["ChiavePrimaria"].Index, 8);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["Posizione"].Index, 9);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["Tipo"].Index, 10);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["Metadato"].Index, 11);
            this.grdCategoria.Columns.Move(this.grdCategoria.Columns["NumCampo"].Index, 12);
        }

        #endregion

        /// <summary>
        /// Binds cmbCategoria to the saved category headers sorted by Descrizione, with Codice as
        /// value, and clears the grid rows. Returns false after reporting when it fails.
        /// </summary>
        private bool LoadComboCategoria()
        {
            try
            {
                new TestaCategoria(this);
                cmbCategoria.DisplayMember = "Descrizione";
                cmbCategoria.ValueMember = "Codice";
                cmbCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");

                this.grdCategoria.Rows.Clear();
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return false;
            }
        }
        private void grdCategoria_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {

        }

        /// <summary>
        /// A non-empty protocol type enables series and the protocol flag. The "" choice clears and
        /// disables both, so a header saved without a type gets an empty series and a false flag.
        /// </summary>
        private void ddlCategoriaTipo_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (ddlCategoriaTipo.SelectedValue is not null && Convert.ToString(ddlCategoriaTipo.SelectedValue) != "")
            {
                txtSerieProtocollo.Enabled = true;
                chkAbilitaModificaProtocollo.Enabled = true;
            }
            else
            {
                txtSerieProtocollo.Text = "";
                txtSerieProtocollo.Enabled = false;
                chkAbilitaModificaProtocollo.Checked = false;
                chkAbilitaModificaProtocollo.Enabled = false;
            }
        }

        /// <summary>
        /// Moves a field by two double-clicks. The first, on a data row, records its Posizione and
        /// greys the row; the second calls clsCat.Sposta(target, start, direction), with Alto when
        /// the target is above. Example: start 5, target 2 gives Sposta(2, 5, Alto). A second
        /// double-click on the same row only cancels the move. Exceptions are discarded.
        /// </summary>
        private void grdCategoria_DoubleClick(object sender, EventArgs e)
        {
            try
            {
                if (this.grdCategoria.CurrentRow == null)
                {
                    return;
                }
                if (this.grdCategoria.CurrentRow.Index == -1)
                    return;

                if (indexPartenza == -1)
                {
                    indexPartenza = ((CorpoCategoria)((VELTADEX_RadGridView)sender).CurrentRow.DataBoundItem).Posizione.Value;
                    ChangeRowBackgroundColor(true);
                }
                else
                {
                    var indexArrivo = ((CorpoCategoria)((VELTADEX_RadGridView)sender).CurrentRow.DataBoundItem).Posizione.Value;
                    if (indexArrivo != indexPartenza)
                    {
                        enumDirezioni direzione = enumDirezioni.Basso;
                        if (indexArrivo < indexPartenza) direzione = enumDirezioni.Alto;
                        else direzione = enumDirezioni.Basso;


                        clsCat.Sposta(indexArrivo, indexPartenza, direzione);

                        ReloadGrid(this.grdCategoria);
                        ClsWinFormGriglie.OrdinaGrid(grdCategoria, "Posizione");

                    }
                    indexPartenza = -1;
                    ChangeRowBackgroundColor(false);
                }

            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// True greys every cell of the current row; false resets the style of every cell in every
        /// row, clearing the mark left by a move.
        /// </summary>
        private void ChangeRowBackgroundColor(bool bSelezionata)
        {
            //cambia colore DOPPIO CLICK colonna CORRENTE SE SELEZIONATA TRUE!! ALTRIMENTI DEFAULT

            try
            {
                if (bSelezionata)
                {
                    foreach (GridViewCellInfo cell in this.grdCategoria.CurrentRow.Cells)
                    {
                        cell.Style.CustomizeFill = true;
                        cell.Style.BackColor = Color.LightGray;
                    }
                }
                else
                {
                    foreach (GridViewRowInfo row in this.grdCategoria.Rows)
                    {
                        foreach (GridViewCellInfo cell in row.Cells)
                        {
                            cell.Style.Reset();
                        }
                    }
                }

            }
            catch
            {
            }
        }

        #region " Designer "

        private System.ComponentModel.IContainer components = null;
        private VELTADEX_RadGridView grdCategoria;
        private Telerik.WinControls.UI.RadPanel pnlTesta;
        private Telerik.WinControls.UI.RadDropDownList cmbCategoria;
        private Telerik.WinControls.UI.RadLabel lblCampoCorrente;
        private Telerik.WinControls.UI.RadButton btnSpostaGiu;
        private Telerik.WinControls.UI.RadButton btnSpostaSu;
        private Telerik.WinControls.UI.RadTextBox txtNomeCategoria;
        private Telerik.WinControls.UI.RadLabel lblNuovaCategoria;
        private Telerik.WinControls.UI.RadTextBox txtRinomina;
        private Telerik.WinControls.UI.RadTextBox txtCodiceCategoria;
        private Telerik.WinControls.UI.RadCheckBox chkVersion;
        private Telerik.WinControls.UI.RadCheckBox chkRinomina;
        private Telerik.WinControls.UI.RadGroupBox gbProtocollo;
        private Telerik.WinControls.UI.RadTextBox txtSerieProtocollo;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadDropDownList ddlCategoriaTipo;
        private Telerik.WinControls.UI.RadCheckBox chkAbilitaModificaProtocollo;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadDropDownList cmbDocumentiVisione;
        private VELTADEX_RadMenuItem btnNuovo;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnModifica;
        private VELTADEX_RadMenuItem btnElimina;
        private VELTADEX_RadMenuItem btnSalvaRiga;
        private VELTADEX_RadMenuItem btnEliminaRiga;
        private VELTADEX_RadMenuItem btnRipristinaRiga;
        private VELTADEX_RadMenuItem btnStrumenti;
        private VELTADEX_RadMenuItem btnAssociaCampiArchiviazioneSostitutiva;
        private VELTADEX_RadMenuItem btnDirittiGruppo;
        private VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadMenuItem btnDirittiDitta;
        private Telerik.WinControls.UI.RadMenuItem btnVisibilitaUtente;
        private Telerik.WinControls.UI.RadMenuItem btnRegolaNomeFile;
        private Telerik.WinControls.UI.RadMenuItem btnDuplicaCategoria;
        private Telerik.WinControls.UI.RadMenuItem btnMappaturaBarcode;
        private Telerik.WinControls.UI.RadMenuItem btnGestioneCampiTabellaBase;
        private Telerik.WinControls.UI.RadMenuItem btnGestioneCampiPersonalizzati;
        private Telerik.WinControls.UI.RadMenuItem btnAssociazioneTabellaBase;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem3;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem5;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem6;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem7;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Telerik.WinControls.UI.RadMenuItem tlbGestioneWatermark;

        /// <summary>
        /// Disposes the designer container's components, then lets the base form dispose the rest.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates and lays out the controls and wires their events. The grid disallows adding and
        /// deleting rows through its own UI, allows multi-select and sorts by Posizione by default.
        /// cmbCategoria, chkRinomina and txtRinomina start hidden until a mode is chosen.
        /// btnModifica is captioned "Annulla" but runs ModificaCategoria. The archiving menu item
        /// is created after EndInit and appended at the end of the Strumenti menu.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Categorie));
            Telerik.WinControls.Data.SortDescriptor sortDescriptor1 = new Telerik.WinControls.Data.SortDescriptor();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.pnlTesta = new Telerik.WinControls.UI.RadPanel();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.cmbDocumentiVisione = new Telerik.WinControls.UI.RadDropDownList();
            this.gbProtocollo = new Telerik.WinControls.UI.RadGroupBox();
            this.chkAbilitaModificaProtocollo = new Telerik.WinControls.UI.RadCheckBox();
            this.txtSerieProtocollo = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.ddlCategoriaTipo = new Telerik.WinControls.UI.RadDropDownList();
            this.chkRinomina = new Telerik.WinControls.UI.RadCheckBox();
            this.chkVersion = new Telerik.WinControls.UI.RadCheckBox();
            this.txtCodiceCategoria = new Telerik.WinControls.UI.RadTextBox();
            this.txtRinomina = new Telerik.WinControls.UI.RadTextBox();
            this.cmbCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.lblCampoCorrente = new Telerik.WinControls.UI.RadLabel();
            this.btnSpostaGiu = new Telerik.WinControls.UI.RadButton();
            this.btnSpostaSu = new Telerik.WinControls.UI.RadButton();
            this.txtNomeCategoria = new Telerik.WinControls.UI.RadTextBox();
            this.lblNuovaCategoria = new Telerik.WinControls.UI.RadLabel();
            this.grdCategoria = new VELTADEX_RadGridView();
            this.btnNuovo = new VELTADEX_RadMenuItem();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.btnModifica = new VELTADEX_RadMenuItem();
            this.btnSalvaRiga = new VELTADEX_RadMenuItem();
            this.btnRipristinaRiga = new VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new VELTADEX_RadMenuItem();
            this.btnStrumenti = new VELTADEX_RadMenuItem();
            this.btnDirittiGruppo = new VELTADEX_RadMenuItem();
            this.btnDirittiDitta = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnVisibilitaUtente = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnRegolaNomeFile = new Telerik.WinControls.UI.RadMenuItem();
            this.btnDuplicaCategoria = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem3 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnMappaturaBarcode = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem5 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnGestioneCampiTabellaBase = new Telerik.WinControls.UI.RadMenuItem();
            this.btnGestioneCampiPersonalizzati = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem6 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnAssociazioneTabellaBase = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem7 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnElimina = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.tlbGestioneWatermark = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).BeginInit();
            this.pnlTesta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDocumentiVisione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbProtocollo)).BeginInit();
            this.gbProtocollo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaModificaProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSerieProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaTipo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRinomina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVersion)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRinomina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCampoCorrente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaGiu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaSu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategoria.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlTesta
            // 
            this.pnlTesta.Controls.Add(this.radGroupBox1);
            this.pnlTesta.Controls.Add(this.gbProtocollo);
            this.pnlTesta.Controls.Add(this.chkRinomina);
            this.pnlTesta.Controls.Add(this.chkVersion);
            this.pnlTesta.Controls.Add(this.txtCodiceCategoria);
            this.pnlTesta.Controls.Add(this.txtRinomina);
            this.pnlTesta.Controls.Add(this.cmbCategoria);
            this.pnlTesta.Controls.Add(this.lblCampoCorrente);
            this.pnlTesta.Controls.Add(this.btnSpostaGiu);
            this.pnlTesta.Controls.Add(this.btnSpostaSu);
            this.pnlTesta.Controls.Add(this.txtNomeCategoria);
            this.pnlTesta.Controls.Add(this.lblNuovaCategoria);
            this.pnlTesta.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlTesta.Location = new System.Drawing.Point(0, 53);
            this.pnlTesta.MinimumSize = new System.Drawing.Size(0, 100);
            this.pnlTesta.Name = "pnlTesta";
            this.pnlTesta.RootElement.MinSize = new System.Drawing.Size(0, 100);
            this.pnlTesta.Size = new System.Drawing.Size(962, 138);
            this.pnlTesta.TabIndex = 13;
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.cmbDocumentiVisione);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Documenti in visione";
            this.radGroupBox1.Location = new System.Drawing.Point(403, 10);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(217, 94);
            this.radGroupBox1.TabIndex = 5;
            this.radGroupBox1.Text = "Documenti in visione";
            // 
            // cmbDocumentiVisione
            // 
            this.cmbDocumentiVisione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDocumentiVisione.Location = new System.Drawing.Point(14, 26);
            this.cmbDocumentiVisione.Name = "cmbDocumentiVisione";
            this.cmbDocumentiVisione.Size = new System.Drawing.Size(170, 23);
            this.cmbDocumentiVisione.TabIndex = 7;
            // 
            // gbProtocollo
            // 
            this.gbProtocollo.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbProtocollo.Controls.Add(this.chkAbilitaModificaProtocollo);
            this.gbProtocollo.Controls.Add(this.txtSerieProtocollo);
            this.gbProtocollo.Controls.Add(this.radLabel4);
            this.gbProtocollo.Controls.Add(this.radLabel3);
            this.gbProtocollo.Controls.Add(this.ddlCategoriaTipo);
            this.gbProtocollo.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbProtocollo.HeaderText = "Associazione categoria - protocollo";
            this.gbProtocollo.Location = new System.Drawing.Point(626, 10);
            this.gbProtocollo.Name = "gbProtocollo";
            this.gbProtocollo.Size = new System.Drawing.Size(326, 94);
            this.gbProtocollo.TabIndex = 7;
            this.gbProtocollo.Text = "Associazione categoria - protocollo";
            // 
            // chkAbilitaModificaProtocollo
            // 
            this.chkAbilitaModificaProtocollo.Location = new System.Drawing.Point(124, 62);
            this.chkAbilitaModificaProtocollo.Name = "chkAbilitaModificaProtocollo";
            this.chkAbilitaModificaProtocollo.Size = new System.Drawing.Size(168, 18);
            this.chkAbilitaModificaProtocollo.TabIndex = 10;
            this.chkAbilitaModificaProtocollo.Text = "Abilita modifica protocollo";
            // 
            // txtSerieProtocollo
            // 
            this.txtSerieProtocollo.Location = new System.Drawing.Point(47, 57);
            this.txtSerieProtocollo.Name = "txtSerieProtocollo";
            this.txtSerieProtocollo.Size = new System.Drawing.Size(71, 23);
            this.txtSerieProtocollo.TabIndex = 9;
            this.txtSerieProtocollo.TabStop = false;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(9, 61);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(33, 19);
            this.radLabel4.TabIndex = 45;
            this.radLabel4.Text = "Serie";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(9, 32);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(30, 19);
            this.radLabel3.TabIndex = 17;
            this.radLabel3.Text = "Tipo";
            // 
            // ddlCategoriaTipo
            // 
            this.ddlCategoriaTipo.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlCategoriaTipo.Location = new System.Drawing.Point(47, 28);
            this.ddlCategoriaTipo.Name = "ddlCategoriaTipo";
            this.ddlCategoriaTipo.Size = new System.Drawing.Size(262, 23);
            this.ddlCategoriaTipo.TabIndex = 8;
            this.ddlCategoriaTipo.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlCategoriaTipo_SelectedIndexChanged);
            // 
            // chkRinomina
            // 
            this.chkRinomina.Location = new System.Drawing.Point(112, 67);
            this.chkRinomina.Name = "chkRinomina";
            this.chkRinomina.Size = new System.Drawing.Size(75, 18);
            this.chkRinomina.TabIndex = 5;
            this.chkRinomina.Text = "Rinomina";
            this.chkRinomina.Visible = false;
            this.chkRinomina.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkRinomina_ToggleStateChanged);
            // 
            // chkVersion
            // 
            this.chkVersion.Location = new System.Drawing.Point(112, 41);
            this.chkVersion.Name = "chkVersion";
            this.chkVersion.Size = new System.Drawing.Size(143, 18);
            this.chkVersion.TabIndex = 4;
            this.chkVersion.Text = "Revisioni automatiche";
            // 
            // txtCodiceCategoria
            // 
            this.txtCodiceCategoria.Enabled = false;
            this.txtCodiceCategoria.Location = new System.Drawing.Point(112, 10);
            this.txtCodiceCategoria.Name = "txtCodiceCategoria";
            this.txtCodiceCategoria.Size = new System.Drawing.Size(35, 23);
            this.txtCodiceCategoria.TabIndex = 1;
            this.txtCodiceCategoria.TabStop = false;
            this.txtCodiceCategoria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // txtRinomina
            // 
            this.txtRinomina.Location = new System.Drawing.Point(193, 62);
            this.txtRinomina.Name = "txtRinomina";
            this.txtRinomina.NullText = "nuovo nome tabella";
            this.txtRinomina.Size = new System.Drawing.Size(195, 23);
            this.txtRinomina.TabIndex = 6;
            this.txtRinomina.TabStop = false;
            this.txtRinomina.Visible = false;
            // 
            // cmbCategoria
            // 
            this.cmbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbCategoria.Location = new System.Drawing.Point(153, 10);
            this.cmbCategoria.Name = "cmbCategoria";
            this.cmbCategoria.Size = new System.Drawing.Size(235, 23);
            this.cmbCategoria.TabIndex = 2;
            this.cmbCategoria.Visible = false;
            this.cmbCategoria.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbCategoria_SelectedIndexChanged);
            // 
            // lblCampoCorrente
            // 
            this.lblCampoCorrente.Location = new System.Drawing.Point(12, 105);
            this.lblCampoCorrente.Name = "lblCampoCorrente";
            this.lblCampoCorrente.Size = new System.Drawing.Size(188, 19);
            this.lblCampoCorrente.TabIndex = 13;
            this.lblCampoCorrente.Text = "Sposta ordine campo selezionato";
            // 
            // btnSpostaGiu
            // 
            this.btnSpostaGiu.BackColor = System.Drawing.Color.Transparent;
            this.btnSpostaGiu.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSpostaGiu.Image = ((System.Drawing.Image)(resources.GetObject("btnSpostaGiu.Image")));
            this.btnSpostaGiu.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSpostaGiu.Location = new System.Drawing.Point(230, 102);
            this.btnSpostaGiu.Name = "btnSpostaGiu";
            this.btnSpostaGiu.Size = new System.Drawing.Size(25, 25);
            this.btnSpostaGiu.TabIndex = 12;
            this.btnSpostaGiu.Text = "Sposta elemento in basso";
            this.btnSpostaGiu.Click += new System.EventHandler(this.btnSpostaGiu_Click);
            // 
            // btnSpostaSu
            // 
            this.btnSpostaSu.BackColor = System.Drawing.Color.Transparent;
            this.btnSpostaSu.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSpostaSu.Image = ((System.Drawing.Image)(resources.GetObject("btnSpostaSu.Image")));
            this.btnSpostaSu.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSpostaSu.Location = new System.Drawing.Point(202, 102);
            this.btnSpostaSu.Name = "btnSpostaSu";
            this.btnSpostaSu.Size = new System.Drawing.Size(25, 25);
            this.btnSpostaSu.TabIndex = 11;
            this.btnSpostaSu.Text = "Sposta elemento in alto";
            this.btnSpostaSu.Click += new System.EventHandler(this.btnSpostaSu_Click);
            // 
            // txtNomeCategoria
            // 
            this.txtNomeCategoria.Location = new System.Drawing.Point(153, 10);
            this.txtNomeCategoria.Name = "txtNomeCategoria";
            this.txtNomeCategoria.Size = new System.Drawing.Size(235, 23);
            this.txtNomeCategoria.TabIndex = 3;
            this.txtNomeCategoria.TabStop = false;
            // 
            // lblNuovaCategoria
            // 
            this.lblNuovaCategoria.Location = new System.Drawing.Point(12, 14);
            this.lblNuovaCategoria.Name = "lblNuovaCategoria";
            this.lblNuovaCategoria.Size = new System.Drawing.Size(94, 19);
            this.lblNuovaCategoria.TabIndex = 0;
            this.lblNuovaCategoria.Text = "Nome categoria";
            // 
            // grdCategoria
            // 
            this.grdCategoria.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdCategoria.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdCategoria.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdCategoria.Location = new System.Drawing.Point(0, 191);
            this.grdCategoria.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdCategoria.MasterTemplate.AllowAddNewRow = false;
            this.grdCategoria.MasterTemplate.AllowCellContextMenu = false;
            this.grdCategoria.MasterTemplate.AllowDeleteRow = false;
            this.grdCategoria.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdCategoria.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdCategoria.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdCategoria.MasterTemplate.EnableFiltering = true;
            this.grdCategoria.MasterTemplate.EnableGrouping = false;
            this.grdCategoria.MasterTemplate.MultiSelect = true;
            this.grdCategoria.MasterTemplate.ShowFilteringRow = false;
            this.grdCategoria.MasterTemplate.ShowGroupedColumns = true;
            this.grdCategoria.MasterTemplate.ShowHeaderCellButtons = true;
            sortDescriptor1.PropertyName = "Posizione";
            this.grdCategoria.MasterTemplate.SortDescriptors.AddRange(new Telerik.WinControls.Data.SortDescriptor[] {
            sortDescriptor1});
            this.grdCategoria.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdCategoria.Name = "grdCategoria";
            this.grdCategoria.ShowHeaderCellButtons = true;
            this.grdCategoria.Size = new System.Drawing.Size(962, 276);
            this.grdCategoria.TabIndex = 1;
            this.grdCategoria.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grdCategoria_CellFormatting);
            this.grdCategoria.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdCategoria_CellBeginEdit);
            this.grdCategoria.CellEndEdit += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdCategoria_CellEndEdit);
            this.grdCategoria.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdCategoria_RowValidating);
            this.grdCategoria.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grdCategoria_CellValidating);
            this.grdCategoria.DoubleClick += new System.EventHandler(this.grdCategoria_DoubleClick);
            // 
            // btnNuovo
            // 
            this.btnNuovo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovo.Image")));
            this.btnNuovo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Text = "Nuovo";
            this.btnNuovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovo.ToolTipText = "Nuovo";
            this.btnNuovo.UseCompatibleTextRendering = true;
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovaCategoria_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.UseCompatibleTextRendering = true;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnModifica
            // 
            this.btnModifica.BorderHighlightColor = System.Drawing.Color.White;
            this.btnModifica.Image = ((System.Drawing.Image)(resources.GetObject("btnModifica.Image")));
            this.btnModifica.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnModifica.Name = "btnModifica";
            this.btnModifica.Text = "Annulla";
            this.btnModifica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnModifica.ToolTipText = "Annulla";
            this.btnModifica.UseCompatibleTextRendering = true;
            this.btnModifica.Click += new System.EventHandler(this.btnModificaCategoria_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.UseCompatibleTextRendering = true;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaCampo_Click);
            // 
            // btnRipristinaRiga
            // 
            this.btnRipristinaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristinaRiga.Image")));
            this.btnRipristinaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristinaRiga.Name = "btnRipristinaRiga";
            this.btnRipristinaRiga.Text = "Ripristina riga";
            this.btnRipristinaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristinaRiga.ToolTipText = "Ripristina riga";
            this.btnRipristinaRiga.UseCompatibleTextRendering = true;
            this.btnRipristinaRiga.Click += new System.EventHandler(this.btnRipristinaCampo_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.UseCompatibleTextRendering = true;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnCancellaCampo_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnDirittiGruppo,
            this.btnDirittiDitta,
            this.radMenuSeparatorItem1,
            this.btnVisibilitaUtente,
            this.radMenuSeparatorItem2,
            this.btnRegolaNomeFile,
            this.btnDuplicaCategoria,
            this.radMenuSeparatorItem3,
            this.btnMappaturaBarcode,
            this.radMenuSeparatorItem5,
            this.btnGestioneCampiTabellaBase,
            this.btnGestioneCampiPersonalizzati,
            this.tlbGestioneWatermark,
            this.radMenuSeparatorItem6,
            this.btnAssociazioneTabellaBase,
            this.radMenuSeparatorItem7,
            this.btnElimina});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            this.btnStrumenti.UseCompatibleTextRendering = true;
            // 
            // btnDirittiGruppo
            // 
            this.btnDirittiGruppo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDirittiGruppo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnDirittiGruppo.Name = "btnDirittiGruppo";
            this.btnDirittiGruppo.Text = "Diritti gruppo";
            this.btnDirittiGruppo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDirittiGruppo.ToolTipText = "Diritti gruppo";
            this.btnDirittiGruppo.UseCompatibleTextRendering = true;
            this.btnDirittiGruppo.Click += new System.EventHandler(this.btnDirittiGruppo_Click);
            // 
            // btnDirittiDitta
            // 
            this.btnDirittiDitta.Name = "btnDirittiDitta";
            this.btnDirittiDitta.Text = "Diritti ditta";
            this.btnDirittiDitta.Click += new System.EventHandler(this.btnDirittiDitta_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnVisibilitaUtente
            // 
            this.btnVisibilitaUtente.Name = "btnVisibilitaUtente";
            this.btnVisibilitaUtente.Text = "Visibilità utente";
            this.btnVisibilitaUtente.Click += new System.EventHandler(this.btnDirittiUtente_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnRegolaNomeFile
            // 
            this.btnRegolaNomeFile.Name = "btnRegolaNomeFile";
            this.btnRegolaNomeFile.Text = "Regola nome file";
            this.btnRegolaNomeFile.Click += new System.EventHandler(this.btnRegolaNomeFile_Click);
            // 
            // btnDuplicaCategoria
            // 
            this.btnDuplicaCategoria.Name = "btnDuplicaCategoria";
            this.btnDuplicaCategoria.Text = "Duplica categoria";
            this.btnDuplicaCategoria.Click += new System.EventHandler(this.btnDuplicazioneCategoria_Click);
            // 
            // radMenuSeparatorItem3
            // 
            this.radMenuSeparatorItem3.Name = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.Text = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnMappaturaBarcode
            // 
            this.btnMappaturaBarcode.Name = "btnMappaturaBarcode";
            this.btnMappaturaBarcode.Text = "Mappatura barcode";
            this.btnMappaturaBarcode.Click += new System.EventHandler(this.btnMappaturaBarcode_Click);
            // 
            // radMenuSeparatorItem5
            // 
            this.radMenuSeparatorItem5.Name = "radMenuSeparatorItem5";
            this.radMenuSeparatorItem5.Text = "radMenuSeparatorItem5";
            this.radMenuSeparatorItem5.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnGestioneCampiTabellaBase
            // 
            this.btnGestioneCampiTabellaBase.Name = "btnGestioneCampiTabellaBase";
            this.btnGestioneCampiTabellaBase.Text = "Gestione campi tabella base";
            this.btnGestioneCampiTabellaBase.Click += new System.EventHandler(this.btnGestioneCampiTabellaBase_Click);
            // 
            // btnGestioneCampiPersonalizzati
            // 
            this.btnGestioneCampiPersonalizzati.Name = "btnGestioneCampiPersonalizzati";
            this.btnGestioneCampiPersonalizzati.Text = "Gestione campi personalizzati";
            this.btnGestioneCampiPersonalizzati.Click += new System.EventHandler(this.btnGestioneCampiPersonalizzati_Click);
            // 
            // radMenuSeparatorItem6
            // 
            this.radMenuSeparatorItem6.Name = "radMenuSeparatorItem6";
            this.radMenuSeparatorItem6.Text = "radMenuSeparatorItem6";
            this.radMenuSeparatorItem6.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnAssociazioneTabellaBase
            // 
            this.btnAssociazioneTabellaBase.Name = "btnAssociazioneTabellaBase";
            this.btnAssociazioneTabellaBase.Text = "Associazione tabella base";
            this.btnAssociazioneTabellaBase.Click += new System.EventHandler(this.btnAssociazioneTabBase_Click);
            // 
            // radMenuSeparatorItem7
            // 
            this.radMenuSeparatorItem7.Name = "radMenuSeparatorItem7";
            this.radMenuSeparatorItem7.Text = "radMenuSeparatorItem7";
            this.radMenuSeparatorItem7.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnElimina.ToolTipText = "Elimina";
            this.btnElimina.UseCompatibleTextRendering = true;
            this.btnElimina.Click += new System.EventHandler(this.btnEliminaCategoria_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.UseCompatibleTextRendering = true;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovo,
            this.btnSalva,
            this.btnModifica,
            this.btnSalvaRiga,
            this.btnRipristinaRiga,
            this.btnEliminaRiga,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(962, 53);
            this.radMenu1.TabIndex = 15;
            // 
            // tlbGestioneWatermark
            // 
            this.tlbGestioneWatermark.Name = "tlbGestioneWatermark";
            this.tlbGestioneWatermark.Text = "Gestione Watermark";
            this.tlbGestioneWatermark.Click += new System.EventHandler(this.tlbGestioneWatermark_Click);
            // 
            // Frm_Categorie
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(962, 467);
            this.Controls.Add(this.grdCategoria);
            this.Controls.Add(this.pnlTesta);
            this.Controls.Add(this.radMenu1);
            this.Name = "Frm_Categorie";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Gestione struttura categoria";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Categorie_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Categorie_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnlTesta)).EndInit();
            this.pnlTesta.ResumeLayout(false);
            this.pnlTesta.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDocumentiVisione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gbProtocollo)).EndInit();
            this.gbProtocollo.ResumeLayout(false);
            this.gbProtocollo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaModificaProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSerieProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaTipo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRinomina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVersion)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRinomina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCampoCorrente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaGiu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSpostaSu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategoria.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.btnAssociaCampiArchiviazioneSostitutiva = new VELTADEX_RadMenuItem();
            this.btnAssociaCampiArchiviazioneSostitutiva.Name = "btnAssociaCampiArchiviazioneSostitutiva";
            this.btnAssociaCampiArchiviazioneSostitutiva.Text = "Campi archiviazione sostitutiva";
            this.btnStrumenti.Items.Add(this.btnAssociaCampiArchiviazioneSostitutiva);
            this.btnAssociaCampiArchiviazioneSostitutiva.Click += this.btnAssociaCampiArchiviazioneSostitutiva_Click;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

    }
}

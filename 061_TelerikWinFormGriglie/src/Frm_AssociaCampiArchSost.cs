/*
 * Lets the user view and edit the links between category fields and document-type fields held by a
 * ClsAssCategoriaTipoDocumento that the caller passes in. The constructor fills the document-type
 * and grouping-class combos from their collections. It then binds the grid to the association's
 * CorpoAssociazione list and adds three combo columns that show descriptions for stored codes.
 * ImpostazioniGriglia hides, renames, locks and reorders the bound columns, and ReloadGrid repeats
 * both grid steps after a row is deleted. Changing the document type either clears the existing
 * associations or restores the previous selection, which iIndexTipoDocumento tracks, and the
 * window size is restored on load and saved on close for each login.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using TelerikData;
using Telerik.WinControls;

namespace TelerikWinFormGriglie
{
    public partial class Frm_AssociaCampiArchSost: VELTADEX_RadForm
    {
        #region Attributi privati
        /// <summary>
        /// Used by the designer as the form's Name, so it must be a constant available before
        /// InitializeComponent runs.
        /// </summary>
        private const string NomeClasse = "Frm_AssociaCampiArchSost";
        /// <summary>
        /// Working association object: the grid binds to its CorpoAssociazione list, and the combos
        /// read their initial selection from its header and grouping class.
        /// </summary>
        private ClsAssCategoriaTipoDocumento clsAssCategoriaTipoDocumento = null;
        /// <summary>
        /// Set from the constructor argument and reassigned by Salva; no other shown code reads it.
        /// </summary>
        private ClsAssCategoriaTipoDocumento clsAssParamCatTipoDocumento = null;
        /// <summary>
        /// Index of the last document type accepted in the combo, either without a prompt or by
        /// answering Yes. It starts at 0 and is updated at the end of every SelectedIndexChanged
        /// run.
        /// </summary>
        private int iIndexTipoDocumento = 0;
        #endregion

        #region Metodi System.Windows.Forms.Form

        /// <summary>
        /// Only replaces the reference; the combos and grid keep showing the previous object until
        /// they are reloaded.
        /// </summary>
        public void SetClsAssociazione(ClsAssCategoriaTipoDocumento ass)
        {
            clsAssCategoriaTipoDocumento = ass;
        }

        /// <summary>
        /// Returns the working object, which is the caller's own instance unless SetClsAssociazione
        /// replaced it, so grid edits to its bound rows are visible here after the form closes.
        /// </summary>
        public ClsAssCategoriaTipoDocumento GetClsAssociazione()
        {
            return clsAssCategoriaTipoDocumento;
        }
        #endregion        

        #region Metodi di supporto
        /// <summary>
        /// Stores the window size for each login under a fixed key; Load reads it back and
        /// FormClosed writes it.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        public Frm_AssociaCampiArchSost(ClsAssCategoriaTipoDocumento clsAssCatTipoDocumento)
        {
            // Order matters: controls must exist before captions are set, and LoadTipoDocumento
            // must select a type before ReloadGrid, because ValorizzaDataSource reads
            // cmbTipoDocumento.SelectedValue to fill the field combo. With a null argument the
            // Load methods skip their selection, but reading CorpoAssociazione throws, and that
            // exception is logged by the catch below.
            try
            {
                InitializeComponent();
                InitializeDesignComponent();

                this.clsAssCategoriaTipoDocumento = new ClsAssCategoriaTipoDocumento(this);

                // Both fields end up referring to the caller's object, replacing the instance
                // created on the previous line.
                clsAssParamCatTipoDocumento = clsAssCatTipoDocumento;
                clsAssCategoriaTipoDocumento = clsAssCatTipoDocumento;

                LoadTipoDocumento();
                LoadClasseRaggruppamento();
                ReloadGrid(grd, clsAssCategoriaTipoDocumento.CorpoAssociazione);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Inizializza il design del form
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor is reset in finally, so a failed message lookup still leaves the
            // default cursor.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // ImpostazioniGriglia runs later in the constructor and overwrites this caption
                // with a fixed text.
                Text = GetMsg("6F2B6290-CCD1-474F-975E-40878309A9DA");
                lblClasseRaggruppamento.Text = GetMsg("66B7BD2B-7196-4C27-96EA-ABE5BAE9DAAA");
                lblTipoDocumento.Text = GetMsg("D6FE6DF9-DACC-471C-86CC-71840784C2A7");
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region EventHandling radCombo TipoDocumento
        /// <summary>
        /// Runs on every change of the document type, including programmatic ones other than the
        /// binding in LoadTipoDocumento. If the new code
        /// differs from the header code, the user is asked to confirm. Yes clears the existing
        /// associations. No restores the last accepted index.
        /// </summary>
        private void cmbTipoDocumento_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (clsAssCategoriaTipoDocumento != null)
            {
                // Convert.ToInt32 turns a null SelectedValue into 0, so an empty selection is
                // compared against code 0.
                if (clsAssCategoriaTipoDocumento.TestaAssociazione.Codice != Convert.ToInt32(cmbTipoDocumento.SelectedValue))
                {
                    Utility.DialogResultBF result = ClsMessaggioCustom.show(Utility.enumErrore.AssRichiestaModifTipoDocumento,
                        Utility.MessageBoxButtonsBF.YesNo);

                    if (result == Utility.DialogResultBF.Yes)
                    {
                        clsAssCategoriaTipoDocumento.EliminaAssociazioniEsistenti();
                    }
                    else
                    {
                        // Setting SelectedIndex re-enters this handler. For example, with header
                        // code 5 at index 2, the user picks index 4 and answers No. The nested
                        // call sees code 5 again, asks nothing and stores 2, and then the outer
                        // call also stores 2 below.
                        cmbTipoDocumento.SelectedIndex = iIndexTipoDocumento;
                    }
                }
            }
            // Reached on every path. After Yes it records the newly chosen index, so a later No
            // returns to that index rather than to the header's.
            iIndexTipoDocumento = cmbTipoDocumento.SelectedIndex;
        }
        #endregion

        private void Frm_AssociaCampiArchSost_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saving happens on every close, whether through Chiudi, after Salva, or from the
                // window frame.
                rec.SetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_CATEGORIE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Frm_AssociaCampiArchSost_FormClosed");
            }
        }

        private void Frm_AssociaCampiArchSost_Load(object sender, EventArgs e)
        {
            try
            {
                int width;
                int height;
                // Size is applied only when a stored entry exists. Re-centering is needed because
                // changing Width and Height keeps the old top-left corner.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_CATEGORIE", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;

                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Frm_AssociaCampiArchSost_Load");
            }
        }
        #endregion

        #region Metodi privati
        /// <summary>
        /// Returns false and logs the error if loading fails; the constructor carries on without
        /// checking the result.
        /// </summary>
        private bool LoadTipoDocumento()
        {
            bool result = false;
            try
            {
                TestaTipoDocumento_Collection objTestaTipoDocCollection = TestaTipoDocumento.GetAllCollection();

                cmbTipoDocumento.Width = 200;
                cmbTipoDocumento.DisplayMember = "Descrizione";
                cmbTipoDocumento.ValueMember = "Codice";
                // Binding selects the first item: the handler is detached meanwhile, so that
                // selection asks no confirmation of a change the user did not make.
                cmbTipoDocumento.SelectedIndexChanged -= cmbTipoDocumento_SelectedIndexChanged;
                cmbTipoDocumento.DataSource = objTestaTipoDocCollection;
                cmbTipoDocumento.SelectedIndexChanged += cmbTipoDocumento_SelectedIndexChanged;

                if (clsAssCategoriaTipoDocumento != null)
                {
                    // The disabled text box shows the raw header code next to the combo's
                    // description.
                    txtTipoDocumento.Text = clsAssCategoriaTipoDocumento.TestaAssociazione.Codice.ToString();
                    // This selection runs with the handler attached. When it matches the header
                    // code it raises no prompt and only records the index in iIndexTipoDocumento.
                    cmbTipoDocumento.SelectedValue = clsAssCategoriaTipoDocumento.TestaAssociazione.Codice;
                }

                // Clears any rows before ReloadGrid binds the association list.
                grd.Rows.Clear();

                result = true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "LoadTipoDocumento");
                result = false;
            }
            return result;
        }
        /// <summary>
        /// This combo has no SelectedIndexChanged handler in the designer, so binding it needs no
        /// detach step.
        /// </summary>
        private bool LoadClasseRaggruppamento()
        {
            bool result = false;
            try
            {
                ClsClassiRaggruppamento_Collection objClassiRaggruppamentoCollection = ClsClassiRaggruppamento.GetAllCollection();

                cmbClasseRaggruppamento.Width = 200;
                cmbClasseRaggruppamento.DisplayMember = "Descrizione";
                cmbClasseRaggruppamento.ValueMember = "Codice";
                cmbClasseRaggruppamento.DataSource = objClassiRaggruppamentoCollection;

                if (clsAssCategoriaTipoDocumento != null)
                {
                    cmbClasseRaggruppamento.SelectedValue = clsAssCategoriaTipoDocumento.ClasseRaggruppamento.Codice;
                    // The code is assigned to Text directly, so ClasseRaggruppamento.Codice is a
                    // string here, whereas TestaAssociazione.Codice is numeric.
                    txtClasseRaggruppamento.Text = clsAssCategoriaTipoDocumento.ClasseRaggruppamento.Codice;
                }

                result = true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "LoadClasseRaggruppamento");
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Closes the form only when Salva returns true; on failure the form stays open and the
        /// exception is logged.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // Moves the grid cursor before saving, through the shared grid helper.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);

                if (Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnSalvaEsci_Click");
            }
        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // This handler only moves the grid cursor through the helper; nothing is written
                // to the association here.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnSalvaRiga_Click");
            }
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // EliminaRiga logs its own errors, so this handler needs no try block.
            EliminaRiga();
        }

        /// <summary>
        /// Chiude il form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }


        /// <summary>
        /// Called from the constructor and after each deletion. Columns must exist before
        /// ImpostazioniGriglia addresses them by name, so the data source is always set first.
        /// </summary>
        public void ReloadGrid(RadGridView grid, List<CorpoAssCategoriaTipoDocumento> lst)
        {
            try
            {
                ValorizzaDataSource(grid, lst);

                ImpostazioniGriglia();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ReloadGrid");
            }
        }


        public void ValorizzaDataSource(RadGridView grid, List<CorpoAssCategoriaTipoDocumento> lst)
        {
            try
            {
                // Clearing the source first makes the grid rebind and regenerate its columns from
                // the list's item type, even when the same list instance is passed again.
                grid.DataSource = null;

                // A null list becomes an empty one, so the bound columns still exist for
                // ImpostazioniGriglia to configure.
                if (lst == null) { lst = new List<CorpoAssCategoriaTipoDocumento>(); }

                grid.DataSource = lst;

                // The three combo columns are recreated on every call; removing them by name first
                // leaves exactly one copy of each after a reload.
                grid.Columns.Remove("cmbDescrizioneTipoDocumento");
                grid.Columns.Remove("cmbTipoCategoria");
                grid.Columns.Remove("cmbTipoTipoDocumento");


                // inserisce campo tipo doc
                GridViewComboBoxColumn cmbCols1 = new GridViewComboBoxColumn();
                cmbCols1.FieldName = "cmbDescrizioneTipoDocumento";
                grd.Columns.Add(cmbCols1);
                // Offers only the fields of the document type currently selected in the combo,
                // matched on CodCampo. After a type change the grid must be reloaded to see the
                // new fields.
                cmbCols1.DataSource = CorpoTipoDocumento.GetByCodTipoDocumento(cmbTipoDocumento.SelectedValue);
                cmbCols1.Width = 100;
                cmbCols1.DisplayMember = "Descrizione";
                cmbCols1.ValueMember = "CodCampo";

                // inserisce campo tipo cat
                GridViewComboBoxColumn cmbCols3 = new GridViewComboBoxColumn();
                cmbCols3.FieldName = "cmbTipoCategoria";
                grd.Columns.Add(cmbCols3);
                // The category-type and document-type columns share the same generic type list,
                // matched on Lettera.
                cmbCols3.DataSource = Utility.Tipo.GetTipoGeneric();
                cmbCols3.Width = 100;
                cmbCols3.DisplayMember = "Descrizione";
                cmbCols3.ValueMember = "Lettera";

                // inserisce campo tipo documento
                GridViewComboBoxColumn cmbCols2 = new GridViewComboBoxColumn();
                cmbCols2.FieldName = "cmbTipoTipoDocumento";
                grd.Columns.Add(cmbCols2);
                cmbCols2.DataSource = Utility.Tipo.GetTipoGeneric();
                cmbCols2.Width = 100;
                cmbCols2.DisplayMember = "Descrizione";
                cmbCols2.ValueMember = "Lettera";

                for (int i = 0; i < grid.Rows.Count; i++)
                {
                    // Copies each stored code into its combo cell, so the combo displays the
                    // Descrizione of the item whose key equals that code. For example, a row whose
                    // TPTipo equals an item's Lettera shows that item's description.
                    grid.Rows[i].Cells["cmbDescrizioneTipoDocumento"].Value = grid.Rows[i].Cells["TPCodCampoTipoDocumento"].Value;
                    grid.Rows[i].Cells["cmbTipoCategoria"].Value = grid.Rows[i].Cells["CatTipo"].Value;
                    grid.Rows[i].Cells["cmbTipoTipoDocumento"].Value = grid.Rows[i].Cells["TPTipo"].Value;

                    //imposta la sola descrizione invisibile in griglia
                    grd.Columns["TPDescrizione"].IsVisible = false;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaDataSource");
            }
        }

        /// <summary>
        /// Any column name the bound type lacks raises an exception at that line. The catch logs it
        /// and every setting after it is skipped.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            try
            {
                // Replaces the localized caption set in InitializeDesignComponent, because this
                // runs later in the constructor.
                Text = "IMPOSTAZIONE PER ARCHIVIAZIONE SOSTITUTIVA";

                // The raw code columns are hidden; the combo columns added in ValorizzaDataSource
                // show their values instead.
                grd.Columns["CatCodCategoria"].IsVisible = false;
                grd.Columns["CatNumCampo"].IsVisible = false;
                grd.Columns["CatPosizione"].IsVisible = false;
                grd.Columns["CatCampoDiSistema"].IsVisible = false;
                grd.Columns["CatCodTabella"].IsVisible = false;
                grd.Columns["CatCodCampo"].IsVisible = false;
                grd.Columns["CatCodGruppo"].IsVisible = false;
                grd.Columns["CatNome"].IsVisible = false;
                grd.Columns["CatTipo"].IsVisible = false;
                grd.Columns["CatValDefault"].IsVisible = false;
                grd.Columns["CatCampoAggiuntivo"].IsVisible = false;
                grd.Columns["CatUnivoco"].IsVisible = false;
                grd.Columns["CatObbligatorio"].IsVisible = false;
                grd.Columns["CatVisibile"].IsVisible = false;
                grd.Columns["CatMetadato"].IsVisible = false;
                grd.Columns["CatNascondiAdUtente"].IsVisible = false;
                grd.Columns["TPCodTipoDocumento"].IsVisible = false;
                grd.Columns["TPCodCampoTipoDocumento"].IsVisible = false;
                grd.Columns["TPTipo"].IsVisible = false;
                grd.Columns["TPCampoRottura"].IsVisible = false;
                grd.Columns["TPObbligatorio"].IsVisible = false;
                grd.Columns["TPCampoControlloProgrLottoPrecedenti"].IsVisible = false;
                grd.Columns["TPCodiceMetadatoPostel"].IsVisible = false;
                grd.Columns["TPDataInizioValiditaDocumenti"].IsVisible = false;
                grd.Columns["TPDataFineValiditaDocumenti"].IsVisible = false;

                // Both CatLunghezza and TPLunghezza get the same header text.
                grd.Columns["CatDescrizione"].HeaderText = "Campo cat.";
                grd.Columns["cmbTipoCategoria"].HeaderText = "Tipo Cat.";
                grd.Columns["CatLunghezza"].HeaderText = "Lunghezza Cat.";
                grd.Columns["TPLunghezza"].HeaderText = "Lunghezza Cat.";
                grd.Columns["cmbDescrizioneTipoDocumento"].HeaderText = "Campo tipo documento";
                grd.Columns["cmbTipoTipoDocumento"].HeaderText = "Tipo documento";
                grd.Columns["TPProgressivoNumerico"].HeaderText = "Progr. Numerico";
                grd.Columns["TPProgressivoDataDa"].HeaderText = "Progr. Data Iniz.";
                grd.Columns["TPProgressivoDataA"].HeaderText = "Progr. Data Fin.";
                grd.Columns["CatChiavePrimaria"].HeaderText = "Chiave Primaria";
                grd.Columns["CatTabellaBaseProvenienza"].HeaderText = "Tabella Base prov.";

                grd.Columns["CatCodCategoria"].ReadOnly = true;
                grd.Columns["CatNumCampo"].ReadOnly = true;
                grd.Columns["CatPosizione"].ReadOnly = true;
                grd.Columns["CatCodTabella"].ReadOnly = true;
                grd.Columns["CatCodCampo"].ReadOnly = true;
                grd.Columns["CatCampoDiSistema"].IsVisible = false;
                grd.Columns["CatCodGruppo"].ReadOnly = true;
                grd.Columns["CatNome"].ReadOnly = true;
                grd.Columns["CatTipo"].ReadOnly = true;
                grd.Columns["cmbTipoCategoria"].ReadOnly = true;
                grd.Columns["CatLunghezza"].ReadOnly = true;
                grd.Columns["CatChiavePrimaria"].ReadOnly = true;
                grd.Columns["CatValDefault"].ReadOnly = true;
                grd.Columns["CatCampoAggiuntivo"].ReadOnly = true;
                grd.Columns["CatDescrizione"].ReadOnly = true;
                grd.Columns["CatUnivoco"].ReadOnly = true;
                grd.Columns["CatObbligatorio"].ReadOnly = true;
                grd.Columns["CatVisibile"].ReadOnly = true;
                grd.Columns["CatMetadato"].ReadOnly = true;
                grd.Columns["CatTabellaBaseProvenienza"].ReadOnly = true;
                grd.Columns["CatNascondiAdUtente"].ReadOnly = true;
                grd.Columns["TPCodTipoDocumento"].ReadOnly = true;
                grd.Columns["TPCodCampoTipoDocumento"].ReadOnly = true;
                grd.Columns["TPDescrizione"].ReadOnly = true;
                // Of the columns named here, only the document-field combo is left editable; every
                // other named column is read-only or hidden.
                grd.Columns["cmbDescrizioneTipoDocumento"].ReadOnly = false;
                grd.Columns["TPTipo"].ReadOnly = true;
                grd.Columns["cmbTipoTipoDocumento"].ReadOnly = true;
                grd.Columns["TPLunghezza"].ReadOnly = true;
                grd.Columns["TPProgressivoNumerico"].ReadOnly = true;
                grd.Columns["TPProgressivoDataDa"].ReadOnly = true;
                grd.Columns["TPProgressivoDataA"].ReadOnly = true;
                grd.Columns["TPCampoRottura"].ReadOnly = true;
                grd.Columns["TPObbligatorio"].ReadOnly = true;
                grd.Columns["TPCampoControlloProgrLottoPrecedenti"].ReadOnly = true;
                grd.Columns["TPCodiceMetadatoPostel"].ReadOnly = true;
                grd.Columns["TPDataInizioValiditaDocumenti"].ReadOnly = true;
                grd.Columns["TPDataFineValiditaDocumenti"].ReadOnly = true;

                // Widths are applied before reordering, through the shared helper.
                ClsUtilityTelerik.ImpostaLarghezza(grd);

                // Each move targets a fixed index after the previous ones, so the eleven listed
                // columns end up at positions 0 to 10 in this order, ahead of all others.
                grd.Columns.Move(grd.Columns["CatDescrizione"].Index, 0);
                grd.Columns.Move(grd.Columns["cmbTipoCategoria"].Index, 1);
                grd.Columns.Move(grd.Columns["CatLunghezza"].Index, 2);
                grd.Columns.Move(grd.Columns["cmbDescrizioneTipoDocumento"].Index, 3);
                grd.Columns.Move(grd.Columns["cmbTipoTipoDocumento"].Index, 4);
                grd.Columns.Move(grd.Columns["TPLunghezza"].Index, 5);
                grd.Columns.Move(grd.Columns["TPProgressivoNumerico"].Index, 6);
                grd.Columns.Move(grd.Columns["TPProgressivoDataDa"].Index, 7);
                grd.Columns.Move(grd.Columns["TPProgressivoDataA"].Index, 8);
                grd.Columns.Move(grd.Columns["CatChiavePrimaria"].Index, 9);
                grd.Columns.Move(grd.Columns["CatTabellaBaseProvenienza"].Index, 10);




            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ImpostazioniGriglia");
            }
        }


        private bool Salva()
        {
            bool result = false;
            try
            {
                // Copies the working reference into the parameter field. The shown code writes
                // nothing else, so the method reports success unless an exception occurs.
                clsAssParamCatTipoDocumento = clsAssCategoriaTipoDocumento;
                result = true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Salva");
                result = false;
            }
            return result;
        }

        
        private void EliminaRiga()
        {
            try
            {
                // Acts only when exactly one row is selected and a current row exists; with
                // multi-select on, two or more selected rows delete nothing.
                if ((grd.SelectedRows.Count == 1) && (grd.CurrentRow != null))
                {
                    grd.Rows[grd.CurrentRow.Index].Delete();

                    // Rebuilds the grid from CorpoAssociazione, so the combo columns and column
                    // settings are reapplied to whatever the list now holds.
                    ReloadGrid(grd, clsAssCategoriaTipoDocumento.CorpoAssociazione);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "EliminaRiga");
            }
        }


        /// <summary>
        /// No checks are made, so every row passes validation.
        /// </summary>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
        }

        /// <summary>
        /// Has no body, so edited cells trigger no further action.
        /// </summary>
        private void grd_CellValidated(object sender, CellValidatedEventArgs e)
        {
        }
        #endregion

        #region Metodi generati da Microsoft Visual Studio .NET

        protected override void Dispose(bool disposing)
        {
            // The components container is disposed only on an explicit Dispose, not from the
            // finalizer. The base class then releases the form itself.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }



        #endregion
    }
}

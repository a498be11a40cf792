/*
 * Lets a user pick a base table from a drop-down and view, insert, edit and delete its rows in a
 * Telerik grid, writing each change through ClsTabellaBase. Construction fills the combo with its
 * change handler detached, applies user permissions and registers the form as sender on
 * ClsTabellaBase and its header and body classes. Choosing a table runs LoadTabella and
 * ReloadGrid, which rebind the grid from a fresh DataTable and store the key column names in the
 * grid's Tag. Grid events then keep the rules: CellBeginEdit locks imported rows and key columns,
 * DefaultValuesNeeded fills new rows, and RowValidating turns a finished row into an insert or an
 * update. Window size is saved per login on close and restored on load.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;


namespace TelerikWinFormGriglie
{
    public partial class frm_AlimentaTabellaBase : VELTADEX_RadForm
    {
        /// <summary>
        /// Rows last read for the selected table; each reload replaces it with a new DataTable,
        /// which is then bound as the grid's DataSource.
        /// </summary>
        DataTable dttTabellaBase = new DataTable();
        /// <summary>
        /// Gateway for every read and write. ReloadGrid calls ValorizzaClasseTabellaByCodice on it,
        /// so its loaded definition follows the combo selection; RowValidating and the delete path
        /// read TestataTB.Generale from it and need it loaded for the current table.
        /// </summary>
        ClsTabellaBase clsTabBase = new ClsTabellaBase(null);
        /// <summary>
        /// Set by LoadComboTabellaBase when no table headers come back; the Load handler then
        /// closes the form before it is used. Being public, code outside the form can read or set
        /// it before Load runs.
        /// </summary>
        public bool bChiudi = false;
        /// <summary>
        /// Gestione when built by the two constructors that take no origin; otherwise the origin
        /// passed by the caller.
        /// </summary>
        private ClsStrutture.enumProvenienzaAlimentaTabelleBase provenienzaCorrente;
        /// <summary>
        /// Stores and restores the window size under the key "FORM_ALIMENTA_TABELLE_BASE" for the
        /// logged-in user.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Text shown by the combo while nothing is selected. It is filled in
        /// InitializeDesignComponent, which must run before LoadComboTabellaBase copies it into
        /// NullText.
        /// </summary>
        private string MSG_CMB_SELEZIONA;
        private string strErroreValidazioneCelle = string.Empty;


        /// <summary>
        /// Metodo per riempimento tabella di base da codice esterno.
        /// </summary>
        /// <param name="CodTabellaBase">Codice della tabella di base da selezionare</param>
        public frm_AlimentaTabellaBase(int CodTabellaBase)
        {
            // Shared setup runs first so the combo is already bound; assigning SelectedValue
            // afterwards fires SelectedIndexChanged, which loads the grid for that table.
            InitAlimentaTabellaBase();
            try
            {
                // Any exception raised while selecting is swallowed, so the form still opens, just
                // without the requested table shown.
                cmbTabBase.SelectedValue = CodTabellaBase;
               
            }
            catch
            {
                //Non fa nulla
            }


        }

        /// <summary>
        /// Form per la gestione Tabelle di base
        /// </summary>
        public frm_AlimentaTabellaBase()
        {
            // Opens with no table selected; the grid stays empty until the user picks one from the
            // combo.
            InitAlimentaTabellaBase();
     }


        /// <summary>
        /// Order matters: designer controls, then localized texts (which provide
        /// MSG_CMB_SELEZIONA), then the combo. Command bar setup and sender registration run only
        /// when LoadComboTabellaBase returns true.
        /// </summary>
        private void InitAlimentaTabellaBase()
        {
            // Default origin; the constructor that takes an origin assigns it later instead.
            provenienzaCorrente = ClsStrutture.enumProvenienzaAlimentaTabelleBase.Gestione;

            InitializeComponent();
            InitializeDesignComponent();

            if (LoadComboTabellaBase())
            {

                ImpostaCommandBar();

                cmbTabBase.Focus();

                // The senderStatico fields are static, so with two of these forms open they all
                // point at the one built last.
                clsTabBase.senderPerGestore = this;
                if (clsTabBase.TestataTB != null)
                {
                    clsTabBase.TestataTB.senderPerGestore = this;
                }
                ClsTabellaBase.senderStatico = this;
                TestaTabellaBase.senderStatico = this;
                CorpoTabellaBase.senderStatico = this;
            }

            // In history navigation mode the new-row and save commands, including the two
            // command-bar buttons, are disabled. The constructor that takes an origin does not run
            // this check.
            if (ClsBackUpNavigazione.bNavigazioneStorico)
            {
                btnNuovaRiga.Enabled = false;
                btnSalva.Enabled = false;
                btnSalvaCreaNuova.Enabled = false;
                btnSalvaNuovaEsci.Enabled = false;
            }
        }

        /// <summary>
        /// Replaces designer texts with messages looked up by key through GetMsg, showing the wait
        /// cursor meanwhile; a lookup failure is reported and the cursor is restored in finally.
        /// </summary>
        public void InitializeDesignComponent()
        {
             Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("242116E0-F6C0-4EC0-96C5-331D2E7BF623");

                btnAllineaDatiGestionale.Text = GetMsg("65BF40DC-3A60-4772-9781-33797E61FA30");
                chkEvidenzia.Text = GetMsg("860A4A21-50B1-4BDB-96E2-645DDE8BE15B");
                lblNuovaTabellaBase.Text = GetMsg("4954E017-67A8-4E81-8927-3E5AC79FA8A5");
                // Must be set here, before LoadComboTabellaBase assigns it as the combo's
                // NullText.
                MSG_CMB_SELEZIONA = GetMsg("5581E966-E4B9-4703-A361-03798BE79304");
            }
            catch (Exception errCaricamento)
            {
                ClsException.GestException(errCaricamento.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                 Cursor.Current = System.Windows.Forms.Cursors.Default;
            }

        }

        /// <summary>
        /// Passo per il tipo della provenienza 
        /// </summary>
        /// <param name="provenienza"></param>
        public frm_AlimentaTabellaBase(ClsStrutture.enumProvenienzaAlimentaTabelleBase provenienza, int idTabCorrente)
        {
            // Repeats the shared setup inside one try block, so any failure is reported and the
            // form is still returned. The origin is stored only after the combo has loaded.
            try
            {
                InitializeComponent();
                InitializeDesignComponent();

                if (LoadComboTabellaBase())
                {
                    ImpostaCommandBar();

                    cmbTabBase.Focus();

                    clsTabBase.senderPerGestore = this;
                    if (clsTabBase.TestataTB != null)
                    {
                        clsTabBase.TestataTB.senderPerGestore = this;
                    }

                    ClsTabellaBase.senderStatico = this;
                    TestaTabellaBase.senderStatico = this;
                    CorpoTabellaBase.senderStatico = this;

                    provenienzaCorrente = provenienza;

                    //Se la provenienza è che provienie da documenti, porta il cursore alla tabella di base
                    // determinata dall'id passato dal form chiamante. L'opperatore potra solo inserire
                    // nella tabella passata. Ho disabilitato il combobox per far si che non puo cambiare il tipo
                    // di tabella di base.
                    if (provenienza == ClsStrutture.enumProvenienzaAlimentaTabelleBase.Documenti)
                    {
                        // Assigning SelectedValue fires SelectedIndexChanged (reattached at the
                        // end of LoadComboTabellaBase), so the grid is loaded before the combo is
                        // locked.
                        cmbTabBase.SelectedValue = idTabCorrente;
                        cmbTabBase.Enabled = false;
                    }
                }
            }
            catch (Exception errAlimeta)
            {
                ClsException.GestException(errAlimeta.ToString(), 
                    enumErrorType.ERRORE,
                    ".ctor"
                    );
            }
        }

        /// <summary>
        /// Closes at once when no tables were found during construction; otherwise reapplies
        /// permissions and restores the saved size.
        /// </summary>
        private void frm_AlimentaTabellaBase_Load(object sender, EventArgs e)
        {
            try
            {
                if (bChiudi)
                {
                    Close();
                    return;
                }

                ImpostaCommandBar();

                int Larghezza;
                int Altezza;

                // GetRecent returns false when nothing is stored yet, and the designer size is
                // kept; on success the stored size is applied and the form is centered.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ALIMENTA_TABELLE_BASE", out Larghezza, out Altezza))
                {
                    this.Width = Larghezza;
                    this.Height = Altezza;
                    this.CenterToScreen();
                }
            }
            catch (Exception errore)
            {
                ClsException.GestException(errore.ToString(), enumErrorType.ERRORE, "frm_AlimentaTabellaBase_Load");
            }
        }

        /// <summary>
        /// Saves the final Width and Height under the same key that Load reads back.
        /// </summary>
        private void frm_AlimentaTabellaBase_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_ALIMENTA_TABELLE_BASE", this.Width, this.Height);
            }
            catch (Exception errore)
            {
                ClsException.GestException(errore.ToString(), enumErrorType.ERRORE, "frm_AlimentaTabellaBase_FormClosed");
            }

        }

        /// <summary>
        /// Runs when the user leaves a row. The filter row and unmodified rows are skipped; the new
        /// row becomes an insert and any other row an update. The first column that fails
        /// validation sets ErrorText, cancels the event and returns, so the user stays on the row
        /// and nothing is written.
        /// </summary>
        private void grdTabellaBase_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
        {
            try
            {
                if (e.Row != null)
                {
                    // Clears text left by an earlier failed attempt so the row can pass this time.
                    e.Row.ErrorText = String.Empty;
                    string strError = string.Empty;
                    if (!(e.Row is GridViewFilteringRowInfo))
                    {
                        if (e.Row.IsModified == true)
                        {

                            #region Inserimento
                            if (e.Row is Telerik.WinControls.UI.GridViewNewRowInfo)//inserimento
                            {

                                if (!(strError.Equals(String.Empty)))//CAMPI OBBLIGATORI
                                {
                                    e.Cancel = true;
                                    e.Row.ErrorText = strError;
                                }

                                if (e.Row.ErrorText.Equals(String.Empty))
                                {
                                    e.Row.ErrorText = string.Empty;

                                    // Collects one value per column for
                                    // InsertTabDinamicaTabellaBase.
                                    List<ClsValoriCorpoTabellaBase> listaValori = new List<ClsValoriCorpoTabellaBase>();
                                    foreach (Telerik.WinControls.UI.GridViewCellInfo cellaCorrente in e.Row.Cells)
                                    {
                                        CorpoTabellaBase impostazioneColonna = new CorpoTabellaBase();

                                        ClsValoriCorpoTabellaBase valoreCorrente = new ClsValoriCorpoTabellaBase();


                                        // This first pass reads the value through CurrentRow only
                                        // to learn whether the field is a system column.
                                        impostazioneColonna = ClsTabellaBase.ValorizzaImpostazioniColonna(System.Convert.ToInt32(cmbTabBase.SelectedValue), grdTabellaBase.CurrentRow.Cells[cellaCorrente.ColumnInfo.FieldName].Value, cellaCorrente.ColumnInfo.FieldName);

                                        //tratto le colonne di sistema
                                        if (impostazioneColonna.IsColonnaDiSistema())
                                        {
                                            //rigenero sempre i dati occore nel caso sia colonna di sistema


                                            grdTabellaBase.CurrentRow.Cells[cellaCorrente.ColumnInfo.FieldName].Value = impostazioneColonna.GetValoreSistemaPerColonnaTabellaBase();

                                        }
                                        else
                                        {
                                            // Non-system columns get their settings rebuilt from
                                            // the cell's own value.
                                            impostazioneColonna = ClsTabellaBase.ValorizzaImpostazioniColonna(System.Convert.ToInt32(cmbTabBase.SelectedValue), cellaCorrente.Value, cellaCorrente.ColumnInfo.FieldName);
                                        }


                                        // One failing column rejects the whole row; the list built
                                        // so far is thrown away because the method returns before
                                        // the insert.
                                        if (clsTabBase.ValidaInserimentoRigaTabellaBase(impostazioneColonna, System.Convert.ToInt32(cmbTabBase.SelectedValue)))
                                        {
                                            valoreCorrente.CorpoTabellaBase = impostazioneColonna;
                                            // A null value is replaced by the default for the
                                            // column type, so every column in the list carries a
                                            // value; for example an empty column still gets a
                                            // value from Tipo.GetValDefaultByTipo.
                                            valoreCorrente.Valore = impostazioneColonna.ValorePerAlimenta == null ?
                                                            Tipo.GetValDefaultByTipo(impostazioneColonna.Tipo)//Se non ha ancora un valore gli assegno default
                                                             : impostazioneColonna.ValorePerAlimenta.ToString();

                                            //se tabella tipo gestionale e campo codice ditta non salvo il campo codice ditta
                                            if (!(clsTabBase.TestataTB.Generale == "S" && impostazioneColonna.Nome == "CodiceDitta"))
                                            {
                                                // For a table whose header has Generale "S",
                                                // CodiceDitta is left out of the insert, though its
                                                // value is still written back to the cell below.
                                                listaValori.Add(valoreCorrente);
                                            }

                                            // Writes the normalized value back so the grid cell
                                            // shows what is being saved.
                                            cellaCorrente.Value = valoreCorrente.Valore;

                                        }
                                        else
                                        {

                                            e.Row.ErrorText = "Validazione Fallita.";
                                            e.Cancel = true;

                                            return;
                                        }
                                    }

                                    if (e.Row.ErrorText.Equals(String.Empty))
                                    {
                                        // The grid is detached before writing and then rebound by
                                        // ReloadGrid, so the new row is shown as read back from
                                        // the table.
                                        grdTabellaBase.DataSource = null;
                                        clsTabBase.InsertTabDinamicaTabellaBase(listaValori, false);
                                        ReloadGrid(grdTabellaBase);
                                    }
                                }

                            }
                            #endregion Inserimento

                            #region Modifica
                            else
                            {
                                if (strError.Equals(String.Empty) == false)//CAMPI OBBLIGATORI
                                {
                                    e.Cancel = true;
                                    e.Row.ErrorText = strError;
                                    return;
                                }

                                if (e.Row.ErrorText.Equals(String.Empty))
                                {
                                    e.Row.ErrorText = string.Empty;

                                    // Collects only the columns to be changed; key columns become
                                    // filters instead.
                                    List<ClsValoriCorpoTabellaBase> listaValori = new List<ClsValoriCorpoTabellaBase>();
                                    foreach (Telerik.WinControls.UI.GridViewCellInfo cellaCorrente in e.Row.Cells)
                                    {
                                        ClsValoriCorpoTabellaBase valoreCorrente = new ClsValoriCorpoTabellaBase();

                                        CorpoTabellaBase impostazioneColonna = new CorpoTabellaBase();
                                        // Each column's settings are built from the value
                                        // currently in the row, which carries the user's edits.
                                        impostazioneColonna = ClsTabellaBase.ValorizzaImpostazioniColonna(System.Convert.ToInt32(cmbTabBase.SelectedValue), grdTabellaBase.CurrentRow.Cells[cellaCorrente.ColumnInfo.FieldName].Value, cellaCorrente.ColumnInfo.FieldName);

                                        if (clsTabBase.ValidaModificaRigaTabellaBase(impostazioneColonna, System.Convert.ToInt32(cmbTabBase.SelectedValue)))
                                        {
                                            valoreCorrente.CorpoTabellaBase = impostazioneColonna;
                                            valoreCorrente.Valore = impostazioneColonna.ValorePerAlimenta == null ?
                                                            Tipo.GetValDefaultByTipo(impostazioneColonna.Tipo)//Se non ha ancora un valore gli assegno default
                                                             : impostazioneColonna.ValorePerAlimenta.ToString();


                                            // Only columns that are neither autoincrementing nor
                                            // primary key ("N") go into the update. Example: with
                                            // Id (autoincrement, key), Codice (key) and
                                            // Descrizione, only Descrizione is written.
                                            if (!(impostazioneColonna.Autoincrementante == "S") && impostazioneColonna.ChiavePrimaria == "N")
                                            {
                                                listaValori.Add(valoreCorrente);
                                            }
                                        }
                                        else
                                        {
                                            e.Row.ErrorText = "Validazione in modifica riga fallita.";
                                            e.Cancel = true;

                                            return;
                                        }
                                    }

                                    if (e.Row.ErrorText.Equals(String.Empty))
                                    {
                                        // Key columns with their values from this row, used to
                                        // pick out the record to update.
                                        List<CorpoTabellaBase> listaValoriChiave = ValorizzaListaChiave(e.Row, grdTabellaBase, System.Convert.ToInt32(cmbTabBase.SelectedValue));

                                        // False only for tables whose header has Generale "S"; the
                                        // delete path always passes true.
                                        bool _escludIdDitta = clsTabBase.TestataTB.Generale == "S" ? false : true;

                                        List<ClsFiltroGenerico> filtri = ClsTabellaBase.ValorizzaFiltriByRecord(listaValoriChiave, _escludIdDitta);
                                        // No reload follows, since the grid already shows the
                                        // edited values.
                                        clsTabBase.UpdateTabDinamicaTabellaBase(System.Convert.ToInt32(cmbTabBase.SelectedValue), listaValori, filtri);
                                    }
                                }
                            }
                            #endregion
                        }
                    }
                }
            }
            catch (Exception err)
            {
                // An exception is reported here without setting e.Cancel, so the grid lets the
                // user leave the row.
                ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "grdTabellaBase_RowValidating");
            }
        }

        /// <summary>
        /// Detached while LoadComboTabellaBase binds the combo, so it only runs for selections made
        /// afterwards.
        /// </summary>
        private void cmbTabBase_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            LoadTabella();
        }

        /// <summary>
        /// With no selection the grid is hidden; otherwise it is shown, reloaded, and autoincrement
        /// columns are made read-only while key column names are collected in the grid's Tag.
        /// </summary>
        private void LoadTabella()
        {
            try
            {
                if (cmbTabBase.SelectedIndex == -1)
                {
                    grdTabellaBase.Visible = false;
                }
                if (cmbTabBase.SelectedValue != null && cmbTabBase.SelectedIndex != -1)
                {
                    grdTabellaBase.Visible = true;
                    ReloadGrid(grdTabellaBase);

                    CorpoTabellaBase_Collection listaCampiVisibiliTabella = clsTabBase.GetListaCampiVisibiliTabellaByCodice(cmbTabBase.SelectedValue);
                    grdTabellaBase.Tag = "";

                    foreach (CorpoTabellaBase item in listaCampiVisibiliTabella)
                    {
                        if (item.Autoincrementante == "S")
                        {
                            grdTabellaBase.Columns[item.Nome].ReadOnly = true;
                        }
                        if (item.ChiavePrimaria == "S")
                        {
                            // Tag builds up as a ';'-terminated list: keys Codice and Anno give
                            // "Codice;Anno;", which CellBeginEdit splits to lock those columns.
                            grdTabellaBase.Tag = grdTabellaBase.Tag?.ToString() + item.Nome.ToString() + ";";
                        }
                    }



                }
            }
            catch (Exception errLoadEvidenziaGrid)
            {
                ClsException.GestException(errLoadEvidenziaGrid.ToString(), enumErrorType.ERRORE, "LoadTabella");
            }
        }

        private void ckEvidenzia_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            // Aggiorno a prescindere, poiche potrenbbero essere aggiunte modifiche ad una riga non salvata
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Rebinds the whole grid so highlighting follows the new check state;
                // SetColorRighe runs only while the box is checked.
                LoadTabella();
            }
            catch (Exception errLoadEvidenziaGrid)
            {
                ClsException.GestException(errLoadEvidenziaGrid.ToString(), enumErrorType.ERRORE, "ckEvidenzia_ToggleStateChanged");
            }
            finally
            {
                Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // Deletes the selected rows after a confirmation; see EliminaRigheSelezionate.
            EliminaRigheSelezionate(grdTabellaBase);
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            // Nothing to add to when no tables were loaded.
            if (cmbTabBase.Items.Count == 0)
            {
                return;
            }
            try
            {
                // Moves to the grid's last row and opens the first cell for editing.
                ClsWinFormGriglie.MoveCursorToLastRow(grdTabellaBase);
                grdTabellaBase.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception errNuovaRiga)
            {
                ClsException.GestException(errNuovaRiga.ToString(), enumErrorType.ERRORE, "btnNuovaRiga_Click");
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            try
            {
                int _row = cmbTabBase.Items.Count;

               

            }
            catch (Exception errSalvaTab)
            {
                ClsException.GestException(errSalvaTab.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
        }

        private void btnRipristinaRiga_Click(object sender, EventArgs e)
        {
            try
            {
               
                // Drops the edit in progress, then rereads the table so unsaved changes vanish,
                // and moves the selection up one row.
                grdTabellaBase.CancelEdit();
                ReloadGrid(grdTabellaBase);
                AnnullaModifiche(grdTabellaBase);
                grdTabellaBase.GridNavigator.SelectPreviousRow(1);
            }
            catch (Exception errRipristina)
            {
                ClsException.GestException(errRipristina.ToString(), enumErrorType.ERRORE, "btnRipristinaRiga_Click");
            }
        }

        /// <summary>
        /// Runs the alignment through ClsTabellaBase, reports its error text or an information
        /// message, and reloads the grid either way so any imported rows appear.
        /// </summary>
        private void btnAllineaDatiDaGestionale_Click(object sender, EventArgs e)
        {
            if (cmbTabBase.Items.Count == 0)
            {
                return;
            }

            string msgErrore;

            if (!clsTabBase.AllineaGestionale(string.Empty, true, out msgErrore))
            {
                ClsException.GestException(msgErrore, enumErrorType.ERRORE, "btnAllineaDatiDaGestionale_Click");
            }
            else
            {
                ClsException.GestException(enumErrore.IMPORTATI_DATI_DA_GESTIONALE, enumErrorType.INFORMAZIONE);
            }

            ReloadGrid(grdTabellaBase);
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Reads two module permissions through a disposable ClsSecurity. With
        /// ModuloAmministrazione enabled, the save, new-row, restore and delete items are collapsed
        /// and alignment is disabled; without TabelleBaseCollegamentoGestionale alignment is
        /// disabled too.
        /// </summary>
        private void ImpostaCommandBar()
        {
            using (ClsSecurity gestSecurity = new ClsSecurity(this))
            {
                bool flagEditContenuti = gestSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ModuloAmministrazione, false);
                bool flagGestionaleDatabase = gestSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.TabelleBaseCollegamentoGestionale, false);

                if (flagEditContenuti)
                {
                    btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                    btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                    rdmCancRow.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                    rdmDeleteRow.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                    btnAllineaDatiGestionale.Enabled = false;
                }
                if (!flagGestionaleDatabase)
                {
                    btnAllineaDatiGestionale.Enabled = false;
                }
            }
        }

        /// <summary>
        /// Binds the combo to the visible table headers ordered by Descrizione, showing Descrizione
        /// and returning Codice as SelectedValue. An empty or null result sets bChiudi. It returns
        /// true even after an exception, which is only reported.
        /// </summary>
        private bool LoadComboTabellaBase()
        {
            try
            {
                // Detached first so binding the data and resetting the index below do not run
                // LoadTabella.
                this.cmbTabBase.SelectedIndexChanged -= new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTabBase_SelectedIndexChanged);
                this.cmbTabBase.DisplayMember = "Descrizione";
                this.cmbTabBase.ValueMember = "Codice";

                TestaTabellaBase_Collection retVal = ClsTabellaBase.GetTestateTabellaBaseVisibilityOrderBy(true, "Descrizione");
                if (retVal == null || retVal.Count == 0)
                {
                    bChiudi = true;
                }

                cmbTabBase.NullText = MSG_CMB_SELEZIONA;
                cmbTabBase.DataSource = retVal;

                // Leaves the combo blank with NullText showing, so no grid loads until a table is
                // picked.
                cmbTabBase.SelectedIndex = -1;


                this.cmbTabBase.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTabBase_SelectedIndexChanged);
                return true;
            }
            catch (Exception errLoad)
            {
                ClsException.GestException(errLoad.ToString(), enumErrorType.ERRORE, "LoadComboTabellaBase");
                return true;
            }
        }

        /// <summary>
        /// Metodo per ricaricare i dati in griglia.
        /// </summary>
        public void ReloadDatiGrid()
        {
            // Rebinds the rows without reloading the table definition, so clsTabBase must already
            // hold the selected table.
            clsTabBase.senderPerGestore = this;
            dttTabellaBase = clsTabBase.GetTabellaBase(false, null, " AND ");

            grdTabellaBase.DataSource = dttTabellaBase;
            if (chkEvidenzia.Checked)
            {
                SetColorRighe(grdTabellaBase);
            }
        }

        /// <summary>
        /// Full reload: loads the definition for the selected code, rebinds a fresh DataTable,
        /// hides system columns, marks read-only and key columns, applies highlighting, then
        /// formats dates and widths. If the definition fails to load nothing is rebound, but
        /// Refresh still runs.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            try
            {
                clsTabBase.senderPerGestore = this;

                if (cmbTabBase.SelectedValue != null)
                {
                    bool esit = clsTabBase.ValorizzaClasseTabellaByCodice(Convert.ToInt32(cmbTabBase.SelectedValue.ToString()));

                    if (esit)
                    {


                        // Detached and cleared first so columns and rows of the previous table are
                        // not kept alongside the new ones.
                        grid.DataSource = null;
                        grid.Rows.Clear();

                        dttTabellaBase = clsTabBase.GetTabellaBase(false, null, " AND ");

                        grid.DataSource = dttTabellaBase;



                        string listaChiavi = string.Empty;
                        foreach (GridViewColumn col in grid.Columns)
                        {
                            CorpoTabellaBase impostazioneColonna;
                            impostazioneColonna = ClsTabellaBase.GetByCodTabellaNomeCampo(Convert.ToInt32(cmbTabBase.SelectedValue), col.FieldName);

                            if (impostazioneColonna != null)
                            {
                                // CodiceDitta and Importato are hidden, compared trimmed and
                                // case-insensitive, but stay in the grid so code can still read
                                // the Importato cell.
                                if ((impostazioneColonna.Nome.Trim().ToLower() == "codiceditta"
                                || impostazioneColonna.Nome.Trim().ToLower() == "importato")
                                    )
                                {
                                     grid.Columns[col.FieldName].IsVisible = false;
                                }
                            }

                            if (impostazioneColonna != null && impostazioneColonna.ChiavePrimaria == "S")
                            {
                                listaChiavi = listaChiavi + ";" + col.FieldName;
                            }
                        }


                        CorpoTabellaBase_Collection listaCampiVisibiliTabella = clsTabBase.GetListaCampiVisibiliTabellaByCodice(cmbTabBase.SelectedValue);
                        grdTabellaBase.Tag = "";

                        foreach (CorpoTabellaBase item in listaCampiVisibiliTabella)
                        {
                            if (item.Autoincrementante == "S")
                            {
                                grdTabellaBase.Columns[item.Nome].ReadOnly = true;
                            }
                            if (item.ChiavePrimaria == "S")
                            {
                                grdTabellaBase.Tag = grdTabellaBase.Tag?.ToString() + item.Nome.ToString() + ";";
                            }
                        }



                        // Applied after binding, because the styles are set on the rows just
                        // created.
                        if (chkEvidenzia.Checked)
                        {
                            SetColorRighe(grid);
                        }

                        // Runs last, once all columns of the new table exist.
                        ClsUtilityTelerik.ImpostaData(grid);
                        ClsUtilityTelerik.ImpostaLarghezza(grid);
                    }

                    grdTabellaBase.Refresh();
                }
            }
            catch (Exception errReloadGrid)
            {
                ClsException.GestException(errReloadGrid.ToString(), enumErrorType.ERRORE, "ReloadGrid");
            }
        }

        /// <summary>
        /// Each row whose Importato cell is "S" gets a solid aqua background on every cell. The
        /// column test is made on grdTabellaBase, not on the grid passed in; a styling error on one
        /// row is swallowed and the loop moves on.
        /// </summary>
        private void SetColorRighe(RadGridView grid)
        {
            //Aggiunto ciclo perche il for resttiutiva una eccezzione sulla form negativa (posso vedere solo l'header)
            foreach (GridViewRowInfo row in grid.Rows)
            {
                if (grdTabellaBase.Columns.Contains("Importato")
                    && row.Cells["Importato"].Value != null
                    && row.Cells["Importato"].Value.ToString() == "S")
                {
                    #region Coloro le righe SUPABLU

                    try
                    {
                        foreach (GridViewCellInfo cella in row.Cells)
                        {
                            cella.Style.GradientStyle = Telerik.WinControls.GradientStyles.Solid;
                            cella.Style.BackColor = Color.Aqua;
                            cella.Style.CustomizeFill = true;
                        }
                    }
                    catch (Exception)
                    {
                    }
                    #endregion                    
                }
            }
        }

        /// <summary>
        /// For each grid column, builds the column settings with this row's value and keeps those
        /// whose ChiavePrimaria is "S". On an exception the error is reported and null is returned
        /// in place of a list.
        /// </summary>
        public static List<CorpoTabellaBase> ValorizzaListaChiave(GridViewRowInfo riga, RadGridView grdTabellaBase, int iCodiceTabBase)
        {
            List<CorpoTabellaBase> impostazioniColonnaChiave = new List<CorpoTabellaBase>();
            try
            {
                foreach (GridViewColumn gridCell in grdTabellaBase.Columns)
                {
                    CorpoTabellaBase ImpostazioneColonna = ClsTabellaBase.ValorizzaImpostazioniColonna(iCodiceTabBase, riga.Cells[gridCell.FieldName].Value, gridCell.FieldName);

                    if (ImpostazioneColonna.ChiavePrimaria == "S")
                    {
                        impostazioniColonnaChiave.Add(ImpostazioneColonna);
                    }
                }

                return impostazioniColonnaChiave;
            }
            catch (Exception errValuList)
            {
                ClsException.GestException(errValuList.ToString(), enumErrorType.ERRORE, "ValorizzaListaChiave");
                return null;
            }
        }

        /// <summary>
        /// Asks once for all selected rows, then deletes them one by one using their key values as
        /// filters. Rows with Importato "S" are refused with an error each; for example with 3
        /// selected and 1 imported, 2 are deleted and 1 error is shown. The grid is reloaded once
        /// at the end.
        /// </summary>
        public void EliminaRigheSelezionate(RadGridView grid)
        {
            try
            {
                GridViewSelectedRowsCollection righeSelezionate;
                righeSelezionate = grid.SelectedRows;

                if (righeSelezionate != null && righeSelezionate.Count > 0)
                {
                    string msg = "Sei sicuro di voler eliminare le " + righeSelezionate.Count.ToString() + " righe selezionate? ";
                   
                    DialogResultBF risposta = ClsMessaggioCustom.showOptionSiNo(enumErrore.MSGQUESTION_DA, new[] { msg });




                    if (risposta == DialogResultBF.Yes)
                    {
                        foreach (GridViewRowInfo gridRow in righeSelezionate)
                        {
                            List<ClsFiltroGenerico> listaFiltri = ClsTabellaBase.ValorizzaFiltriByRecord(ValorizzaListaChiave(gridRow, grdTabellaBase, Convert.ToInt32(cmbTabBase.SelectedValue)), true);
                            bool flagNonCancellare = false;
                            if (grdTabellaBase.Columns.Contains("Importato"))
                            {

                                if (gridRow.Cells["Importato"].Value != null && gridRow.Cells["Importato"].Value.ToString() == "S"){
                                    flagNonCancellare = true;
                                }
                            }
                            if (flagNonCancellare)
                            {
                                ClsException.GestException(enumErrore.DELETE_NON_RIUSCITO_TABELLA_BASE, enumErrorType.ERRORE);
                            }else
                            {
                                // Each row is deleted in its own call, so rows handled before a
                                // failure stay deleted.
                                clsTabBase.DeleteTabDinamicaTabelleBase(listaFiltri);
                            }
                        }

                        ReloadGrid(grdTabellaBase);
                    }
                }
            }
            catch (Exception errDelRiga)
            {
                ClsException.GestException(errDelRiga.ToString(), enumErrorType.ERRORE, "EliminaRigheSelezionate");
            }
        }

        /// <summary>
        /// Acts only while a cell is being edited: drops the edit, rereads the table and moves the
        /// selection up one row.
        /// </summary>
        public void AnnullaModifiche(RadGridView grid)
        {
            if (grid.IsInEditMode)
            {
                grid.CancelEdit();
                ReloadGrid(grid);
                grid.GridNavigator.SelectPreviousRow(1);
            }
        }

        #region ToolBar

        /// <summary>
        /// Imposta un bitmap in un pulsante.
        /// </summary>
        /// <param name="pulsante">Pulsante in cui visualizzare l'immagine.</param>
        /// <param name="bitmap">Immagine da visualizzare.</param>
        private void ImpostaImmaginiPulsante(CommandBarButton pulsante, Bitmap bitmap)
        {
            pulsante.Image = bitmap;
        }

        #endregion  ToolBar

        /// <summary>
        /// Cancels editing for any row with Importato "S", and on data rows for any column listed
        /// in the grid's Tag. Before the first table load Tag has no value, so ToString throws; the
        /// empty catch swallows it and the edit is allowed.
        /// </summary>
        private void grdTabellaBase_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                if (grdTabellaBase.Columns.Contains("Importato"))
                {
                    if (e.Row.Cells["Importato"].Value != null
                        && e.Row.Cells["Importato"].Value.ToString() == "S"
                        )
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // Key columns are locked only for data rows, with index zero or above.
                if (e.RowIndex >= 0)
                {
                     if (!string.IsNullOrEmpty(grdTabellaBase.Tag.ToString()))
                    {
                        // edit not allowed on specific rows
                        foreach (var item in grdTabellaBase.Tag.ToString().Split(';'))
                        {
                            // Tag holds field names, compared here with the column Name. The empty
                            // entry after the final ';' matches no column.
                            if (item == e.Column.Name)
                            {
                                e.Cancel = true;
                                return;
                            }
                        }


                    }
                }
            }
            catch { }
            
        }

        /// <summary>
        /// For each visible field that has a default and a grid column, writes the default into the
        /// current row. The placeholder "01/01/1800" becomes today's date as a short date string.
        /// </summary>
        private void grdTabellaBase_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {

            CorpoTabellaBase_Collection listaCampiVisibiliTabella = clsTabBase.GetListaCampiVisibiliTabellaByCodice(cmbTabBase.SelectedValue);

            foreach (CorpoTabellaBase item in listaCampiVisibiliTabella)
            {
                if (item.ValDefault != string.Empty
                    && grdTabellaBase.Columns.Contains(item.Nome)
                    )
                {
                    //sostituisco campo data attuale
                    if (item.ValDefault == "01/01/1800")
                    {
                        // This also overwrites ValDefault on the item returned by
                        // GetListaCampiVisibiliTabellaByCodice.
                        item.ValDefault = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day).ToShortDateString();
                    }

                    grdTabellaBase.CurrentRow.Cells[item.Nome].Value = item.ValDefault;

                }

            }

        }




    }
}

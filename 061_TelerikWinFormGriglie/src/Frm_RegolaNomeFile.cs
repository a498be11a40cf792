/*
 * Edits the list of file name rules (ClsRegolaNomeFile) of one category in a Telerik grid, working
 * on the category object that the caller passes through SetCategoria before showing the form. On
 * load the category's RegolaNomeFile list is bound to the grid. Unbound usage, field and type
 * columns are then added and filled from the hidden bound ones, and the size saved for the current
 * login is restored. While editing, CellBeginEdit limits which cells can be edited, and
 * CellValidated numbers new rows and refreshes the field type. Salva rebuilds and validates the
 * rules from the grid rows, replaces the category's list only when no error was found, and closes
 * the form. Ripristina reloads the list from GetRegolaFile, and closing stores the form size.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Every path that loads, saves or reloads dereferences categoriaCorrente, so SetCategoria must
    /// be called before the form is shown.
    /// </summary>
    public class Frm_RegolaNomeFile : VELTADEX_RadForm
    {
        #region DICHIARAZIONI

        /// <summary>
        /// Shared state of the form: its RegolaNomeFile list feeds the grid and is replaced on a
        /// successful save, TestataCAT.Codice keys the lookups, and CorpoCAT supplies the
        /// selectable fields.
        /// </summary>
        private ClsCategoria categoriaCorrente;
        /// <summary>
        /// Keeps the form width and height under the key "FORM_REGOLANOMEFILE" for the current
        /// login; read in Load and written in FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
       #endregion DICHIARAZIONI

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private VELTADEX_RadMenuItem btnSalvaEsci;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnElimina;
        private VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private VELTADEX_RadGridView grdRegolaFile;
        private Telerik.WinControls.UI.RadPanel pnl;
        private Telerik.WinControls.UI.RadLabel lblNomeCategoria;

        /// <summary>
        /// Errors during construction are reported through GestException and not rethrown, so the
        /// caller still receives a form instance.
        /// </summary>
        public Frm_RegolaNomeFile()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception eccezione)
            {
                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Replaces the designer captions with texts looked up by GetMsg; the cursor is restored in
        /// finally even when a lookup throws.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //rimette le caption alle form
                this.Text = GetMsg("02047FAA-A0CE-4661-A456-D4DE73697661");

                radLabel4.Text = GetMsg("067D5244-015D-4AB0-9CB8-549758273C42");
            }

            catch (Exception eccezione)
            {
                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }

            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

       #region PROPRIETA'

       public void SetCategoria(ClsCategoria categoriaSelezionata)
        {
            categoriaCorrente = categoriaSelezionata;
        }

        /// <summary>
        /// After a successful save this returns the category whose RegolaNomeFile holds the list
        /// rebuilt from the grid.
        /// </summary>
        public ClsCategoria GetCategoria()
        {
            return categoriaCorrente;
        }

        #endregion PROPRIETA'

        /// <summary>
        /// Discards every grid edit and reloads the category's rules by its code; a null code makes
        /// Codice.Value throw, which is caught and reported.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                categoriaCorrente.RegolaNomeFile = ClsRegolaNomeFile.GetRegolaFile(categoriaCorrente.TestataCAT.Codice.Value);
                ReloadGrid(grdRegolaFile, categoriaCorrente.RegolaNomeFile);
            }
            catch (Exception eccezione)
            {
                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "btnRipristina_Click");
            }
        }

        /// <summary>
        ///  Evento del Tasto Salva.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            try
            {
                // Committing the open editor first puts its value into the cell, so
                // GetByInterfaccia reads what the user last typed.
                grdRegolaFile.EndEdit();
                ClsWinFormGriglie.MoveCursorToNextRow(grdRegolaFile);

                string errore;
                // Ricavo Lista Dati dall'interfaccia.
                List<ClsRegolaNomeFile> lstRegole = GetByInterfaccia(out errore);

                // Any error keeps the form open and leaves the category unchanged; only an
                // error-free list is stored, and PerformClick closes through btnChiudi_Click,
                // which raises FormClosed.
                if (!string.IsNullOrEmpty(errore))
                {
                    ClsException.GestException(errore, enumErrorType.ERRORE, "btnSalva_Click");
                }
                else
                {
                    categoriaCorrente.RegolaNomeFile = lstRegole;
                    btnChiudi.PerformClick();
                }
            }
            catch (Exception eccezione)
            {

                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
        }
        /// <summary>
        /// Prende i valori presenti in interfaccia e le salva in una Lista.
        /// </summary>
        private List<ClsRegolaNomeFile> GetByInterfaccia(out string errore)
        {
            // Builds one rule per grid row. Empty cells become 0 or "", and rows that fail
            // ValidaRegola are left out while their messages pile up in errore. The method returns
            // the valid rules, or null with the exception message if a conversion throws.
            try
            {
                errore = "";
                var lst = new List<ClsRegolaNomeFile>();
                foreach (var row in grdRegolaFile.Rows)
                {
                    var regolaFile = new ClsRegolaNomeFile();
                    regolaFile.CodCategoria = categoriaCorrente.TestataCAT.Codice;
                    if (row.Cells["Progressivo"].Value != null)
                    {
                        // A non-numeric position makes Convert.ToInt32 throw, which ends the whole
                        // read through the catch below.
                        regolaFile.Progressivo = Convert.ToInt32(row.Cells["Progressivo"].Value);
                    }
                    else
                    {
                        regolaFile.Progressivo = 0;
                    }
                    if (row.Cells["Valore"].Value != null)
                    {
                        regolaFile.Valore = row.Cells["Valore"].Value.ToString();
                    }
                    else
                    {
                        regolaFile.Valore = "";
                    }

                    // An empty length cell falls back to the length of Valore; e.g. Valore "ABC"
                    // gives 3.
                    int lunghezza = regolaFile.Valore.Length;
                    if (row.Cells["Lunghezza"].Value != null)
                    {
                        // If parsing fails, TryParse sets lunghezza to 0 and the fallback length
                        // is lost; e.g. "x" gives 0, not 3.
                        int.TryParse(row.Cells["Lunghezza"].Value.ToString(), out lunghezza);
                    }
                    regolaFile.Lunghezza = lunghezza;

                    if (row.Cells["cmbUtilizzo"].Value != null)
                    {
                        regolaFile.Utilizzo = row.Cells["cmbUtilizzo"].Value.ToString();
                    }
                    else
                    {
                        regolaFile.Utilizzo = "";
                    }

                    // An empty or non-numeric field choice is stored as 0.
                    int numCampo = 0;
                    if (row.Cells["cmbNumCampo"].Value != null)
                    {
                        int.TryParse(row.Cells["cmbNumCampo"].Value.ToString(), out numCampo);
                    }
                    regolaFile.NumCampo = numCampo;

                    string err = "";
                    // Each rule is checked against the category's fields. Every invalid row adds
                    // its own line, tagged with its position, so one save reports all invalid rows
                    // at once.
                    if (regolaFile.ValidaRegola(categoriaCorrente.CorpoCAT, out err))
                    {
                        lst.Add(regolaFile);
                    }
                    else
                    {
                            errore = errore + Environment.NewLine + " Progressivo = " + regolaFile.Progressivo + ". Err: " + err;
                    }
                    
                }

                //verifica se esistono dei progressivi duplicati
                for (int i = 0; i < lst.Count; i++)
                {
                    // Only rules that passed validation are compared, each pair in both orders.
                    // The first duplicate found ends the check; e.g. positions 1, 2, 2 report only
                    // "Progressivo=2 duplicato."
                    for (int o = 0; o < lst.Count; o++)
                    {
                        if (i != o)
                        {
                            if (lst[i].Progressivo == lst[o].Progressivo)
                            {
                                errore = errore +Environment.NewLine+" Progressivo="+ lst[o].Progressivo + " duplicato.";
                                // The list still comes back, but the non-empty errore stops
                                // btnSalva_Click from storing it.
                                return lst;
                            }
                        }
                    }
                }

                return lst;
            }
            catch (Exception eccezione)
            {
                errore = eccezione.Message;
                return null;
            }
        }

        /// <summary>
        /// Also reached from save through PerformClick; closing raises FormClosed, which stores the
        /// form size.
        /// </summary>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            try
            {
                this.Close();
            }
            catch (Exception eccezione)
            {

                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "btnChiudi_Click");
            }
        }

        /// <summary>
        /// Operazioni da svolgere al Caricamento della form.
        /// </summary>
        private void Frm_RegolaNomeFile_Load(object sender, EventArgs e)
        {
            try
            {
                // The grid is bound before the size is restored; with no stored size, the designer
                // size and the CenterScreen start position remain.
                ReloadGrid(grdRegolaFile, categoriaCorrente.RegolaNomeFile);
                int larga, alta;
                if (this.rec.GetRecent(ClsFramework.Login, "FORM_REGOLANOMEFILE", out larga, out alta))
                {
                    Width = larga;
                    Height = alta;

                    CenterToScreen();
                }
            }
            catch (Exception eccezione)
            {

                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "Frm_RegolaNomeFile_Load");
            }
        }

        /// <summary>
        ///  Ricarica le informazioni nella griglia.
        /// </summary>
        public void ReloadGrid(RadGridView grid, List<ClsRegolaNomeFile> lst)
        {
            // The order matters: ValorizzaDataSource creates the unbound columns that
            // ImpostazioniGriglia hides, renames and moves.
            try
            {
                ValorizzaDataSource(grid, lst);
                ImpostazioniGriglia(grid);
            }
            catch (Exception eccezione)
            {
                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "ReloadGrid");
            }
        }

        /// <summary>
        /// valorizza la griglia con i parametri caricati dalla collection in input
        /// </summary>
        public void ValorizzaDataSource(RadGridView grid, List<ClsRegolaNomeFile> lst)
        {
            try
            {
                // Clearing DataSource first forces a rebind, even when the same list instance is
                // passed again after a reload.
                grid.DataSource = null;
                grid.DataSource = lst;
                // Drops the unbound columns from an earlier load, so every reload ends with one
                // copy of each before they are added again.
                grid.Columns.Remove("cmbUtilizzo");
                grid.Columns.Remove("cmbNumCampo");
                grid.Columns.Remove("txtTipo");
                GridViewComboBoxColumn comboboxColumn = new GridViewComboBoxColumn(); 
                comboboxColumn.FieldName = "cmbUtilizzo";   
                grid.Columns.Add(comboboxColumn);
                // The usage combo shows the Value of each GetValoriUtilizzo entry and stores its
                // Key; CellBeginEdit compares that stored key with "COS".
                comboboxColumn.DataSource = new BindingSource( ClsRegolaNomeFile.GetValoriUtilizzo(),null);
                comboboxColumn.Width = 100;
                comboboxColumn.DisplayMember = "Value";
                comboboxColumn.ValueMember = "Key";
                GridViewComboBoxColumn comboboxColumn2 = new GridViewComboBoxColumn();
                comboboxColumn2.FieldName = "cmbNumCampo";
                grid.Columns.Add(comboboxColumn2);
                // The field combo lists the category's CorpoCAT entries, showing Descrizione and
                // storing NumCampo.
                comboboxColumn2.DataSource = categoriaCorrente.CorpoCAT;
                comboboxColumn2.Width = 150;
                comboboxColumn2.DisplayMember = "Descrizione";
                comboboxColumn2.ValueMember = "NumCampo";
                GridViewTextBoxColumn textboxColumn3 = new GridViewTextBoxColumn();
                textboxColumn3.FieldName = "txtTipo";
                grid.Columns.Add(textboxColumn3);


                // The combo cells start from the hidden bound values. GetByInterfaccia reads only
                // the combo cells, so changes made there are the ones saved.
                for (int n = 0; n < grid.Rows.Count; n++)
                {
                    grid.Rows[n].Cells["cmbUtilizzo"].Value = grid.Rows[n].Cells["Utilizzo"].Value;
                    grid.Rows[n].Cells["cmbNumCampo"].Value = grid.Rows[n].Cells["NumCampo"].Value;
                    grid.Rows[n].Cells["txtTipo"].Value = ValorizzaTipo(categoriaCorrente.TestataCAT.Codice, grid.Rows[n].Cells["NumCampo"].Value);
                }
            }
            catch (Exception eccezione)
            {
                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "ValorizzaDataSource");
            }
        }

        /// <summary>
        /// Returns the Tipo of the category field with the given number, or null when either input
        /// is null, no field matches, or the lookup throws; e.g. category 5 and field "3" return
        /// the Tipo of GetByPk(5, 3).
        /// </summary>
        private string ValorizzaTipo(int? codCategoria, object numCampo)
        {
            try
            {
                if (codCategoria != null && numCampo != null)
                {
                    int num = Convert.ToInt32(numCampo);
                    CorpoCategoria corpoCategoria = CorpoCategoria.GetByPk(codCategoria.Value, num);

                    if (corpoCategoria != null)
                    {
                        return corpoCategoria.Tipo;
                    }
                }

                return null;
            }
            catch (Exception eccezione)
            {
                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "ValorizzaTipo");
                return null;
            }

        }

        /// <summary>
        /// Shows the category description and hides the bound Utilizzo, NumCampo and CodCategoria
        /// columns plus txtTipo. Each Move uses the column's current index, so the sequence leaves
        /// usage, value, field and length at positions 1 to 4.
        /// </summary>
        public void ImpostazioniGriglia(RadGridView grid)
        {
            try
            {
                lblNomeCategoria.Text = categoriaCorrente.TestataCAT.Descrizione;
                grid.Columns["CodCategoria"].IsVisible = false;
                grid.Columns["Utilizzo"].IsVisible = false;
                grid.Columns["NumCampo"].IsVisible = false;
                grid.Columns["txtTipo"].IsVisible = false;
                grid.Columns["cmbUtilizzo"].HeaderText = "Utilizzo";
                grid.Columns["cmbNumCampo"].HeaderText = "Campo Categoria";
                grid.Columns.Move(grid.Columns["cmbUtilizzo"].Index, 1);
               
                grid.Columns.Move(grid.Columns["Valore"].Index, 2);
                grid.Columns.Move(grid.Columns["cmbNumCampo"].Index, 3);
                grid.Columns.Move(grid.Columns["Lunghezza"].Index, 4);
                ClsUtilityTelerik.ImpostaLarghezza(grdRegolaFile);

               

            }
            catch (Exception eccezione)
            {
                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "ImpostazioniGriglia");
            }
        }

        /// <summary>
        /// Saves the current size for the next Load, whether the form was closed by save, by Chiudi
        /// or otherwise.
        /// </summary>
        private void Frm_RegolaNomeFile_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                this.rec.SetRecent(ClsFramework.Login, "FORM_REGOLANOMEFILE", this.Width, this.Height);
            }
            catch (Exception eccezione)
            {

                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "Frm_RegolaNomeFile_FormClosed");
            }
        }

        /// <summary>
        /// AllowDeleteRow is off in the designer, so this menu item is the way to remove a row;
        /// save then rebuilds the rules from the remaining rows.
        /// </summary>
        private void EliminaRiga_Click(object sender, EventArgs e)
        {
            if (grdRegolaFile.CurrentRow != null)
            {
                grdRegolaFile.CurrentRow.Delete();
            }
        }

        /// <summary>
        /// Acts only when the validated cell is the current one and holds a value, so clearing a
        /// cell or leaving it by code changes nothing.
        /// </summary>
        private void grdRegolaFile_CellValidated(object sender, CellValidatedEventArgs e)
        {
            try
            {
                if (e.Column == null)
                {
                    return;
                }

                if (e.Column.FieldName == "cmbUtilizzo" && e.Row != null && e.Row.Cells["cmbUtilizzo"] != null)
                {
                    if (e.Row.Cells["cmbUtilizzo"].IsCurrent && e.Row.Cells["cmbUtilizzo"].Value != null)
                    {
                        if (e.Row is GridViewNewRowInfo)
                        {
                            // A new row's position is the highest position among the grid rows
                            // plus one; e.g. positions 1 to 3 give 4.
                            int progressivoMax = 0;
                            foreach (var riga in grdRegolaFile.Rows)
                            {
                                if (riga.Cells["Progressivo"].Value != null)
                                {
                                    progressivoMax = Math.Max(progressivoMax, Convert.ToInt32(riga.Cells["Progressivo"].Value));
                                }
                            }
                            e.Row.Cells["Progressivo"].Value = progressivoMax + 1; //progressivo autonumerante
                        }
                        else
                        {
                            // A row that was already in the grid keeps its position and locks it
                            // once a usage is chosen, so only new rows are renumbered.
                            e.Row.Cells["Progressivo"].ReadOnly = true;
                        }
                    }
                }

                // Choosing a field refreshes the row's type from that field's definition.
                if (e.Column.FieldName == "cmbNumCampo" && e.Row != null && e.Row.Cells["cmbNumCampo"] != null && e.Row.Cells["cmbNumCampo"].IsCurrent && e.Row.Cells["cmbNumCampo"].Value != null)
                {
                    e.Row.Cells["txtTipo"].Value = ValorizzaTipo(categoriaCorrente.TestataCAT.Codice, e.Row.Cells["cmbNumCampo"].Value);
                }
            }
            catch (Exception eccezione)
            {

                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "grdRegolaFile_CellValidated");
            }
        }

        /// <summary>
        /// Only clears old row error text and never rejects a row; rules are checked on save.
        /// </summary>
        private void grdRegolaFile_RowValidating(object sender, RowValidatingEventArgs e)
        {
            try
            {
                if (e.Row != null)
                {
                    e.Row.ErrorText = string.Empty;
                }
            }
            catch (Exception eccezione)
            {

                ClsException.GestException(eccezione.ToString(), enumErrorType.ERRORE, "grdRegolaFile_RowValidating");
            }
        }

        /// <summary>
        /// Valore can be edited only when no usage is chosen or the usage is "COS". The field combo
        /// can be edited only when the usage is not "COS", so each row takes either a fixed value
        /// or a field.
        /// </summary>
        private void grdRegolaFile_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name == "Valore" && e.Row.Cells["cmbUtilizzo"].Value != null && !e.Row.Cells["cmbUtilizzo"].Value.Equals("COS"))
            {
                e.Cancel = true;
            }
            if (e.Column.Name == "cmbNumCampo" && e.Row.Cells["cmbUtilizzo"].Value != null && e.Row.Cells["cmbUtilizzo"].Value.Equals("COS"))
            {
                e.Cancel = true;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout: the menu is at the top, the category panel is below it, and the grid
        /// fills the rest. New rows are entered at the bottom of the grid, and editing starts on
        /// Enter. The menu items are wired to save, reload, row delete and close, and the grid
        /// events to the handlers above.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_RegolaNomeFile));
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.grdRegolaFile = new VELTADEX_RadGridView();
            this.pnl = new Telerik.WinControls.UI.RadPanel();
            this.lblNomeCategoria = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new VELTADEX_RadMenuItem();
            this.btnRipristina = new VELTADEX_RadMenuItem();
            this.btnElimina = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grdRegolaFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRegolaFile.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnl)).BeginInit();
            this.pnl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.Title = "SELEZIONA CARTELLA";
            // 
            // grdRegolaFile
            // 
            this.grdRegolaFile.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnEnter;
            this.grdRegolaFile.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdRegolaFile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdRegolaFile.Location = new System.Drawing.Point(0, 89);
            this.grdRegolaFile.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdRegolaFile.MasterTemplate.AllowCellContextMenu = false;
            this.grdRegolaFile.MasterTemplate.AllowDeleteRow = false;
            this.grdRegolaFile.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdRegolaFile.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grdRegolaFile.MasterTemplate.EnableFiltering = true;
            this.grdRegolaFile.MasterTemplate.EnableGrouping = false;
            this.grdRegolaFile.MasterTemplate.MultiSelect = true;
            this.grdRegolaFile.MasterTemplate.ShowFilteringRow = false;
            this.grdRegolaFile.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdRegolaFile.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdRegolaFile.Name = "grdRegolaFile";
            this.grdRegolaFile.ShowHeaderCellButtons = true;
            this.grdRegolaFile.Size = new System.Drawing.Size(692, 278);
            this.grdRegolaFile.TabIndex = 21;
            this.grdRegolaFile.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grdRegolaFile_CellBeginEdit);
            this.grdRegolaFile.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grdRegolaFile_RowValidating);
            this.grdRegolaFile.CellValidated += new Telerik.WinControls.UI.CellValidatedEventHandler(this.grdRegolaFile_CellValidated);
            // 
            // pnl
            // 
            this.pnl.Controls.Add(this.lblNomeCategoria);
            this.pnl.Controls.Add(this.radLabel4);
            this.pnl.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnl.Location = new System.Drawing.Point(0, 53);
            this.pnl.Name = "pnl";
            this.pnl.Size = new System.Drawing.Size(692, 36);
            this.pnl.TabIndex = 12;
            // 
            // lblNomeCategoria
            // 
            this.lblNomeCategoria.AutoSize = false;
            this.lblNomeCategoria.Location = new System.Drawing.Point(80, 9);
            this.lblNomeCategoria.Name = "lblNomeCategoria";
            this.lblNomeCategoria.Size = new System.Drawing.Size(600, 19);
            this.lblNomeCategoria.TabIndex = 10;
            this.lblNomeCategoria.Text = "xxxxx xxxxx";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(12, 9);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(62, 19);
            this.radLabel4.TabIndex = 9;
            this.radLabel4.Text = "Categoria:";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnRipristina,
            this.btnElimina,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
            this.radMenuMetadato.TabIndex = 23;
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva";
            this.btnSalvaEsci.Text = "Salva";
            this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "Salva";
            this.btnSalvaEsci.UseCompatibleTextRendering = true;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina riga";
            this.btnRipristina.Text = "Ripristina riga";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina riga";
            this.btnRipristina.UseCompatibleTextRendering = true;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Tag = "Elimina riga";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.UseCompatibleTextRendering = true;
            this.btnElimina.Click += new System.EventHandler(this.EliminaRiga_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.UseCompatibleTextRendering = true;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // Frm_RegolaNomeFile
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grdRegolaFile);
            this.Controls.Add(this.pnl);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "Frm_RegolaNomeFile";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Regola nome file";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_RegolaNomeFile_FormClosed);
            this.Load += new System.EventHandler(this.Frm_RegolaNomeFile_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grdRegolaFile.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRegolaFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnl)).EndInit();
            this.pnl.ResumeLayout(false);
            this.pnl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNomeCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}

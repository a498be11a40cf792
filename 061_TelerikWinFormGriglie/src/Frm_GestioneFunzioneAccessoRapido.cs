/*
 * A dialog lets the current user pick which quick-access functions are enabled, capped at ten. On
 * load it reads the user's quick-access rows and keeps only those whose menu entry is reachable
 * and visible in the parent MDI menu, which is searched recursively. It then binds those rows to a
 * list view with checkboxes. Saving calls DeleteAll and then Insert on each checked bound row. The
 * form size is restored on load and stored on close under the same key, and errors go to
 * ClsException instead of being thrown.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Form Gestione bottoni in Homepage 
    /// </summary>
    public class Frm_GestioneFunzioneAccessoRapido : VELTADEX_RadForm
    {
        #region Constructor

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="_radMenuMDI"></param>
        public Frm_GestioneFunzioneAccessoRapido(RadMenu _radMenuMDI)
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
                // GetVisibilita reads this field when it starts from the top-level menu, and the
                // Load handler triggers that path, so the menu must be set here. If initialization
                // throws, the error is reported, the field stays null and the constructor does not
                // rethrow.
                this.radMenuMDI_parent = _radMenuMDI;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        #endregion

        #region Eventi

        /// <summary>
        /// Pulsante Chiudi
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            // The cursor is set before the try block so the finally block always restores it, even
            // if Close throws.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnChiudi_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Pulsante Salva 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                // controllo max 10 funzioni di accesso Rapido
                if (this.lstViewFunzioniAccessoRapido.CheckedItems.Count() > 10)
                {
                    // This check runs before any deletion, so an over-limit selection leaves
                    // stored data untouched. For example, 11 checked items stop here, while
                    // exactly 10 pass.
                    ClsException.GestException(enumErrore.MAX10FUNZACCRAPID, enumErrorType.ATTENZIONE);
                    return;
                }
                // Passed by ref to DeleteAll and Insert. A failing call fills it, and its text
                // becomes the reported error.
                string messaggioErrore = "";//! Risultato
                //1. Cancello tutte le funzioni utente accesso rapido
                if (!Cls_FW_UtenteFunzioneAccessoRapido.DeleteAll(ref messaggioErrore))
                {
                    // Deletion must succeed before anything is inserted. Once it has run, a later
                    // Insert failure returns with the earlier deletion and any earlier inserts
                    // already applied, and the form stays open.
                    ClsException.GestException(messaggioErrore, enumErrorType.ERRORE, "btnSalva_Click");
                    return;
                }
                //2. Per ogni funzione di accesso rapido, inserisco le funzioni checkate. 
                foreach (ListViewDataItem clsFunz in this.lstViewFunzioniAccessoRapido.CheckedItems)
                {
                    // The cast holds because the list's DataSource is clsFunzioni, whose items are
                    // Cls_FW_UtenteFunzioneAccessoRapido rows. Unchecked rows are not inserted, so
                    // after DeleteAll they end up absent.
                    if (!((Cls_FW_UtenteFunzioneAccessoRapido)clsFunz.DataBoundItem).Insert(ref messaggioErrore))
                    {
                        ClsException.GestException(messaggioErrore, enumErrorType.ERRORE, "btnSalva_Click");
                        return;
                    }
                }
                // The form closes only after every insert succeeds. Closing raises FormClosed,
                // which stores the current size.
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Load Frm
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Frm_GestioneFunzioneAccessoRapido_Load(object sender, EventArgs e)
        {
            try
            {
                // The list is filled before the size is restored. Its visibility check needs
                // radMenuMDI_parent, which the constructor has already set.
                CaricaGridViewFunzioniUtente();
                int width, height;
                // When no saved size exists, GetRecent returns false and the designer client size
                // of 592x467 stays. After resizing, CenterToScreen re-centers the window.
                if (clsRecent.GetRecent(ClsFramework.Login, "FORM_UTENTE_ACCESSO_RAPIDO", out width, out height))
                {
                    Width = width;
                    Height = height;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_GestioneFunzioneAccessoRapido_Load");
            }
        }

        /// <summary>
        /// Form Close
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Frm_GestioneFunzioneAccessoRapido_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Uses the same login and key as GetRecent in the Load handler, so the next
                // opening reuses this width and height.
                clsRecent.SetRecent(ClsFramework.Login, "FORM_UTENTE_ACCESSO_RAPIDO", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_GestioneFunzioneAccessoRapido_FormClosed");
            }
        }
        #endregion

        #region Metodi
        /// <summary>
        /// Inizializzazione testi form
        /// </summary>
        private void InitializeDesignComponent()
        {
            // The localized texts from GetMsg replace the placeholder texts set in
            // InitializeComponent, so this must run after it.
            Text = GetMsg("BAFF612E-799A-4617-982F-6B5E14BF98C6");
            lblTitolo1.Text = GetMsg("0D5F82B0-D6DF-4233-94B1-0F6F6EC1D523");
            lblTitolo2.Text = GetMsg("9C285F00-83FB-4F0D-AD6E-BEF33A9CAFB6");
            btnSalva.Text = GetMsg("DB38AB45-BE24-4478-AEE6-1D8220BEC51D");
            btnChiudi.Text = GetMsg("40EA7AAD-2374-4A09-B7E0-0E992911FB90");

            // The list is read-only except for its checkboxes. ShowCheckBoxes is what fills
            // CheckedItems, which btnSalva_Click counts and saves.
            this.lstViewFunzioniAccessoRapido.AllowEdit = false;
            this.lstViewFunzioniAccessoRapido.AllowRemove = false;
            this.lstViewFunzioniAccessoRapido.AllowDrop = false;
            this.lstViewFunzioniAccessoRapido.MultiSelect = false;
            this.lstViewFunzioniAccessoRapido.ShowCheckBoxes = true;
            this.lstViewFunzioniAccessoRapido.ShowColumnHeaders = true;
        }

        /// <summary>
        /// Verifica la visibilità del menù.
        /// </summary>
        /// <param name="radMenuItemRoot">Voce di menù da cui partire (null per il menù principale)</param>
        /// <param name="NomeCtlMenu">Nome del controllo del menù</param>
        /// <param name="Visibile">Visibilità</param>
        private void GetVisibilita(RadMenuItem radMenuItemRoot, string NomeCtlMenu, ref bool Visibile)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                RadItemOwnerCollection clsItemsControllo = new RadItemOwnerCollection();
                // The search starts from the children of the given item, or from the top-level
                // menu items when the root is null.
                if (radMenuItemRoot != null)
                    clsItemsControllo = ((RadMenuItemBase)radMenuItemRoot).Items;
                else
                    clsItemsControllo = radMenuMDI_parent.Items;

                foreach (var ptrCtl in clsItemsControllo)
                {
                    // The exact type comparison skips every item whose runtime type is not
                    // precisely RadMenuItem, including derived types.
                    if (ptrCtl.GetType() == typeof(RadMenuItem))
                    {
                        // Matching is by control Name. On a match, Visibile becomes true only if
                        // the item is visible, and break ends the scan of this level only, so
                        // enclosing levels keep looping.
                        if (ptrCtl.Name == NomeCtlMenu)
                        {
                            if (ptrCtl.Visibility == Telerik.WinControls.ElementVisibility.Visible)
                                Visibile = true;
                            break;
                        }
                        else if (ptrCtl.Visibility == Telerik.WinControls.ElementVisibility.Visible)
                            GetVisibilita(ptrCtl as RadMenuItem, NomeCtlMenu, ref Visibile);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetVisibilita");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        ///  Carica Funzioni
        /// </summary>
        private void CaricaGridViewFunzioniUtente()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                var funzioni = Cls_FW_UtenteFunzioneAccessoRapido.GetFunzioniAcccessoRapidoByUtente();
                // The collection is rebuilt on each call, so repeated loads do not duplicate rows.
                clsFunzioni = new Cls_FW_UtenteFunzioneAccessoRapido_Collection();
                foreach (var clsfunz in funzioni)
                {
                    Cls_FW_FunzioniAccessoRapido clsFunzioniAccessoRapido = Cls_FW_FunzioniAccessoRapido.GetByPk(clsfunz.ID_Funz);
                    // Rows whose ID_Funz has no matching Cls_FW_FunzioniAccessoRapido are dropped
                    // silently.
                    if (clsFunzioniAccessoRapido != null)
                    {
                        //! Se visibile nel menù lo aggiungo
                        bool visibile = false;
                        // A fresh false flag per row prevents a previous row's result from
                        // carrying over.
                        GetVisibilita(null, clsFunzioniAccessoRapido.NomeMenu, ref visibile);
                        if (visibile)
                        {
                            clsFunzioni.Add(clsfunz);
                        }
                    }
                }

                // Descrizione is shown as text, ID_Funz is the value, and isSelezionato drives
                // each checkbox, so the initial checks come from the stored data. DataSource is
                // assigned after the member names so binding uses them.
                lstViewFunzioniAccessoRapido.DisplayMember = "Descrizione";
                lstViewFunzioniAccessoRapido.ValueMember = "ID_Funz";
                lstViewFunzioniAccessoRapido.CheckedMember = "isSelezionato";
                lstViewFunzioniAccessoRapido.DataSource = clsFunzioni;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CaricaGridViewFunzioniUtente");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region propreità

        private RadMenu radMenuMDI_parent;
        /// <summary>
        /// Persists and restores the window size per login. It is shared by the Load and FormClosed
        /// handlers.
        /// </summary>
        private ClsRecent clsRecent = new ClsRecent();
        private Cls_FW_UtenteFunzioneAccessoRapido_Collection clsFunzioni = new Cls_FW_UtenteFunzioneAccessoRapido_Collection();

        #endregion

        #region Designer

        private System.ComponentModel.IContainer components = null;
        private RadPanel rdpnlNomeForm;
        private RadLabel lblTitolo1;
        private RadLabel lblTitolo2;
        private RadListView lstViewFunzioniAccessoRapido;
        private RadButton btnSalva;
        private RadButton btnChiudi;

        /// <summary>
        /// Pulizia delle risorse in uso.
        /// </summary>
        /// <param name="disposing">true se le risorse gestite devono essere eliminate</param>
        protected override void Dispose(bool disposing)
        {
            // Releases the designer component container when one exists, then lets the base form
            // release its own resources.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Inizializzazione dei controlli della form
        /// </summary>
        private void InitializeComponent()
        {
            this.rdpnlNomeForm = new RadPanel();
            this.lblTitolo2 = new RadLabel();
            this.lblTitolo1 = new RadLabel();
            this.lstViewFunzioniAccessoRapido = new RadListView();
            this.btnSalva = new RadButton();
            this.btnChiudi = new RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.rdpnlNomeForm)).BeginInit();
            this.rdpnlNomeForm.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitolo2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitolo1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lstViewFunzioniAccessoRapido)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSalva)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnChiudi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // rdpnlNomeForm
            // 
            this.rdpnlNomeForm.Controls.Add(this.lblTitolo2);
            this.rdpnlNomeForm.Controls.Add(this.lblTitolo1);
            this.rdpnlNomeForm.Location = new System.Drawing.Point(6, 12);
            this.rdpnlNomeForm.Name = "rdpnlNomeForm";
            this.rdpnlNomeForm.Size = new System.Drawing.Size(580, 76);
            this.rdpnlNomeForm.TabIndex = 1;
            // 
            // lblTitolo2
            // 
            this.lblTitolo2.Location = new System.Drawing.Point(12, 46);
            this.lblTitolo2.Name = "lblTitolo2";
            this.lblTitolo2.Size = new System.Drawing.Size(60, 19);
            this.lblTitolo2.TabIndex = 6;
            this.lblTitolo2.Text = "radLabel2";
            // 
            // lblTitolo1
            // 
            this.lblTitolo1.Font = new System.Drawing.Font("Segoe UI", 12F);
            this.lblTitolo1.Location = new System.Drawing.Point(12, 12);
            this.lblTitolo1.Name = "lblTitolo1";
            this.lblTitolo1.Size = new System.Drawing.Size(79, 25);
            this.lblTitolo1.TabIndex = 5;
            this.lblTitolo1.Text = "radLabel1";
            // 
            // lstViewFunzioniAccessoRapido
            // 
            this.lstViewFunzioniAccessoRapido.GroupItemSize = new System.Drawing.Size(200, 28);
            this.lstViewFunzioniAccessoRapido.ItemSize = new System.Drawing.Size(200, 28);
            this.lstViewFunzioniAccessoRapido.Location = new System.Drawing.Point(6, 94);
            this.lstViewFunzioniAccessoRapido.Name = "lstViewFunzioniAccessoRapido";
            this.lstViewFunzioniAccessoRapido.Size = new System.Drawing.Size(580, 330);
            this.lstViewFunzioniAccessoRapido.TabIndex = 7;
            // 
            // btnSalva
            // 
            this.btnSalva.Location = new System.Drawing.Point(394, 431);
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Size = new System.Drawing.Size(90, 24);
            this.btnSalva.TabIndex = 9;
            this.btnSalva.Text = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.Location = new System.Drawing.Point(490, 431);
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Size = new System.Drawing.Size(90, 24);
            this.btnChiudi.TabIndex = 10;
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // Frm_GestioneFunzioneAccessoRapido
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(592, 467);
            this.Controls.Add(this.btnChiudi);
            this.Controls.Add(this.btnSalva);
            this.Controls.Add(this.lstViewFunzioniAccessoRapido);
            this.Controls.Add(this.rdpnlNomeForm);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Frm_GestioneFunzioneAccessoRapido";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Impostazione accessi rapidi";
            this.FormClosed += new FormClosedEventHandler(this.Frm_GestioneFunzioneAccessoRapido_FormClosed);
            this.Load += new System.EventHandler(this.Frm_GestioneFunzioneAccessoRapido_Load);
            ((System.ComponentModel.ISupportInitialize)(this.rdpnlNomeForm)).EndInit();
            this.rdpnlNomeForm.ResumeLayout(false);
            this.rdpnlNomeForm.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitolo2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitolo1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lstViewFunzioniAccessoRapido)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSalva)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnChiudi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
    }
}

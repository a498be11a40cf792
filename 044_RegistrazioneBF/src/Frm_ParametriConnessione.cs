/*
 * A dialog for editing the database connection parameters. On load it fills the authentication
 * choices and reads the stored values through ClsFramework into the fields, and Ripristina reloads
 * them, discarding edits. Saving and the test menu item both build a ClsBusConnessioni from the
 * fields, use SQLSERVER as the type when none is selected, and run its connection test. Saving
 * writes the values back through ClsFramework if the test passes or the user answers Yes, then
 * closes the form. Choosing integrated authentication clears and disables the user and password
 * fields.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;

namespace RegistrazioneBF
{
    public class Frm_ParametriConnessione : VELTADEX_RadForm
    {
        private const string NomeClasse = "Frm_ParametiConnessione";
        private System.ComponentModel.IContainer components;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnEsci;
        private RadPanel pnlParametri;
        private RadLabel radLabel3;
        private RadLabel lblPASSWORD;
        private RadMaskedEditBox txtUTENTE;
        private RadLabel radLabel2;
        private RadMaskedEditBox txtDATABASE;
        private RadMaskedEditBox txtServer;
        private RadLabel radLabel1;
        private RadLabel radLabel10;
        private VELTADEX_RadMenuItem btnTestConnessioneDb;
        private RadTextBox txtPASSWORD;
        private RadDropDownList cmbTipoDB;
        private VELTADEX_RadMenuItem btnStrumenti;
        private RadMenu radMenu;

        public Frm_ParametriConnessione()
        {
            this.InitializeComponent();
        }

        #region Form Events

        private void Frm_ParametiConnessione_Load(object sender, EventArgs e)
        {
            try
            {
                // The second argument is the item's value, which is what SelectedValue holds and
                // what the type checks compare against. The items must exist before LeggiIni runs,
                // so that setting SelectedValue to the stored type can match one of them.
                this.cmbTipoDB.Items.Add(new RadListDataItem("MSSQL Server", "SQLSERVER"));
                this.cmbTipoDB.Items.Add(new RadListDataItem("Integrata", "SQLSERVER_INTSEC"));
                this.LeggiIni();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.EC, "Frm_ParametiConnessione_Load");
            }
        }

        private void LeggiIni()
        {
            // The text fields are cleared first so a failed read leaves them empty rather than
            // showing earlier edits. The combo is not reset, so it keeps its current selection.
            this.txtDATABASE.Text = string.Empty;
            this.txtPASSWORD.Text = string.Empty;
            this.txtServer.Text = string.Empty;
            this.txtUTENTE.Text = string.Empty;

            string tipodb = null;
            string server = null;
            string database = null;
            string username = null;
            string password = null;
            if (ClsFramework.GetParametriConnectionString(out tipodb, out server, out database, out username, out password))
            {
                this.txtDATABASE.Text = database;
                this.txtPASSWORD.Text = password;
                this.txtServer.Text = server;
                // When this changes the selection, cmbTipoDB_SelectedIndexChanged runs at once.
                // For SQLSERVER_INTSEC it blanks the password set above and the user field, and
                // the next line then refills the user name into the now disabled box.
                this.cmbTipoDB.SelectedValue = tipodb;
                this.txtUTENTE.Text = username;
            }
            else
            {
                ClsException.GestException(enumErrore.ERROR_FILE_LETTURA_PARAMETRI_DATABASE, enumErrorType.EC);
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                this.LeggiIni();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.EC, "btnRipristina_Click");
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            var lConnessioni = new ClsBusConnessioni();
            lConnessioni.DataBase = this.txtDATABASE.Text;
            lConnessioni.Server = this.txtServer.Text;
            lConnessioni.Login = this.txtUTENTE.Text;
            lConnessioni.Password = this.txtPASSWORD.Text;
            lConnessioni.TipoDatabase = "";
            if (this.cmbTipoDB.SelectedValue != null)
            {
                lConnessioni.TipoDatabase = this.cmbTipoDB.SelectedValue.ToString();
            }
            // With no selection, both the combo and the object fall back to SQLSERVER. Setting the
            // combo as well means the SelectedValue.ToString() calls in the save step below read a
            // value.
            if (lConnessioni.TipoDatabase == string.Empty)
            {
                this.cmbTipoDB.SelectedValue = "SQLSERVER";
                lConnessioni.TipoDatabase = "SQLSERVER";
            }


            bool vRisultatoTest = false;
            if (!lConnessioni.TestConnessione(out vRisultatoTest))
            {
                // A failed test only asks the user; any answer other than Yes returns without
                // saving.
                if (ClsMessaggioCustom.show(enumErrore.CLUBBER_TEST_CONNESSIONE_FALLITO, MessageBoxButtonsBF.YesNo) != DialogResultBF.Yes) return;
            }


            // The selected type is passed as both the first and the last argument. On success a
            // message is shown and the form closes; on false the form stays open and no message is
            // shown here.
            if (ClsFramework.SetParametriConnectionString(this.cmbTipoDB.SelectedValue.ToString(), this.txtServer.Text, this.txtDATABASE.Text, this.txtUTENTE.Text, this.txtPASSWORD.Text, this.cmbTipoDB.SelectedValue.ToString()))
            {
                ClsException.GestException(enumErrore.CLUBBER_AGGIORNAMENTO_PARAMETRI_CLUBBER, enumErrorType.EM);
                this.Close();
            }
        }

        private void radMenuItem1_Click(object sender, EventArgs e)
        {
            var lConnessioni = new ClsBusConnessioni();
            lConnessioni.DataBase = this.txtDATABASE.Text;
            lConnessioni.Server = this.txtServer.Text;
            lConnessioni.Login = this.txtUTENTE.Text;
            lConnessioni.Password = this.txtPASSWORD.Text;
            // Same field mapping and SQLSERVER fallback as in btnSalva_Click, but the outcome is
            // only reported as a success or failure message and nothing is saved.
            lConnessioni.TipoDatabase = this.cmbTipoDB.SelectedValue != null ? this.cmbTipoDB.SelectedValue.ToString() : string.Empty;
            if (lConnessioni.TipoDatabase == string.Empty)
            {
                this.cmbTipoDB.SelectedValue = "SQLSERVER";
                lConnessioni.TipoDatabase = "SQLSERVER";
            }

            bool vRisultatoTest = false;
            if (lConnessioni.TestConnessione(out vRisultatoTest))
            {
                ClsException.GestException(enumErrore.CLUBBER_TEST_CONNESSIONE_SUCCESSO, enumErrorType.EM);
            }
            else
            {
                ClsException.GestException(enumErrore.CLUBBER_TEST_CONNESSIONE_FALLITO, enumErrorType.EM);
            }
        }

        #endregion

        private void cmbTipoDB_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            try
            {
                // Both fields are re-enabled first, so switching back from integrated
                // authentication makes them editable again; values cleared earlier are not
                // restored.
                this.txtPASSWORD.Enabled = true;
                this.txtUTENTE.Enabled = true;
                // If SelectedValue is null, ToString throws and the empty catch swallows it,
                // leaving both fields enabled.
                if (this.cmbTipoDB.SelectedValue.ToString() == "SQLSERVER_INTSEC")
                {
                    this.txtPASSWORD.Text = "";
                    this.txtPASSWORD.Enabled = false;
                    this.txtUTENTE.Text = "";
                    this.txtUTENTE.Enabled = false;
                }
            }
            catch (Exception)
            {
            }
        }

        protected override void Dispose(bool disposing)
        {
            // Components are released only on an explicit dispose, not during finalization.
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        ///     Required method for Designer support - do not modify
        ///     the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ParametriConnessione));
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnTestConnessioneDb = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.pnlParametri = new Telerik.WinControls.UI.RadPanel();
            this.cmbTipoDB = new Telerik.WinControls.UI.RadDropDownList();
            this.txtPASSWORD = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.lblPASSWORD = new Telerik.WinControls.UI.RadLabel();
            this.txtUTENTE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtDATABASE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.txtServer = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.pnlParametri)).BeginInit();
            this.pnlParametri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnTestConnessioneDb});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnTestConnessioneDb
            // 
            this.btnTestConnessioneDb.AccessibleDescription = "Test connessione Database";
            this.btnTestConnessioneDb.AccessibleName = "Test connessione Database";
            this.btnTestConnessioneDb.BorderHighlightColor = System.Drawing.Color.White;
            this.btnTestConnessioneDb.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnTestConnessioneDb.Image = null;
            this.btnTestConnessioneDb.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnTestConnessioneDb.Name = "btnTestConnessioneDb";
            this.btnTestConnessioneDb.Tag = "";
            this.btnTestConnessioneDb.Text = "Test connessione";
            this.btnTestConnessioneDb.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnTestConnessioneDb.ToolTipText = "Test connessione Database";
            this.btnTestConnessioneDb.Click += new System.EventHandler(this.radMenuItem1_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // pnlParametri
            // 
            this.pnlParametri.Controls.Add(this.cmbTipoDB);
            this.pnlParametri.Controls.Add(this.txtPASSWORD);
            this.pnlParametri.Controls.Add(this.radLabel3);
            this.pnlParametri.Controls.Add(this.lblPASSWORD);
            this.pnlParametri.Controls.Add(this.txtUTENTE);
            this.pnlParametri.Controls.Add(this.radLabel2);
            this.pnlParametri.Controls.Add(this.txtDATABASE);
            this.pnlParametri.Controls.Add(this.txtServer);
            this.pnlParametri.Controls.Add(this.radLabel1);
            this.pnlParametri.Controls.Add(this.radLabel10);
            this.pnlParametri.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlParametri.Location = new System.Drawing.Point(0, 50);
            this.pnlParametri.Name = "pnlParametri";
            this.pnlParametri.Size = new System.Drawing.Size(592, 217);
            this.pnlParametri.TabIndex = 26;
            // 
            // cmbTipoDB
            // 
            this.cmbTipoDB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipoDB.AutoSize = false;
            this.cmbTipoDB.Location = new System.Drawing.Point(106, 70);
            this.cmbTipoDB.Name = "cmbTipoDB";
            this.cmbTipoDB.Size = new System.Drawing.Size(189, 24);
            this.cmbTipoDB.TabIndex = 29;
            this.cmbTipoDB.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTipoDB_SelectedIndexChanged);
            // 
            // txtPASSWORD
            // 
            this.txtPASSWORD.Location = new System.Drawing.Point(106, 131);
            this.txtPASSWORD.Name = "txtPASSWORD";
            this.txtPASSWORD.PasswordChar = '*';
            this.txtPASSWORD.RootElement.ControlBounds = new System.Drawing.Rectangle(106, 131, 100, 20);
            this.txtPASSWORD.RootElement.StretchVertically = true;
            this.txtPASSWORD.Size = new System.Drawing.Size(189, 23);
            this.txtPASSWORD.TabIndex = 31;
            this.txtPASSWORD.TabStop = false;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 75);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(88, 19);
            this.radLabel3.TabIndex = 34;
            this.radLabel3.Text = "Autenticazione";
            // 
            // lblPASSWORD
            // 
            this.lblPASSWORD.Location = new System.Drawing.Point(12, 135);
            this.lblPASSWORD.Name = "lblPASSWORD";
            this.lblPASSWORD.Size = new System.Drawing.Size(58, 19);
            this.lblPASSWORD.TabIndex = 32;
            this.lblPASSWORD.Text = "Password";
            // 
            // txtUTENTE
            // 
            this.txtUTENTE.Location = new System.Drawing.Point(106, 102);
            this.txtUTENTE.Name = "txtUTENTE";
            this.txtUTENTE.Size = new System.Drawing.Size(189, 23);
            this.txtUTENTE.TabIndex = 30;
            this.txtUTENTE.TabStop = false;
            this.txtUTENTE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 106);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(43, 19);
            this.radLabel2.TabIndex = 30;
            this.radLabel2.Text = "Utente";
            // 
            // txtDATABASE
            // 
            this.txtDATABASE.Location = new System.Drawing.Point(106, 41);
            this.txtDATABASE.Name = "txtDATABASE";
            this.txtDATABASE.Size = new System.Drawing.Size(400, 23);
            this.txtDATABASE.TabIndex = 28;
            this.txtDATABASE.TabStop = false;
            this.txtDATABASE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // txtServer
            // 
            this.txtServer.Location = new System.Drawing.Point(106, 12);
            this.txtServer.Name = "txtServer";
            this.txtServer.Size = new System.Drawing.Size(400, 23);
            this.txtServer.TabIndex = 27;
            this.txtServer.TabStop = false;
            this.txtServer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 45);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(57, 19);
            this.radLabel1.TabIndex = 28;
            this.radLabel1.Text = "Database";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(12, 16);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(41, 19);
            this.radLabel10.TabIndex = 9;
            this.radLabel10.Text = "Server";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnStrumenti,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(592, 50);
            this.radMenu.TabIndex = 27;
            // 
            // Frm_ParametriConnessione
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(592, 267);
            this.Controls.Add(this.pnlParametri);
            this.Controls.Add(this.radMenu);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Frm_ParametriConnessione";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Parametri connessione db";
            this.Load += new System.EventHandler(this.Frm_ParametiConnessione_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnlParametri)).EndInit();
            this.pnlParametri.ResumeLayout(false);
            this.pnlParametri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}

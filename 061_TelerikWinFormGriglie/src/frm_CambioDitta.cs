/*
 * Lets the logged-in user switch the session to another company code they are allowed to use. On
 * load, a disabled text box shows the current code, and the drop-down is bound to the user's
 * companies minus the current one. OK checks the user's permission on the chosen code. With
 * gestione or scrittura rights it sets the login data and then the startup data for that code,
 * stores it as the last used one, and closes. Captions come from GetMsg after the designer layout
 * is built.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using Telerik.WinControls;
using Telerik.WinControls.UI;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using BusinessObject = Lanveren.BusinessObject;


namespace TelerikWinFormGriglie
{
    public class frm_CambioDitta :VELTADEX_RadForm
    {
        /// <summary>
        /// Used as the form's Name in InitializeComponent.
        /// </summary>
        private const string NomeClasse = "frm_CambioDitta";

        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private Telerik.WinControls.UI.RadButton btnAccedi;
        private Telerik.WinControls.UI.RadLabel lblDitta;
        private Telerik.WinControls.UI.RadTextBox txtDitta;
        private Telerik.WinControls.UI.RadDropDownList cmbCodiceDitta;
        private Telerik.WinControls.UI.RadDropDownList cmbCodiceDitta1;
        private RadPanel radPanel1;

        
        public frm_CambioDitta()
        {
            InitializeComponent();
            // Must run after InitializeComponent because it sets Text on controls that
            // InitializeComponent creates.
            InitializeDesignComponent();
        }

        public void InitializeDesignComponent()
        {
            // The finally block restores the default cursor even if a caption lookup throws.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Each caption is replaced by text looked up by key through GetMsg, overriding the
                // designer defaults. Any exception is passed to GestException with this method's
                // name.
                this.Text = GetMsg("74924BEE-E639-41BE-AD4A-BA279CE90916"); // Cambio Ditta

                this.lblDitta.Text = GetMsg("F76FEE19-5057-4B72-86A8-BA44F7FC51C0"); //Ditta
                this.radLabel2.Text = GetMsg("EDFA5B6C-1AEA-4488-A970-34E62796E80F");
                this.btnAccedi.Text = GetMsg("7156D7A9-6885-4653-A464-638EB0899EDD");// OK
                this.btnAnnulla.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096"); //Annulla

            }
            catch(Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;                
            }


        }

        #region Eventi

        private void frm_CambioDitta_Load(object sender, EventArgs e)
        {
            this.txtDitta.Text = BusinessObject.GestoreFramework.ClsFramework.CodiceDitta;
            BusinessObject.GestoreFramework.ClsDitte ditteBL = new BusinessObject.GestoreFramework.ClsDitte();
            // The list comes from the business layer filtered for the current user.
            BusinessObject.GestoreFramework.ClsDitte.Ditte_Collection itemsDitte = ditteBL.GetCollectionForUtenteCorrente();
            try
            {
                //Rimuovo la ditta corrente per evidenziare solo le altre
                BusinessObject.GestoreFramework.ClsDitte itemRim = itemsDitte.Find(x => x.Codice == BusinessObject.GestoreFramework.ClsFramework.CodiceDitta);
                // Any exception from Find or Remove is swallowed, so the drop-down is still bound
                // with whatever the list then holds.
                itemsDitte.Remove(itemRim);
            }
            catch (Exception) { }

            // The item is shown by Descrizione, and SelectedValue yields Codice, which
            // btnAccedi_Click reads.
            cmbCodiceDitta1.DataSource = itemsDitte;
            cmbCodiceDitta1.DisplayMember = "Descrizione";
            cmbCodiceDitta1.ValueMember = "Codice";

        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Reads the recent-login record through the out overload of FileRecent. If that read
        /// succeeds and the stored company is empty or differs from the selected item's text, it
        /// writes back the same login and id with the new company.
        /// </summary>
        void SalvaUltimaDitta(string ditta)
        {
            // Exceptions are suppressed so that a failure to save cannot stop the switch from
            // completing.
            try
            {
                using (BusinessObject.GestoreFramework.ClsSecurity clsSecurity = new BusinessObject.GestoreFramework.ClsSecurity())
                {
                    string login, loginDitta;
                    short id;
                    bool resLogin = clsSecurity.FileRecent(out login, out loginDitta, out id);
                    if (resLogin)
                    {
                        if (loginDitta.Equals(String.Empty) || (cmbCodiceDitta1.SelectedItem.Text != loginDitta))
                        {
                            clsSecurity.FileRecent(login, ditta, id);
                        }
                    }
                }
            }
            catch
            {
                //Qualsiasi eccezione va soppressa.
            }

        }

        private void btnAccedi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // With an empty list or an empty selected value the click does nothing and the
                // form stays open.
                if (cmbCodiceDitta1.Items.Count > 0 && !String.IsNullOrEmpty(cmbCodiceDitta1.SelectedValue.ToString()))
                {
                    ClsStrutture.enumPermessi permUtente = BusinessObject.GestoreFramework.ClsSecurity.GetPermessoUtenteVersoDitta(BusinessObject.GestoreFramework.ClsFramework.Login, cmbCodiceDitta1.SelectedValue.ToString());
                    // Only gestione or scrittura rights allow the switch; any other permission is
                    // reported as PermessoInsufficienteDitta.
                    if (permUtente == ClsStrutture.enumPermessi.gestione || permUtente == ClsStrutture.enumPermessi.scrittura)
                    {
                        //Imposto i dati che mi servono per l'accesso
                        bool scadPassword = false;
                        // Called with an empty password and false for the fourth argument. If it
                        // returns false, nothing further happens and the dialog stays open.
                        if (BusinessObject.GestoreFramework.ClsSecurity.ImpostaDatiLogin(BusinessObject.GestoreFramework.ClsFramework.Login, "", cmbCodiceDitta1.SelectedValue.ToString(), false, ClsStrutture.enumTipoProvenienzaLog.Solo, ref scadPassword))
                        {
                            // Runs only after ImpostaDatiLogin has succeeded, with the same
                            // arguments.
                            BusinessObject.GestoreFramework.ClsSecurity.InizializzaDatiAvvio(BusinessObject.GestoreFramework.ClsFramework.Login, "", cmbCodiceDitta1.SelectedValue.ToString(), false, ClsStrutture.enumTipoProvenienzaLog.Solo, ref scadPassword);
                            //Conservo anche i dati per utilizzarli all'avvio successivo
                            SalvaUltimaDitta(cmbCodiceDitta1.SelectedValue.ToString());
                            // Closing happens only after the login data, startup data and
                            // last-used company have all been set.
                            this.Close();
                        }
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.PermessoInsufficienteDitta, enumErrorType.ERRORE);
                    }

                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnAccedi_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region Metodi Telerik da non toccare (non compatibili con designer)
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                // Releases the designer container's components before the base form disposes
                // itself.
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout. Control properties are set between BeginInit and EndInit, and the Text
        /// values here are defaults that InitializeDesignComponent later overwrites.
        /// </summary>
        private void InitializeComponent()
        {
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.btnAccedi = new Telerik.WinControls.UI.RadButton();
            this.lblDitta = new Telerik.WinControls.UI.RadLabel();
            this.txtDitta = new Telerik.WinControls.UI.RadTextBox();
            this.cmbCodiceDitta = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbCodiceDitta1 = new Telerik.WinControls.UI.RadDropDownList();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccedi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCodiceDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCodiceDitta1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // radLabel2
            this.radLabel2.Location = new System.Drawing.Point(12, 15);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(82, 19);
            this.radLabel2.TabIndex = 13;
            this.radLabel2.Text = "Ditta corrente";
            this.radLabel2.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // btnAnnulla
            this.btnAnnulla.Location = new System.Drawing.Point(240, 100);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.RootElement.ControlBounds = new System.Drawing.Rectangle(250, 135, 110, 24);
            this.btnAnnulla.Size = new System.Drawing.Size(90, 24);
            this.btnAnnulla.TabIndex = 4;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // btnAccedi
            this.btnAccedi.Location = new System.Drawing.Point(144, 100);
            this.btnAccedi.Name = "btnAccedi";
            this.btnAccedi.RootElement.ControlBounds = new System.Drawing.Rectangle(154, 135, 110, 24);
            this.btnAccedi.Size = new System.Drawing.Size(90, 24);
            this.btnAccedi.TabIndex = 3;
            this.btnAccedi.Text = "OK";
            this.btnAccedi.ThemeName = "ControlDefault";
            this.btnAccedi.Click += new System.EventHandler(this.btnAccedi_Click);
            // lblDitta
            this.lblDitta.Location = new System.Drawing.Point(12, 44);
            this.lblDitta.Name = "lblDitta";
            this.lblDitta.Size = new System.Drawing.Size(33, 19);
            this.lblDitta.TabIndex = 10;
            this.lblDitta.Text = "Ditta";
            this.lblDitta.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // txtDitta
            this.txtDitta.Enabled = false;
            this.txtDitta.ForeColor = System.Drawing.Color.Transparent;
            this.txtDitta.Location = new System.Drawing.Point(111, 11);
            this.txtDitta.Name = "txtDitta";
            this.txtDitta.RootElement.ControlBounds = new System.Drawing.Rectangle(111, 13, 100, 20);
            this.txtDitta.RootElement.Enabled = false;
            this.txtDitta.RootElement.StretchVertically = true;
            this.txtDitta.Size = new System.Drawing.Size(186, 23);
            this.txtDitta.TabIndex = 1;
            this.txtDitta.TabStop = false;
            // cmbCodiceDitta
            this.cmbCodiceDitta.Location = new System.Drawing.Point(158, 102);
            this.cmbCodiceDitta.Name = "cmbCodiceDitta";
            this.cmbCodiceDitta.RootElement.ControlBounds = new System.Drawing.Rectangle(158, 102, 125, 20);
            this.cmbCodiceDitta.RootElement.StretchVertically = true;
            this.cmbCodiceDitta.Size = new System.Drawing.Size(185, 20);
            this.cmbCodiceDitta.TabIndex = 3;
            // cmbCodiceDitta1
            this.cmbCodiceDitta1.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbCodiceDitta1.Location = new System.Drawing.Point(111, 40);
            this.cmbCodiceDitta1.Name = "cmbCodiceDitta1";
            this.cmbCodiceDitta1.RootElement.ControlBounds = new System.Drawing.Rectangle(111, 42, 125, 20);
            this.cmbCodiceDitta1.RootElement.StretchVertically = true;
            this.cmbCodiceDitta1.Size = new System.Drawing.Size(186, 23);
            this.cmbCodiceDitta1.TabIndex = 2;
            // radPanel1
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Controls.Add(this.cmbCodiceDitta1);
            this.radPanel1.Controls.Add(this.txtDitta);
            this.radPanel1.Controls.Add(this.lblDitta);
            this.radPanel1.Controls.Add(this.btnAnnulla);
            this.radPanel1.Controls.Add(this.btnAccedi);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(342, 137);
            this.radPanel1.TabIndex = 14;
            // frm_CambioDitta
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(342, 137);
            this.Controls.Add(this.radPanel1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Cambio ditta";
            this.Load += new System.EventHandler(this.frm_CambioDitta_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccedi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCodiceDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCodiceDitta1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

    }
}

/*
 * Asks for a new company code in a small dialog. Confirm rejects an empty text and any trimmed
 * code that ClsASZalveNixAnagrafiDitte.GetByPk already finds, showing a warning and keeping the
 * dialog open. Otherwise it stores the trimmed code in CodiceNew and closes. Cancel clears
 * CodiceNew before closing, so the caller reads CodiceNew after the dialog ends and treats an
 * empty string as no new code.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public class frm_sceltaNomeDitta : VELTADEX_RadForm
    {
        private IContainer components;
        private RadLabel radLabel1;
        private RadButton btnAnnulla;
        private RadButton btnConferma;
        private RadTextBox txtCodice;

        /// <summary>
        /// This is the result the caller reads; it stays "" unless confirm passed both checks.
        /// </summary>
        public String CodiceNew = "";

        
        /// <summary>
        /// Both initialisation calls are wrapped, so a failure is logged and the form is still
        /// constructed.
        /// </summary>
        public frm_sceltaNomeDitta()
        {
            try
            {
                this.InitializeComponent();
                this.InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
        
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.btnAnnulla.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                this.btnConferma.Text = GetMsg("E6FE094C-99F1-4B96-A96D-6DB48517891E");
                this.Text = GetMsg("690BCA0F-1A94-4876-A0D5-C7789CEF7085");
                this.radLabel1.Text = GetMsg("B16811A1-06B2-48CF-83E8-30297C4E113B");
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
        private void btnConferma_Click(object sender, EventArgs e)
        {
            try
            {
                // The test runs on the untrimmed text, so a text of only spaces passes here and is
                // then looked up as an empty code.
                if(String.IsNullOrEmpty(this.txtCodice.Text))
                {
                    ClsException.GestException(enumErrore.ERR335, enumErrorType.ATTENZIONE);
                    return;
                }
                // A non-null result means a company with this code already exists, so the dialog
                // stays open for another entry.
                if(ClsASZalveNixAnagrafiDitte.GetByPk(this.txtCodice.Text.Trim()) != null)
                {
                    ClsException.GestException(enumErrore.ERR2036, enumErrorType.ATTENZIONE);
                    return;
                }
                this.CodiceNew = this.txtCodice.Text.Trim();
                this.Close();
            }
            catch(Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnConferma_Click");
            }
        }
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            // Clearing the field makes the caller see an empty string whenever the dialog is
            // cancelled.
            this.CodiceNew = "";
            this.Close();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.radLabel1 = new RadLabel();
            this.btnAnnulla = new RadButton();
            this.btnConferma = new RadButton();
            this.txtCodice = new RadTextBox();
            ((ISupportInitialize)(this.radLabel1)).BeginInit();
            ((ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((ISupportInitialize)(this.btnConferma)).BeginInit();
            ((ISupportInitialize)(this.txtCodice)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new Point(8, 21);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new Size(190, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Codice ditta impronta informatica";
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new Point(347, 68);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new Size(90, 24);
            this.btnAnnulla.TabIndex = 24;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new EventHandler(this.btnAnnulla_Click);
            // 
            // btnConferma
            // 
            this.btnConferma.Location = new Point(251, 68);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new Size(90, 24);
            this.btnConferma.TabIndex = 2;
            this.btnConferma.Text = "Salva";
            this.btnConferma.Click += new EventHandler(this.btnConferma_Click);
            // 
            // txtCodice
            // 
            this.txtCodice.Location = new Point(204, 17);
            this.txtCodice.Name = "txtCodice";
            this.txtCodice.Size = new Size(203, 23);
            this.txtCodice.TabIndex = 22;
            this.txtCodice.TabStop = false;
            // 
            // frm_sceltaNomeDitta
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(450, 104);
            this.Controls.Add(this.txtCodice);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.btnAnnulla);
            this.Controls.Add(this.radLabel1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frm_sceltaNomeDitta";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Nuova ditta";
            ((ISupportInitialize)(this.radLabel1)).EndInit();
            ((ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((ISupportInitialize)(this.btnConferma)).EndInit();
            ((ISupportInitialize)(this.txtCodice)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}

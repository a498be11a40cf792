/*
 * Shows a local HTML file in an embedded browser below a menu with print and close items. The
 * constructors set the title through GetMsg and store the path, Load navigates to it and restores
 * a saved window size for the current login, and FormClosed saves the size under the same key.
 * Exceptions in the constructors and handlers go to ClsException.GestException and are not
 * rethrown.
 */
using System;
using System.Windows.Forms;
using System.IO;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class frm_FE_ViewHtml : VELTADEX_RadForm
    {
        /// <summary>
        /// Reads and writes the saved width and height, keyed by login and the form key shared by
        /// Load and FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        private ClsFE_Consolle clsCorrente = new ClsFE_Consolle();


        /// <summary>
        /// Stays unused until Load, where a relative path is resolved against the process's current
        /// directory.
        /// </summary>
        string pathFileHtml = "";

        public frm_FE_ViewHtml(string _pathFileHtml)
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();

                pathFileHtml = _pathFileHtml;
            }
            catch(Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, ".ctor");
            }
        }


        /// <summary>
        /// Passing false disables the print item; the other constructor leaves it as the designer
        /// sets it.
        /// </summary>
        public frm_FE_ViewHtml(string _pathFileHtml, bool AbilitaStampa)
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();

                btnStampa.Enabled = AbilitaStampa;

                pathFileHtml = _pathFileHtml;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, ".ctor");
            }
        }



        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                this.Text = GetMsg("57D7A87D-2DB5-4448-B04C-E3CB2AC5B464"); //Visualizza

                // The return still runs the finally block, so the wait cursor is always reset.
                return;

            }//Fine Try
            catch (Exception e)
            {

                ClsException.GestException(e.ToString(), enumErrorType.INFORMAZIONE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        private void frm_FE_ViewHtml_Load(object sender, EventArgs e)
        {
            try
            {
                string Path = System.IO.Path.GetFullPath(pathFileHtml);
                
                //load  
                this.webBrowser1.Navigate(Path);


                int width, height;
                //set form size  
                if (this.rec.GetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_VIEW_HTML", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    // The saved size is applied after the form has been placed, so the form is
                    // centered again.
                    this.CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "frm_FE_ViewHtml_Load");
            }
        }


        private void frm_FE_ViewHtml_FormClosed(object sender, FormClosedEventArgs e)
        {
            //update tabRecent row  
            try
            {
                // The key must match the one in Load, or the size is never restored.
                this.rec.SetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_VIEW_HTML", this.Width, this.Height);

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "frm_FE_ViewHtml_FormClosed");
            }
        }

        private void btnStampa_Click(object sender, EventArgs e)
        {
            webBrowser1.ShowPrintPreviewDialog();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        
    }
}

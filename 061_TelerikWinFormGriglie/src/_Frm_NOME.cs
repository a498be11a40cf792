/*
 * Runs a form with a toolbar menu over a grid, and keeps its window size between sessions. The
 * constructor builds the designer controls first and then reapplies menu settings in
 * InitializeDesignComponent, so those later assignments win. On load, the size stored for the
 * current login under a fixed key is restored and the form is recentred. On close, the current
 * size is written back under the same key through the same clsRecent instance. Toolbar handlers
 * show a wait cursor and restore it in finally, and caught exceptions go to
 * ClsException.GestException instead of propagating.
 */
#region Using directives

using System;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

#endregion

namespace TelerikWinFormGriglie
{
    public partial class _Frm_NOME : VELTADEX_RadForm
    {
        #region Gestione

        #region Inizializzazione variabili
        /// <summary>
        /// Shared by the Load handler, which reads the stored size, and the FormClosed handler,
        /// which writes it.
        /// </summary>
        private ClsRecent clsRecent = new ClsRecent();
        #endregion

        #region Costruttore
        public _Frm_NOME()
        {
            try
            {
                InitializeComponent();
                // Must run after InitializeComponent, because it overwrites properties the
                // designer code has just set on the menu items.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                // The exception is logged and swallowed, so construction completes even if one of
                // the two init steps failed part way.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
        #endregion

        #region Menu

        private void tlbSalva_Click(object sender, EventArgs e)
        {
            // The finally block restores the default cursor even if the work in try throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {

            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void tlbNuovaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {

            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void tlbRipristinaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void tlbEliminaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void tlbChiudi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Close raises FormClosed, and that handler saves the current window size.
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "tlbChiudi_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region Eventi
        private void _Frm_NOME_Load(object sender, EventArgs e)
        {
            try
            {
                int width, height;
                // When GetRecent reports no stored size, the designer size (client area 692x367)
                // is kept.
                if (clsRecent.GetRecent(ClsFramework.Login, "FORM_UTENTE_MODULI_LICENZA", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    // Recentring after the resize centres the window at its restored size.
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "_Frm_NOME_Load");
            }
        }

        private void _Frm_NOME_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saves the outer Width and Height, the same properties Load sets, so a window
                // closed at 800x600 reopens at 800x600.
                clsRecent.SetRecent(ClsFramework.Login, "FORM_UTENTE_MODULI_LICENZA", this.Width, this.Height); ;                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "_Frm_NOME_FormClosed");
            }
        }

        #endregion

        #region Inizializzazione
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // BeginInit and EndInit bracket the menu property changes so the menu takes them
                // as one batch.
                this.rdMenuForm.BeginInit();

                this.tlbEliminaTutti.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;

                this.tlbSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
                this.tlbSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                this.tlbSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                // The & makes S the keyboard mnemonic, replacing the designer's plain "Salva". The
                // image below likewise replaces the designer's resource image.
                this.tlbSalva.Text = "&Salva";
                this.tlbSalva.Image = ClsUtilityTelerik.GetResourceIcon("icon_salva");                

                this.rdMenuForm.EndInit();

                // The caption comes from GetMsg with a fixed message id, replacing the designer's
                // "Elimina Tutti".
                this.tlbEliminaTutti.Text = this.GetMsg("701E5079-445B-4017-A88D-6D36FD664A09");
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
        #endregion

        #endregion            
    }
}

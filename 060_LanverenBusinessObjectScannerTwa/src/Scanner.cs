/*
 * Opens scanner acquisition and scanner settings windows, as MDI children when a parent is given,
 * and relays the acquisition window's saved-image notification to ScanCompleted subscribers.
 */
using System;
using System.Windows.Forms;

namespace Lanveren.BusinessObject.ScannerTwain
{
    public class Scanner
    {
        /// <summary>
        /// Raised once per saved-image notification from any acquisition form opened by Acquisisci;
        /// the sender is a new object, not the form.
        /// </summary>
        public event EventHandler ScanCompleted;

        public Scanner()
        {
        }

        /// <summary>
        /// Apre una nuova istanza del form per la impostazione dello Scanner.
        /// </summary>
        public void Acquisisci(Form MdiParentChiamante, string PathFile)
        {
            ImpostaScanner frm = new ImpostaScanner(PathFile);
            // With a null parent the form opens as a standalone top-level window.
            if (MdiParentChiamante != null)
            {
                frm.MdiParent = MdiParentChiamante;
            }
            frm.WindowState = FormWindowState.Normal;
            // Subscribing before Show means no save from this form can go unrelayed.
            frm.ImmagineSalvata += this.frm_ImmagineSalvata;
            frm.Show();
        }

        public void ParametriScanner(Form MdiParentChiamante)
        {
            ParametriScanner frm = new ParametriScanner();

            if (MdiParentChiamante != null)
            {
                frm.MdiParent = MdiParentChiamante;
            }

            frm.WindowState = FormWindowState.Normal;
            frm.StartPosition = FormStartPosition.CenterScreen;
            frm.Show();
        }

        private void frm_ImmagineSalvata(object sender, EventArgs e)
        {
            if (ScanCompleted != null)
            {
                // The form's event arguments are passed through unchanged.
                this.ScanCompleted(new object(), e);
            }
        }
    }
}

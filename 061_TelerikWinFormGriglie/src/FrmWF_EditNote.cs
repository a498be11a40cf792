/*
 * Edits the two user dates and two note texts of a ClsWF_Attivita in a dialog with three tabs. The
 * constructor copies the object's values into the controls and reads a parameter that can lock one
 * or both date pickers. Elimina clears, and Ripristina restores, only the fields on the selected
 * tab, while Salva writes every field back onto the object, calls its Update and closes. Load and
 * FormClosed restore and store the window size under a fixed key for the current login.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_EditNote : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Remembers window sizes per login; Load reads them and FormClosed writes them under the
        /// same key, so both must use the same key string.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Replaced in the constructor by the object being edited. Only Salva writes to it, so
        /// until saving it still holds the values loaded at open, which Ripristina copies back.
        /// </summary>
        ClsWF_Attivita clsCorrente = new ClsWF_Attivita();

		public FrmWF_EditNote(ClsWF_Attivita _clsCorrente)
        {
            try
            {

                // The designer must build the controls first, since both the localisation step and
                // the value copying below use them.
                InitializeComponent();
                InitializeDesignComponent();

                clsCorrente = _clsCorrente;

                // A picker cannot hold an empty value, so a missing date is shown as 1900-01-01;
                // Salva turns that marker back into null.
                DateTime DateNull = new DateTime(1900, 1, 1);

                if (clsCorrente.DataUtente1.HasValue)
                    dtDateTime1.Value = Convert.ToDateTime(clsCorrente.DataUtente1);
                else
                    dtDateTime1.Value = DateNull;

                if (clsCorrente.DataUtente2.HasValue)
                    dtDateTime2.Value = Convert.ToDateTime(clsCorrente.DataUtente2);
                else
                    dtDateTime2.Value = DateNull;

                dtDateTime1.Enabled = true;
                dtDateTime2.Enabled = true;

                int iAbilitazioneCampi;
                // 1 locks the second date, 2 locks the first, 3 locks both, and any other value
                // leaves both editable. Salva skips locked pickers, so their stored dates are kept
                // as they are.
                iAbilitazioneCampi = ClsWF_Attivita.LeggiParametri_WF_TASK_ABILITA_EDITING_DATE();

                if (iAbilitazioneCampi == 1)
                    dtDateTime2.Enabled = false;
                else if (iAbilitazioneCampi == 2)
                    dtDateTime1.Enabled = false;
                else if (iAbilitazioneCampi == 3)
                {
                    dtDateTime1.Enabled = false;
                    dtDateTime2.Enabled = false;
                }

                txtNote.Text = clsCorrente.NoteUtente;
                txtNote2.Text = clsCorrente.NoteUtente2;

            }
            catch (Exception e)
            {
                // Errors are reported, not rethrown, so the form can still open with only part of
                // its fields filled.
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Replaces the designer texts with messages looked up by key. pwNoteUtente2.Text is set
        /// twice, and the later lookup's text is the one that stays.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                this.Text = base.GetMsg("F7A937EB-B9A8-4253-AC26-95B50F989C96");
                this.radGroupBox1.Text = base.GetMsg("6FF78006-1B1B-46A8-B515-3C2C984FA187");
                this.pwDateUtente.Text = base.GetMsg("9CE437D1-60E8-434A-BC02-A35349698E9A");
                this.pwNoteUtente.Text = base.GetMsg("3833D15F-9772-46DF-B538-EF92CE7DC5AB");
                this.pwNoteUtente2.Text = base.GetMsg("F52C6A34-D4A4-41C5-B2D4-9F1F91E3346B");
                this.lblDateTime1.Text = base.GetMsg("CE45EFD9-C3C6-497A-949B-358BB501C57E");
                this.lblDateTime2.Text = base.GetMsg("D7C5E21E-5E33-48C8-8D64-16C949C944E7");
                this.pwNoteUtente2.Text = base.GetMsg("23734E56-A0A0-44B1-A978-2E90DAC47D29");
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void FrmWF_EditNote_Load(object sender, EventArgs e)
        {
            try
            {
                int _lWidth;
                int _lHeight;
                // Returns true only when a size was stored for this login and key; otherwise the
                // designer size of 692x367 is kept. Centering is repeated because the start
                // position was applied before the resize.
                if (rec.GetRecent(ClsFramework.Login, "FORM_WF_ATTIVITA_EDITNOTE", out _lWidth, out _lHeight))
                {
                    this.Width = _lWidth;
                    this.Height = _lHeight;
                    this.CenterToScreen();
                }

            }
            catch (Exception e1)
            {
                ClsException.GestException(e1.ToString(), enumErrorType.ERRORE);
            }
        }

        private void FrmWF_EditNote_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Runs on every close, including after Salva. A failure here is reported only as a
                // warning.
                rec.SetRecent(ClsFramework.Login, "FORM_WF_ATTIVITA_EDITNOTE", this.Width, this.Height);
            }
            catch (Exception e1)
            {

                ClsException.GestException(e1.ToString(), enumErrorType.ATTENZIONE);
            }
        }


        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// The form closes only if Salva returns normally. If it throws, the error is reported and
        /// the dialog stays open with the user's edits.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Salva();
                this.Close();

            }
            catch (Exception e1)
            {
                ClsException.GestException(e1.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// On the date tab both pickers are set to the marker, even a locked one; Salva ignores
        /// disabled pickers, so a locked date is still not changed.
        /// </summary>
        private void btnElimina_Click(object sender, EventArgs e)
        {
            if (rpwNote.SelectedPage == this.pwNoteUtente)
                this.txtNote.Text = "";
            else if (rpwNote.SelectedPage == this.pwNoteUtente2)
                this.txtNote2.Text = "";
            else
            {
                DateTime DateNull = new DateTime(1900, 1, 1);

                dtDateTime1.Value = DateNull;
                dtDateTime2.Value = DateNull;
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            if (rpwNote.SelectedPage == this.pwNoteUtente)
                this.txtNote.Text = clsCorrente.NoteUtente;
            else if (rpwNote.SelectedPage == this.pwNoteUtente2)
                this.txtNote2.Text = clsCorrente.NoteUtente2;
            else
            {
                // A date stored as null is not reset, so its picker keeps whatever value it
                // currently shows.
                if (clsCorrente.DataUtente1.HasValue)
                    dtDateTime1.Value = Convert.ToDateTime(clsCorrente.DataUtente1);

                if (clsCorrente.DataUtente2.HasValue)
                    dtDateTime2.Value = Convert.ToDateTime(clsCorrente.DataUtente2);
            }
        }

        private void Salva()
        {
            try
            {
                // Commits the pending edit of the focused control so that the values read below
                // are current.
                this.Validate();

                DateTime DateNull = new DateTime(1900, 1, 1);

                // 1900-01-01 is the "no date" marker; a picker left on it is stored as null, any
                // other value is stored as is. A locked picker leaves the stored date as it is.
                if ((dtDateTime1.Enabled) && (dtDateTime1.Value.CompareTo(DateNull) != 0))
                    clsCorrente.DataUtente1 = dtDateTime1.Value;
                else if (dtDateTime1.Enabled)
                    clsCorrente.DataUtente1 = null;

                if ((dtDateTime2.Enabled) && (dtDateTime2.Value.CompareTo(DateNull) != 0))
                    clsCorrente.DataUtente2 = dtDateTime2.Value;
                else if (dtDateTime2.Enabled)
                    clsCorrente.DataUtente2 = null;

                clsCorrente.NoteUtente = txtNote.Text;
                clsCorrente.NoteUtente2 = txtNote2.Text;

                string _sErrore = "";
                // A false result is reported with a fixed error code instead of the returned
                // message. It does not throw, so the caller still closes the form.
                if (!clsCorrente.Update(ref _sErrore))
                    ClsException.GestException(enumErrore.TELERIKGRID_ERR_UPDATE_RIGA_ERROR, enumErrorType.ERRORE);
            }
            catch (Exception)
            {

                // Rethrows with the original stack so that btnSalva_Click reports the error and
                // skips closing the form.
                throw;
            }
        }
    }
}

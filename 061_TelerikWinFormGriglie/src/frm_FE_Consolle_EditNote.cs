/*
 * Lets the user edit the Note text of a ClsFE_Consolle record given to the constructor, which
 * fills the text box from it. Salva copies the text back into the record and calls its Update,
 * reporting an error when Update returns false. Clear and restore act only on the text box until a
 * save. The window size is read from and written to ClsRecent per login, on Load and on
 * FormClosed, under the same key.
 */
namespace TelerikWinFormGriglie
{
    using System;
    using System.Windows.Forms;
    using Lanveren.BusinessObject;
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Telerik.WinControls;
    using Telerik.WinControls.UI;
    
    public partial class frm_FE_Consolle_EditNote : VELTADEX_RadForm
    {
        private const string NomeClasse = "frm_FE_Consolle_EditNote";

        /// <summary>
        /// oggetto di tipo record contenente le informazioni di recenti
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Record being edited; the constructor replaces it with its argument, and
        /// btnRipristina_Click reads its Note again.
        /// </summary>
        private ClsFE_Consolle clsCorrente = new ClsFE_Consolle();

        public frm_FE_Consolle_EditNote(ClsFE_Consolle _clsCorrente)
        {
            try
            {
                // InitializeComponent must run first, because it creates txtNote, which the next
                // lines fill.
                this.InitializeComponent();
                this.InitializeDesignComponent();
                this.clsCorrente = _clsCorrente;
                this.txtNote.Text = _clsCorrente.Note;
            

            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Replaces the designer's fixed title with the text GetMsg returns for this key.
                this.Text = GetMsg("6EE2536C-0B27-44F4-9D6A-E43808C49977");
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void frm_FE_Consolle_EditNote_Load(object sender, EventArgs e)
        {
            try
            {
                // Size is applied and the form recentred only when GetRecent reports a stored
                // entry for this login; otherwise the designer size and centre-screen start
                // remain.
                int Width;
                int Height;
                
                // impostazione delle altezze/larghezze form da recenti
                if (rec.GetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_EDITNOTE", out Width, out Height) == true)
                {
                    this.Width = Width;
                    this.Height = Height;
                    this.CenterToScreen();
                }                    
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "frm_FE_Consolle_EditNote_Load");
            }
        }

        private void frm_FE_Consolle_EditNote_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Saves the final size under the same login and key the Load handler reads, so the
            // next opening reuses it.
            try
            {
                // imposta variabili del form
                this.rec.SetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE_EDITNOTE", this.Width, this.Height);
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "frm_FE_Consolle_EditNote_FormClosed");
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        private void Salva()
        {
            try
            {
                // Note is assigned before Update runs, so it keeps the new text even when Update
                // returns false; a later restore then brings back that text, not the one first
                // loaded.
                this.clsCorrente.Note = this.txtNote.Text;
                string sRetMessage = "";
                if (!this.clsCorrente.Update(ref sRetMessage))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException((Lanveren.BusinessObject.Utilities.Utility.enumErrore)1123, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                }
            }
            catch (System.Exception)
            {
                // Exceptions go back to the click handler instead of being reported here like in
                // the other methods.
                throw;
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // If Salva throws, Close is not reached; a false return from Update still closes the
            // form.
            Salva();
            this.Close();
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            // Clears only the text box; the record's Note changes only when Salva runs.
            this.txtNote.Text = "";
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            this.txtNote.Text = this.clsCorrente.Note;
        }
    }
}

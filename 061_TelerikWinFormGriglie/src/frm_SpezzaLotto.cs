/*
 * Asks for how many documents each lotto piece should hold and passes that count to
 * ClsASLottiTestata.SpezzaLotto. The constructor stores the lotto code and description, and then
 * Load shows the description and pre-fills the count from a stored parameter, or 500 if none is
 * set. The text box accepts only digits and control keys. Confirm re-parses the text, falls back
 * to 500, and closes the form only when SpezzaLotto returns true.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class frm_SpezzaLotto : VELTADEX_RadForm
    {
        #region DATI INTERNI

        /// <summary>
        /// Set once by the constructor and passed unchanged to SpezzaLotto on confirm.
        /// </summary>
        private int CodiceLotto = 0;
        /// <summary>
        /// Shown in lblLotto on Load and also passed to SpezzaLotto.
        /// </summary>
        private string DescLotto = "";


        #endregion
        #region Eventi del Form

        public frm_SpezzaLotto(int _codiceLotto, string _descLotto)
        {
            try
            {
                InitializeComponent();
                // Must run after InitializeComponent because it overwrites the designer texts with
                // GetMsg results; in the reverse order the designer defaults would win.
                InitializeDesignComponent();


                this.CodiceLotto = _codiceLotto;
                this.DescLotto = _descLotto;
            }
            catch (Exception exc)
            {


                //GESTIONE DELLE ECCEZIONI
                ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        #endregion

        #region Metodi

        /// <summary>
        /// Esegue l'inizializzazione del form 
        /// </summary>
        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                this.btnAnnulla.Text = base.GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096"); //"Annulla";
                this.btnConferma.Text = base.GetMsg("E6FE094C-99F1-4B96-A96D-6DB48517891E"); //"Salva";
                this.Text = base.GetMsg("E783E986-CAA0-4431-9068-CF2F2B8346EC"); // "Spezza lotto";
                this.lblLotto.Text = base.GetMsg("520F146D-1FD0-4462-A9B1-9C2004EDA406"); // "Lotto: ";
                this.radLabel1.Text = base.GetMsg("CCA9E90B-34CC-4FEB-A2AB-79E9EBAB263A"); // "Num. Documenti per ogni lotto";



            }
            catch (Exception exc)
            {


                //GESTIONE DELLE ECCEZIONI
                ClsException.GestException(exc.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }
        #endregion

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void frm_SpezzaLotto_Load(object sender, EventArgs e)
        {
            // Replaces the label text set in InitializeDesignComponent with a fixed "Lotto: "
            // prefix plus the description.
            this.lblLotto.Text = "Lotto: " + DescLotto;
            //quino devo caricare il numero di record da ingressare di default
            string val = string.Empty;
            // Reads the default count stored for the current CodiceDitta and Login; a null or
            // empty result is replaced by "500".
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.NUMERO_RECORD_IN_SPEZZA_LOTTO,
                    ClsFramework.CodiceDitta,
                    ClsFramework.Login,
                    out val);


            if (string.IsNullOrEmpty(val))
                this.txtNumRecInLotto.Text = "500";
            else
                this.txtNumRecInLotto.Text = val;
        }

        /// <summary>
        /// Digits and control keys such as Backspace pass through, and every other key is swallowed
        /// by setting Handled.
        /// </summary>
        private void txtNumRecInLotto_KeyPress(object sender, KeyPressEventArgs e)
        {
            //verifioco che sia un numero
            if (!char.IsDigit(e.KeyChar) && !char.IsControl(e.KeyChar))
                e.Handled = true;
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            int numRec = 500;
            // Text that does not parse, such as an empty box, yields 500, while "0250" parses to
            // 250.
            if (!int.TryParse(this.txtNumRecInLotto.Text, out numRec))
                numRec = 500;
            // Writes the parsed value back, so "0250" is shown as "250".
            this.txtNumRecInLotto.Text = numRec.ToString();
            //mando l'aggiornamento
            if (Lanveren.BusinessObject.GestoreFramework.ClsASLottiTestata.SpezzaLotto(this.CodiceLotto, this.DescLotto, numRec))
            {
                // When SpezzaLotto returns false the dialog stays open, so the count can be
                // changed and confirmed again.
                this.Close();
            }
        }

     
    }
}

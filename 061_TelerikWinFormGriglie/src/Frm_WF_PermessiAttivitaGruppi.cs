/*
 * Lets the user choose which groups have permission on one activity. The constructor stores the
 * activity id, and Load fetches that activity's group collection into the binding source behind
 * the grid. Load also restores the last saved form size. Only the Permesso checkbox column can be
 * edited. Save writes the collection back under the same id and closes the form on success, and
 * closing stores the form size for the next Load.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie {
    public partial class Frm_WF_PermessiAttivitaGruppi : VELTADEX_RadForm {

        #region Variabili

        private const string NomeClasse = "Frm_WF_PermessiAttivitaGruppi";
        private ClsWF_Attivita_Gruppi_Collection collGruppiAttivita;
        /// <summary>
        /// Stays -1 until the constructor assigns it; LoadGriglia and btnSalva_Click both read it,
        /// and Load only runs after construction.
        /// </summary>
        private int idAttivitaCorrente = -1;

        #endregion

        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// costruttore per il form.
        /// </summary>
        /// <param name="idAttivita">id dell'attività di cui gestire i permessi dei gruppi</param>
        public Frm_WF_PermessiAttivitaGruppi(int idAttivita) {
            InitializeComponent();
            InitializeDesignComponent();
            idAttivitaCorrente = idAttivita;
        }

        /// <summary>
        /// Carica le scritte del form passando dalla funzione getmsg.
        /// </summary>
        public void InitializeDesignComponent() {
            Cursor.Current = Cursors.WaitCursor;
            try {

                // Replaces the designer's title with the localized one; if lookup fails the error
                // is logged and the designer text remains.
                this.Text = GetMsg("AA784DAE-7F32-4B3A-8A58-7A0D260F0C88");      //Permessi gruppo su attività


            } catch (Exception Err) {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally {
                Cursor.Current = Cursors.Default;
            }
        }

        #region Metodi

        /// <summary>
        /// Load dell'applicazione.
        /// </summary>
        private void Frm_WF_PermessiAttivitaGruppi_Load(object sender, EventArgs e) {
            try {

                //inizializzo griglia gruppi.
                LoadGriglia();

                //RECENT
                int formWidth, formHeight;

                // Uses the same key that FormClosed writes; when no saved entry exists the
                // designer size of 692x367 is kept and the form is not re-centred.
                if (rec.GetRecent(ClsFramework.Login, "FORM_WF_PERMESSIGRUPPO_ATTIVITA", out formWidth, out formHeight)) {
                    this.Width = formWidth;
                    this.Height = formHeight;
                    this.CenterToScreen();
                }

            } catch (Exception Err) {
                ClsException.GestException(Err.ToString(), enumErrorType.ERRORE, "Frm_WF_PermessiAttivitaGruppi_Load");
            }


        }

        private void Frm_WF_PermessiAttivitaGruppi_FormClosed(object sender, FormClosedEventArgs e) {
            // Runs on every close, including after a successful save, so the size is stored
            // whichever way the form is dismissed; a failure is only reported as a warning.
            try {

                //RECENT
                //memorizzo le informazioni della form nel database
                rec.SetRecent(ClsFramework.Login, "FORM_WF_PERMESSIGRUPPO_ATTIVITA", this.Width, this.Height);
            } catch (Exception Err) {
                ClsException.GestException(Err.ToString(), enumErrorType.ATTENZIONE, "Frm_WF_PermessiAttivitaGruppi_FormClosed");
            }


        }

        /// <summary>
        /// Imposta le proprietà alla griglia.
        /// </summary>
        private void LoadGriglia() {
            try {
                // The collection kept in this field is the one btnSalva_Click saves, so checkbox
                // edits made in the grid reach it through the binding source.
                collGruppiAttivita = ClsWF_Attivita_Gruppi.GetByAttivita(idAttivitaCorrente);

                //data source griglia
                clsWFAttivitaGruppiCollectionBindingSource.DataSource = collGruppiAttivita;

            } catch (Exception Err) {
                ClsException.GestException(Err.ToString(), enumErrorType.ATTENZIONE, "LoadGriglia");
            }
        }

        #endregion

        private void btnEsci_Click(object sender, EventArgs e) {

            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e) {
            try {
                string strErrore = "";

                //Sposto il cursore sull'ultima riga modificata per matenere il valore in edit 
                ClsWinFormGriglie.MoveCursorToNextRow(grdPermessiGruppo);

                // On success an information message is shown and the form closes; on failure the
                // returned error text is shown and the form stays open with the edits intact.
                if (collGruppiAttivita.SaveCollection(idAttivitaCorrente, out strErrore)) {

                    ClsException.GestException("Elaborazione terminata.", enumErrorType.INFORMAZIONE, "btnSalva_Click");

                    this.Close();
                } else {
                    ClsException.GestException("Elaborazione terminata in Errore." + Environment.NewLine + " Err:" + strErrore, enumErrorType.INFORMAZIONE, "btnSalva_Click");
                }

            } catch (Exception Err) {
                ClsException.GestException(Err.ToString(), enumErrorType.ATTENZIONE, "btnSalva_Click");

            }

        }

        private void grdPermessiGruppo_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e) {
            // Trimming and lowercasing match the column named "Permesso"; every other column,
            // hidden ones included, has its edit cancelled.
            if (e.Column.Name.Trim().ToLower() != "permesso") {
                e.Cancel = true;
            }
        }
    }
}

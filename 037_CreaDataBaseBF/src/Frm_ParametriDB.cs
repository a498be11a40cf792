/*
 * Collects SQL Server connection settings and three folder paths, then creates the database. The
 * constructor builds the controls and, when a connection is active, replaces the label texts with
 * localized messages. Load fills the two database types and resets the fields. Picking the
 * integrated type disables the user and password fields. Each folder button checks a typed path
 * before calling ImpostaCartella. Salva runs ElaboraProcessiInstallazione, which can save the
 * folder settings, creates the database, saves the folders again and exits the application, while
 * exitCode records whether the form was closed by the user.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.Data;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;

namespace CreaDataBaseBF
{
    public partial class Frm_ParametriDB : VELTADEX_RadForm
    {
        /// <summary>
        /// Used by the designer code as the form's Name.
        /// </summary>
        private const string NomeClasse = "Frm_ParametriDB";
        /// <summary>
        /// Starts at 1 and becomes 0 only in FormClosed when the close reason is UserClosing, so an
        /// exit through Application.Exit after a successful save leaves it at 1.
        /// </summary>
        public int exitCode = 1;

        public Frm_ParametriDB()
        {
            InitializeComponent();

            // Must run after InitializeComponent, because it overwrites the label texts the
            // designer sets; in the reverse order the designer texts would win.
            InitializeDesignComponent();
        }

        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Without an active connection no message lookup is done and the Italian designer
                // texts stay in place.
                if (this.IsConnessioneAttiva == true)
                {
                    // -Localization Form
                    this.Text = GetMsg("CF0BAADD-60EF-438F-A94C-00B8D76C531D"); // Creazione Database
                    // -Localization Label
                    this.lblPASSWORD.Text = GetMsg("E3508397-385D-4C07-B8BE-4372B4338BAB"); // Password
                    this.radLabel1.Text = GetMsg("14B0A7DA-A7A7-4F1D-BD65-D116B82F1153"); // Database
                    this.radLabel10.Text = GetMsg("4B4FD369-463B-4C4A-B002-22EBC37C5855"); // Server
                    this.radLabel2.Text = GetMsg("C895068D-1E63-437C-BC30-412CA47F15FE"); // Utente
                    this.radLabel3.Text = GetMsg("1BD18602-56AE-4E34-96D7-61C9EBF41E7F"); // Autenticazione
                    this.radLabel4.Text = GetMsg("76AE592B-70F6-40A4-A901-E12E72BB6F9A"); // Cartella dei file indicizzati:
                    this.radLabel5.Text = GetMsg("36B21422-6144-43EC-99B8-836E73ED0B94"); // Cartella delle stampe massive (stampe massive):
                    this.radLabel6.Text = GetMsg("4A7AD070-5F4A-43D9-9717-7E92AA57B1FE"); // Percorso cartelle Locali:
                    this.radLabel7.Text = GetMsg("32A077E6-BB8C-4B62-8226-62EC56DF59D0"); // Cartella degli allegati autonomi (file caricati senza Read ONly):
                    this.radLabel8.Text = GetMsg("C5DFE2EE-B53A-4043-9FF3-F18E52308635"); // Cartella degli Aggiornamenti:
                    this.radLabel9.Text = GetMsg("AC88795B-2D53-471E-B353-B64B3834634F");//Percorso principale contenente le cartelle utilizzate dal programma per elaborare i documenti
                }
            }
            catch (Exception ex)
            {
                // A failure in one lookup skips the remaining labels, but the form still opens.
                ClsException.GestException(ex.ToString(), enumErrorType.GestErrore, "InitializeDesignComponent");
            }
            finally
            {
                // The finally block restores the cursor whether or not localization threw.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        private void Frm_ParametriDB_Load(object sender, EventArgs e)
        {
            //Server Database
            cmbTipoDB.Items.Add(new RadListDataItem("MSSQL Server", "SQLSERVER"));
            // The display text differs from the value; the rest of the form compares only the
            // value, such as "SQLSERVER_INTSEC".
            cmbTipoDB.Items.Add(new RadListDataItem("Integrata", "SQLSERVER_INTSEC"));

            // Preselects standard SQL Server authentication, which keeps the user and password
            // fields enabled.
            cmbTipoDB.SelectedValue = "SQLSERVER";

            this.txtServer.Text = "";
            this.txtPASSWORD.Text = "";
            // The database name is the only field given a default; server, credentials and folders
            // start blank.
            this.txtDATABASE.Text = "BusinessFile";
            this.txtUTENTE.Text = "";
            this.TxtCartellaIndicizzati.Clear();
            this.TxtCartellaAggiornamenti.Clear();
            this.TxtCartelleLocali.Clear();
        }

        private void Frm_ParametriDB_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing)
            {
                // Set here, after FormClosing has already let the close go ahead, so a cancelled
                // close never reaches this line.
                exitCode = 0; //Chiusura dalla X
            }
        }

        private void Frm_ParametriDB_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The confirmation appears only for UserClosing: the X button and the Close call in
            // BtnEsci_Click both raise it, while Application.Exit gives ApplicationExitCall and
            // closes without asking.
            if (e.CloseReason == CloseReason.UserClosing)
            {
                if (ClsMessaggioCustom.show(enumErrore.E431_CONFERMA_USCITA_APPLICATIVO, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                {
                    // Answering No cancels the close, so FormClosed does not run and exitCode is
                    // unchanged.
                    e.Cancel = true;
                    return;
                }
            }

        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            // Goes through the same confirmation as the X button, and on Yes exitCode becomes 0.
            this.Close();
        }

        private void BtnSalva_Click(object sender, EventArgs e)
        {
            this.Cursor = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Any exception from the whole installation sequence is reported here, and the
                // form stays open.
                ElaboraProcessiInstallazione();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.GestErrore, "BtnSalva_Click");
            }
            finally
            {
                this.Cursor = System.Windows.Forms.Cursors.Default;
            }
        }

        private void CmbTipoDB_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            try
            {
                // Both fields are re-enabled first, so switching back from integrated security to
                // SQL Server unlocks them again.
                txtPASSWORD.Enabled = true;
                txtUTENTE.Enabled = true;
                if (cmbTipoDB.SelectedValue.ToString() == "SQLSERVER_INTSEC")
                {
                    // Cleared as well as disabled, so credentials typed earlier are not passed to
                    // CreaNuovoDatabase with integrated security.
                    txtPASSWORD.Text = "";
                    txtPASSWORD.Enabled = false;
                    txtUTENTE.Text = "";
                    txtUTENTE.Enabled = false;
                }
            }
            catch
            {
            }
        }

        private void BtnCartelleLocali_Click(object sender, EventArgs e)
        {
            try
            {
                // A typed path must exist as a folder before it is handed to ImpostaCartella; an
                // empty box goes straight to ImpostaCartella, and the result is written back to
                // the box in both cases.
                if (!TxtCartelleLocali.Text.Equals(string.Empty))
                {
                    if (ClsGestoreFiles.EsistenzaCartella(TxtCartelleLocali.Text, false))
                    {
                        TxtCartelleLocali.Text = ClsFunzioni.ImpostaCartella ( TxtCartelleLocali.Text);
                    }
                    else
                    {
                        // The missing path is passed as the message argument, and focus goes back
                        // to the inner text box so the user can correct it.
                        ClsException.GestException(enumErrore.E615_Esiste_Cartella, enumErrorType.MessaggioSegnalazione, TxtCartelleLocali.Text); // Cartella [0] non esiste.
                        ((RadHostItem)TxtCartelleLocali.TextBoxElement.TextBoxItem).HostedControl.Select();
                    }
                }
                else
                {
                    TxtCartelleLocali.Text = ClsFunzioni.ImpostaCartella(TxtCartelleLocali.Text);
                }
            }
            catch (Exception ex)
            {
                // On an exception focus also returns to the box, so the user can edit the path.
                ClsException.GestException(ex.ToString(), enumErrorType.GestErrore, "BtnCartelleLocali_Click");
                ((RadHostItem)TxtCartelleLocali.TextBoxElement.TextBoxItem).HostedControl.Select();
            }
        }

        private void BtnCartellaAggiornamenti_Click(object sender, EventArgs e)
        {
            try
            {
                // Same check, report and focus steps as the local folders button, applied to the
                // updates folder box.
                if (!this.TxtCartellaAggiornamenti.Text.Equals(string.Empty))
                {
                    if (ClsGestoreFiles.EsistenzaCartella(this.TxtCartellaAggiornamenti.Text, false))
                    {
                        this.TxtCartellaAggiornamenti.Text = ClsFunzioni.ImpostaCartella(this.TxtCartellaAggiornamenti.Text);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.E615_Esiste_Cartella, enumErrorType.MessaggioSegnalazione, this.TxtCartellaAggiornamenti.Text); // Cartella [0] non esiste.
                        ((RadHostItem)TxtCartellaAggiornamenti.TextBoxElement.TextBoxItem).HostedControl.Select();
                    }
                }
                else
                {
                    this.TxtCartellaAggiornamenti.Text = ClsFunzioni.ImpostaCartella(TxtCartellaAggiornamenti.Text);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.GestErrore, "BtnCartellaAggiornamenti_Click");
                ((RadHostItem)TxtCartellaAggiornamenti.TextBoxElement.TextBoxItem).HostedControl.Select();
            }
        }

        private void BtnCartellaIndicizzati_Click(object sender, EventArgs e)
        {
            try
            {
                // Same check, report and focus steps as the local folders button, applied to the
                // indexed files folder box.
                if (!TxtCartellaIndicizzati.Text.Equals(string.Empty))
                {
                    if (ClsGestoreFiles.EsistenzaCartella(TxtCartellaIndicizzati.Text, false))
                    {
                        TxtCartellaIndicizzati.Text = ClsFunzioni.ImpostaCartella(TxtCartellaIndicizzati.Text);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.E615_Esiste_Cartella, enumErrorType.MessaggioSegnalazione, TxtCartellaIndicizzati.Text); // Cartella [0] non esiste.
                        ((RadHostItem)TxtCartellaIndicizzati.TextBoxElement.TextBoxItem).HostedControl.Select();
                    }
                }
                else
                {
                    TxtCartellaIndicizzati.Text = ClsFunzioni.ImpostaCartella(TxtCartellaIndicizzati.Text);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.GestErrore, "BtnCartellaIndicizzati_Click");
                ((RadHostItem)TxtCartellaIndicizzati.TextBoxElement.TextBoxItem).HostedControl.Select();
            }
        }

        private void ElaboraProcessiInstallazione()
        {
            // All inputs are read once up front; a null SelectedValue would throw here and be
            // reported by BtnSalva_Click.
            string Server = this.txtServer.Text;
            string Database = this.txtDATABASE.Text;
            string Utente = this.txtUTENTE.Text;
            string Password = this.txtPASSWORD.Text;
            string tipoDb = cmbTipoDB.SelectedValue.ToString();
            // Becomes true as soon as any folder box holds text, and then the folder settings are
            // saved both before and after the database is created.
            bool svuotaProfile = false;
            //Oggetto caricamento Impostazioni Iniziali
            ClsGestioneDB oImpostazioniIniziali = new ClsGestioneDB(null);

            // Trim makes a whitespace-only box count as empty; for example "  " in every box asks
            // for confirmation, and No cancels the whole operation.
            if (TxtCartelleLocali.Text.Trim().Length == 0 && this.TxtCartellaAggiornamenti.Text.Trim().Length == 0 && TxtCartellaIndicizzati.Text.Trim().Length == 0)
            {
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.E2401_CerateDB_conferma, new string[] { }) == DialogResultBF.No) {
                    return;
                }
            }
            else
            {
                // A non-blank box skips the confirmation, and its untrimmed text is what gets
                // saved.
                svuotaProfile = true;
            }
            // Early returns below leave the wait cursor in place only until the finally in
            // BtnSalva_Click resets it.
            this.Cursor = System.Windows.Forms.Cursors.WaitCursor;
            if (svuotaProfile)
            {
                // If this save reports failure, no database is created.
                if (!oImpostazioniIniziali.SalvaImpostazioniIniziali(TxtCartelleLocali.Text, TxtCartellaIndicizzati.Text, this.TxtCartellaAggiornamenti.Text))
                {
                    return;
                }
            }

            // The using block disposes this second instance right after creation;
            // oImpostazioniIniziali stays in use for the final save.
            using (ClsGestioneDB fDB = new ClsGestioneDB(null))
            {
                if (!fDB.CreaNuovoDatabase(Server, Database, Utente, Password, tipoDb))
                {
                    return;
                }
            }

            if (svuotaProfile)
            {
                // Runs only after CreaNuovoDatabase returned true.
                if (!oImpostazioniIniziali.SalvaImpostazioniInizialiCartelleDb(TxtCartelleLocali.Text, TxtCartellaIndicizzati.Text, this.TxtCartellaAggiornamenti.Text))
                {
                    return;
                }
            }

            // Reached only when every step succeeded; a false result above leaves the form open so
            // the user can retry.
            Application.Exit();
        }
    }
}

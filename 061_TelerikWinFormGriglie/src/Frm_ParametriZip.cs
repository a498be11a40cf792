/*
 * Collects the settings for building a .zip package (destination folder, file name, optional
 * password and comment, category filter, options) and then either compresses the documents or just
 * returns a chosen path. The full constructor keeps the document list, and Elabora filters it by
 * ElencoCategorie and passes it to ClsZip.ComprimiCartella. The short constructors go through
 * initParamZip, which sets bSoloSelezioneCartella and hides the option groups, so Elabora only
 * checks the input and leaves PathFileZip and Motivazione for the caller to read after the dialog
 * closes. Load builds ElencoCategorie from the documents, and btnCategorie can replace it through
 * a filter dialog. The window size is read from and saved to recent settings under the login and
 * "FORM_PARAMETRI_ZIP", in full mode only.
 */
using System;
using System.Linq;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.UI;
namespace TelerikWinFormGriglie
{
    public partial class frm_ParametriZip : VELTADEX_RadForm
    {
        /// <summary>
        /// Holds the form width and height per login; read in Load and written in FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        private string pathLog = "";
        private string pathApp = "";
        private string NomeCompletoFileZip = "";
        private string NomeCompletoFileLog = "";
        private string CartellaDiBaseFileDaZippare = "";
        /// <summary>
        /// Documents supplied by the caller; set to null in folder-only mode, which is how Load
        /// knows to skip the category list.
        /// </summary>
        private System.Collections.Generic.List<Lanveren.BusinessObject.Utilities.Utility.Documento> listaDoc = new System.Collections.Generic.List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
        /// <summary>
        /// Category ids, each followed by ";", for example "4;7;". It is empty until Load fills it
        /// from listaDoc, and the filter dialog can later replace it.
        /// </summary>
        private string ElencoCategorie = "";
        /// <summary>
        /// Set to true only by initParamZip. It makes Elabora return the path without compressing,
        /// gives the form a fixed small size and skips saving the size.
        /// </summary>
        private bool bSoloSelezioneCartella = false;
        private bool MotivazioneObbligatoria = false;
        /// <summary>
        /// Outputs for the caller, written by Elabora in folder-only mode. They stay empty if the
        /// user closes with Chiudi.
        /// </summary>
        public string PathFileZip = "";
        public string Motivazione = "";
        /// <summary>
        /// Full-mode constructor. Any exception during setup is reported through GestException
        /// instead of being thrown, so the caller still gets a form, possibly only partly set up.
        /// </summary>
        public frm_ParametriZip(string _pathLog, string _pathApp, string _NomeCompletoFileZip, string _NomeCompletoFileLog, string _CartellaDiBaseFileDaZippare, System.Collections.Generic.List<Lanveren.BusinessObject.Utilities.Utility.Documento> _listaDoc)
        {
            try
            {
                // InitializeComponent must run first, because InitializeDesignComponent sets texts
                // on the controls it creates.
                InitializeComponent();
                InitializeDesignComponent();

                this.pathLog = _pathLog;
                this.pathApp = _pathApp;
                this.listaDoc = _listaDoc;
                this.NomeCompletoFileZip = _NomeCompletoFileZip;
                this.NomeCompletoFileLog = _NomeCompletoFileLog;
                this.CartellaDiBaseFileDaZippare = _CartellaDiBaseFileDaZippare;
                // The name box shows only the file-name part of the given path; the folder is
                // taken from edCartellaDestinazione instead.
                txtNomeFile.Text = Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(this.NomeCompletoFileZip);
                // The destination starts from pathApp, replacing whatever
                // InitializeDesignComponent put in the editor.
                this.edCartellaDestinazione.Value = pathApp.Replace("\\", @"\");
                this.edCartellaDestinazione.Value = pathApp;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }
        /// <summary>
        /// Folder-only constructor; the flag makes a non-blank motivation required before the form
        /// closes.
        /// </summary>
        public frm_ParametriZip(string _NomeCompletoFileZip, bool _MotivazioneObbligatoria)
        {
            initParamZip(_NomeCompletoFileZip, _MotivazioneObbligatoria);
        }
        public frm_ParametriZip(string _NomeCompletoFileZip)
        {
            initParamZip(_NomeCompletoFileZip, false);
        }
        /// <summary>
        /// Setup shared by the folder-only constructors. It clears the paths, nulls listaDoc, hides
        /// the password, comment, category and option groups, and shows the motivation field.
        /// pathApp is set to "" before it is copied into the editor, so the destination starts
        /// empty.
        /// </summary>
        private void initParamZip(string _NomeCompletoFileZip, bool _MotivazioneObbligatoria)
        {
            InitializeComponent();
            InitializeDesignComponent();
            bSoloSelezioneCartella = true;
            this.pathLog = "";
            this.pathApp = "";
            this.listaDoc = null;
            this.NomeCompletoFileZip = _NomeCompletoFileZip;
            this.NomeCompletoFileLog = "";
            this.CartellaDiBaseFileDaZippare = "";
            txtNomeFile.Text = Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(this.NomeCompletoFileZip);
            this.edCartellaDestinazione.Value = pathApp.Replace("\\", @"\");
            this.edCartellaDestinazione.Value = pathApp;
            grdPassword.Visible = false;
            grdCommento.Visible = false;
            grdCategorieSele.Visible = false;
            grdOpzioni.Visible = false;
            txtMotivazione.Visible = true;
            lblMotivazione.Visible = true;
            MotivazioneObbligatoria = _MotivazioneObbligatoria;
        }

        /// <summary>
        /// Replaces the designer captions with localized texts fetched by key through GetMsg, then
        /// lets the user type in the folder editor. Errors are reported, and the cursor is reset in
        /// finally.
        /// </summary>
        private void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                Text = base.GetMsg("990E5F5D-32EE-47EC-9C49-5A45A3769370");

                chkAllegaEmail.Text = base.GetMsg("2BD9A9D7-C386-4096-8F6F-E870F200B50C");
                chkApriCartella.Text = base.GetMsg("E1EDE92F-283D-4D52-A582-0462162D1278");
                chkCommento.Text = base.GetMsg("7FDBFC09-48AB-48DA-9287-A738A0785EFF");
                chkConservaSeparazioneCategorie.Text = base.GetMsg("773ECF2E-216D-483A-8D46-E06237CF46AF");
                chkFirmato.Text = base.GetMsg("97039C01-4BFC-428F-B22E-379A29E672F7");
                chkPassword.Text = base.GetMsg("5F310B8D-DB0F-45A8-A61E-067D5833894D");
                grdCategorieSele.Text = base.GetMsg("9B2BD6F1-A616-4EC3-9525-E923AFDAEFCA");
                grdCommento.Text = base.GetMsg("A64B70B7-F664-4D24-AD05-7B9DCDA96F70");
                grdOpzioni.Text = base.GetMsg("D8F49C96-F650-4B94-8C86-529ACFE2613E");
                grdPassword.Text = base.GetMsg("CEA8FCC9-391C-4F39-A1C8-AAF759EF182E");
                lblMotivazione.Text = base.GetMsg("9EC0E1D8-446E-4EAF-9CC8-E4B47652A9E0");
                radLabel1.Text = base.GetMsg("51CCD792-6F50-4FE5-B277-FB95192D00B2");
                radLabel3.Text = base.GetMsg("C6D71ED9-554D-48E5-BB8B-D1A5BD1F297A");


                edCartellaDestinazione.DialogType = BrowseEditorDialogType.FolderBrowserDialog;
                edCartellaDestinazione.ReadOnly = false;
                // Restores the editor under the form Name as key. The constructors assign Value
                // afterwards, so their value is the one shown.
                this.edCartellaDestinazione.RipristinaUltimoValore(this.Name);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }

            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }
        /// <summary>
        /// The checks run in order: folder not blank, folder exists, file name not blank. Each
        /// failure reports a message and returns with the form still open.
        /// </summary>
        private void Elabora()
        {
            try
            {
                string MessErr = "";
                string FolderDestinazione = this.edCartellaDestinazione.Value;

                if (FolderDestinazione == null || FolderDestinazione?.Trim() == "")
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.CartellaDestinazioneMancante, Utility.enumErrorType.ERRORE);
                    return;
                }

                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(FolderDestinazione))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.CartellaInesistente, Utility.enumErrorType.ERRORE, FolderDestinazione);
                    return;
                }

                if (txtNomeFile.Text.Trim() == "")
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.NomeFileMancante, Utility.enumErrorType.INFORMAZIONE);
                    return;
                }

                // Example: folder "C:\Out" and name "pacchetto" give "C:\Out\pacchetto". When
                // TrovaEstensione finds no extension, ".zip" is added, giving
                // "C:\Out\pacchetto.zip".
                string NomeFileZip = FolderDestinazione + @"\" + txtNomeFile.Text;

                string estensione = "";
                //aggiungo l'estensione se mancante
                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.TrovaEstensione(NomeFileZip, out estensione))
                {
                    NomeFileZip = NomeFileZip + ".zip";
                }
                // The path and motivation are stored before the required-motivation check. If that
                // check fails, PathFileZip is already set but the form stays open.
                if (this.bSoloSelezioneCartella)
                {
                    this.PathFileZip = NomeFileZip;
                    Motivazione = txtMotivazione.Text;
                    if (MotivazioneObbligatoria && string.IsNullOrEmpty(Motivazione.Trim()))
                    {
                        Utility.ClsException.GestException("Inserire la motivazione", Utility.enumErrorType.ATTENZIONE, "Elabora");
                        return;
                    }
                    this.Close();
                    return;
                }

                // The signed-file option counts only when the checkbox is both visible and
                // checked; Load makes it visible.
                bool bIncludiFileFirmato = false;
                if (chkFirmato.Visible && chkFirmato.Checked)
                {
                    bIncludiFileFirmato = true;
                }

                //loop in documenti per filtro categorie in base all'utente
                System.Collections.Generic.List<Lanveren.BusinessObject.Utilities.Utility.Documento> elencoDoc = new System.Collections.Generic.List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                // listaDoc is non-null here because only the full constructor reaches this point.
                // If the dialog left no categories selected, an empty list goes to
                // ComprimiCartella.
                foreach (Lanveren.BusinessObject.Utilities.Utility.Documento doc in this.listaDoc)
                {
                    // A document is kept when its category id followed by ";" is a whole entry of
                    // ElencoCategorie. With "4;7;" a document of category 7 is kept. An empty
                    // ElencoCategorie keeps nothing.
                    if ((";" + this.ElencoCategorie).Contains(";" + doc.idCategoria + ";"))
                        elencoDoc.Add(doc);
                }
                string pathCartellaTemp = "";
                // Passes the filtered documents, the separation, password, comment and signed-file
                // settings, and the target path. The call returns success and gives back a
                // temporary folder path and a message. The password and comment texts are passed
                // even when their checkboxes are off.
                if (Lanveren.BusinessObject.GestoreFramework.ClsZip.ComprimiCartella(elencoDoc, NomeFileZip, chkConservaSeparazioneCategorie.Checked, chkPassword.Checked, txtPassword.Text, chkCommento.Checked, txtCommento.Text, bIncludiFileFirmato, out pathCartellaTemp, out MessErr))
                {

                    // A non-empty message from a successful compression is shown as a warning
                    // before the completion notice.
                    if (!string.IsNullOrEmpty(MessErr))
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(MessErr, Utility.enumErrorType.ATTENZIONE, "Elabora");
                    }
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.ElaborazioneZipCompletata, Utility.enumErrorType.ATTENZIONE);
                    // Through Outlook COM interop this creates a mail item, attaches the .zip by
                    // value and calls Display(false), which shows the mail without blocking so the
                    // user sends it. Any failure is reported as information, and the rest of the
                    // steps still run.
                    if (chkAllegaEmail.Checked)
                    {
                        try
                        {
                            //invio mail---------------------------------------------------------------------------------------
                            Microsoft.Office.Interop.Outlook.Application oApp = new Microsoft.Office.Interop.Outlook.Application();
                            Microsoft.Office.Interop.Outlook._MailItem oMail = (Microsoft.Office.Interop.Outlook._MailItem)oApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem);
                            oMail.Attachments.Add(NomeFileZip, Microsoft.Office.Interop.Outlook.OlAttachmentType.olByValue, System.Reflection.Missing.Value, System.Reflection.Missing.Value);
                            oMail.Display(false);
                        }
                        catch
                        {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.ErroreInvioEmail, Utility.enumErrorType.INFORMAZIONE);
                        }
                    }
                    // The temporary folder returned by ComprimiCartella is deleted only if it
                    // still exists.
                    if (System.IO.Directory.Exists(pathCartellaTemp))
                    {
                        Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.DeleteDirectory(pathCartellaTemp);
                    }
                    if (chkApriCartella.Checked)
                    {
                        // Passes the .zip file path to Process.Start, so the shell opens it with
                        // whatever program is associated with .zip files.
                        System.Diagnostics.Process.Start(NomeFileZip);
                    }
                    this.Close();
                }
                else
                {
                    // On failure the form stays open, and the message from ComprimiCartella is
                    // passed as detail.
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.ErroreCompressioneZip, Utility.enumErrorType.ERRORE, MessErr);
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Elabora");
            }
        }

        /// <summary>
        /// Builds ElencoCategorie from the distinct category ids: documents with categories 4, 7, 4
        /// give "4;7;", which is then shown in the list. Folder-only mode sets a fixed 700×189 size
        /// and returns before any saved size is restored.
        /// </summary>
        private void frm_ParametriZip_Load(object sender, EventArgs e)
        {
            try
            {
                chkFirmato.Visible = false;
                chkFirmato.Visible = true;
                if (listaDoc != null)
                {
                    //prendo le categorie presenti nell'elenco dei file
                    System.Collections.Generic.IEnumerable<string> idCategorie = listaDoc.Select(x => x.idCategoria.ToString()).Distinct();
                    ElencoCategorie = "";
                    foreach (string s in idCategorie)
                    {
                        ElencoCategorie += s + ";";
                    }
                    LoadCategorieSelezionate(ElencoCategorie);
                }
                if (this.bSoloSelezioneCartella)
                {
                    this.Width = 700;
                    this.Height = 189;
                    this.CenterToScreen();
                    return;
                }

                //recupero posizione e dimensione form.
                int X, Y;
                // GetRecent returns false when nothing is saved, and the designer size is kept in
                // that case.
                if (this.rec.GetRecent(ClsFramework.Login, "FORM_PARAMETRI_ZIP", out X, out Y))
                {
                    this.Width = X;
                    this.Height = Y;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frm_ParametriZip_Load");
            }
        }

        /// <summary>
        /// Saves the size only in full mode, matching Load, which restores it only in that mode.
        /// </summary>
        private void frm_ParametriZip_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            try
            {
                if (!this.bSoloSelezioneCartella)
                {
                    this.rec.SetRecent(ClsFramework.Login, "FORM_PARAMETRI_ZIP", this.Width, this.Height);
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "frm_ParametriZip_FormClosed");
            }
        }

        /// <summary>
        /// Splitting "4;7;" on ';' gives "4", "7" and a trailing "" element, and all three are
        /// passed to GetCategorieTestataInLista. When it returns null, the list view keeps its
        /// previous content.
        /// </summary>
        private void LoadCategorieSelezionate(string ElencoCategorie)
        {
            Lanveren.BusinessObject.GestoreFramework.TestaCategoria_Collection coll = Lanveren.BusinessObject.GestoreFramework.TestaCategoria.GetCategorieTestataInLista(ElencoCategorie.Split(';').ToArray());
            if (coll != null)
            {
                this.lvCategorie.DataSource = coll;
                this.lvCategorie.DisplayMember = "Descrizione";
                this.lvCategorie.ValueMember = "Codice";
                this.lvCategorie.HorizontalScrollState =
                    this.lvCategorie.HorizontalScrollState;
            }

        }
        /// <summary>
        /// The designer creates the password box read-only, so this checkbox is the only way to
        /// unlock it. The comment box works the same way.
        /// </summary>
        private void chkPassword_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            txtPassword.ReadOnly = !chkPassword.Checked;
        }

        private void chkCommento_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            txtCommento.ReadOnly = !chkCommento.Checked;
        }

        /// <summary>
        /// Validate commits pending edits in the focused control before Elabora reads the values.
        /// </summary>
        private void btnElabora_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

            try
            {
                this.Validate();
                Elabora();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnElabora_Click");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// Rebuilds the full set of available categories from listaDoc as oldElenco and passes it,
        /// with the current selection, to the filter dialog. The dialog's sElencoCategorie then
        /// replaces the selection however the dialog was closed. The button sits in a group that
        /// folder-only mode hides.
        /// </summary>
        private void btnCategorie_Click(object sender, EventArgs e)
        {
            System.Collections.Generic.IEnumerable<string> idCategorie = listaDoc.Select(x => x.idCategoria.ToString()).Distinct();
            string oldElenco = "";
            foreach (string s in idCategorie)
            {
                oldElenco += s + ";";
            }
            frmFiltroCategorieExport frmCategorie = new frmFiltroCategorieExport(this.ElencoCategorie, oldElenco);
            frmCategorie.ShowDialog();
            this.ElencoCategorie = frmCategorie.sElencoCategorie;
            LoadCategorieSelezionate(this.ElencoCategorie);
            frmCategorie.Dispose();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Clicking the folder editor runs ControllaPercorso to check the current path.
        /// </summary>
        private void edCartellaDestinazione_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

            try
            {
                ControllaPercorso();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "edCartellaDestinazione_Click");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// An empty path or an existing folder is passed through ImpostaCartella, and its result is
        /// put back in the editor. A path to a missing folder is reported, and focus returns to the
        /// editor text box so the user can correct it.
        /// </summary>
        private void ControllaPercorso()
        {
            try
            {
                string local_BaseDataSorgente = this.edCartellaDestinazione.Value?.ToString().Trim();

                if (string.IsNullOrEmpty(local_BaseDataSorgente))
                {
                    this.edCartellaDestinazione.Value = Utility.ClsFunzioni.ImpostaCartella(local_BaseDataSorgente);
                }
                else if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(local_BaseDataSorgente))
                {
                    this.edCartellaDestinazione.Value = Utility.ClsFunzioni.ImpostaCartella(local_BaseDataSorgente);
                }
                else
                {
                    Utility.ClsException.GestException(Utility.enumErrore.CartellaInesistente, Utility.enumErrorType.INFORMAZIONE, local_BaseDataSorgente);
                    this.edCartellaDestinazione.BrowseElement.TextBoxItem.HostedControl.Select();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ControllaPercorso");
                this.edCartellaDestinazione.BrowseElement.TextBoxItem.HostedControl.Select();
            }
        }
    }
}

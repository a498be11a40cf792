/*
 * A dialog for editing one ClsNso_Cartelle object: a description and four folder paths (input,
 * output, rejected, log). The constructor builds the controls, replaces their texts with messages
 * from GetMsg and stores the object. Load binds the controls to that object's properties. Save
 * pushes pending edits, checks the object with Valida, then calls Update or Insert and closes only
 * when no error text comes back. Clicking any of the four folder editors runs ControllaPercorso,
 * and every failure is reported through ClsException.GestException rather than thrown to the
 * caller.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;

namespace TelerikWinFormGriglie
{
    public partial class frmConfiguraNsoCartelle : VELTADEX_RadForm
    {
        #region Dichiarazioni

        /// <summary>
        /// The caller's object, edited in place through data binding; the Load bindings and the
        /// Save handler both read it, so it has to be set before the form is shown.
        /// </summary>
        private ClsNso_Cartelle _Nso_Cartelle;
        public ClsRecent rec = new ClsRecent();
        
        #endregion

        #region Metodi

        #region Inizializzazione

        public frmConfiguraNsoCartelle(ClsNso_Cartelle nsoCartelle)
        {
            InitializeComponent();
            // Runs after InitializeComponent because it writes to controls that
            // InitializeComponent creates; its label texts replace the ones set at design time.
            InitializeDesignComponent();
            _Nso_Cartelle = nsoCartelle;
        }
        public void InitializeDesignComponent()
        {
            // Any exception is logged under this method's name and the cursor is reset in finally,
            // so a failed message lookup never stops the form from being built.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Inizializzo Form
                this.Text = GetMsg("58234243-721E-4FC8-90BC-805F08595683");

                // Inizializzazione testi
                lblDescrizioneCartelle.Text = GetMsg("F41420BC-ED2D-4954-9E51-7ADF85B4A431");
                lblPathCartella_In.Text = GetMsg("26AF577C-31BD-43F9-9A74-8A7C10FCBC18");
                lblPathCartella_Out.Text = GetMsg("D96DD5CC-8CAF-4948-994C-21DC189E7A6C");
                lblPathCartella_Out_Err.Text = GetMsg("6293B26E-96E2-4307-8A4C-32A324342DFA");
                lblPathCartella_Log.Text = GetMsg("4C38EC65-38C4-44DE-BB18-AE03FBC24ED9");

                // Inizializzazione edit
                edCartellaInput.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.FolderBrowserDialog;
                // These DialogType and ReadOnly values are the same ones the designer already
                // sets, so this block changes nothing unless the designer settings are edited.
                edCartellaInput.ReadOnly = false;
                edCartellaOut.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.FolderBrowserDialog;
                edCartellaOut.ReadOnly = false;
                edCartellaOutErr.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.FolderBrowserDialog;
                edCartellaOutErr.ReadOnly = false;
                edCartellaLog.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.FolderBrowserDialog;
                edCartellaLog.ReadOnly = false;
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Wired to the form's Load event, so the bindings are created when the form is first
        /// shown, after the constructor has stored _Nso_Cartelle.
        /// </summary>
        private void frmConfiguraNsoPec_Load(object sender, EventArgs e)
        {
            try
            {
                // Inserimento testo...
                LoadTextCombo();
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmConfiguraNsoPec_Load");
            }
        }

        /// <summary>
        /// Collegamento dei dati ai controlli
        /// </summary>
        private void LoadTextCombo()
        {
            // Each call adds new bindings, and WinForms throws when a second binding targets an
            // already bound property, so this must run only once per form. The description uses
            // the default update mode, which writes to the object only when the control validates.
            // The path editors use OnPropertyChanged, which writes as soon as their Value changes.
            try
            {
                // Inserimento dati
                txtDescrizioneCartelle.DataBindings.Add(new Binding("Text", _Nso_Cartelle, "DescrizionePathCartella"));
                edCartellaInput.DataBindings.Add(new Binding("Value", _Nso_Cartelle, "PathCartella_In", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
                edCartellaOut.DataBindings.Add(new Binding("Value", _Nso_Cartelle, "PathCartella_Out", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
                edCartellaOutErr.DataBindings.Add(new Binding("Value", _Nso_Cartelle, "PathCartella_Out_Err", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
                edCartellaLog.DataBindings.Add(new Binding("Value", _Nso_Cartelle, "PathCartella_Log", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadTextCombo");
            }
        }
        #endregion

        #region Bottoni ed eventi

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Validate commits the description box's pending text to _Nso_Cartelle, since its
                // binding does not update on each change; without it Valida and the save could
                // read the old description.
                this.Validate();
                // errore is filled by Valida and then by Update or Insert. A record with
                // IdNsoCartella greater than 0 is updated, otherwise inserted. Any result other
                // than string.Empty, including null, is reported as an error and keeps the form
                // open.
                string errore;
                // validazione
                if (!_Nso_Cartelle.Valida(out errore))
                {
                    ClsException.GestException(errore, enumErrorType.ERRORE, "btnSalva_Click");
                    // Returning here leaves the form open with the user's edits still in place so
                    // they can be corrected.
                    return;
                }
                // salvataggio
                if (_Nso_Cartelle.IdNsoCartella > 0)
                    _Nso_Cartelle.Update(out errore);
                else
                    _Nso_Cartelle.Insert(out errore);

                // controlli e chiusura...
                if (errore != string.Empty)
                    ClsException.GestException(errore, enumErrorType.ERRORE, "btnSalva_Click");
                else
                    this.Close();

            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "btnSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            // Closes without saving, but path changes have already been written into the caller's
            // object by the OnPropertyChanged bindings, so that object may differ from what was
            // saved.
            this.Close();
        }
        #endregion

        /// <summary>
        /// The four editor click handlers are identical except for the method name passed to the
        /// error handler; each delegates to ControllaPercorso.
        /// </summary>
        private void edCartellaInput_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ControllaPercorso(sender);
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "edCartellaInput_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void edCartellaOut_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ControllaPercorso(sender);
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "edCartellaOut_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void edCartellaOutErr_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ControllaPercorso(sender);
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "edCartellaOutErr_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void edCartellaLog_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ControllaPercorso(sender);
            }
            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "edCartellaLog_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        internal void ControllaPercorso(object edInput)
        {
            // The sender is cast with as, so a sender that is not a RadBrowseEditor gives null.
            // The VELTADEX_RadBrowserEditor editors reach this cast through the same handlers as
            // the plain RadBrowseEditor.
            Telerik.WinControls.UI.RadBrowseEditor editTb = edInput as Telerik.WinControls.UI.RadBrowseEditor;
            try
            {
                // The null-conditional gives a null oldPath when the editor has no value, and Trim
                // turns a blank entry into an empty string, for example "  C:\Dati " becomes
                // "C:\Dati".
                string oldPath = editTb.Value?.ToString().Trim();
                if (string.IsNullOrEmpty(oldPath))
                {
                    // With no current path, the empty or null value is passed straight to
                    // ClsFunzioni.ImpostaCartella, and its result becomes the editor value.
                    editTb.Value = ClsFunzioni.ImpostaCartella(oldPath);
                }
                else
                    if (ClsGestoreFiles.EsistenzaCartella(oldPath, false))
                    editTb.Value = ClsFunzioni.ImpostaCartella(oldPath);
                else
                {
                    // When the typed folder does not exist, Value is left unchanged, the
                    // CartellaInesistente error is shown with the path as its argument, and focus
                    // returns to the editor's inner text box so the path can be corrected.
                    ClsException.GestException(enumErrore.CartellaInesistente, enumErrorType.ERRORE, new string[] { oldPath });
                    editTb.BrowseElement.TextBoxItem.HostedControl.Select();
                }
            }
            catch (Exception ex)
            {
                // Any exception from the folder check or from ImpostaCartella is logged and focus
                // is returned to the same text box as in the missing-folder case.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControllaPercorso");
                editTb.BrowseElement.TextBoxItem.HostedControl.Select();
            }
        }
        #endregion
    }
}

/*
 * Lets the operator tick license modules in a checkbox list and mark users in a grid for
 * assignment or removal of those modules, then writes the changes. On load, the user grid and the
 * module list are bound through ClsKEYModuliAttivati, and the window size saved for the current
 * login is restored; it is saved again when the form closes. Each module tick or untick updates
 * ModuliSelezionatiGridModuli, and the grid is rebound with that dictionary as its filter, so the
 * list and the grid share this state. Salva builds the module list each login would end up with,
 * checks it against exclusivity rules, writes only for logins that broke no rule, rebinds the grid
 * and reports the rejected logins.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class Frm_UtenteModuliLicenza : VELTADEX_RadForm
    {

        /// <summary>
        /// Dictionary dei moduli selezionati nella lista moduli e
        /// che dovranno essere selezionati nella grid moduli
        /// normalmente questo dictionary viene svuotato al caricamento
        /// della griglia poichè la selezione applicata nella griglia
        /// dovrebbe resettare la lista dei moduli selezionati che poi
        /// verrano riselezionati successivamente 
        /// "è meglio svuotare il dictionary successo che precedente"
        /// </summary>
        private Dictionary<string, string> ModuliSelezionatiGridModuli = new Dictionary<string, string>();

        // COMPONENTE: FRAMEWORK
        private ClsSecurity         clsSecurity         = new ClsSecurity(null);
        // COMPONENTE: GESTIONE RECENT
        private ClsRecent           clsRecent           = new ClsRecent();

        #region "Form Events"

        /// <summary>
        /// InitializeComponent must run first because InitializeDesignComponent changes controls it
        /// creates. Any exception is passed to ClsException instead of escaping the constructor, so
        /// the form object is still created.
        /// </summary>
        public Frm_UtenteModuliLicenza()
        {
            try
            {
                InitializeComponent();

                // Changes made here override the designer settings, such as the list's
                // MultiSelect, which the designer sets to true and this method sets to false.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Salva resets the cursor in its own finally, and this handler resets it again after Salva
        /// returns or throws.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Salva();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Close raises FormClosed, which stores the current window size before the form goes away.
        /// </summary>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// The user grid is bound first and the module list second. CaricaGridViewModuliLicenza
        /// clears ModuliSelezionatiGridModuli, so module selection always starts empty when the
        /// form opens.
        /// </summary>
        private void Frm_UtenteModuliLicenza_Load(object sender, EventArgs e)
        {
            try
            {
                this.CaricaGridViewUtenti();

                this.CaricaGridViewModuliLicenza();

                // Gestiamo i parametri del recent
                int w;
                int h;
                // The branch runs only when GetRecent returns true for this login and key.
                // Otherwise the designer size of 692 by 367 stays. CenterToScreen runs after the
                // resize so the new size is centered.
                if (clsRecent.GetRecent(ClsFramework.Login, "FORM_UTENTE_MODULI_LICENZA", out w, out h))
                {
                    this.Width  = w;
                    this.Height = h;
                    base.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// The key must match the one read in the Load handler, or the saved size would never be
        /// found.
        /// </summary>
        private void Frm_UtenteModuliLicenza_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Salviamo i parametri del recent
                clsRecent.SetRecent(ClsFramework.Login, "FORM_UTENTE_MODULI_LICENZA", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        #endregion

        #region "Metodi di Inizializzazione Forms"

        /// <summary>
        /// Window and menu texts come from GetMsg by message identifier and replace the Italian
        /// designer texts. The grid and list flags set here apply on top of the designer
        /// configuration.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.radMenuForm.BeginInit();
                this.radMenuForm.EndInit();

                // Titoli
                this.Text = base.GetMsg("4C8B2288-15CB-4635-A29B-FF52CDE4667D");
                // These two texts replace the captions set on the Strumenti submenu items in the
                // designer.
                this.rdmnuStrumentiDeselezionaTuttiModuli.Text = GetMsg("64434C1E-5453-47E4-9B36-6E800AB4C571");
                this.rdmnuStrumentiSelezionaTuttiModuli.Text = GetMsg("459D0473-8325-4670-B195-F2D1606CDCD4");

                // Grid Utenti
                ((System.ComponentModel.ISupportInitialize)(this.grdViewUtenti)).BeginInit();
                // Columns are declared in the designer, so automatic generation is turned off and
                // the data source cannot add columns of its own.
                this.grdViewUtenti.AutoGenerateColumns       = false;
                this.grdViewUtenti.MasterTemplate.AllowDeleteRow    = false;
                this.grdViewUtenti.MasterTemplate.AllowEditRow   = true;
                this.grdViewUtenti.MasterTemplate.AllowAddNewRow = true;
                this.grdViewUtenti.AllowDeleteRow        = false;
                this.grdViewUtenti.AllowEditRow          = true;
                this.grdViewUtenti.AllowAddNewRow        = false;
                // With these three columns read-only, the only editable cells are the isAssegnato
                // and isRimuovi checkboxes, which are the only values Salva reads from the grid
                // besides Login.
                this.grdViewUtenti.Columns["Login"].ReadOnly           = true;
                this.grdViewUtenti.Columns["Opz_Tutti"].ReadOnly       = true;
                // Columns use Fill auto-size mode, so this minimum stops the login column from
                // shrinking below 150 pixels.
                this.grdViewUtenti.Columns["Login"].MinWidth           = 150;
                this.grdViewUtenti.Columns["ModuliAssegnati"].ReadOnly = true;
                // Hidden 
                this.grdViewUtenti.Columns["Opz_Tutti"].IsVisible = false;
                ((System.ComponentModel.ISupportInitialize)(this.grdViewUtenti)).EndInit();

                // Grid dei moduli associati ad utente
                this.lstViewModuli.AllowEdit   = false;
                // Modules are chosen by checkbox, not by selection. Salva and the tick handler
                // both work from the checked state.
                this.lstViewModuli.AllowRemove = false;
                this.lstViewModuli.AllowDrop   = false;
                this.lstViewModuli.MultiSelect = false;
                this.lstViewModuli.ShowCheckBoxes = true;
                this.lstViewModuli.ShowColumnHeaders = true;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// The result of GetElencoLoginAbilitazioniModuli, called without a module filter, becomes
        /// the grid source. The helper is disposed once binding is done. On failure the error is
        /// reported and the grid keeps its previous source.
        /// </summary>
        private void CaricaGridViewUtenti()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                using (var clsKeyModuliAttivati = new ClsKEYModuliAttivati())
                {
                    bool ValuesChange = false;
                    grdViewUtenti.DataSource = clsKeyModuliAttivati.GetElencoLoginAbilitazioniModuli(ValuesChange);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// The dictionary is cleared before the list is rebound, so no module key from earlier
        /// ticks keeps filtering the grid.
        /// </summary>
        private void CaricaGridViewModuliLicenza()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                
                ModuliSelezionatiGridModuli.Clear();
                
                ClsKEYModuliAttivati clsKeyModuliAttivati = new ClsKEYModuliAttivati(this);

                lstViewModuli.Columns.Add("Modulo");
                lstViewModuli.Items.Add(new ListViewDataItem("NomeModulo"));

                // Each item shows Descrizione, but its Value is NomeModulo. That value is the
                // module key stored in ModuliSelezionatiGridModuli and passed to the assign and
                // delete calls in Salva.
                lstViewModuli.DisplayMember = "Descrizione";
                lstViewModuli.ValueMember   = "NomeModulo";
                lstViewModuli.DataSource    = clsKeyModuliAttivati.GetElencoNomeModuli();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region "Metodi di interfaccia"

        /// <summary>
        /// Runs in this order: commit pending edits, check that some row is marked, ask for
        /// confirmation, simulate the per-login module lists, apply the exclusivity rules, write
        /// for logins with no rule error, rebind the grid, then report.
        /// </summary>
        private void Salva()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // A checkbox just clicked may still be in its editor. Committing first makes its
                // value visible in the cell read below.
                this.GridViewEndEdit(grdViewUtenti);

                // At this point the flag means that at least one row is marked. A null cell counts
                // as unticked. For example, three rows with both boxes clear give the warning and
                // nothing is saved.
                bool erroreHappend = false;
                foreach (GridViewRowInfo row in grdViewUtenti.Rows)
                {
                    var isAssegnato = row.Cells["isAssegnato"].Value != null ? (bool)row.Cells["isAssegnato"].Value : false;
                    var isRimuovi   = row.Cells["isRimuovi"].Value != null   ? (bool)row.Cells["isRimuovi"].Value : false;
                    if (isAssegnato || isRimuovi)
                    {
                        erroreHappend = true;
                        break;
                    }
                }

                if(!erroreHappend)
                {
                    ClsException.GestException(enumErrore.WARNING_FORM_UTENTE_MODULI_LICENZA_NESSUN_UTENTE_MODIFICATO, enumErrorType.ERRORE);
                    return;
                }


                // Only Yes continues. Any other answer leaves the method with nothing written.
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.CAMBIO_ASSOCIAZIONE_MODULI_UTENTE_MSG) == DialogResultBF.Yes)
                {
                    string login       = null;
                    bool checkAssegnata = true;
                    bool checkRimozioni = false;
                    bool errorOnAccessSelf = false;

                    ClsKEYModuliAttivati clsKEYModuliAttivatiAssociazioni = new ClsKEYModuliAttivati();

                    // ListaModuliDaElaborare maps each login to the module names it would have
                    // after the change. ListaAssociazioniNonConsentite maps a login to the rule
                    // messages it broke. Both dictionaries are keyed by login.
                    Dictionary<string, List<string>> ListaModuliDaElaborare         = new Dictionary<string, List<string>>();
                    Dictionary<string, List<string>> ListaAssociazioniNonConsentite = new Dictionary<string, List<string>>();

                    List<string> keyValues = new List<string>();

                    // Prepariamo la lista dei moduli attivati agli utenti selezionati
                    foreach (GridViewRowInfo row in grdViewUtenti.Rows)
                    {
                        // Every grid row is seeded with the modules currently active for its
                        // login. A login that appears in two rows makes Dictionary.Add throw, and
                        // the outer catch then ends the save before any write.
                        login = row.Cells["Login"].Value.ToString();
                        ListaModuliDaElaborare.Add(login, clsKEYModuliAttivatiAssociazioni.GetElencoNomeModuliAttivatiByLogin(login));
                    }

                    // Adesso andiamo ad inserire nella lista la selezione corrente degli utenti e moduli prelevata dalle due grid
                    foreach (ListViewDataItem moduloSelezionato in lstViewModuli.CheckedItems)
                    {
                        // The flag is reset for each checked module. It is set when removing that
                        // module would hit the operator's own login.
                        errorOnAccessSelf = false;

                        //controlliamo ogni riga che ha toccato l'utente per l'assegnamento moduli
                        foreach (GridViewRowInfo row in grdViewUtenti.Rows)
                        {
                            login = row.Cells["Login"].Value.ToString();
                            // Convert.ToBoolean returns false for a null cell, so an untouched
                            // checkbox counts as unticked.
                            checkAssegnata = Convert.ToBoolean(row.Cells["isAssegnato"].Value);
                            checkRimozioni = Convert.ToBoolean(row.Cells["isRimuovi"].Value);

                            // Assignment adds the module only if it is not already listed. For
                            // example, a login with [A] and a ticked module B becomes [A, B], and
                            // a second pass leaves it unchanged.
                            if (checkAssegnata)
                            {
                                if (ListaModuliDaElaborare.ContainsKey(login))
                                {
                                    keyValues = ListaModuliDaElaborare[login];
                                    if (keyValues.Find(x => x == moduloSelezionato.Value.ToString()) == null)
                                        keyValues.Add(moduloSelezionato.Value.ToString());
                                }
                                else
                                {
                                    ListaModuliDaElaborare.Add(login, new List<string>() { moduloSelezionato.Value.ToString() });
                                }
                            }

                            // Removal runs after assignment on the same row, so a row with both
                            // boxes ticked ends without the module. The exception is the
                            // operator's own login, which is compared case-insensitively and keeps
                            // the module while the self-removal flag is set.
                            if (checkRimozioni)
                            {
                                if (ListaModuliDaElaborare.ContainsKey(login))
                                {
                                    keyValues = ListaModuliDaElaborare[login];

                                    //se esiste il modulo eliminiamolo in ListaModuliDaElaborare
                                    if (keyValues.Find(x => x == moduloSelezionato.Value.ToString()) != null)
                                    {
                                        if (login.ToLower() != ClsFramework.Login.ToLower())
                                        {
                                            keyValues.Remove(moduloSelezionato.Value.ToString());
                                        }
                                        else
                                            errorOnAccessSelf = true;
                                    }
                                }
                            }
                        }
                    }

                    // Prende la lista preparata prima e controlla la sua integrità visto che abbiamo aggiunto e rimosso:
                    // potrebbero essere rimaste delle inconsistenze tra i vari moduli

                    // 1) Predicted Coding e WorkList sono esclusivi, uno dei due puoi essere presente
                    // 2) Con WorkList sono consentite solo le Configurazioni
                    // 3) Archivi studio e Piano conservazione sono esclusivi con i moduli 4) Archivi Nota Conservativa
                    foreach (string p_login in ListaModuliDaElaborare.Keys)
                    {
                        // Each module name is mapped to its id through clsSecurity to set these
                        // flags. A login whose simulated list is empty skips every rule below.
                        bool isPC = false;
                        bool isWL = false;
                        bool isArchStudio = false;
                        bool isProtocollo = false;

                        if (ListaModuliDaElaborare[p_login].Count > 0)
                        {
                            foreach (string chiaveModuli in ListaModuliDaElaborare[p_login])
                            {
                                // 1
                                if (clsSecurity.GetIdFromNomeModulo(chiaveModuli) == ClsStrutture.enumModuli.Worklist)
                                    isWL = true;

                                if (clsSecurity.GetIdFromNomeModulo(chiaveModuli) == ClsStrutture.enumModuli.PredicatedCoding)
                                    isPC = true;

                                // 3
                                if (clsSecurity.GetIdFromNomeModulo(chiaveModuli) == ClsStrutture.enumModuli.Archivi_Studio_Risonanza)
                                    isArchStudio = true;

                                if (clsSecurity.GetIdFromNomeModulo(chiaveModuli) == ClsStrutture.enumModuli.Archivi_Conservazione_Piano_Conservazione)
                                    isProtocollo = true;
                            }

                            // The flag is true when either of the two archive modules is present.
                            // If none of the Worklist, Predicted Coding or archive flags is set,
                            // the first rule records an error listing those four module names. For
                            // example, a login holding only Configurazioni is rejected.
                            bool ArchStudioAndProtocollo = isArchStudio || isProtocollo;

                            // 1
                            if (!(isPC || isWL || ArchStudioAndProtocollo))
                                AddErroreToDictonary(ref ListaAssociazioniNonConsentite, p_login, clsErrori.GetErrorDescription(enumErrore.WARNING_FORM_UTENTE_MODULEI_LICENZA_MODULI_ESCLUSIVI_FATALE, new string[] { clsSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Worklist), clsSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.PredicatedCoding), clsSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Archivi_Studio_Risonanza), clsSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Archivi_Conservazione_Piano_Conservazione) }));

                            // Worklist and Predicted Coding together give a single error for the
                            // login.
                            if (isWL && isPC)
                                AddErroreToDictonary(ref ListaAssociazioniNonConsentite, p_login, clsErrori.GetErrorDescription(enumErrore.WARNING_FORM_WORKLIST_PREDICTEDCODING_ESCLUSIVI, new string[] { clsSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.PredicatedCoding), clsSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Worklist) }));



                            // 4
                            if (ArchStudioAndProtocollo)
                            {
                                // With Archivi_Studio_Risonanza, each ArchiviNC_PianoConservazione
                                // or ArchiviNC_Archiviazione module adds a message. With the
                                // conservation plan module, each ArchiviNC_Archiviazione module
                                // adds one. A login with both archive flags and
                                // ArchiviNC_Archiviazione therefore gets two identical messages.
                                foreach (string chiaveModuli in ListaModuliDaElaborare[p_login])
                                {
                                    if (isArchStudio)
                                    {
                                        if (clsSecurity.GetIdFromNomeModulo(chiaveModuli) == ClsStrutture.enumModuli.ArchiviNC_PianoConservazione ||
                                            clsSecurity.GetIdFromNomeModulo(chiaveModuli) == ClsStrutture.enumModuli.ArchiviNC_Archiviazione)
                                                AddErroreToDictonary(ref ListaAssociazioniNonConsentite, p_login, clsErrori.GetErrorDescription(enumErrore.WARNING_FORM_UTENTE_MODULI_LICENZA_NOTA_CONSERVATIVA_ESCLUSIVI, new string[] { /*nessuno perchè è la formattazione della frase è fissa*/ }));
                                    }

                                    if (isProtocollo)
                                    {
                                        if (clsSecurity.GetIdFromNomeModulo(chiaveModuli) == ClsStrutture.enumModuli.ArchiviNC_Archiviazione)
                                            AddErroreToDictonary(ref ListaAssociazioniNonConsentite, p_login, clsErrori.GetErrorDescription(enumErrore.WARNING_FORM_UTENTE_MODULI_LICENZA_NOTA_CONSERVATIVA_ESCLUSIVI, new string[] { /*nessuno perchè è la formattazione della frase è fissa*/ }));
                                    }
                                }
                            }

                            // 2
                            if (isPC || isWL || ArchStudioAndProtocollo)
                            {
                                // This block is reached whenever the first rule passed, but it
                                // only acts for Worklist. Any module other than Configurazioni or
                                // Worklist adds a message naming it. For example, [Worklist,
                                // Configurazioni, X] gives one message for X.
                                foreach (string chiaveModuli in ListaModuliDaElaborare[p_login])
                                {
                                    if (isWL)
                                    {
                                        if (clsSecurity.GetIdFromNomeModulo(chiaveModuli) != ClsStrutture.enumModuli.Configurazioni &&
                                            clsSecurity.GetIdFromNomeModulo(chiaveModuli) != ClsStrutture.enumModuli.Worklist)
                                            AddErroreToDictonary(ref ListaAssociazioniNonConsentite, p_login, clsErrori.GetErrorDescription(enumErrore.WARNING_FORM_UTENTE_MODULI_LICENZA_PROTOCOLLO_OBBLIGATORIO, new string[] { chiaveModuli }));
                                    }
                                }
                            }
                        }
                    }

                    // Una volta preparata anche la lista dei moduli da associare andiamo a gestire il vero Merge delle associazioni
                    clsKEYModuliAttivatiAssociazioni = new ClsKEYModuliAttivati();
                    // The flag is reused. From here it is set when any assign or delete call
                    // returns a value greater than zero, and it decides whether the final success
                    // message is shown.
                    erroreHappend = false;
                    // If no module is checked, nothing is written, the grid is not rebound and no
                    // message appears, even though the operator confirmed.
                    if (lstViewModuli.CheckedItems.Count > 0)
                    {
                        foreach (ListViewDataItem moduloSelezionato in lstViewModuli.CheckedItems)
                        {
                            //controlliamo ogni riga che ha toccato l'utente per l'assegnamento moduli
                            foreach (GridViewRowInfo row in grdViewUtenti.Rows)
                            {
                                login = row.Cells["Login"].Value.ToString();
                                checkAssegnata = Convert.ToBoolean(row.Cells["isAssegnato"].Value);
                                checkRimozioni = Convert.ToBoolean(row.Cells["isRimuovi"].Value);

                                // Rules are applied per login. A login with any message is skipped
                                // for every module, while the other marked logins are still
                                // written.
                                if (ListaAssociazioniNonConsentite.ContainsKey(login))
                                    continue;


                                if (checkAssegnata)
                                {
                                    // One call is made per pair of checked module and assigned
                                    // row. For example, 2 modules and 3 ticked rows give 6 calls.
                                    if (clsKEYModuliAttivatiAssociazioni.AbilitaModuloSuUtenteSpecifico(login, moduloSelezionato.Value.ToString()) > 0)
                                        erroreHappend = true;
                                }

                                //rimozioni
                                if (checkRimozioni)
                                {
                                    // The operator's own login is never passed to
                                    // DeleteModuliAttivati. Instead, when the self-removal flag is
                                    // set, a warning naming the module is raised for that row.
                                    if (login.ToLower() != ClsFramework.Login.ToLower())
                                    {
                                        if(clsKEYModuliAttivatiAssociazioni.DeleteModuliAttivati(1, login, moduloSelezionato.Value.ToString()) > 0)
                                            erroreHappend = true;
                                    }
                                    else
                                    {
                                        if(errorOnAccessSelf)
                                            ClsException.GestException(enumErrore.WARNING_FORM_UTENTE_MODULI_LICENZA_NESSUNA_RIMOZIONE_UTENTE, enumErrorType.ERRORE, moduloSelezionato.Value.ToString());
                                    }
                                }
                            }
                        }

                        bool ValuesChange = false;
                        // The grid is rebound with the same module filter used after a tick, so it
                        // shows the state after the writes for the checked modules.
                        grdViewUtenti.DataSource = clsKEYModuliAttivatiAssociazioni.GetElencoLoginAbilitazioniModuli(ModuliSelezionatiGridModuli, ValuesChange);

                        // Inserisci la lista degli utenti nel messaggio
                        string errori = null;
                        // Builds the report: each login in upper case on its own line, followed by
                        // its messages, each already ending in a newline, with a blank line
                        // between logins. For example, ab with m1 and cd with m2 give "AB", "m1",
                        // a blank line, "CD", "m2".
                        foreach (string key in ListaAssociazioniNonConsentite.Keys)
                        {
                            string loginUpper = key.ToUpper();
                            if (errori == null)
                                errori += loginUpper + Environment.NewLine;
                            else
                                errori += Environment.NewLine + loginUpper + Environment.NewLine;

                            ListaAssociazioniNonConsentite[key].ForEach(x => errori += x);
                        }


                        // The report is passed on even when no login broke a rule, and in that
                        // case errori is still null.
                        ClsException.GestException(errori, enumErrorType.ERRORE, "Salva");

                        if(erroreHappend)
                            ClsException.GestException(enumErrore.WARNING_FORM_UTENTE_MODULI_LICENZA_SUCCESS, enumErrorType.ERRORE);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Wired to the module list. Checking a module adds its key to the filter dictionary and
        /// unchecking removes it. Dictionary.Add throws if the key is already present, and that
        /// exception is reported without rebinding. Removing a missing key does nothing. Any other
        /// check state changes nothing but still rebinds.
        /// </summary>
        private void lstViewUtenti_ItemCheckedChanged(object sender, ListViewItemEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (e.Item != null && e.Item.CheckState == Telerik.WinControls.Enumerations.ToggleState.On)
                    ModuliSelezionatiGridModuli.Add(Convert.ToString(e.Item.Value), Convert.ToString(null));
                else if (e.Item != null && e.Item.CheckState == Telerik.WinControls.Enumerations.ToggleState.Off)
                    ModuliSelezionatiGridModuli.Remove(Convert.ToString(e.Item.Value));

                // The grid is rebound after every change to the dictionary, so it always reflects
                // the current set of checked modules.
                using (ClsKEYModuliAttivati clsKeyModuliAttivati = new ClsKEYModuliAttivati(this))
                {
                    bool ValuesChange = false;
                    grdViewUtenti.DataSource = clsKeyModuliAttivati.GetElencoLoginAbilitazioniModuli(ModuliSelezionatiGridModuli, ValuesChange);
                }
            }

            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Text editors are left alone. Only a checkbox editor is closed early, so its value
        /// reaches the cell while the focus stays on it.
        /// </summary>
        private void grdViewUtenti_ValueChanged(object sender, EventArgs e)
        {
            // A ticked or unticked assignment is committed at once, so the row is formatted again.
            if (grdViewUtenti.ActiveEditor is RadCheckBoxEditor)
                grdViewUtenti.EndEdit();
        }

        /// <summary>
        /// Runs for every row element that is formatted. Only rows with isAssegnato ticked are
        /// changed, and rows without that tick are left as they are.
        /// </summary>
        private void grdViewUtenti_RowFormatting(object sender, RowFormattingEventArgs e)
        {
            var isModuliAssegnati = e.RowElement.RowInfo.Cells["ModuliAssegnati"].Value.ToString() == "" ? false : true;
            var isChecked = e.RowElement.RowInfo.Cells["isAssegnato"].Value != null ? (bool)e.RowElement.RowInfo.Cells["isAssegnato"].Value : false;
            var isOpzTutti = e.RowElement.RowInfo.Cells["Opz_Tutti"].Value != null ? (bool)e.RowElement.RowInfo.Cells["Opz_Tutti"].Value : false;

            if (isChecked)
            {
                // Without Opz_Tutti, Login and ModuliAssegnati turn bold. If the row already lists
                // assigned modules and the isAssegnato cell has no Tag, the tick is cleared. For
                // example, a ticked row showing "X" with a null Tag ends bold but unticked.
                if (isChecked && !isOpzTutti)
                {
                    e.RowElement.RowInfo.Cells["Login"].Style.Font = new System.Drawing.Font("Segoe UI", 9.0F, System.Drawing.FontStyle.Bold);
                    e.RowElement.RowInfo.Cells["ModuliAssegnati"].Style.Font = new System.Drawing.Font("Segoe UI", 9.0F, System.Drawing.FontStyle.Bold);

                    if (isModuliAssegnati && e.RowElement.RowInfo.Cells["IsAssegnato"].Tag == null)
                        e.RowElement.RowInfo.Cells["IsAssegnato"].Value = false;
                }
                else
                {
                    // With Opz_Tutti set, the two styles are reset only when the row lists no
                    // assigned modules.
                    if(!isModuliAssegnati)
                    {
                        e.RowElement.RowInfo.Cells["Login"].Style.Reset();
                        e.RowElement.RowInfo.Cells["ModuliAssegnati"].Style.Reset();

                    }
                }
            }
        }

        /// <summary>
        /// The tooltip is built only for ModuliAssegnati cells. The active modules for the row's
        /// login are fetched on every request and listed one per line as NomeModulo-Descrizione.
        /// Any other sender leaves the tooltip text untouched.
        /// </summary>
        private void grdViewUtenti_ToolTipTextNeeded(object sender, Telerik.WinControls.ToolTipTextNeededEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                GridDataCellElement cell = sender as GridDataCellElement;
                if (cell != null && cell.ColumnInfo.Name == "ModuliAssegnati")
                {
                    using (ClsKEYModuliAttivati clsKeyModuliAttivati = new ClsKEYModuliAttivati())
                    {
                        using (DataTable dtKeyModuliStampa = clsKeyModuliAttivati.GetElencoNomeModuliAttivati(cell.RowInfo.Cells["Login"].Value.ToString()))
                        {
                            StringBuilder sbElencoModuliStampa = new StringBuilder();
                            for (int i = 0; i < dtKeyModuliStampa.Rows.Count; i++)
                            {
                                sbElencoModuliStampa.Append(dtKeyModuliStampa.Rows[i]["NomeModulo"].ToString() + "-" + dtKeyModuliStampa.Rows[i]["Descrizione"].ToString() + Environment.NewLine);
                            }
                            e.ToolTipText = sbElencoModuliStampa.ToString();
                        }
                    }
                }                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Ticks every module at once, so a later save applies the grid marks to the whole module
        /// list.
        /// </summary>
        private void rdmnuStrumentiSelezionaTuttiModuli_Click(object sender, EventArgs e)
        {
            this.lstViewModuli.CheckAllItems();
        }

        /// <summary>
        /// Clears every module tick. After this, Salva writes nothing because no module is checked.
        /// </summary>
        private void rdmnuStrumentiDeselezionaTuttiModuli_Click(object sender, EventArgs e)
        {
            this.lstViewModuli.UncheckAllItems();
        }

        #endregion "Metodi di interfaccia"

        #region "Metodi Privati"

        /// <summary>
        /// Form validation runs before the grid editor is closed, so the focused control's value is
        /// committed first. Salva calls this before reading any cell.
        /// </summary>
        private void GridViewEndEdit(RadGridView gridview)
        {
            this.Validate();
            gridview.EndEdit();
        }

        /// <summary>
        /// A newline is appended to each message so the report in Salva prints one message per
        /// line. The list for a login is created the first time that login gets a message.
        /// </summary>
        private void AddErroreToDictonary(ref Dictionary<string, List<string>> erroriUtente, string dictionaryKey, string errore)
        {
            errore += Environment.NewLine;
            if (erroriUtente.ContainsKey(dictionaryKey))
            {
                erroriUtente[dictionaryKey].Add(errore);
            }
            else
            {
                erroriUtente.Add(dictionaryKey, new List<string>() { errore });
            }
        }

        #endregion
    }
}

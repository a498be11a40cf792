/*
 * A selection dialog whose content and result depend on the mode stored in provenienza. Callers
 * set that mode and the starting values (group, user, item or object code) through the public
 * fields or the Set methods before the dialog loads. On Load, LoadCombo fills the single drop-down
 * and shows or hides the extra text boxes for that mode. OK validates and copies the choice into
 * the public result fields, while Cancel clears them and sets bProcedi to false. The window size
 * is saved per login on close and restored on the next load. Exceptions are passed to
 * ClsException.GestException instead of being rethrown.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Seleziona : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Set to true at the start of every OK click and to false by Cancel; it keeps its default
        /// false if the dialog closes any other way.
        /// </summary>
        public bool bProcedi;
        /// <summary>
        /// Stores and restores the window size under the shared key "FORM_SELEZIONA", so every mode
        /// of this dialog shares one saved size.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Chooses which branch of LoadCombo and btnConferma_Click runs; it must be set before
        /// Load, because LoadCombo reads it only once.
        /// </summary>
        public ClsStrutture.enumProvenienzaFormSeleziona provenienza;
        /// <summary>
        /// Filled with the file types of the chosen group, either by the OK click in GRUPPO mode or
        /// by GetListaTipiFile. Cancel sets it to null.
        /// </summary>
        public List<ClsTipiFileGestiti> lstTipiFile;
        public List<ClsUtenti> lstUtenti;

        /// <summary>
        /// The fields ending in Partenza are inputs read by LoadCombo to exclude or display the
        /// starting value; the fields ending in Selezionato, plus serie and registro, are outputs
        /// written on OK.
        /// </summary>
        public string codGruppoPartenza;
        public string codGruppoSelezionato;
        public string utentePartenza;
        public string utenteSelezionato;
        public string itemPartenza;
        public string itemSelezionato;
        public string serie;
        public string registro;
        public int codiceCategoria;
        /// <summary>
        /// Object code used in DUPLICA_OGGETTO mode both to pick the list source and to look up
        /// which extra fields the object admits.
        /// </summary>
        public string codiceOggetto;
        /// <summary>
        /// Localized texts filled by InitializeDesignComponent in the constructor, so they are
        /// ready before LoadCombo runs at Load.
        /// </summary>
        string MSG_GRUPPO_DESTINAZIONE = "";
        string MSG_GRUPPO_ORIGINE = "";
        string MSG_AZIENDA_ORIGINE = "";
        string MSG_AZIENDA_DESTINAZIONE = "";
        string MSG_SELEZIONA_MODELLO_UTENTE = "";
        string MSG_SELEZIONA_TIPOLOGIA_OGGETTO = "";
        string MSG_CONFERMI_DUPLICAZIONE = "";

        /// <summary>
        /// If either initialization step throws, the error is logged and the form is still created,
        /// possibly with only part of its setup done.
        /// </summary>
        public Frm_Seleziona()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Replaces the designer's default captions with texts looked up by key through GetMsg and
        /// caches the messages that LoadCombo assigns later by mode. The wait cursor is reset in
        /// finally even if a lookup fails.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("9DCB5FCB-511D-487F-BC58-6490DD251132");
                this.lbl.Text = GetMsg("B1F0A732-EBCA-49F4-99D2-7B4E687D5030");
                this.lblRegistro.Text = GetMsg("BC074B49-F2AA-44E0-9CDB-8FE5D417E028");
                this.lblSerie.Text = GetMsg("68DE4A19-B719-4C96-826F-254248D16268");
                this.lblTipologia.Text = GetMsg("60E54D0E-108B-41A4-9EC6-312B3DB14832");

                this.btnConferma.Text = GetMsg("5D2FB05D-5B24-442D-94C0-F24BBF2CEB48");
                this.btnAnnulla.Text = GetMsg("40EA7AAD-2374-4A09-B7E0-0E992911FB90");

                MSG_GRUPPO_DESTINAZIONE = GetMsg("E57C24CE-814D-45A3-9DED-4A53B5D4087A");
                MSG_GRUPPO_ORIGINE = GetMsg("75747C92-817B-4678-9C28-37854B2809CB");
                MSG_AZIENDA_ORIGINE = GetMsg("C425B2B0-C2A5-4DC8-AC38-40C5E2735EB6");
                MSG_AZIENDA_DESTINAZIONE = GetMsg("14079926-AF4E-4D1A-826E-3987A4636DD5");
                MSG_SELEZIONA_TIPOLOGIA_OGGETTO = GetMsg("A5AE6031-CB6F-4AD0-86F5-42B928ACB1EE");
                MSG_SELEZIONA_MODELLO_UTENTE = GetMsg("80FC320E-BDAF-42D0-9640-F9948250C16E");
                MSG_CONFERMI_DUPLICAZIONE = GetMsg("39328C84-AD81-4C6D-A1E8-E2E4FBCE2B9A");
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

        /// <summary>
        /// Each mode test is a separate if rather than an else-if, so MODELLO_UTENTE runs both the
        /// user block and its own label block. In every bound mode SelectedIndex is set to -1 after
        /// binding, so nothing is preselected and the OK checks require an explicit choice.
        /// </summary>
        void LoadCombo()
        {
            try
            {
                // If GetGruppiTranneCorrente returns false, the combo stays unbound and empty, and
                // OK later reports that a value must be selected.
                if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.GRUPPO)//Gruppo
                {
                    List<ClsGruppi> lstGruppi = new List<ClsGruppi>();
                    if (new ClsGruppi().GetGruppiTranneCorrente(codGruppoPartenza, out lstGruppi))
                    {
                        cmb.Width = 200;
                        cmb.DisplayMember = "DescrizioneEstesa";
                        cmb.ValueMember = "CodGruppo";
                        cmb.DataSource = lstGruppi;
                        cmb.DropDownListElement.Focus();
                        cmb.SelectedIndex = -1;
                        lbl.Text = MSG_GRUPPO_ORIGINE;
                    }
                }


                if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.UTENTE || provenienza == ClsStrutture.enumProvenienzaFormSeleziona.MODELLO_UTENTE)//Utente
                {
                    // This local list hides the lstUtenti field, so the field is not filled by
                    // this block.
                    List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
                    if (new ClsUtenti().GetUtentiTranneCorrente(utentePartenza, out lstUtenti))
                    {
                        cmb.Width = 200;
                        cmb.DisplayMember = "Login";
                        cmb.ValueMember = "Login";
                        cmb.DataSource = lstUtenti;
                        cmb.DropDownListElement.Focus();
                        cmb.SelectedIndex = -1;
                    }
                }
                if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.MODELLO_UTENTE)//Modello utente
                {
                    lbl.Text = MSG_SELEZIONA_MODELLO_UTENTE;
                }

                // Same group list as GRUPPO mode, but it shows codes instead of descriptions and
                // displays the starting group code in the second label.
                if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.GRUPPO_DA_GRUPPO)//Gruppo-duplica gruppo
                {
                    List<ClsGruppi> lstGruppi = new List<ClsGruppi>();
                    if (new ClsGruppi().GetGruppiTranneCorrente(codGruppoPartenza, out lstGruppi))
                    {
                        cmb.Width = 200;
                        cmb.DisplayMember = "CodGruppo";
                        cmb.ValueMember = "CodGruppo";
                        cmb.DataSource = lstGruppi;
                        cmb.DropDownListElement.Focus();
                        cmb.SelectedIndex = -1;
                        radLabel1.Text = MSG_GRUPPO_DESTINAZIONE;
                        radLabel1Desc.Text = codGruppoPartenza;
                        radLabel1.Visible = true;
                        radLabel1Desc.Visible = true;

                        lbl.Text = MSG_GRUPPO_ORIGINE;
                    }
                   
                }
               
                //Aziende Business
                if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.AZIENDA)//Aziende Business
                {
                    // The collection is loaded and then has the starting company removed, so the
                    // user cannot choose the same company as both source and destination.
                    ClsBusConnessioni.BUS_Connessioni_Collection lb = new ClsBusConnessioni().GetAllCollection(false);

                    if (lb != null)
                    {
                        foreach (ClsBusConnessioni cnt in lb)
                        {
                            if (cnt.AziendaBusiness == itemPartenza)
                            {
                                // Enumeration stops right after the removal, so the foreach never
                                // continues over a collection that has just changed. Only the
                                // first match is removed.
                                lb.Remove(cnt);
                                break;
                            }
                        }
                    }

                    // If the collection is null or left empty after the removal, the combo stays
                    // unbound and OK will reject the empty selection.
                    if (lb != null && lb.Count != 0)
                    {
                        cmb.Width = 200;
                        cmb.DisplayMember = "Descrizione";
                        cmb.ValueMember = "AziendaBusiness";
                        cmb.DataSource = lb;
                        cmb.DropDownListElement.Focus();
                        cmb.SelectedIndex = -1;
                        radLabel1.Text = MSG_AZIENDA_ORIGINE;
                        radLabel1Desc.Text = itemPartenza;
                        radLabel1.Visible = true;
                        radLabel1Desc.Visible = true;

                        lbl.Text = MSG_AZIENDA_DESTINAZIONE;
                    }
                }


                //Duplicazione oggetti
                if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.DUPLICA_OGGETTO)//Duplicazione Oggetti
                {
                    // Label and combo start hidden and are shown again by whichever branch binds a
                    // list below.
                    lbl.Text = MSG_SELEZIONA_TIPOLOGIA_OGGETTO;
                    lbl.Visible = false;                    
                    cmb.Visible = false;
                    // Clears any items left in the combo before one of the two branches binds a
                    // new source.
                    cmb.Items.Clear();

                    //Popolamento diverso per la prima nota
                    ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection lstTipol = null;
                    // The object code PRIMA_NOTA takes its list from ClsTabcauc.GetListTabCauc
                    // with its own display and value members. Every other code lists the
                    // typologies returned for that object code.
                    if (codiceOggetto == "PRIMA_NOTA")
                    {
                        cmb.Visible = true;
                        lbl.Visible = true;
                        cmb.Width = 200;
                        cmb.DataSource = ClsTabcauc.GetListTabCauc();
                        cmb.DisplayMember = "tb_descauc";
                        cmb.ValueMember = "tb_codcauc";
                        cmb.DropDownListElement.Focus();
                        cmb.SelectedIndex = -1;
                    }
                    else
                    {
                        cmb.Visible = true;
                        lbl.Visible = true;
                        cmb.Width = 200;

                        lstTipol = ClsBus_CodificaInternaOggetti.GetByCodOggetto(codiceOggetto);

                        cmb.DisplayMember = "DescrizioneEstesa";
                        cmb.ValueMember = "TipologiaOggetto";
                        cmb.DataSource = lstTipol;
                        cmb.DropDownListElement.Focus();
                        cmb.SelectedIndex = -1;
                    }

                    //----------Tipologia Oggetto----------
                    ClsBusOggetti item = ClsBusOggetti.GetByPK(codiceOggetto);

                    //ComboBoxSerie
                    if (item.AmmetteSerie)
                    {
                        // Serie and registro are shown only when the object admits them;
                        // validation later turns each hidden box into "*".
                        lblSerie.Visible = true;
                        txtSerie.Visible = true;
                    }

                    //ComboBoxRegistro
                    if (item.AmmetteRegistro)
                    {
                        lblRegistro.Visible = true;
                        txtRegistro.Visible = true;
                    }

                    //ComboBoxTipologia
                    if (item.AmmetteTipoDoc)
                    {
                        // The free-text typology box is shown only as a fallback: if the bound
                        // combo has any entries, the combo supplies the typology and the box is
                        // hidden again.
                        lblTipologia.Visible = true;
                        txtTipologia.Visible = true;
                        if (cmb.Items.Count > 0)
                        {
                            lblTipologia.Visible = false;
                            txtTipologia.Visible = false;
                        }
                    }

                    // When the object admits no serie, registro or typology, the dialog becomes a
                    // plain confirmation prompt with every input hidden.
                    if (item.AmmetteSerie == false && item.AmmetteRegistro == false && item.AmmetteTipoDoc == false)
                    {
                        lbl.Visible = true;
                        lbl.Text = MSG_CONFERMI_DUPLICAZIONE;
                        cmb.Visible = false;
                        lblTipologia.Visible = false;
                        txtTipologia.Visible = false;
                        lblRegistro.Visible = false;
                        txtRegistro.Visible = false;
                        lblSerie.Visible = false;
                        txtSerie.Visible = false;
                    }

                    //Scelte non valide
                    if (item.AmmetteSerie == false && item.AmmetteRegistro == false && item.AmmetteTipoDoc == false && item.AmmetteFascAuto == false)
                    {
                        // If automatic folder creation is also not admitted, there is nothing
                        // valid to duplicate, so an error is reported and the dialog closes during
                        // Load with bProcedi still false.
                        ClsException.GestException(enumErrore.ErrDuplicazode, enumErrorType.ERRORE);
                        this.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadCombo");
            }
        }
        /// <summary>
        /// Reloads the file types for codGruppoSelezionato, so it is meaningful only after a group
        /// has been confirmed. It returns null if the lookup throws.
        /// </summary>
        public List<ClsTipiFileGestiti> GetListaTipiFile()
        {
            try
            {
                ClsTipiFileGestiti.GetTipiFile(codGruppoSelezionato, out lstTipiFile);
                return lstTipiFile;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaTipiFile");
            }
            return null;
        }

        public string GetUtente()
        {
            return this.utenteSelezionato;
        }

        public string GetGruppo()
        {
            return this.codGruppoSelezionato;
        }

        /// <summary>
        /// The Set methods only store inputs; they must be called before the dialog loads to have
        /// any effect on LoadCombo.
        /// </summary>
        public void SetGruppo(string codiceGruppo)
        {
            this.codGruppoPartenza = codiceGruppo;
        }

        public void SetUtente(string utPartenza)
        {
            this.utentePartenza = utPartenza;
        }

        public void SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona prov)
        {
            this.provenienza = prov;
        }

        /// <summary>
        /// In DUPLICA_OGGETTO mode the dialog closes only when validation passes. In every other
        /// mode, OK needs a selected index, a non-null value and non-empty text; otherwise an error
        /// is shown and the dialog stays open.
        /// </summary>
        private void btnConferma_Click(object sender, EventArgs e)
        {
            try
            {
                bProcedi = true;               

                if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.DUPLICA_OGGETTO)//Duplicazione Oggetti
                {
                    if (ValidaProvenienzaAssociazioneCategoriaOggetto())
                    {
                        // These read the text boxes after validation, so a hidden serie or
                        // registro arrives here as "*" rather than as an empty string.
                        serie = this.txtSerie.Text;
                        registro = this.txtRegistro.Text;
                    
                        // The typology text is the default. A visible combo with entries overrides
                        // it with its value, or with its displayed text when the selected item
                        // carries no value.
                        itemSelezionato = this.txtTipologia.Text;
                        if (this.cmb.Visible && this.cmb.Items.Count > 0)
                        {
                            //Estratto il codice tipologia e non la descrizione della tipologia di oggetto
                            if (cmb.SelectedValue != null)
                            {
                                itemSelezionato = cmb.SelectedValue.ToString();
                            }
                            else
                            {
                                itemSelezionato = cmb.Text.ToString();
                            }
                        }
                        this.Close();
                    }
                }
                else
                {
                    // In AZIENDA mode none of the inner branches match, so only itemSelezionato is
                    // set before the closing call below.
                    if (cmb.SelectedValue != null && cmb.SelectedIndex != -1 && cmb.Text != string.Empty)
                    {
                        itemSelezionato = cmb.SelectedValue.ToString();
                        if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.GRUPPO)//Gruppo
                        {
                            codGruppoSelezionato = cmb.SelectedValue.ToString();
                            // Loads the file types straight away so the caller can read
                            // lstTipiFile after the dialog closes without calling
                            // GetListaTipiFile.
                            ClsTipiFileGestiti.GetTipiFile(codGruppoSelezionato, out lstTipiFile);
                            this.Close();
                        }
                        else if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.MODELLO_UTENTE || provenienza == ClsStrutture.enumProvenienzaFormSeleziona.UTENTE)//Utente
                        {
                            utenteSelezionato = cmb.SelectedValue.ToString();
                            this.Close();
                        }
                        else if (provenienza == ClsStrutture.enumProvenienzaFormSeleziona.GRUPPO_DA_GRUPPO)//Gruppo => duplica gruppo
                        {
                            codGruppoSelezionato = cmb.SelectedValue.ToString();
                            this.Close();
                        }
                        this.Close();
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.Obbligatorioselezionarevaloredaelenco, enumErrorType.ERRORE);
                    }
                }

                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnConferma_Click");
            }
        }

        /// <summary>
        /// Checks the combo first and then each text box in turn, stopping at the first failure. It
        /// also writes defaults into the hidden boxes: hidden typology becomes "" and hidden serie
        /// or registro becomes "*". For example, an object that admits only registro, with "R1"
        /// typed in, leaves serie "*" and registro "R1" for btnConferma_Click to copy.
        /// </summary>
        private bool ValidaProvenienzaAssociazioneCategoriaOggetto()
        {
            try
            {
                //Tutte le combobox devono essere valorizzate
                if (cmb.Visible && cmb.Items.Count > 0 && cmb.SelectedIndex == -1)
                {
                    ClsException.GestException(enumErrore.Obbligatorioselezionarevaloredaelenco, enumErrorType.ERRORE);
                    return false;
                }

                if (txtTipologia.Visible)
                {
                    if (txtTipologia.Text.Equals(string.Empty))
                    {
                        ClsException.GestException(enumErrore.ErrInserireTipologia, enumErrorType.ERRORE);
                        return false;
                    }
                }
                else
                {
                    txtTipologia.Text = "";
                }

                if (txtSerie.Visible)
                {
                    if (txtSerie.Text.Equals(string.Empty))
                    {
                        ClsException.GestException("Inserire la serie", enumErrorType.ERRORE, "ValidaProvenienzaAssociazioneCategoriaOggetto");
                        return false;
                    }
                }
                else
                {
                    txtSerie.Text = "*";
                }

                if (txtRegistro.Visible)
                {
                    if (txtRegistro.Text.Equals(string.Empty))
                    {
                        ClsException.GestException("Inserire il registro", enumErrorType.ERRORE, "ValidaProvenienzaAssociazioneCategoriaOggetto");
                        return false;
                    }
                }
                else
                {
                    txtRegistro.Text = "*";
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaProvenienzaAssociazioneCategoriaOggetto");
                return false;
            }


        }

        /// <summary>
        /// Clears every output field, so after a cancel the caller sees nulls and bProcedi false
        /// instead of values from an earlier OK click.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            try
            {
                lstTipiFile = null;
                lstUtenti = null;
                codGruppoSelezionato = null;
                utenteSelezionato = null;
                itemSelezionato = null;
                serie = null;
                registro = null;
                bProcedi = false;
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnAnnulla_Click");
            }
        }

        /// <summary>
        /// The combo is filled before it receives focus. A saved size replaces the designer size,
        /// and the form is centered again because the centering from StartPosition used the old
        /// size.
        /// </summary>
        private void Frm_Seleziona_Load(object sender, EventArgs e)
        {
            try
            {
                LoadCombo();
                this.cmb.Focus();
                int w;
                int h;
                if (rec.GetRecent(ClsFramework.Login, "FORM_SELEZIONA", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_Seleziona_Load");
            }
        }

        /// <summary>
        /// Runs on every close, including OK, Cancel and a close triggered by an error in
        /// LoadCombo, so the last window size is always saved.
        /// </summary>
        private void Frm_Seleziona_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_SELEZIONA", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_Seleziona_FormClosed");
            }
        }
    }
}

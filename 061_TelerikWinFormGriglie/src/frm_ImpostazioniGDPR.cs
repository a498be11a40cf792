/*
 * Edits GDPR settings across three tabs, each backed by its own in-memory data and its own dirty
 * flag. GDPR_Param holds the password and login options, GDPR_ParmCategorie holds the logging
 * flags of the selected user group (bound to grdCategorie), and ElencoCategorie holds the
 * per-category encryption flags (bound to grdDocumentiCriptati). Load reads all three from storage
 * and then clears the flags, and the change handlers set the flag of their tab. Salva copies the
 * controls into GDPR_Param, checks mail settings when the module is on, and then writes the
 * parameters, the document categories and the group categories in that order. The encrypt, decrypt
 * and verify tools act on the current category or on every category, and report progress through a
 * static ClsCategoria event that the form subscribes to.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;



using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using static Lanveren.BusinessObject.GestoreFramework.ClsFramework;

namespace TelerikWinFormGriglie
{
  public partial class frm_ImpostazioniGDPR : VELTADEX_RadForm
  {
    /// <summary>
    /// Stores and restores the window size, keyed by login and the "FORM_IMPOSTAZIONI_GDPR" string;
    /// it is read in Load and written in FormClosed.
    /// </summary>
    public ClsRecent rec = new ClsRecent();
    /// <summary>
    /// Replaced by a fresh ClsGDPR_Parametri.Get() every time LoadTipologiaLogAccessi runs, and
    /// overwritten from the controls by GetGDPR_Parametri; its ID decides between insert and update
    /// in Salva.
    /// </summary>
    public ClsGDPR_Parametri GDPR_Param = new ClsGDPR_Parametri();

    /// <summary>
    /// Rows for the group picked in cmbGruppi, replaced on each LoadGriglia. Because the grid is
    /// bound to this collection, cell edits change these objects directly, and
    /// SalvaImpostazioniCategorie writes them.
    /// </summary>
    public ClsGDPR_ParametriCategorie_Collection GDPR_ParmCategorie = new ClsGDPR_ParametriCategorie_Collection();
    /// <summary>
    /// Every document category. It is bound to grdDocumentiCriptati, and the "Tutte" branches of
    /// the encrypt, decrypt and verify tools loop over it.
    /// </summary>
    public TestaCategoria_Collection ElencoCategorie = new TestaCategoria_Collection();
    private const string NomeClasse = "frm_ImpostazioniGDPR";
    /// <summary>
    /// One dirty flag per tab: group logging grid, general settings, and encryption grid. Each is
    /// set by that tab's change handlers and cleared only after that tab's data is written or
    /// reloaded.
    /// </summary>
    private bool bModificheEffettuateCategorie;
    private bool bModificheEffettuateImpostazioni;
    private bool bModificheEffettuateCriptaggio;


    /// <summary>
    /// InitializeComponent must run first, because InitializeDesignComponent sets text on the
    /// controls it creates. Any exception is passed to GestException instead of being thrown, so
    /// construction still completes.
    /// </summary>
    public frm_ImpostazioniGDPR()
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
    /// Inizializza i componenti del form
    /// </summary>
    public void InitializeDesignComponent()
    {
      // Wait cursor for the duration of the caption lookups; the finally block restores it even if
      // a lookup throws.
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        // Each caption is replaced with the message GetMsg returns for its key; the trailing
        // comment gives the designer default text.
        this.Text = GetMsg("98124DBE-B3DE-4209-8AAF-530139FE3578");//General Data Protection Regulation (GDPR)
        btnCriptoDescripto.Text = GetMsg("BDD13363-2FF7-4830-A766-82A81A0204AD");//Cripto
        btnDecryp.Text = GetMsg("8D2D2D33-4CCD-46FA-97B0-EC5E5E176307");//Decripto
        btnReset.Text = GetMsg("A5DB1C2E-B91C-4E61-8736-6086708BDF65");//Ripristina valori
        btnVerificaCategoria.Text = GetMsg("7FE83523-613D-41B3-A2CA-9E5E0252CF0C");//Verifica categoria
        chkModuloGDPR.Text = GetMsg("48F05963-E4F5-4CBD-B649-A522429D4CCE");//Attivazione modulo Privacy e GDPR 
        chkPasswordStrong.Text = GetMsg("F8ADE152-9B16-4FA5-90DA-023B40E58C38");//Attivazione criteri sicurezza avanzati su password
        grpOpzioni.Text = GetMsg("40C14456-6138-46FF-B982-D2996BAEBC64");//Opzioni
        pageImpostaCategoriaDocumenti.Text = GetMsg("7E7CACDF-DEFE-484C-B4BE-44BCB37F1FCB");//Impostazione crittografia
        radLabel1.Text = GetMsg("EE3A9BE1-923A-4C2C-8CF4-C6A4092B176C");//Giorni scadenza password
        radLabel2.Text = GetMsg("73FFE574-A496-4094-A503-2E3402D9E77A");//Blocco su riutilizzo ultime(n) password
        radLabel20.Text = GetMsg("10983E93-B202-41D7-84B8-E475CC0534BC");//Log accessi abilitato per
        radLabel3.Text = GetMsg("3BF9D2D4-9E64-457B-A602-F31DF05DCA83");//Max num. giorni senza accedere
        radLabel4.Text = GetMsg("BD515E74-3644-43D2-9C23-4B1B691C73E4");//Gruppo
        radLabel8.Text = GetMsg("54E25F35-0426-4F3F-B65C-A7C86B148FD8");//Num. caratteri minimi password
        radPageViewPage1.Text = GetMsg("4C904C28-BA0C-42E5-8223-8FD79CAD7984");//Opzioni generali
        radPageViewPage2.Text = GetMsg("3D9D40C5-CEBE-40C6-97F6-55A96499A62D");//Impostazione log azioni

      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
      }
      finally
      { Cursor.Current = Cursors.Default; }
    }


    #region Azioni sulla form
    /// <summary>
    /// Wired to btnChiudi. Close raises FormClosed, which handles pending changes and stores the
    /// window size.
    /// </summary>
    private void btnEsci_Click(object sender, EventArgs e)
    {
      this.Close();
    }


    #region load chiusura form
    private void frm_ImpostazioniGDPR_Load(object sender, EventArgs e)
    {
      try
      {
        // The tools start disabled; only pgViewParametri_SelectedPageChanged enables them, on the
        // encryption tab.
        btnCriptoDescripto.Enabled = false;
        btnDecryp.Enabled = false;
        btnVerificaCategoria.Enabled = false;

        // Fills the general tab. Setting Text, Checked and SelectedValue there fires the change
        // handlers, which set the dirty flags.
        ImpostazioniGenerali();
        // Binds cmbGruppi; when its SelectedIndexChanged fires, the grid for that group is loaded.
        ImpostazioniCategorieSensibili();

        ElencoCategorie = TestaCategoria.GetAllCollection();
        grdDocumentiCriptati.MasterTemplate.DataSource = ElencoCategorie;

        // The flags are cleared only after all loading, because the loading steps above raise the
        // handlers that set them.
        bModificheEffettuateCategorie = false;
        bModificheEffettuateCriptaggio = false;
        bModificheEffettuateImpostazioni = false;

        
        // Fixed help text listing the strong-password rules. It is visible only while
        // chkPasswordStrong is checked, and chkPasswordStrong_ToggleStateChanged keeps it in step.
        this.txtDescrizionePassStrong.Text = "La password non può contenere il nome utente " + System.Environment.NewLine;
        this.txtDescrizionePassStrong.Text += "La password deve contenere almeno un carattere appartenente a 3 delle seguenti 5 categorie di caratteri: " + System.Environment.NewLine;
        this.txtDescrizionePassStrong.Text += "- Caratteri Maiuscoli dell’alfabeto inglese [A-Z] " + System.Environment.NewLine;
        this.txtDescrizionePassStrong.Text += "- Caratteri minuscoli dell’alfabeto inglese [a-z] " + System.Environment.NewLine;
        this.txtDescrizionePassStrong.Text += "- Cifre decimali [0-9] " + System.Environment.NewLine;
        this.txtDescrizionePassStrong.Text += "- Caratteri non alfanumerici  (es. ! , $ , # , %)  " + System.Environment.NewLine;
        this.txtDescrizionePassStrong.Text += "- Caratteri Unicode (es. € )  " + System.Environment.NewLine;
        this.txtDescrizionePassStrong.Visible = chkPasswordStrong.Checked;
        

        int recWidth;
        int recHeight;
        // GetRecent returns true only when a size was stored for this login and key; only then is
        // the form resized and re-centred.
        bool recUSato = rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_GDPR", out recWidth, out recHeight);
        if (recUSato)
        {
          this.Width = recWidth;
          this.Height = recHeight;
          CenterToScreen();
        }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_ImpostazioniGDPR_Load");
      }
    }
    #endregion




    /// <summary>
    ///  Alla chiusura salva le modifiche in sospeso
    ///  e memorizza le dimensioni della form
    /// </summary>
    private void frm_ImpostazioniGDPR_FormClosed(object sender, FormClosedEventArgs e)
    {
      try
      {
        // The event is reached through the type and outlives the form. Removing the handler here
        // stops progress callbacks reaching a closed form; a new delegate instance removes the
        // earlier one because delegates compare by target and method.
        ClsCategoria.OnElaborazioneStato -= new EventHandler<EventArgsElaborazione>(objUtility_ElaborazioneStato);

        // Commits any cell still in edit mode, so the bound objects and the CellEndEdit flags
        // reflect it before the checks below.
        grdCategorie.EndEdit();
        grdDocumentiCriptati.EndEdit();


        // With true, true: if the group tab is unchanged it returns true with no prompt; otherwise
        // it asks, and only a Yes answer writes the rows and shows the completion message.
        string strErrore = "";
        //Salva le impostazioni
        if (!SalvaImpostazioniCategorie(true, true, ref strErrore))
        {
          ClsException.GestException(strErrore, enumErrorType.ERRORE, "frm_ImpostazioniGDPR_FormClosed");
          return;
        }
        
        // General-settings or encryption changes get a second, separate prompt.
        if (bModificheEffettuateCriptaggio || bModificheEffettuateImpostazioni)
        {
          // Any answer other than Yes returns here, and so does a failed Salva. In both cases the
          // window size is not stored.
          if (ClsMessaggioCustom.showOptionSiNo(enumErrore.CONTINUARE_SENZA_SALVARE) != DialogResultBF.Yes)
            return;

          if (!Salva()) return;
        }


        // Stored last, so it is reached only when neither the saves nor the prompts returned
        // early.
        rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_GDPR", this.Width, this.Height);
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_ImpostazioniGDPR_FormClosed");
      }
    }

    /// <summary>
    /// Visualizzo la possibilità di andare a modificare le impostazioni solo se abilito il gruppo dei modulo
    /// </summary>
    private void chkModuloGDPR_ToggleStateChanged(object sender, StateChangedEventArgs args)
    {
      // The settings group is usable only while the module checkbox is checked. This handler also
      // runs when SetGDPR_Parametri sets the checkbox during load.
      grpImpostazioni.Enabled = chkModuloGDPR.Checked;
      bModificheEffettuateImpostazioni = true;
      
      // GDPR_Param still holds the stored values until Salva copies the controls in. The notice
      // therefore appears only when the stored state had the module on and the user unchecks it.
      if (GDPR_Param.ModuloGDPR && !chkModuloGDPR.Checked)
      {
        ClsException.GestException(enumErrore.GDPR_CAMBIO_DISATTIVAZIONE, enumErrorType.INFORMAZIONE);
      }
    }

    /// <summary>
    /// Reset dei valori di default
    /// </summary>
    private void btnReset_Click(object sender, EventArgs e)
    {
      // Default values: strong passwords on, at least 8 characters, expiry after 42 days, the last
      // 24 passwords blocked from reuse, and 180 days allowed without login.
      chkPasswordStrong.Checked = true;
      txtLunghezzaMinimaPassword.Text = "8";
      txtGiorniScadenzaPassword.Text = "42";
      txtNumeroPasswordUsate.Text = "24";
      txtGiorniMaxNoLogin.Text = "180";

      // Rebuilds the combo items and also replaces GDPR_Param with a fresh read from storage. The
      // controls keep the defaults just set, because nothing copies GDPR_Param back into them.
      LoadTipologiaLogAccessi();
      // Selects the TipoLog member whose integer value is 0, since the combo's ValueMember is the
      // dictionary key.
      cmbTipologiaLogAccessi.SelectedValue = 0;
      
      // The TextChanged handlers already set this flag; it is set again here so the reset counts
      // as a change even if no text actually changed.
      bModificheEffettuateImpostazioni = true;
    }



    #endregion


    /// <summary>
    /// carico i dati nel form
    /// </summary>
    private void ImpostazioniGenerali()
    {
      // Order matters: LoadTipologiaLogAccessi fetches GDPR_Param and fills the combo items, and
      // SetGDPR_Parametri needs both.
      LoadTipologiaLogAccessi();
      SetGDPR_Parametri();
    }
    private void LoadTipologiaLogAccessi()
    {
      GDPR_Param = ClsGDPR_Parametri.Get();

      // Maps each TipoLog value to its name. Dictionary.Add throws ArgumentException on a
      // duplicate key, so two enum members with the same integer value would make this method
      // throw.
      Dictionary<int, string> listaTipo = new Dictionary<int, string>();

      foreach (var tipo in Enum.GetValues(typeof(ClsStrutture.TipoLog)))
        listaTipo.Add((int)tipo, Enum.GetName(typeof(ClsStrutture.TipoLog), tipo));

      // A BindingSource over the dictionary exposes KeyValuePair items. "Value" supplies the shown
      // name, and "Key" makes SelectedValue the enum's integer.
      this.cmbTipologiaLogAccessi.DataSource = new BindingSource(listaTipo, null);
      this.cmbTipologiaLogAccessi.DisplayMember = "Value";
      this.cmbTipologiaLogAccessi.ValueMember = "Key";
    }
    private void SetGDPR_Parametri()
    {
      this.txtGiorniMaxNoLogin.Text = GDPR_Param.GiorniMaxNoLogin.ToString();
      this.txtGiorniScadenzaPassword.Text = GDPR_Param.GiorniScadenzaPassword.ToString();
      this.txtLunghezzaMinimaPassword.Text = GDPR_Param.LunghezzaMinimaPassword.ToString();
      this.txtNumeroPasswordUsate.Text = GDPR_Param.NumeroPasswordUsate.ToString();
      this.chkModuloGDPR.Checked = GDPR_Param.ModuloGDPR;
      this.chkPasswordStrong.Checked = GDPR_Param.PasswordStrong;

      // Selects by integer value. The resulting SelectedIndexChanged sets the settings flag, which
      // Load clears afterwards.
      this.cmbTipologiaLogAccessi.SelectedValue = GDPR_Param.TipologiaLogAccessi;
    }
    /// <summary>
    /// setto i valori
    /// </summary>
    private bool GetGDPR_Parametri(ref string strErrore)
    {
      // Checks every field instead of stopping at the first bad one, adding one message line per
      // failure. Valid fields are still copied into GDPR_Param when the result is false. For
      // example, "abc" for days without login plus "8" for minimum length gives one error line and
      // false, and LunghezzaMinimaPassword becomes 8.
      bool bEsito = true;
      strErrore = "";

      // If IsNumeric accepts text that Convert.ToInt32 cannot parse, the resulting exception
      // leaves this method and reaches Salva's catch.
      if (ClsFunzioni.IsNumeric(txtGiorniMaxNoLogin.Text))
        GDPR_Param.GiorniMaxNoLogin = Convert.ToInt32(txtGiorniMaxNoLogin.Text);
      else
      {
        strErrore += clsErrori.GetErrorDescription(enumErrore.CAMPO_NON_NUMERICO, "Giorni massimo senza login") + System.Environment.NewLine;
        bEsito = false;
      }

      if (ClsFunzioni.IsNumeric(txtGiorniScadenzaPassword.Text))
        GDPR_Param.GiorniScadenzaPassword = Convert.ToInt32(txtGiorniScadenzaPassword.Text);
      else
      {
        strErrore += clsErrori.GetErrorDescription(enumErrore.CAMPO_NON_NUMERICO, "Giorni Scadenza Password") + System.Environment.NewLine;
        bEsito = false;
      }

      if (ClsFunzioni.IsNumeric(txtLunghezzaMinimaPassword.Text))
        GDPR_Param.LunghezzaMinimaPassword = Convert.ToInt32(txtLunghezzaMinimaPassword.Text);
      else
      {
        strErrore += clsErrori.GetErrorDescription(enumErrore.CAMPO_NON_NUMERICO, "Lunghezza Minima Password") + System.Environment.NewLine;
        bEsito = false;
      }

      if (ClsFunzioni.IsNumeric(txtNumeroPasswordUsate.Text))
        GDPR_Param.NumeroPasswordUsate = Convert.ToInt32(txtNumeroPasswordUsate.Text);
      else
      {
        strErrore += clsErrori.GetErrorDescription(enumErrore.CAMPO_NON_NUMERICO, "Numero Password Usate") + System.Environment.NewLine;
        bEsito = false;
      }
      
      // The checkboxes need no validation and are always copied.
      GDPR_Param.ModuloGDPR = chkModuloGDPR.Checked;
      GDPR_Param.PasswordStrong = chkPasswordStrong.Checked;

      // With nothing selected, TipologiaLogAccessi keeps its previous value and no error is added.
      if (cmbTipologiaLogAccessi.SelectedValue != null)
      {
        if (ClsFunzioni.IsNumeric(cmbTipologiaLogAccessi.SelectedValue.ToString()))
          GDPR_Param.TipologiaLogAccessi = Convert.ToInt32(cmbTipologiaLogAccessi.SelectedValue.ToString());
        else
        {
          strErrore += clsErrori.GetErrorDescription(enumErrore.CAMPO_NON_NUMERICO, "Tipologia log ") + System.Environment.NewLine;
          bEsito = false;
        }
      }


      return bEsito;
    }
    private void grpOpzioni_Click(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// Counts as a settings change and shows or hides the rules text.
    /// </summary>
    private void chkPasswordStrong_ToggleStateChanged(object sender, StateChangedEventArgs args)
    {
      bModificheEffettuateImpostazioni = true;
      this.txtDescrizionePassStrong.Visible = chkPasswordStrong.Checked;
    }
    /// <summary>
    /// Each TextChanged marks a change, even when the final text equals the stored value.
    /// </summary>
    private void txtLunghezzaMinimaPassword_TextChanged(object sender, EventArgs e)
    {
      bModificheEffettuateImpostazioni = true;
    }
    private void txtGiorniScadenzaPassword_TextChanged(object sender, EventArgs e)
    {
      bModificheEffettuateImpostazioni = true;
    }
    private void txtNumeroPasswordUsate_TextChanged(object sender, EventArgs e)
    {
      bModificheEffettuateImpostazioni = true;
    }
    private void txtGiorniMaxNoLogin_TextChanged(object sender, EventArgs e)
    {
      bModificheEffettuateImpostazioni = true;
    }
    private void cmbTipologiaLogAccessi_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
    {
      bModificheEffettuateImpostazioni = true;
    }


    #region tab 2 

    /// <summary>
    /// Carica le configurazioni del modulo di privacy
    /// </summary>
    private void ImpostazioniCategorieSensibili()
    {
      LoadGruppi();
    }
    /// <summary>
    /// Carica l'elenco dei gurppi utente
    /// </summary>
    private void LoadGruppi()
    {
      // GetGruppi fills lstGruppi through its out parameter. A default-constructed ClsGruppi is
      // then added as an extra last entry.
      ClsGruppi gruppi = new ClsGruppi();
      List<ClsGruppi> lstGruppi = new List<ClsGruppi>();

      gruppi.GetGruppi(out lstGruppi);
      lstGruppi.Add(new ClsGruppi());

      // DisplayMember and ValueMember are set before DataSource, so the binding uses them from the
      // first item on.
      this.cmbGruppi.SelectedValue = "";
      this.cmbGruppi.DisplayMember = "DescrizioneEstesa";
      this.cmbGruppi.ValueMember = "CodGruppo";
      this.cmbGruppi.DataSource = lstGruppi;
    }
    /// <summary>
    /// Aggiorna i campi sul db con i dati delle categorie
    /// </summary>
    private bool SalvaImpostazioniCategorie(bool bControllaModifiche, bool bMessaggio, ref string sError)
    {
      try
      {
        // Commits a pending cell edit so its value reaches GDPR_ParmCategorie before the flag is
        // checked.
        grdCategorie.EndEdit();


        // With bControllaModifiche, an unchanged tab returns true at once. Declining the prompt
        // also returns true, so callers carry on as if successful while the edits stay in memory
        // unwritten.
        if (bControllaModifiche)
        {
          if (!bModificheEffettuateCategorie)
            return true;

          if (ClsMessaggioCustom.showOptionSiNo(enumErrore.CONTINUARE_SENZA_SALVARE) != DialogResultBF.Yes)
            return true;
        }

        bool bEsito = true;
        // New rows are inserted and existing ones updated. A failed row does not stop the loop;
        // each error is appended to sError with a newline.
        foreach (ClsGDPR_ParametriCategorie iParmCategorie in GDPR_ParmCategorie)
        {
          string strErrore = "";
          if (iParmCategorie.IsNew)
          {
            if (!iParmCategorie.Insert(ref strErrore))
            {
              bEsito = false;
              sError += strErrore + System.Environment.NewLine;
            }
          }
          else
          {
            if (!iParmCategorie.Update(ref strErrore))
            {
              bEsito = false;
              sError += strErrore + System.Environment.NewLine;
            }
          }
        }

        // The completion message depends only on bMessaggio, not on bEsito.
        if (bMessaggio)
          ClsException.GestException(enumErrore.OPERAZIONE_COMPLETATA, enumErrorType.INFORMAZIONE);
        

        return bEsito;
      }
      catch (Exception ex) { sError += ex; return false; }
    }
    /// <summary>
    /// Calls Update on every category in ElencoCategorie, whether or not its row was edited, and
    /// collects the errors the same way as the group save.
    /// </summary>
    private bool SalvaImpostazioniCategorieDocumenti(ref string sError)
    {
      try
      {
        grdDocumentiCriptati.EndEdit();

        bool bEsito = true;
        foreach (TestaCategoria iParmCategorie in ElencoCategorie)
        {
          string strErrore = "";
          if (!iParmCategorie.Update(ref strErrore))
          {
            bEsito = false;
            sError += strErrore + System.Environment.NewLine;
          }
        }

        return bEsito;
      }
      catch (Exception ex) { sError += ex; return false; }
    }

    /// <summary>
    /// Legge i dati in base al gruppo utenti selezionato
    /// </summary>
    private void cmbGruppi_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
    {
      // Runs before LoadGriglia, so GDPR_ParmCategorie still holds the previous group's rows, and
      // those are what the prompt offers to save. On failure the grid is not reloaded and still
      // shows the previous group.
      string strErrore = "";
      if (!SalvaImpostazioniCategorie(true, true, ref strErrore))
      {
        ClsException.GestException(strErrore, enumErrorType.ERRORE, "cmbGruppi_SelectedIndexChanged");
        return;
      }

      // Reached also when the user declines to save; LoadGriglia then replaces the collection, and
      // the unsaved edits are lost.
      LoadGriglia();
    }
    private void LoadGriglia()
    {
      // A null SelectedValue leaves the grid, the collection and the flag untouched.
      if (cmbGruppi.SelectedValue != null)
      {
        string sCodGruppoSelected = cmbGruppi.SelectedValue.ToString();
        // The group code is passed as the text of SelectedValue, which is the CodGruppo member of
        // the selected ClsGruppi.
        GDPR_ParmCategorie = ClsGDPR_ParametriCategorie.GetAllByCodiceGruppo(sCodGruppoSelected);

        grdCategorie.MasterTemplate.DataSource = GDPR_ParmCategorie;
        // Cleared because the grid now shows exactly what was read from storage.
        bModificheEffettuateCategorie = false;
      }
    }

    /// <summary>
    /// Inserts an unbound checkbox column named "Select" in front of the existing grdCategorie
    /// columns.
    /// </summary>
    private void AddHeaderCheckBox()
    {
      GridViewCheckBoxColumn headerCheckBox = new GridViewCheckBoxColumn();
      headerCheckBox.Name = "Select";
      headerCheckBox.HeaderText = "All";
      grdCategorie.Columns.Insert(0, headerCheckBox);
    }









    /// <summary>
    /// rendo le colonne non editabili
    /// </summary>
    private void grdCategorie_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
    {
      // Trimmed, case-insensitive comparison on the column Name. Only the category description is
      // blocked; the event checkboxes stay editable.
      if (e.Column.Name.Trim().ToLower() == "DescrizioneCategoria".ToLower())
        e.Cancel = true;
    }
    private void grdCategorie_CellEndEdit(object sender, GridViewCellEventArgs e)
    {
      // Any finished edit marks the tab dirty, even if the value did not change.
      bModificheEffettuateCategorie = true;
    }





    #endregion




    #region salvataggi dati sul db
    /// <summary>
    /// Salva i record sul db
    /// </summary>
    private bool Salva()
    {
      // Collects the error text of every step; each step reports its own errors and returns false.
      string strErrore = "";

      try
      {
        //Creo il record con le impostazioni
        if (!GetGDPR_Parametri(ref strErrore))
        {
          ClsException.GestException(strErrore, enumErrorType.ERRORE, "Salva");
          return false;
        }

        // With the module on, the mail checks below run unless the admin-registration parameter is
        // exactly "S". An empty or any other value runs them.
        if (GDPR_Param.ModuloGDPR)
        {
          string sParm = "";
          ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.AMMINISTRATORE_RICHIEDE_REGISTRAZIONE_NUOVI_UTENTI, ClsFramework.CodiceDitta, ClsFramework.Login, out sParm);
          if (sParm != "S")
          {
            //Controllo la presenza dei parametri SMTP
            ClsParametri recParametri = ClsParametri.GetRecordParametri();
            // Host, sender address and port must all be non-empty; a missing one stops the save
            // before anything is written.
            if (string.IsNullOrEmpty(recParametri.SmtpHost) || string.IsNullOrEmpty(recParametri.SmtpEmailFrom) || string.IsNullOrEmpty(recParametri.SmtpPorta))
            {
              ClsException.GestException(enumErrore.INSERISCI_PARAMETRI_SMTP, enumErrorType.INFORMAZIONE);
              return false;
            }

            // The port must also parse as an integer: "25" passes, a non-numeric text stops the
            // save.
            if (!string.IsNullOrEmpty(recParametri.SmtpPorta))
            {
              int pInt = 0;
              if (!int.TryParse(recParametri.SmtpPorta, out pInt))
              {
                ClsException.GestException(enumErrore.INSERISCI_PARAMETRI_SMTP, enumErrorType.INFORMAZIONE);
                return false;
              }
            }

            // The save is refused while any user has no email address.
            if (ClsUtenti.ExistUserNoEmail())
            {
              ClsException.GestException(enumErrore.UTENTI_CON_MAIL_NON_PRESENTE, enumErrorType.INFORMAZIONE);
              return false;
            }

          }
        }

        // ID 0 means the parameters record has never been stored, so it is inserted; any other ID
        // updates the existing record.
        if (GDPR_Param.ID == 0)  //record in inserimento
        {
          if (!GDPR_Param.Insert(ref strErrore))
          {
            ClsException.GestException(strErrore, enumErrorType.ERRORE, "Salva");
            return false;
          }
        }
        else
        {
          if (!GDPR_Param.Update(ref strErrore))
          {
            ClsException.GestException(strErrore, enumErrorType.ERRORE, "Salva");
            return false;
          }

        }
        // Each flag is cleared right after its own write succeeds. A failure in a later step
        // returns early and leaves that step's flag set.
        bModificheEffettuateImpostazioni = false;


        if (!SalvaImpostazioniCategorieDocumenti(ref strErrore))
        {
          ClsException.GestException(strErrore, enumErrorType.ERRORE, "Salva");
          return false;
        }
        // The group categories are then written with no dirty check, no prompt and no message, so
        // every row of the current group is saved.
        bModificheEffettuateCriptaggio = false;


        //Salva le impostazioni
        if (!SalvaImpostazioniCategorie(false, false, ref strErrore))
        {
          ClsException.GestException(strErrore, enumErrorType.ERRORE, "Salva");
          return false;
        }
        bModificheEffettuateCategorie = false;
        return true;
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Salva");
        return false;
      }
    }
    private void btnSalva_Click(object sender, EventArgs e)
    {
      try
      {
        // Salva reports its own errors, so a false result just stops here.
        if (!Salva()) return;

        //ReloadConfig
        ClsEncryptionSecurity.valorizzaInitGDPR();

        // Reloads the current group's rows from storage and clears the group flag.
        LoadGriglia();

        ClsException.GestException(enumErrore.OPERAZIONE_COMPLETATA, enumErrorType.INFORMAZIONE);
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
      }
    }

    #endregion




    #region cripto/decripto documenti
    /// <summary>
    /// Any finished edit on the encryption grid marks that tab dirty, which the tools and the close
    /// handler check.
    /// </summary>
    private void grdDocumentiCriptati_CellEndEdit(object sender, GridViewCellEventArgs e)
    {
      bModificheEffettuateCriptaggio = true;
    }


    private void pgViewParametri_SelectedPageChanged(object sender, EventArgs e)
    {
      // Every tool is disabled on each page change; they are re-enabled only on the encryption
      // tab.
      btnCriptoDescripto.Enabled = false;
      btnDecryp.Enabled = false;
      btnVerificaCategoria.Enabled = false;

      // The check reads ClsEncryptionSecurity.GDPR_Modulo, not chkModuloGDPR, so checking the box
      // without saving does not enable the tools.
      if (((RadPageView)sender).SelectedPage.Name == pageImpostaCategoriaDocumenti.Name)
        if (ClsEncryptionSecurity.GDPR_Modulo.Value)
        {
          btnCriptoDescripto.Enabled = true;
          btnDecryp.Enabled = true;
          btnVerificaCategoria.Enabled = true;
        }
    }


    private void btnCriptoDescripto_Click(object sender, EventArgs e)
    {
      prBarElaborazione.Text = " ";
      prBarElaborazione.Visible = true;
      // Removing before adding keeps a single subscription, however many times a tool is clicked.
      ClsCategoria.OnElaborazioneStato -= new EventHandler<EventArgsElaborazione>(objUtility_ElaborazioneStato);
      ClsCategoria.OnElaborazioneStato += new EventHandler<EventArgsElaborazione>(objUtility_ElaborazioneStato);

      grdDocumentiCriptati.EndEdit();
      // Unsaved encryption edits must be saved first. Declining the prompt, or a failed Salva,
      // stops the operation.
      if (bModificheEffettuateCriptaggio)
      {
        if (ClsMessaggioCustom.showOptionSiNo(enumErrore.GDPR_SALVATAGGIO_CRIPTAGGIO) != DialogResultBF.Yes)
          return;

        if (!Salva()) return;
      }




      TestaCategoria Categoria = null;
      try
      {
        // With no current row, or a bound item of another type, the resulting exception is
        // reported and the method returns.
        Categoria = (TestaCategoria)grdDocumentiCriptati.CurrentRow.DataBoundItem;
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnCriptoDescripto_Click");
        return;
      }

      // Three answers: Continua acts on the current category, Tutte on every eligible one, and any
      // other answer does nothing further.
      DialogResultBF iRisposta = ClsMessaggioCustom.showOptionCorrenteTutteAnnulla(clsErrori.GetErrorDescription(enumErrore.GDPR_CRIPTO_INFO, Categoria.Descrizione));
      int nrTotale = 0;
      int nrElaborati = 0;

      if (iRisposta == DialogResultBF.Continua)
      {
        // The single-category path goes on only when DocumentiCriptati is set; otherwise it shows
        // the information message and returns.
        if (!Categoria.DocumentiCriptati)
        {
          ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.GDPR_DOCUMENTI_GIA_CRIPTATI, Categoria.Descrizione), enumErrorType.INFORMAZIONE, "btnCriptoDescripto_Click");
          return;
        }
        

        string sError = "";
        // Codice.Value throws if the category code has no value. The counters come back through
        // ref and fill the error or completion message.
        if (!ClsCategoria.CriptaCategoria(Categoria.Codice.Value, ref nrTotale, ref nrElaborati, ref sError))
        {
          ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.GDPR_CRIPTO_ERRORE, Categoria.Descrizione, nrElaborati.ToString(), nrTotale.ToString()) + System.Environment.NewLine + sError, enumErrorType.INFORMAZIONE, "btnCriptoDescripto_Click");
          return;
        }

        ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.GDPR_CRIPTO_OPERAZIONE_COMPLETATA, Categoria.Descrizione, nrElaborati.ToString(), nrTotale.ToString()) + System.Environment.NewLine + sError, enumErrorType.INFORMAZIONE, "btnCriptoDescripto_Click");
        return;
      }

      // Tutte processes only categories with DocumentiCriptati set. Each failure is detected by a
      // non-empty sError, not by the return value, and one summary message is built for all
      // categories.
      if (iRisposta == DialogResultBF.Tutte)
      {
        bool bTrovato = false;
        string sMessagio = "";
        foreach (TestaCategoria Item in ElencoCategorie)
        {
          if (Item.DocumentiCriptati)
          {
            bTrovato = true;
            sMessagio += "Elaborazione categoria: '" + Item.Descrizione + "'" + System.Environment.NewLine;

            string sError = "";
            ClsCategoria.CriptaCategoria(Item.Codice.Value, ref nrTotale, ref nrElaborati, ref sError);
            if (string.IsNullOrEmpty(sError))
              sMessagio += clsErrori.GetErrorDescription(enumErrore.GDPR_CRIPTO_OPERAZIONE_COMPLETATA, Item.Descrizione, nrElaborati.ToString(), nrTotale.ToString()) + System.Environment.NewLine + sError + System.Environment.NewLine;
            else
              sMessagio += clsErrori.GetErrorDescription(enumErrore.GDPR_CRIPTO_ERRORE, Item.Descrizione, nrElaborati.ToString(), nrTotale.ToString()) + System.Environment.NewLine + sError + System.Environment.NewLine;
          }
        }

        // The no-category message is added only when no category had the flag set.
        if (!bTrovato)
          sMessagio += clsErrori.GetErrorDescription(enumErrore.GDPR_NESSUNA_CATEGORIA_PRESENTE);

        ClsException.GestException(sMessagio, enumErrorType.INFORMAZIONE, "btnCriptoDescripto_Click");
      }


      prBarElaborazione.Text = " ";
      prBarElaborazione.Visible = false;
    }
    private void btnDecryp_Click(object sender, EventArgs e)
    {
      // Same save-before-run rule as encryption, with the decryption prompt.
      grdDocumentiCriptati.EndEdit();
      if (bModificheEffettuateCriptaggio)
      {
        if (ClsMessaggioCustom.showOptionSiNo(enumErrore.GDPR_SALVATAGGIO_DECRIPTAGGIO) != DialogResultBF.Yes)
          return;

        if (!Salva()) return;
      }



      TestaCategoria Categoria = null;
      try
      {
        Categoria = (TestaCategoria)grdDocumentiCriptati.CurrentRow.DataBoundItem;
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnDecryp_Click");
        return;
      }

      // Unlike encryption, the bar is shown and the handler subscribed only after the current row
      // has been read.
      prBarElaborazione.Text = " ";
      prBarElaborazione.Visible = true;
      ClsCategoria.OnElaborazioneStato -= new EventHandler<EventArgsElaborazione>(objUtility_ElaborazioneStato);
      ClsCategoria.OnElaborazioneStato += new EventHandler<EventArgsElaborazione>(objUtility_ElaborazioneStato);

      DialogResultBF iRisposta = ClsMessaggioCustom.showOptionCorrenteTutteAnnulla(clsErrori.GetErrorDescription(enumErrore.GDPR_DECRIPTO, Categoria.Descrizione));
      int nrTotale = 0;
      int nrElaborati = 0;

      if (iRisposta == DialogResultBF.Continua)
      {
        // The single-category path goes on only when DocumentiCriptati is false.
        if (Categoria.DocumentiCriptati)
        {
          ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.GDPR_DOCUMENTI_GIA_DECRIPTATI, Categoria.Descrizione), enumErrorType.INFORMAZIONE, "btnDecryp_Click");
          return;
        }

        string sError = "";
        if (!ClsCategoria.DECriptaCategoria(Categoria.Codice.Value, ref nrTotale, ref nrElaborati, ref sError))
        {
          ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.GDPR_DECRIPTO_ERRORE, Categoria.Descrizione, nrElaborati.ToString(), nrTotale.ToString()) + System.Environment.NewLine + sError, enumErrorType.INFORMAZIONE, "btnDecryp_Click");
        }
        else
        {
          ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.GDPR_DECRIPTO_OPERAZIONE_COMPLETATA, Categoria.Descrizione, nrElaborati.ToString(), nrTotale.ToString()) + System.Environment.NewLine + sError, enumErrorType.INFORMAZIONE, "btnDecryp_Click");
        }

        prBarElaborazione.Text = " ";
        prBarElaborazione.Visible = true;
        return;
      }

      // Tutte processes the categories whose DocumentiCriptati is false; the error text and the
      // counters are reset before each category.
      if (iRisposta == DialogResultBF.Tutte)
      {
        bool bTrovato = false;
        string sMessagio = "";
        foreach (TestaCategoria Item in ElencoCategorie)
        {
          if (!Item.DocumentiCriptati)
          {
            bTrovato = true;
            sMessagio += "Elaborazione categoria: '" + Item.Descrizione + "'" + System.Environment.NewLine;

            string sError = "";
            nrTotale = 0;
            nrElaborati = 0;
            ClsCategoria.DECriptaCategoria(Item.Codice.Value, ref nrTotale, ref nrElaborati, ref sError);
            if (string.IsNullOrEmpty(sError))
            {
              string sRiga = clsErrori.GetErrorDescription(enumErrore.GDPR_DECRIPTO_OPERAZIONE_COMPLETATA, Item.Descrizione, nrElaborati.ToString(), nrTotale.ToString()) + System.Environment.NewLine;
              sMessagio += sRiga;
            }
            else
            {
              string sRiga = clsErrori.GetErrorDescription(enumErrore.GDPR_DECRIPTO_ERRORE, Item.Descrizione, nrElaborati.ToString(), nrTotale.ToString()) + System.Environment.NewLine + sError;
              sMessagio += sRiga;
            }
          }
        }

        if (!bTrovato)
          sMessagio += clsErrori.GetErrorDescription(enumErrore.GDPR_NESSUNA_CATEGORIA_PRESENTE);

        ClsException.GestException(sMessagio, enumErrorType.INFORMAZIONE, "btnDecryp_Click");
      }

      prBarElaborazione.Text = " ";
      prBarElaborazione.Visible = true;
    }






    /// <summary>
    /// faccio la verifica sui documenti cryptati o non secondo lo stato indicato di categoria
    /// </summary>
    private void btnVerificaCategoria_Click(object sender, EventArgs e)
    {
      // Verification does not check or offer to save unsaved encryption edits.
      TestaCategoria Categoria = null;
      try
      {
        Categoria = (TestaCategoria)grdDocumentiCriptati.CurrentRow.DataBoundItem;
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnVerificaCategoria_Click");
        return;
      }

      DialogResultBF iRisposta = ClsMessaggioCustom.showOptionCorrenteTutteAnnulla(clsErrori.GetErrorDescription(enumErrore.GDPR_VERIFICA_CRIPTOGRAFIA, Categoria.Descrizione));
      prBarElaborazione.Visible = true;
      prBarElaborazione.Visible = true;
      ClsCategoria.OnElaborazioneStato -= new EventHandler<EventArgsElaborazione>(objUtility_ElaborazioneStato);
      ClsCategoria.OnElaborazioneStato += new EventHandler<EventArgsElaborazione>(objUtility_ElaborazioneStato);
      
      if (iRisposta == DialogResultBF.Continua)
      {
        string sError = "";
        // On failure, only VerificaCategoria's error text is shown.
        if (!ClsCategoria.VerificaCategoria(Categoria.Codice.Value, ref sError))
        {
          ClsException.GestException(sError, enumErrorType.INFORMAZIONE, "btnVerificaCategoria_Click");
          return;
        }

        ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.GDPR_OPERAZIONE_COMPLETATA, Categoria.Descrizione) + System.Environment.NewLine + sError, enumErrorType.INFORMAZIONE, "btnVerificaCategoria_Click");
        return;
      }

      if (iRisposta == DialogResultBF.Tutte)
      {
        bool bTrovato = false;
        string sMessagio = "";
        // Every category is visited whatever its flag, so bTrovato is true for any non-empty list;
        // the no-category message appears only when ElencoCategorie is empty.
        foreach (TestaCategoria Item in ElencoCategorie)
        {
          bTrovato = true;
          sMessagio += "Elaborazione categoria: '" + Item.Descrizione + "'" + System.Environment.NewLine;

          string sError = "";
          ClsCategoria.VerificaCategoria(Item.Codice.Value, ref sError);
          if (!string.IsNullOrEmpty(sError))
            sMessagio += sError;
          else
          {
            string sRiga = clsErrori.GetErrorDescription(enumErrore.GDPR_OPERAZIONE_COMPLETATA, Item.Descrizione) + System.Environment.NewLine + sError;
            sMessagio += sRiga;
          }
        }

        if (!bTrovato)
          sMessagio += clsErrori.GetErrorDescription(enumErrore.GDPR_NESSUNA_CATEGORIA_PRESENTE);

        ClsException.GestException(sMessagio, enumErrorType.INFORMAZIONE, "btnVerificaCategoria_Click");
      }

      prBarElaborazione.Text = " ";
      prBarElaborazione.Visible = false;
    }




    /// <summary>
    /// Progress callback. The maximum changes only when the reported total differs, and the value
    /// is set to the processed count. For a total of 40 with 12 done, the text becomes the phase
    /// description followed by " Elaborazione  12 di 40". Application.DoEvents handles pending
    /// window messages so the bar can repaint between callbacks. If anything throws, such as the
    /// cast when e is of another type, a fixed fallback text is shown instead.
    /// </summary>
    private void objUtility_ElaborazioneStato(object sender, EventArgs e)
    {
      try
      {
        if (prBarElaborazione.Maximum != ((EventArgsElaborazione)e).TotaleDaElaborare)
          prBarElaborazione.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;

        prBarElaborazione.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
        prBarElaborazione.Text = ((EventArgsElaborazione)e).DescrizioneFase;

        if (prBarElaborazione.Maximum > 0)
          prBarElaborazione.Text += " Elaborazione  " + prBarElaborazione.Value1.ToString() + " di " + prBarElaborazione.Maximum.ToString();

        Application.DoEvents();
      }
      catch
      {
        prBarElaborazione.Text = "Non è possibile visualizzare lo stato di avanzamento. ";
      }
    }



    #endregion

  }

}

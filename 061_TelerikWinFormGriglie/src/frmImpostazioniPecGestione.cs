/*
 * Lets the user edit the PEC mail account settings held in a ClsMail_Parametri object that the
 * caller supplies. The constructor builds the controls and replaces their captions with looked-up
 * messages. Load binds every text box and drop-down to a property of that object and restores the
 * last saved window size. Save pushes pending edits into the object, checks them with Valida, then
 * updates or inserts the record. The two server actions share ServerMailBox, which connects over
 * IMAP with the values currently on screen, and closing the form stores its size.
 */
using System;
using System.Collections;
using System.Windows.Forms;

using Telerik.WinControls;
using Telerik.WinControls.UI;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

using Lanveren.BusinessObject.GestoreFramework;


namespace TelerikWinFormGriglie
{
	public partial class frmImpostazioniPecGestione : VELTADEX_RadForm
	{

    /// <summary>
    /// The object being edited; the bindings write control values straight into this
    /// caller-supplied instance, which Save then persists.
    /// </summary>
    ClsMail_Parametri _mail = null;
    /// <summary>
    /// Reads the stored window size in Load and writes it back in FormClosed, both under the same
    /// form key.
    /// </summary>
    public ClsRecent rec = new ClsRecent();
    /// <summary>
    /// Format string from InitializeDesignComponent; ServerMailBox fills its {0} placeholder with
    /// the list of mailbox names.
    /// </summary>
    String MSG_ELENCO_CASSETTE_POSTALI = "";

    public frmImpostazioniPecGestione(ClsMail_Parametri _mailGest)
    {
      InitializeComponent();
      // Must follow InitializeComponent, because it sets texts on controls that
      // InitializeComponent creates.
      InitializeDesignComponent();

      // Stored after the controls exist; the bindings to it are only created later, in Load.
      _mail = _mailGest;
    }

    /// <summary>
    /// Inizializzazione delle label dei componenti del form per la lingua selezionata
    /// </summary>
    public void InitializeDesignComponent()
    {
      // Each caption comes from GetMsg by key; if any lookup throws, the error is logged and the
      // remaining controls keep their designer text.
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        this.Text = GetMsg("2E06AC47-2EB2-43E6-AA72-51893A3533F2");
        lblCat.Text = GetMsg("45FC1F22-FF78-4FCA-BD53-BB392FD8E675");
        radGroupBox1.Text = GetMsg("194D4F4C-39DC-4760-A8A3-DEB42C6AA858"); //Account di Posta
        radGroupBox2.Text = GetMsg("1E5D6FC7-0A78-43FF-B329-5F097476A52E"); //Parametri
        radLabel1.Text = GetMsg("F7EB4FD0-6CD4-48E5-85F3-CBEC10E95325"); //Username
        radLabel2.Text = GetMsg("09BAD64B-E03F-4641-9513-750F2E3FBF5C"); //Indirizzo Posta Elettronica
        radLabel3.Text = GetMsg("F74340A9-ABD0-4D03-B3AF-0DF8622DB2BF"); //Password
        radLabel31.Text = GetMsg("35A53619-F94B-4367-8680-FBF77E9B939D");//Protocollo Imap
        radLabel4.Text = GetMsg("10B0D1B4-6D98-419A-BEA6-C7405990ADE4");//Categoria Notifiche PEC
        radLabel5.Text = GetMsg("707DD512-37F0-4574-94DD-830363DF497E"); //Server Mailbox
        radLabel6.Text = GetMsg("B05693A9-67F6-46B3-9AF1-8B4690059C2C"); //Porta Imap
        radLabel7.Text = GetMsg("7DB4AE17-C3A8-4247-AD64-7B98D1909EA7"); //Giorni recupero e-mail
        radLabel8.Text = GetMsg("70164DC9-290C-43FD-A4C4-DD79704F5034"); //Ditta
        radLabel9.Text = GetMsg("271CAD35-F2AE-4D7C-A360-967DACE956DF"); //Server Imap
        // Once Load binds txtmailbox to the mailbox property, the binding replaces this text with
        // the object's value.
        txtmailbox.Text = GetMsg("A3874A51-0DC8-4575-B239-0B67F5C8BF78");
        btnRetriveServerMailboxList.ButtonElement.ToolTipText = GetMsg("2FBA2BA9-C0E4-43A3-8264-E5467292CA7D"); //Retrieve the mailbox list form the remote server
        MSG_ELENCO_CASSETTE_POSTALI = GetMsg("C03B86BF-4167-4266-B3D1-7640EB51206A"); //Elenco cassette postali : {0}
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


    private void frmImpostazioniPecGestione_Load(object sender, EventArgs e)
    {
      try
      {

        //inserimento combo
        LoadTextCombo();
        int width, height;

        // GetRecent returns true only when a size was stored for this login; otherwise the
        // designer size of 592x467 stays.
        if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_PEC_MAIL_GEST", out width, out height))
        {
          this.Width = width;
          this.Height = height;
          this.CenterToScreen();
        }

      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmImpostazioniPecGestione_Load");
      }
    }

    private void LoadTextCombo()
    {
      try
      {
        // Each binding is cleared before it is added, because WinForms throws when the same
        // control property gets a second binding.
        txtImapPort.DataBindings.Clear();
        txtImapPort.DataBindings.Add("Text", _mail, "imapPort");

        txtIndirizzoImap.DataBindings.Clear();
        txtIndirizzoImap.DataBindings.Add("Text", _mail, "imapAddress");

        txtEmail.DataBindings.Clear();
        txtEmail.DataBindings.Add("Text", _mail, "indirizzoMittente");

        txtmailbox.DataBindings.Clear();
        txtmailbox.DataBindings.Add("Text", _mail, "mailbox");

        txtPassword.DataBindings.Clear();
        txtPassword.DataBindings.Add("Text", _mail, "password");

        txtNome.DataBindings.Clear();
        txtNome.DataBindings.Add("Text", _mail, "userName");

        txtGiorni.DataBindings.Clear();
        txtGiorni.DataBindings.Add("Text", _mail, "NumeroGiorniRecuperoEmail");

        //inserimento combo
        cmbCategoria.DisplayMember = "Descrizione";
        cmbCategoria.ValueMember = "Codice";
        // The DataSource is set before SelectedValue is bound, so the bound CodCategoria can be
        // matched against the Codice of a loaded item.
        cmbCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
        cmbCategoria.DataBindings.Clear();
        cmbCategoria.DataBindings.Add(new Binding("SelectedValue", _mail, "CodCategoria", true));

        cmbCategoriaNotifiche.DisplayMember = "Descrizione";
        cmbCategoriaNotifiche.ValueMember = "Codice";
        cmbCategoriaNotifiche.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
        cmbCategoriaNotifiche.DataBindings.Clear();
        cmbCategoriaNotifiche.DataBindings.Add(new Binding("SelectedValue", _mail, "CodCategoriaNotifiche", true));

        cmbDitta.DisplayMember = "Descrizione";
        cmbDitta.ValueMember = "Codice";
        ClsDitte ditte = new ClsDitte();
        cmbDitta.DataSource = ditte.GetAllCollection();
        cmbDitta.DataBindings.Clear();
        cmbDitta.DataBindings.Add(new Binding("SelectedValue", _mail, "CodiceDitta", true));

        // Fixed values: 0 for SSL and 1 for START_TLS. ServerMailBox parses the selected value
        // into the protocol number it passes to ListMailbox.
        cmb_ProtocolloSmtp.Items.Add(new Telerik.WinControls.UI.RadListDataItem("SSL", 0));
        cmb_ProtocolloSmtp.Items.Add(new Telerik.WinControls.UI.RadListDataItem("START_TLS", 1));

        cmb_ProtocolloSmtp.DataBindings.Clear();
        cmb_ProtocolloSmtp.DataBindings.Add("SelectedValue", _mail, "ProtocolloSmtp");
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadTextCombo");
      }
    }

    private void frmImpostazioniPecGestione_FormClosed(object sender, FormClosedEventArgs e)
    {
      try
      {
        // Saved under the same key that Load reads, so the next opening restores this size.
        rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_PEC_MAIL_GEST", this.Width, this.Height);
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmImpostazioniPecGestione_FormClosed");
      }
    }

    private void btnSalva_Click(object sender, EventArgs e)
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        //imposta come attiva la lsita che è in focus nella textbox
        this.Validate();
        string msg_err = "";
        lblCat.Focus();
        if (!_mail.Valida(out msg_err))
        {           
          ClsException.GestException(msg_err, enumErrorType.ERRORE, "btnSalva_Click");
          return;
        }

        // An IdMailParametri above zero marks an existing record to update; zero or below means a
        // new record to insert.
        if (_mail.IdMailParametri > 0)
          _mail.Update(out msg_err);
        else
          _mail.Insert(out msg_err);

        // The form closes only when the save returns no error text; otherwise it stays open with
        // the user's edits.
        if (msg_err != string.Empty)
          ClsException.GestException(msg_err, enumErrorType.ERRORE, "btnSalva_Click");
        else
          this.Close();
      }
      catch (Exception ex)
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
      this.Close();
    }

    private void btnRetriveServerMailboxList_Click(object sender, EventArgs e)
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        this.Validate();
        // True makes ServerMailBox also show the list of mailboxes it found.
        Boolean bViewMailBox = true;
        ServerMailBox(bViewMailBox);
      }
      catch (Exception exc)
      {
        ClsException.GestException(exc, enumErrorType.ERRORE, "btnRetriveServerMailboxList_Click");
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }  
    }

    private void btnVerificaAccount_Click(object sender, EventArgs e)
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        this.Validate();
        // False only tests the connection; the information message E003136 appears when
        // ServerMailBox returns true.
        Boolean bViewMailBox = false;
        if (ServerMailBox(bViewMailBox))
          ClsException.GestException(enumErrore.E003136, enumErrorType.INFORMAZIONE);
      }
      catch (Exception exc)
      {
        ClsException.GestException(exc, enumErrorType.ERRORE, "btnVerificaAccount_Click");
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }                  
    }

    private Boolean ServerMailBox(Boolean bViewMailBox)
    {
      try
      {
        string _Server = null;
        string _Username = null;
        string _Password = null;
        string _Msg = "";
        ArrayList mailbox = new ArrayList();
        int _iImapPort;
        // Text that is not a number leaves the port at 0. For example, "abc" gives 0, which fails
        // the port > 0 check below and returns false without contacting the server.
        Int32.TryParse(txtImapPort.Text, out _iImapPort);
        int _ProtocolloConnessione; 
        Int32.TryParse(cmb_ProtocolloSmtp.SelectedValue.ToString(), out _ProtocolloConnessione);        
        if (txtIndirizzoImap.Text != null && txtImapPort.Text != null && txtNome.Text != null && txtPassword.Text != null && _iImapPort>0)
        {
          _Server = txtIndirizzoImap.Text;
          _Username = txtNome.Text;
          _Password = txtPassword.Text;
          string msg;
          // Returns the mailbox names and reports any server error through msg.
          mailbox = clsArchiviaEmailPec.ListMailbox(_iImapPort, _Server, _Username, _Password, _ProtocolloConnessione, out msg);                    
          if (bViewMailBox && mailbox.Count > 0)
          {
            for (int i = 0; i < mailbox.Count; i++)
            {
              // Each name goes on its own line after " - ". For example, INBOX and Sent give "\r\n
              // - INBOX\r\n - Sent".
              _Msg = _Msg + "\r\n - " + mailbox[i].ToString();
            }
            ClsException.GestException(String.Format(MSG_ELENCO_CASSETTE_POSTALI, _Msg), enumErrorType.INFORMAZIONE, true, true, "ServerMailBox");             
          }            
          // An error message decides the result. Even when the list was already shown, the method
          // returns false.
          if (msg?.Length > 0)
          {
            ClsException.GestException(msg, enumErrorType.ERRORE, "ServerMailBox");
            return false;
          }            
        }
        else
          return false;
        // Reached only after the server call returned without an error message.
        return true;                  
      }
      catch (Exception exc)
      {
        // After the exception is logged, control falls through to the final return false.
        ClsException.GestException(exc, enumErrorType.ERRORE, "ServerMailBox");          
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
      return false;
    }
  }
}

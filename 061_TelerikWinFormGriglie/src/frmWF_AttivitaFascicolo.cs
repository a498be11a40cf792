/*
 * Shows the workflow activities of one dossier in a read-only grid, with the dossier and flow
 * descriptions in the header labels. The constructor keeps both codes, and the Load handler uses
 * them to fill the labels and the three binding sources behind the grid and its lookup columns.
 * The window size is restored on load and saved on close under one login-specific key. Exceptions
 * in each step are passed to the shared exception handler and are not rethrown.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;



namespace TelerikWinFormGriglie
{
  public partial class frmWF_AttivitaFascicolo : VELTADEX_RadForm
  {
    private const string NomeClasse = "frmWF_AttivitaFascicolo";
    #region enum


    #endregion enum

    #region Variabili di Classe

    int codFascicolo;
    int codWF;
    public ClsRecent rec = new ClsRecent();


    #endregion Variabili di Classe

    #region Costruttore

    public frmWF_AttivitaFascicolo(int _codFascicolo, int _codWF)
    {
      InitializeComponent();
      // The designer controls must exist before their captions are replaced with localized text.
      InitializeDesignComponent();

      // The codes are only read later, in LoadGriglia during Load, so storing them after
      // initialization is enough.
      this.codFascicolo = _codFascicolo;
      this.codWF = _codWF;
    }

    #endregion Costruttore

    #region property
    #endregion property

    #region metodi

    public void InitializeDesignComponent()
    {
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

      try
      {
        this.Text = GetMsg("BA0B7B45-9933-425D-A281-4DEC15E625CA");
        // 2BA5B6B3-BD96-43E4-8918-EF6EDE8FFD5E=Flusso
        this.radLabel1.Text = GetMsg("2BA5B6B3-BD96-43E4-8918-EF6EDE8FFD5E");
        // 7AEBD0F6-4A41-4FF4-A0A2-BA44B64A1EED=Fascicolo
        this.radLabel2.Text = GetMsg("7AEBD0F6-4A41-4FF4-A0A2-BA44B64A1EED");
      }
      catch (Exception ex)
      {
        Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
      }
      finally
      {
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
      }
    }

    #endregion metodi


    private void frmWF_AttivitaFascicolo_Load(object sender, EventArgs e)
    {
      try
      {
        LoadGriglia();

        int width, height;
        // The key must match the one written in FormClosed. If no size is stored, the designer
        // size and position stay unchanged.
        if (rec.GetRecent(ClsFramework.Login, "FORM_WF_ATTIVITA_FASCICOLO", out width, out height))
        {
          this.Width = width;
          this.Height = height;

          this.CenterToScreen();
        }
      }
      catch (Exception ex)
      {
        Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frmWF_AttivitaFascicolo_Load");
      }
    }


  private void frmWF_AttivitaFascicolo_FormClosed(object sender, FormClosedEventArgs e)
    {
      try
      {
        rec.SetRecent(ClsFramework.Login, "FORM_WF_ATTIVITA_FASCICOLO", this.Width, this.Height);
      }
      catch (Exception ex)
      {
        Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "frmWF_AttivitaFascicolo_FormClosed");
      }
    }

    private void LoadGriglia()
    {
      try
      {
        TestaFascicolo fascicolo = TestaFascicolo.GetByPk(codFascicolo);
        // When no record is found, the label keeps its designer placeholder text.
        if (null != fascicolo)
          lblFascicolo.Text = fascicolo.Descrizione;

        clsWF_MTesta flusso = clsWF_MTesta.GetByPk(codWF);
        if (null != flusso)
          lblFlusso.Text = flusso.Descrizione;

        // The grid's MasterTemplate is bound to this binding source, so replacing its DataSource
        // reloads the rows.
        clsWFAttivitaCollectionBindingSource.DataSource = ClsWF_Attivita.GetByCodFascicolo(codFascicolo);
        // These lists feed the Attivita and Stato combo columns, which turn stored codes into
        // display text.
        clsWFMCorpoCollectionBindingSource.DataSource = clsWF_MCorpo.GetAll();
        statoWorkFlowBindingSource.DataSource = Utility.StatoWorkFlow.GetAllDecodificaStatoWF();
      }
      catch (Exception ex)
      {
        Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "LoadGriglia");
      }
    }

    private void btnEsci_Click(object sender, EventArgs e)
    {
      this.Close();
    }


  }
}

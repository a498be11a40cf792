/*
 * Shows the detail rows of an extended search for one category in a read-only grid. A caller first
 * runs the public LoadDati, which stores the search header, category id and count in fields. Those
 * fields let the Filtri menu item and Enter in txtTop run the same search again with a new row
 * limit. The private LoadDati runs the search, loads thumbnails and binds the first result's
 * table. Clicking a thumbnail cell downloads the document, double-clicking opens the viewer on all
 * result rows, and the form size is saved per login on close and restored on load.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace TelerikWinFormGriglie
{
  public partial class frmRicercaEstesoDettaglioFiltro : VELTADEX_RadForm // Form 
  {
    private const string NomeClasse = "frmRicercaEstesoDettaglioFiltro";

    /// <summary>
    /// Kept from the last LoadDati call so that reloads and document lookups reuse the same
    /// category and count.
    /// </summary>
    private int idCategoriaCorrente;
    private int numeroElemtiTrovatiCorrente;

    #region "Dichiarazione delle proprietà"
    public ClsRecent rec = new ClsRecent();
    /// <summary>
    /// Reads the hidden IdCampo cell of the grid's current row. Returns 0 when there is no current
    /// row, when the bound table has no IdCampo column, or when the value does not parse as an int.
    /// </summary>
    public int DocumentoCorrenteID
    {
      get 
      {
        int iResult = 0;
        if (grdElencoCategorie.CurrentRow != null && grdElencoCategorie.Columns.Contains("IdCampo"))
        {
          int.TryParse(grdElencoCategorie.CurrentRow.Cells["IdCampo"].Value.ToString(),out iResult);
        }
        return iResult;
      }
    }
    #endregion

    #region "Dichiarazione delle variabili interne"
    /// <summary>
    /// Replaced by LoadDati; the reload handlers pass it back into the search.
    /// </summary>
    private ClsRicercaTestata ricercaTestataCorrente = new ClsRicercaTestata();
    /// <summary>
    /// Holds the first search result. Double-click reads its table, so it reflects the last search
    /// that returned rows.
    /// </summary>
    private ClsRicercaRisultati risultatiCorrente = new ClsRicercaRisultati();
    private frm_Visualizzatore _frm_Visualizzatore;
    #endregion


    /// <summary>
    /// Costruttore semplice della classe
    /// </summary>
    public frmRicercaEstesoDettaglioFiltro()
    {
      // The two grid handlers are attached here rather than in the designer. A failure is logged
      // through GestException instead of being thrown to the caller.
      try
      {
        InitializeComponent();

        grdElencoCategorie.CellFormatting += grdElncoCategorie_CellFormatting;

        grdElencoCategorie.CellClick += grdElncoCategorie_CellClick;
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
      }
    }
    #region Colonna Anteprima

    /// <summary>
    /// Acts only on cells of an image column whose value is a byte array, which are the thumbnails.
    /// The document is fetched by the current category and DocumentoCorrenteID, which is the grid's
    /// current row, not e.Row. The viewer control is used only to download the document and is
    /// disposed afterwards.
    /// </summary>
    private void grdElncoCategorie_CellClick(object sender, GridViewCellEventArgs e)
    {
      if (e.Row != null)
      {
        var t = e.Row.Cells[e.Column.Index];
        if (t != null && t.Value != null)
        {
          if (t.ColumnInfo.GetType().Name == "GridViewImageColumn")
          {
            if (e.Row.Cells[e.Column.Index].Value is byte[])
            {
              var f = new UserControlViewer_Base();
              if (f != null)
              {
                var d = ClsDocumento.GetDocumentoById(idCategoriaCorrente, DocumentoCorrenteID, false);
                if (d != null)
                {
                  f.LoadFile(d,true);

                  var u = new ClsUtenti();
                  // Check-in/out settings are applied only when the logged-in user is found and
                  // the check-in/out parameter is on. Otherwise ScaricaDocumento runs with the
                  // viewer's own defaults.
                  if (u.GetUtente(ClsFramework.Login,out u))
                  {
                    if (ClsParametri.getControlloCheckInOut())
                    {
                      bool b_isAbilitatoCheckInOut = true;
                      var b_checkOutFileGrafici = ClsParametri.getControlloCheckInOut_FileGrafici();

                      var s_Utente = u.Login;
                      var s_cartellaEstratti = string.Empty;
                      // A user with no extraction folder gets PATH_APPLICAZIONE plus "\App". For
                      // example, an application path "C:\Prog" gives "C:\Prog\App".
                      if (string.IsNullOrEmpty(u.CartellaEstratti))
                      {
                        s_cartellaEstratti = ClsFramework.PATH_APPLICAZIONE + @"\App";
                      }
                      else
                      {
                        s_cartellaEstratti = u.CartellaEstratti;
                      }
                      f.IsAbilitatoCheckInOut = b_isAbilitatoCheckInOut;
                      f.UtenteFileEstratto = s_Utente;
                      f.PathCartellaEstratti = s_cartellaEstratti;
                    }
                  }
                  f.ScaricaDocumento();
                }
                d = null;
              }
              f.Dispose();
            }
          }
        }
      }
    }

    /// <summary>
    /// Decodes the thumbnail bytes only to learn their height. The row then grows to fit the image,
    /// and ImageLayout.None draws it at its natural size. The Image is disposed at once because
    /// only its dimensions are needed. Bytes that are not a valid image raise an exception, which
    /// is logged.
    /// </summary>
    private void grdElncoCategorie_CellFormatting(object sender, CellFormattingEventArgs e)
    {
      try
      {
        var t = e.Row.Cells[e.Column.Index];
        if (t != null && t.Value != null)
        {
          if (t.ColumnInfo.GetType().Name == "GridViewImageColumn")
          {
            var r = t.Value as byte[];
            if (r != null)
            {
              using (Stream s = new MemoryStream(r))
              {
                if (r != null)
                {
                  var im = Image.FromStream(s);
                  t.ColumnInfo.ImageLayout = System.Windows.Forms.ImageLayout.None;
                  t.RowInfo.Height = im.Height;
                  im.Dispose();
                }
              }
            }
          }
        }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grdElncoCategorie_CellFormatting");
      }
    }
    #endregion
    #region "Gestione Eventi di default"

    private void frmRicercaEstesoDettaglioFiltro_Load(object sender, EventArgs e)
    {
      try
      {
        // GetTopGriglia returns a nullable value, so an unset parameter leaves the box empty.
        txtTop.Text = ClsParametri.GetTopGriglia().ToString();

        grdElencoCategorie.MasterTemplate.EnableFiltering = true;
        grdElencoCategorie.MasterTemplate.AutoExpandGroups = true;
        grdElencoCategorie.EnableFiltering = true;
        grdElencoCategorie.ShowFilteringRow = false;
        grdElencoCategorie.ShowHeaderCellButtons = true;

        int width;
        int height;
              // The saved size is stored under the login and this form key. When none is found,
              // the designer size and start position remain.
              if (rec.GetRecent(ClsFramework.Login, "FORM_RICERCA_ESTESA_DETTAGLIO_FILTRO", out width, out height))
              {
                this.Width = width;
                this.Height = height;
                CenterToScreen();
              }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmRicercaEstesoDettaglioFiltro_Load");
      }
    }

    private void frmRicercaEstesoDettaglioFiltro_FormClosed(object sender, FormClosedEventArgs e)
    {
      try
      {
        // Saves the closing size under the same key that Load reads.
        rec.SetRecent(ClsFramework.Login, "FORM_RICERCA_ESTESA_DETTAGLIO_FILTRO", this.Width, this.Height);
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmRicercaEstesoDettaglioFiltro_FormClosed");
      }
    }
    #endregion
    #region "Gestione Indice Documento"    
    private void btnEsci_Click(object sender, EventArgs e)
    {
      Close();
    }
    #endregion
    #region "Gestione funzionalità specifiche del FORM"
    /// <summary>
    /// Carica i dati in griglia e setta le impostazioni minime
    /// dello stato del form. Questo è il metodo principale di impostazione dei dati, dei parametri, delle variabili interne di Form e della visibilita' dei menu
    /// </summary>
    /// <param name="ricercaTestata">ClsRicercaTestata Ricerca Testata</param>
    /// <param name="idCategoria">int Id Categoria</param>
    /// <param name="numeroElemtiTrovati">int Numero Elementi Trovati</param>
    public void LoadDati(ClsRicercaTestata ricercaTestata, int idCategoria, int numeroElemtiTrovati)
    {
      // Each new call resets the row limit to the configured default. The reload handlers skip
      // this step and keep whatever the user typed.
      try
      {
        txtTop.Text = ClsParametri.GetTopGriglia().ToString();
        LoadDati(ricercaTestata, idCategoria, numeroElemtiTrovati, true);
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadDati");
      }
    }

    private void LoadDati(ClsRicercaTestata ricercaTestata, int idCategoria, int numeroElemtiTrovati, bool bResetLayout)
    {
      try
      {
        // The caption shows the category name looked up from its id.
        this.Text = "RICERCA ESTESA DETTAGLIO FILTRO CATEGORIA: " +
                    ClsCategoria.TrovaNomeCategoria(idCategoria);

       

        ricercaTestataCorrente = ricercaTestata;
        idCategoriaCorrente = idCategoria;
        numeroElemtiTrovatiCorrente = numeroElemtiTrovati;
        // Grid filters are cleared so that a reload does not hide rows of the new result.
        grdElencoCategorie.FilterDescriptors.Clear();
        // Shows the count passed by the caller, not the number of rows bound.
        txtVisibili.Text = numeroElemtiTrovati.ToString();
        var iTop = 0;

        // If the text is not an integer, such as "" or "abc", the configured top is used. When
        // that is unset too, iTop stays 0.
        if (!int.TryParse(txtTop.Text, out iTop))
        {
          if (ClsParametri.GetTopGriglia().HasValue)
          {
            iTop = ClsParametri.GetTopGriglia().Value;
          }
        }

        // Only the first entry of the result list is displayed and kept.
        var ris = ricercaTestata.EseguiRicerca(false, idCategoria, iTop, true);
        if (ris != null && ris.Count > 0)
        {
          var dt = ris[0].dtCategoria;

          // A value of 1 enables reading and creating previews. LeggiThumbnail receives the flag
          // together with the table.
          var _controlloAttivaAnteprime = ClsParametri.getControlloAbilitaCreazioneAnteprime();  //se 1 allora abilito legge e crea anteprime
                                                                              //leggo le anteprime
          ClsGestoreFiles.LeggiThumbnail(dt, _controlloAttivaAnteprime);

                

                if (dt != null)
            {
                if (dt.Columns.Contains("File Collegato"))
                {
                    // The linked-file column is removed before binding, so it never appears in the
                    // grid.
                    dt.Columns.Remove("File Collegato");
                }
            }
                    

          // When the search returns nothing, this branch is skipped. The grid keeps its previous
          // data and risultatiCorrente is unchanged.
          grdElencoCategorie.DataSource = dt;

          risultatiCorrente = new ClsRicercaRisultati();
          risultatiCorrente = ris[0];
        }
        // IdCampo is hidden but stays bound, because DocumentoCorrenteID and the double-click
        // handler read it.
        if (grdElencoCategorie.Columns.Contains("IdCampo"))
        {
          grdElencoCategorie.Columns["IdCampo"].IsVisible = false;
        }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadDati");
      }
    }
    #endregion

    /// <summary>
    /// The Filtri menu item reruns the stored search with the current row limit.
    /// </summary>
    private void radMenuItem1_Click(object sender, EventArgs e)
    {
      // ricarica
      LoadDati(ricercaTestataCorrente, idCategoriaCorrente, numeroElemtiTrovatiCorrente, false);
    }

    private void txtTop_KeyPress(object sender, KeyPressEventArgs e)
    {
      // Enter applies the edited row limit by rerunning the stored search.
      if (e.KeyChar == (char)Keys.Enter)
      {
        // ricarica
        LoadDati(ricercaTestataCorrente, idCategoriaCorrente, numeroElemtiTrovatiCorrente, false);
      }
    }

    private void grdElncoCategorie_Resize(object sender, EventArgs e)
    {
    }

    /// <summary>
    /// Builds the viewer's document list from every row of the stored result table, not from the
    /// rows left visible by grid filters. Each IdCampo is converted with Convert.ToInt32. Any open
    /// viewer is closed before the new one opens, positioned on the current row's document, under
    /// the same MDI parent as this form.
    /// </summary>
    private void grdElncoCategorie_DoubleClick(object sender, EventArgs e)
    {
      try
      {
        var l_documenti = new List<Documento>();

        l_documenti = risultatiCorrente.dtCategoria.AsEnumerable().Select(x => new Documento(idCategoriaCorrente, Convert.ToInt32(x["IdCampo"]))).ToList();

        ClsUtilityInterfacciaForm.ClosedForm(typeof(frm_Visualizzatore));
        _frm_Visualizzatore = new frm_Visualizzatore(FormChiamante.FRM_RICERCA_ESTESA_DETTAGLIO_FILTRO, l_documenti, DocumentoCorrenteID, idCategoriaCorrente);
        _frm_Visualizzatore.WindowState = FormWindowState.Normal;
        _frm_Visualizzatore.MdiParent = this.MdiParent;
        _frm_Visualizzatore.SetText(this);
        _frm_Visualizzatore.Show();
        _frm_Visualizzatore.Select();
        
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grdElncoCategorie_DoubleClick");
      }
    }
  }
}

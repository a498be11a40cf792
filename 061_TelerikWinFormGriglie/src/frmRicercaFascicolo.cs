/*
 * A Telerik WinForms form for searching fascicoli that can open in three modes, chosen by its
 * constructor: plain search, linked to a list of documents, or linked to the current document.
 * Each constructor builds the designer controls, sets the grid caption through GetMsg, calls
 * CaricaCombo and setDataTimer, records whether the caller is the SDK and hooks the close handler.
 * The modes differ in whether the new and view commands are enabled, whether the grid allows
 * multiple selection and whether the document filter stays visible. On load the form restores its
 * saved size and position for the current login, sets the row limit in txtTop and runs Ricerca. On
 * close it stores its bounds and saves the grid layout under a key chosen by whether the
 * new-fascicolo command is enabled.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.SqlClient;
using System.Drawing;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Telerik.WinControls.UI.Docking;
using TelerikWinFormGriglie.Fascicoli;

namespace TelerikWinFormGriglie
{
	public partial class frmRicercaFascicolo : VELTADEX_RadForm
	{
		#region Dichiarazioni
	
        /// <summary>
        /// Punta al documento correntemente visualizzato dal GestoreDocumentale 
        /// </summary>
        private ClsDocumento docChiamante;
        /// <summary>
        /// Only the two document constructors set this; the search-only constructor leaves it null.
        /// </summary>
        private System.Windows.Forms.Form MdiPrincipale;
		/// <summary>
		/// Contiene la lista dei fascicoli trovati
		/// </summary>
		public List<int> Fascicoli = new List<int>();
		/// <summary>
		/// Contiene la lista dei documenti passati per parametro
		/// </summary>
		private List<Documento> listaDocumenti = new List<Documento>();
        /// <summary>
        /// Contiene la lista dei fascicoli associati con lo stesso oggetto del documento
        /// </summary>
        private CorpoFascicoli_Collection FascicoliAss = new CorpoFascicoli_Collection();
		/// <summary>
		/// Se true lancia subito la ricerca! Indica se il form viene chiamato per consentire
		/// la ricerca automatica 
		/// </summary>
		private bool paramRicercaAutomatica;

        /// <summary>
        /// Se true gli accessi arrivano da WebService/SDK
        /// </summary>
        private bool FromSDK;

		private bool bAttivaRicerca = true;

        /// <summary>
        /// Created with the form; Load reads and FormClosed writes the window geometry through it,
        /// under the key FORM_RICERCA_FASCICOLO and the current login.
        /// </summary>
        private ClsRecent rec = new ClsRecent();
		/// <summary>
		/// Left null unless assigned elsewhere. Null is not equal to String.Empty, so the close
		/// handler still saves the grid layout in that case. Only an empty string skips the save.
		/// </summary>
		private string ID_Key_Griglia_Layout;
        private int iWidthAlfa = 278;
        private int iWidthFilter = 110;
        private int iWidthFilterA = 46;


        #region Messaggi

        private string Msg_Tutti;
        private string Msg_Contiene;
        private string Msg_NonContiene;
        private string Msg_Da;
        private string Msg_A;
        private string Msg_FascAssoDoc;
        private string Msg_FascNonAssoDoc;

        /// <summary>
        /// Caption texts for the dynamic fields: seven each for the alphanumeric, integer and
        /// decimal groups and five for dates, matching the counts of the label, editor and
        /// drop-down sets declared below.
        /// </summary>
        private string lblAlfa1;
        private string lblAlfa2;
        private string lblAlfa3;
        private string lblAlfa4;
        private string lblAlfa5;
        private string lblAlfa6;
        private string lblAlfa7;
        private string lblmskInt1;
        private string lblmskInt2;
        private string lblmskInt3;
        private string lblmskInt4;
        private string lblmskInt5;
        private string lblmskInt6;
        private string lblmskInt7;
        private string lblmskDecimal1;
        private string lblmskDecimal2;
        private string lblmskDecimal3;
        private string lblmskDecimal4;
        private string lblmskDecimal5;
        private string lblmskDecimal6;
        private string lblmskDecimal7;
        private string lblDateTime1;
        private string lblDateTime2;
        private string lblDateTime3;
        private string lblDateTime4;
        private string lblDateTime5;


        #endregion

        #region Controlli

        private System.ComponentModel.IContainer components;
        private RadLabel lblFiltroDocumenti;
        private RadDropDownList ddlFiltroDocumento;
        private RadLabel radLabel9;
        private RadLabel radLabel8;
        private RadDropDownList ddlRiferimento3;
        private RadTextBox txtRiferimento3;
        private RadLabel radLabel10;
        private RadDropDownList ddlRiferimento2;
        private RadTextBox txtRiferimento2;
        private RadDropDownList ddlRiferimento1;
        private RadTextBox txtRiferimento1;
        private RadDropDownList ddlNote;
        private RadDropDownList ddlDataChiusura;
        private RadDropDownList ddlDataApertura;
        private RadDropDownList ddlFascicolo1;
        private RadLabel radLabel6;
        private RadTextBox txtNote;
        private VELTADEX_RadDateTimePicker dtDataChiusura2;
        private VELTADEX_RadDateTimePicker dtDataChiusura;
        private VELTADEX_RadDateTimePicker dtDataApertura2;
        private RadTextBox txtFascicolo;
        private RadLabel radLabel7;
        private RadLabel radLabel2;
        private RadLabel radLabel1;
        private VELTADEX_RadDateTimePicker dtDataApertura;
        private CommandBarStripElement commandBarStripElement1;
        private CommandBarButton btnConferma;
        private CommandBarButton btnAzzeraFiltri;
        private CommandBarButton btnAlimenta;
        private CommandBarButton btnAggiornaRicerca;
        private CommandBarButton btnAnnulla;
        private CommandBarStripElement commandBarStripElement2;
        private CommandBarButton commandBarButton1;
        private CommandBarButton commandBarButton2;
        private CommandBarButton commandBarButton3;
        private CommandBarButton commandBarButton4;
        private CommandBarButton commandBarButton5;
        private RadDropDownList ddlDataAperturaA;
        private RadDropDownList ddlDataChiusuraA;
        private RadPanel pUserControl;
        private UC_Fascicoli ucFascicoli;
        private RadPanel pGriglia;
        private VELTADEX_RadGridView grdRisultati;
        private RadCheckBox chkBloccato;
        private RadCheckBox chkCompleto;
        private RootRadElement object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae;
        private RadTextBox txtVisibili;
        private RadLabel lblRecordVisibili;
        private RadTextBox txtNumeroFiltrati;
        private RadLabel lblRecordTrovati;
        private RadTextBox txtTop;
        private RadLabel lblRecordVisualizzati;
        private RadMenu radMenu1;
        private VELTADEX_RadMenuItem btnChiudi;
        private VELTADEX_RadMenuItem btnApriFiltri;
        private VELTADEX_RadMenuItem btnRimuoviFiltri;
        private VELTADEX_RadMenuItem btnStrumenti;
        private VELTADEX_RadMenuItem btnNuovoFascicolo;
        private VELTADEX_RadMenuItem SelezionaFascicolo;
        private VELTADEX_RadMenuItem btnVisualizzaFascicolo;
        private VELTADEX_RadMenuItem btnSeleziona;
        private RadPanel panel1;
        private RadDock radDock1;
        private ToolWindow twFiltri;
        private DocumentContainer documentContainer1;
        private ToolTabStrip toolTabStrip1;
        private DocumentTabStrip documentTabStrip1;
        private DocumentWindow dwView;
        private RadPanel pnlTop;
        private RadPanel radPanel1;
        private RadButton btnRipristinaFiltri;
        private RadLabel lblSpace;
        private RadButton btnCerca;

        #endregion

        #region Label e TextBox Dinamici

        /// <summary>
        /// Dynamic filter controls are created with the form, as a label, an editor and a drop-down
        /// for each field. Alphanumeric fields use text boxes, integer and decimal fields use
        /// masked edit boxes, and date fields use date pickers.
        /// </summary>
        RadLabel labelAlfa1 = new RadLabel();
        RadLabel labelAlfa2 = new RadLabel();
        RadLabel labelAlfa3 = new RadLabel();
        RadLabel labelAlfa4 = new RadLabel();
        RadLabel labelAlfa5 = new RadLabel();
        RadLabel labelAlfa6 = new RadLabel();
        RadLabel labelAlfa7 = new RadLabel();

        RadTextBox textAlfa1 = new RadTextBox();
        RadTextBox textAlfa2 = new RadTextBox();
        RadTextBox textAlfa3 = new RadTextBox();
        RadTextBox textAlfa4 = new RadTextBox();
        RadTextBox textAlfa5 = new RadTextBox();
        RadTextBox textAlfa6 = new RadTextBox();
        RadTextBox textAlfa7 = new RadTextBox();

        RadDropDownList dropAlfa1 = new RadDropDownList();
        RadDropDownList dropAlfa2 = new RadDropDownList();
        RadDropDownList dropAlfa3 = new RadDropDownList();
        RadDropDownList dropAlfa4 = new RadDropDownList();
        RadDropDownList dropAlfa5 = new RadDropDownList();
        RadDropDownList dropAlfa6 = new RadDropDownList();
        RadDropDownList dropAlfa7 = new RadDropDownList();

        RadLabel labelmskInt1 = new RadLabel();
        RadLabel labelmskInt2 = new RadLabel();
        RadLabel labelmskInt3 = new RadLabel();
        RadLabel labelmskInt4 = new RadLabel();
        RadLabel labelmskInt5 = new RadLabel();
        RadLabel labelmskInt6 = new RadLabel();
        RadLabel labelmskInt7 = new RadLabel();

        RadMaskedEditBox textmskInt1 = new RadMaskedEditBox();
        RadMaskedEditBox textmskInt2 = new RadMaskedEditBox();
        RadMaskedEditBox textmskInt3 = new RadMaskedEditBox();
        RadMaskedEditBox textmskInt4 = new RadMaskedEditBox();
        RadMaskedEditBox textmskInt5 = new RadMaskedEditBox();
        RadMaskedEditBox textmskInt6 = new RadMaskedEditBox();
        RadMaskedEditBox textmskInt7 = new RadMaskedEditBox();

        RadDropDownList dropInt1 = new RadDropDownList();
        RadDropDownList dropInt2 = new RadDropDownList();
        RadDropDownList dropInt3 = new RadDropDownList();
        RadDropDownList dropInt4 = new RadDropDownList();
        RadDropDownList dropInt5 = new RadDropDownList();
        RadDropDownList dropInt6 = new RadDropDownList();
        RadDropDownList dropInt7 = new RadDropDownList();

        RadLabel labelmskDecimal1 = new RadLabel();
        RadLabel labelmskDecimal2 = new RadLabel();
        RadLabel labelmskDecimal3 = new RadLabel();
        RadLabel labelmskDecimal4 = new RadLabel();
        RadLabel labelmskDecimal5 = new RadLabel();
        RadLabel labelmskDecimal6 = new RadLabel();
        RadLabel labelmskDecimal7 = new RadLabel();

        RadMaskedEditBox textmskDecimal1 = new RadMaskedEditBox();
        RadMaskedEditBox textmskDecimal2 = new RadMaskedEditBox();
        RadMaskedEditBox textmskDecimal3 = new RadMaskedEditBox();
        RadMaskedEditBox textmskDecimal4 = new RadMaskedEditBox();
        RadMaskedEditBox textmskDecimal5 = new RadMaskedEditBox();
        RadMaskedEditBox textmskDecimal6 = new RadMaskedEditBox();
        RadMaskedEditBox textmskDecimal7 = new RadMaskedEditBox();

        RadDropDownList dropDecimal1 = new RadDropDownList();
        RadDropDownList dropDecimal2 = new RadDropDownList();
        RadDropDownList dropDecimal3 = new RadDropDownList();
        RadDropDownList dropDecimal4 = new RadDropDownList();
        RadDropDownList dropDecimal5 = new RadDropDownList();
        RadDropDownList dropDecimal6 = new RadDropDownList();
        RadDropDownList dropDecimal7 = new RadDropDownList();

        RadLabel labelDateTime1 = new RadLabel();
        RadLabel labelDateTime2 = new RadLabel();
        RadLabel labelDateTime3 = new RadLabel();
        RadLabel labelDateTime4 = new RadLabel();
        RadLabel labelDateTime5 = new RadLabel();

        VELTADEX_RadDateTimePicker textDateTime1 = new VELTADEX_RadDateTimePicker();
        VELTADEX_RadDateTimePicker textDateTime2 = new VELTADEX_RadDateTimePicker();
        VELTADEX_RadDateTimePicker textDateTime3 = new VELTADEX_RadDateTimePicker();
        VELTADEX_RadDateTimePicker textDateTime4 = new VELTADEX_RadDateTimePicker();
        VELTADEX_RadDateTimePicker textDateTime5 = new VELTADEX_RadDateTimePicker();

        RadDropDownList dropDateTime1 = new RadDropDownList();
        RadDropDownList dropDateTime2 = new RadDropDownList();
        RadDropDownList dropDateTime3 = new RadDropDownList();
        RadDropDownList dropDateTime4 = new RadDropDownList();
        RadDropDownList dropDateTime5 = new RadDropDownList();

        #endregion

		#endregion

		#region Costruttori

		/// <summary>
		/// Plain search mode. MdiPrincipale and docChiamante are not set, and the grid keeps its
		/// designer selection mode.
		/// </summary>
		public frmRicercaFascicolo(bool bSdk)
		{
			// This call is required by the Windows Form Designer.
			InitializeComponent();
			InitializeDesignComponent();
			grdRisultati.TableElement.Text = GetMsg("CFF49736-FE17-4997-9275-B52C924D64EA");
            // With the new-fascicolo command disabled, FormClosed later saves the grid layout
            // under id "2" instead of "1".
            btnNuovoFascicolo.Enabled = false;
            btnVisualizzaFascicolo.Enabled = false;
			CaricaCombo();
            setDataTimer();
            this.FromSDK = bSdk;
            this.FormClosed += new FormClosedEventHandler(frmRicercaFascicolo_FormClosed);
		} 
		
		/// <summary>
		/// Document-list mode: the grid allows multiple selection, docChiamante is set to null, and
		/// the given list replaces the empty default.
		/// </summary>
		public frmRicercaFascicolo (List<Documento> _listaDocumenti, System.Windows.Forms.Form _MdiPrincipale, bool bSdk)
		{
			// This call is required by the Windows Form Designer.
			InitializeComponent();
			InitializeDesignComponent();
            btnNuovoFascicolo.Enabled = true;
            btnVisualizzaFascicolo.Enabled = true;
			MdiPrincipale = _MdiPrincipale;
			grdRisultati.TableElement.Text = GetMsg("CFF49736-FE17-4997-9275-B52C924D64EA");
			CaricaCombo();
			grdRisultati.MultiSelect = true;
			ddlFiltroDocumento.Visible = true;
			lblFiltroDocumenti.Visible = true;
			listaDocumenti = _listaDocumenti;
            setDataTimer();
            // The document filter and its label were made visible above and are hidden again here,
            // so in this mode the document filter ends hidden.
            lblFiltroDocumenti.Visible = false;
            ddlFiltroDocumento.Visible = false;
            this.docChiamante = null;
            this.FromSDK = bSdk;
            this.FormClosed += new FormClosedEventHandler(frmRicercaFascicolo_FormClosed);
		}

        /// <summary>
        /// Current-document mode: docChiamante is set before CaricaCombo runs, and it is the only
        /// constructor that leaves the document filter visible. listaDocumenti keeps its empty
        /// default list.
        /// </summary>
        public frmRicercaFascicolo(ClsDocumento docCorrente, System.Windows.Forms.Form _MdiPrincipale, bool bSdk)
		{
			// This call is required by the Windows Form Designer.
			InitializeComponent();
			InitializeDesignComponent();
            btnNuovoFascicolo.Enabled = true;
            btnVisualizzaFascicolo.Enabled = true;
			MdiPrincipale = _MdiPrincipale;
			grdRisultati.TableElement.Text = GetMsg("CFF49736-FE17-4997-9275-B52C924D64EA");
            this.docChiamante = docCorrente;
			CaricaCombo();
            grdRisultati.MultiSelect = true;
            ddlFiltroDocumento.Visible = true;
            lblFiltroDocumenti.Visible = true;
            this.FromSDK = bSdk;
            setDataTimer();
            // Each constructor subscribes the close handler once. Creating the form through any of
            // them therefore saves geometry and layout exactly once per close.
            this.FormClosed += new FormClosedEventHandler(frmRicercaFascicolo_FormClosed);
		}

		#endregion

		#region Metodi

		/// <summary>
		/// txtTop starts at "0" and is overwritten only when the parameter has a value; for
		/// example, a value of 500 becomes "500". Ricerca is called last, after the window bounds
		/// and txtTop hold their final values.
		/// </summary>
		private void frmRicercaFascicolo_Load(object sender, EventArgs e)
		{
			txtTop.Text = "0";
			int iWidth;
			int iHeight;
			int iTop;
			int iLeft;
            // The out values come back in the order width, height, left, top. When GetRecent
            // returns false, the designer size and position are kept.
            if (rec != null && rec.GetRecent(ClsFramework.Login, "FORM_RICERCA_FASCICOLO", out iWidth, out iHeight, out iLeft, out iTop))
			{
				this.Width = iWidth;
				this.Height = iHeight;
				this.Location = new Point(iLeft, iTop);
			}
            // GetTopGriglia is called twice, once for the check and once for the value.
            if (ClsParametri.GetTopGriglia().HasValue)
            {
                txtTop.Text = ClsParametri.GetTopGriglia().Value.ToString();
            }

			this.Ricerca();
		}

		/// <summary>
		/// Runs after the form has closed. It persists state only and does not cancel or change the
		/// close.
		/// </summary>
		private void frmRicercaFascicolo_FormClosed(object sender, FormClosedEventArgs e)
		{
            if (rec != null)
            {
                // Width, height and location are stored as they are at close time. A minimized or
                // maximized window stores its normal (restore) bounds instead.
                Rectangle rBounds = this.WindowState == FormWindowState.Normal ? this.Bounds : this.RestoreBounds;
                // Arguments go in the same order that GetRecent returns them (width, height, left,
                // top). The stored X and Y therefore come back as the form's Location on the next
                // load.
                rec.SetRecent(ClsFramework.Login, "FORM_RICERCA_FASCICOLO", rBounds.Width, rBounds.Height, rBounds.X, rBounds.Y);
            }		
            // A null key also passes this test, so the layout is skipped only when the key is an
            // empty string.
            if (ID_Key_Griglia_Layout != String.Empty)
            {
                // The layout id follows the mode set in the constructors. The document
                // constructors enable the new-fascicolo command and save under "1", while the
                // search-only constructor disables it and saves under "2", so each mode keeps its
                // own column layout under the form's Name.
                if (btnNuovoFascicolo.Enabled)
                    ClsUtilityLayoutGrid.SaveLayout(grdRisultati, this.Name, "1");
                else
                    ClsUtilityLayoutGrid.SaveLayout(grdRisultati, this.Name, "2");
            }		
		}




		#endregion
	}
}

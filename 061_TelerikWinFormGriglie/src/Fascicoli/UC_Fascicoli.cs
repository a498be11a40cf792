/*
 * Edits one TestaFascicolo header record held in fascicoloCorrente: fixed fields, a workflow
 * choice and up to 26 optional metadata fields (7 text, 7 integer, 7 decimal, 5 date), each shown
 * only when InitializeDesignComponent resolves a label for it. ResetFascicolo, SetFascicolo and
 * the search handler replace fascicoloCorrente and then call WriteFascicolo, which copies the
 * record into the controls and rebuilds the optional rows through CreateCampiAggiuntiviTestata.
 * Saving runs the reverse path: Validate, ReadFascicolo, ValidaDati, then Update or Insert, and an
 * insert can also be linked to Documento. Printing loads each document of the saved record into
 * the hidden imageViewer1 and prints it through imagePrintDocument1, whose BeginPrint, PrintImage
 * and EndPrint handlers share the _printingImageIndex and _printingImage fields. The label strings
 * must be set before the first WriteFascicolo, so the constructor calls InitializeDesignComponent
 * before ResetFascicolo.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.IO;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFiles;
using Telerik.WinControls.UI;
using Telerik.WinControls.Data;
using System.Reflection;
using System.Drawing.Printing;
using Vintasoft.Imaging.UI;
using Vintasoft.Imaging;
using Vintasoft.Imaging.Codecs.Decoders;
using Vintasoft.Imaging.Print;
using Vintasoft.Imaging.ImageProcessing;

namespace TelerikWinFormGriglie.Fascicoli
{
	/// <summary>
	/// Summary description for UC_fascicoli.
	/// </summary>
    public class UC_Fascicoli : VELTADEX_UserControl
    {
        /// <summary>
        /// The imaging library is registered before anything else; when registration fails the
        /// error is reported and the constructor returns before InitializeComponent, so none of the
        /// designer controls are created for that instance.
        /// </summary>
        public UC_Fascicoli()
        {
            string szMsgErrore = "";
            if (!ClsUtilityVisualizzatore.RegistrazioneVintaSoft(out szMsgErrore))
            {
                Utility.ClsException.GestException(szMsgErrore, enumErrorType.ERRORE, ".ctor");
                return;
            }
            
            //
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			// In the designer the constructor stops here, so no label lookups, workflow loading or
			// security checks run at design time.
			if (LicenseManager.UsageMode == LicenseUsageMode.Designtime)
				return;

			// Must run before ResetFascicolo: it fills the
			// lblAlfa/lblmskInt/lblmskDecimal/lblDateTime strings that decide which optional rows
			// WriteFascicolo shows and which values ReadFascicolo reads back.
			InitializeDesignComponent();

			this.Visible = true;

			// Fills the binding source behind ddlWF; InitializeComponent binds the dropdown to it
			// with Descrizione as the display member and Codice as the value member.
			this.clsWFMTestaBindingSource.DataSource = Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta.GetAllCollectionWithBullValue();

			// Users who are not enabled for the Admin module do not see the workflow label and
			// dropdown; the dropdown still exists and keeps its bound selection.
			using (ClsSecurity security = new ClsSecurity(null))
			{
				if (!security.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Admin, false))
				{
					lblWF.Visible = false;
					ddlWF.Visible = false;
				}
			}

			// Starts the control on a blank record with the default dates, which also raises
			// currentFascicoloChanged and draws the optional rows.
			ResetFascicolo();
        }

		/// <summary>
		/// Passed to frmRicercaFascicolo when the search form is opened from btnRicerca_Click.
		/// </summary>
		public bool isSdk;

		/// <summary>
		/// When true, BeginPrint starts from the viewer's focused image and PrintImage stops after
		/// that one image; PrintImage clears the flag during a non-preview job so the next job
		/// prints the normal range.
		/// </summary>
		private bool _isSinglePagePrinting;
		
		// limitazione di stampa, il contatore è utilizzato quando la stampa è diversa dal modo preview
		// perchè le pagine sono diverse rispetto alle immagini e bisogna verificare che le pagine non 
		// superino 
		private int _printingImageIndex;

		/// estensione al pacxchetto di stampa per poter idividuare in modo univoco la pagina anche
		/// nel caso di immagini multiple sulle stessa pagina
		/// 
		private int[] _indexesOfFirstPagesOfImages;

		/// <summary>
		/// Indica se imagine di stampa deve essere distrutta
		/// </summary>
		private bool _disposePrintingImageAfterPrint;

		/// <summary>
		/// Immagine stampata 
		/// </summary>
		private VintasoftImage _printingImage;

		/// <summary>
		/// Raised by SetFascicolo, ResetFascicolo, a successful search and a completed import,
		/// always with a ChangedEventArgs that carries the record just placed in fascicoloCorrente.
		/// </summary>
		[Category("Action")]
		[Description("Generato quando il fascicolo corrente è cambiato")]
		public event EventHandler currentFascicoloChanged;

		/// <summary>
		/// Raised right after Insert in btnSalvaRiga_Click, before the new record is linked to
		/// Documento and before the form is reset.
		/// </summary>
		[Category("Action")]
		[Description("Generato quando il fascicolo è stato inserito")]
		public event EventHandler currentFascicoloInserted;

		/// <summary>
		/// Raised only by the Close menu item, which stays hidden until SetControlliForNewFascicolo
		/// makes it visible.
		/// </summary>
		[Category("Action")]
		[Description("Generato quando si vuole chiudere senza far nulla")]
		public event EventHandler closedUc;


		#region Component Designer generated code

		/// <summary>
		/// When set and its Fascicolo collection is not null, a newly inserted record becomes the
		/// only link in that collection; see the insert branch of btnSalvaRiga_Click.
		/// </summary>
		public Lanveren.BusinessObject.GestoreFramework.ClsDocumento Documento { get; set; }

        #region Routine inserimento Fascicolo

        /// <summary>
        /// Prepares the control for entering a record from a host: search, print, delete and new
        /// are disabled, Close is shown, and a fresh record with today as opening date is written
        /// to the controls. WriteFascicolo then enables save for a record with no Codice, unless
        /// the security check in WriteFascicolo turns it off.
        /// </summary>
        public void SetControlliForNewFascicolo()
        {           
            btnRicerca.Enabled = false;
            btnStampa.Enabled = false;
            btnEliminaRiga.Enabled = false;
            btnNuovaRiga.Enabled = false;
            btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            fascicoloCorrente = new TestaFascicolo(this);
            fascicoloCorrente.DataApertura = DateTime.Today;
            // The same far-future closing date is used by ResetFascicolo and by WriteFascicolo
            // when the record has no closing date.
            fascicoloCorrente.DataChiusura = System.Convert.ToDateTime("31/12/2099");
            WriteFascicolo();
        }
        #endregion

        #region READ/WRITE DATA_ENTITY

        /// <summary>
        /// The single record every handler reads and writes; handlers replace the reference rather
        /// than copying fields into it, so listeners holding an older reference keep the old
        /// object.
        /// </summary>
        private TestaFascicolo fascicoloCorrente = null;
        /// <summary>
        /// Handed to the import form; WriteFascicolo replaces it with an empty dictionary each time
        /// a record is displayed.
        /// </summary>
        private Dictionary<int, string> dElencoFascicoliAssociabili = new Dictionary<int, string>();
        /// <summary>
        /// Resolved caption for each optional field; null means the field is not displayed by
        /// CreateCampiAggiuntiviTestata and not copied back by ReadFascicolo, so the record keeps
        /// whatever value it was loaded with.
        /// </summary>
        string lblAlfa1, lblAlfa2, lblAlfa3, lblAlfa4, lblAlfa5, lblAlfa6, lblAlfa7;
        string lblmskInt1, lblmskInt2, lblmskInt3, lblmskInt4, lblmskInt5,lblmskInt6, lblmskInt7;
        string lblmskDecimal1, lblmskDecimal2, lblmskDecimal3, lblmskDecimal4, lblmskDecimal5, lblmskDecimal6, lblmskDecimal7;
        string lblDateTime1, lblDateTime2, lblDateTime3, lblDateTime4, lblDateTime5;
        

       //-----------------------------------------CREO I CONTROLLI DEI METADATI DA VISUALIZZARE----------------
       private RadLabel labelAlfa1 = new RadLabel();
        /// <summary>
        /// These label and editor instances are created once per control and reused:
        /// CreateCampiAggiuntiviTestata removes and re-adds the same objects, so the key and
        /// validation handlers attached in InitializeDesignComponent remain attached across
        /// rebuilds.
        /// </summary>
        private RadLabel labelAlfa2 = new RadLabel();
        private RadLabel labelAlfa3 = new RadLabel();
        private RadLabel labelAlfa4 = new RadLabel();
        private RadLabel labelAlfa5 = new RadLabel();
        private RadLabel labelAlfa6 = new RadLabel();
        private RadLabel labelAlfa7 = new RadLabel();

        /// <summary>
        /// Text editors for Alfa1–Alfa7; InitializeDesignComponent gives them the same 633 width as
        /// the designer's Riferimento and Note boxes.
        /// </summary>
        private RadTextBox textAlfa1 = new RadTextBox();
        private RadTextBox textAlfa2 = new RadTextBox();
        private RadTextBox textAlfa3 = new RadTextBox();
        private RadTextBox textAlfa4 = new RadTextBox();
        private RadTextBox textAlfa5 = new RadTextBox();
        private RadTextBox textAlfa6 = new RadTextBox();
        private RadTextBox textAlfa7 = new RadTextBox();

        private RadLabel labelmskInt1 = new RadLabel();
        private RadLabel labelmskInt2 = new RadLabel();
        private RadLabel labelmskInt3 = new RadLabel();
        private RadLabel labelmskInt4 = new RadLabel();
        private RadLabel labelmskInt5 = new RadLabel();
        private RadLabel labelmskInt6 = new RadLabel();
        private RadLabel labelmskInt7 = new RadLabel();


        /// <summary>
        /// Integer editors; each one shares TextmskInt_KeyPress and TextmskInt_Validating, which
        /// find the box through the sender argument.
        /// </summary>
        private RadTextBox textmskInt1 = new RadTextBox();
        private RadTextBox textmskInt2 = new RadTextBox();
        private RadTextBox textmskInt3 = new RadTextBox();
        private RadTextBox textmskInt4 = new RadTextBox();
        private RadTextBox textmskInt5 = new RadTextBox();
        private RadTextBox textmskInt6 = new RadTextBox();
        private RadTextBox textmskInt7 = new RadTextBox();

        private RadLabel labelmskDecimal1 = new RadLabel();
        private RadLabel labelmskDecimal2 = new RadLabel();
        private RadLabel labelmskDecimal3 = new RadLabel();
        private RadLabel labelmskDecimal4 = new RadLabel();
        private RadLabel labelmskDecimal5 = new RadLabel();
        private RadLabel labelmskDecimal6 = new RadLabel();
        private RadLabel labelmskDecimal7 = new RadLabel();

        /// <summary>
        /// Decimal editors; each one shares TextmskDecimal_KeyPress and TextmskDecimal_Validating.
        /// </summary>
        private RadTextBox textmskDecimal1 = new RadTextBox();
        private RadTextBox textmskDecimal2 = new RadTextBox();
        private RadTextBox textmskDecimal3 = new RadTextBox();
        private RadTextBox textmskDecimal4 = new RadTextBox();
        private RadTextBox textmskDecimal5 = new RadTextBox();
        private RadTextBox textmskDecimal6 = new RadTextBox();
        private RadTextBox textmskDecimal7 = new RadTextBox();

        private RadLabel labelDateTime1 = new RadLabel();
        private RadLabel labelDateTime2 = new RadLabel();
        private RadLabel labelDateTime3 = new RadLabel();
        private RadLabel labelDateTime4 = new RadLabel();
        private RadLabel labelDateTime5 = new RadLabel();

        /// <summary>
        /// Date editors for DateTime1–DateTime5; their Text is filled from the nullable record
        /// values and parsed back with Convert.ToDateTime in ReadFascicolo.
        /// </summary>
        private VELTADEX_RadDateTimePicker textDateTime1 = new VELTADEX_RadDateTimePicker();
        private VELTADEX_RadDateTimePicker textDateTime2 = new VELTADEX_RadDateTimePicker();
        private VELTADEX_RadDateTimePicker textDateTime3 = new VELTADEX_RadDateTimePicker();
        private VELTADEX_RadDateTimePicker textDateTime4 = new VELTADEX_RadDateTimePicker();
        private VELTADEX_RadDateTimePicker textDateTime5 = new VELTADEX_RadDateTimePicker();

        /// <summary>
        /// Sets captions through GetMsg, wires the numeric editors and resolves the caption of each
        /// optional field. A field is hidden when GetMsg hands back the field's own default name:
        /// for example, if the Alfa1 lookup returns "Alfa1", lblAlfa1 becomes null and textAlfa1 is
        /// never placed on the panel. Calling this method a second time would attach the KeyPress
        /// and Validating handlers again, so each key would be checked twice.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The menu icon is assigned between BeginInit and EndInit on the menu that
                // contains btnRicerca.
                radMenuMetadato.BeginInit();
                btnRicerca.Image = ClsUtilityTelerik.GetResourceIcon("icon_cerca_documenti");
                radMenuMetadato.EndInit();

                btnImportDaFascicoli.Text = GetMsg("F9B63793-C1E2-4A31-8498-0BDE27241AB3");
                btnRicerca.Text = GetMsg("E7F2FC03-8E53-46EA-9B56-ACDD93C9B9BA");
                btnStampa.Text = GetMsg("1AF4DF5E-B384-4F7E-9E28-B2C537AC6EFA");
                chBlocco.Text = GetMsg("CD1F4F8D-BA1D-4F86-8F92-4C70F8299BBD");
                chCompleto.Text = GetMsg("2635E1F8-F8FE-44BA-9937-7ACF245E08E8");
                lblWF.Text = GetMsg("1B9E1BC3-97C3-4241-8B37-5F2CC7D77F7C");
                radLabel1.Text = GetMsg("0CCF67FF-D4E5-4F06-A675-99E5696CD55D");
                radLabel2.Text = GetMsg("F840732C-0D93-49C0-B33B-B43D3BDC5D53");
                radLabel3.Text = GetMsg("49D25039-EBEA-45F2-A1E0-BF805C151B6B");
                radLabel4.Text = GetMsg("2946C57B-092E-4EE8-8D66-EBA96EDBC773");
                radLabel5.Text = GetMsg("A5DE40F0-CDE9-4DA6-951E-2483319A87FC");
                radLabel7.Text = GetMsg("21354AB3-C117-437F-8DED-1E3E4A6FDA75");
                radLabel8.Text = GetMsg("95FC317D-CD6F-4783-A3A3-420A58963A7D");
                btnNuovaRiga.Text = GetMsg("75E15229-EC95-42D4-A691-EDB03DA309D0");
                btnSalvaRiga.Text = GetMsg("F29233C9-5E76-41A5-822D-D06123686609");

                #region Alfa
                // Width only; the position of each editor is assigned later by
                // CreateCampiAggiuntiviTestata.
                textAlfa1.Width = 633;
                textAlfa2.Width = 633;
                textAlfa3.Width = 633;
                textAlfa4.Width = 633;
                textAlfa5.Width = 633;
                textAlfa6.Width = 633;
                textAlfa7.Width = 633;

                // Each pair of lines resolves one caption, then turns the default name into null
                // so that the field is treated as unused.
                lblAlfa1 = GetMsg("98FD45F1-C2A8-4019-A92D-8A48F01FF9D8");
                if (lblAlfa1 == "Alfa1") lblAlfa1 = null;
                lblAlfa2 = GetMsg("506A4A88-2490-4DF8-8D71-4D60C31286E9");
                if (lblAlfa2 == "Alfa2") lblAlfa2 = null;
                lblAlfa3 = GetMsg("BCB4600E-2D8E-496C-846E-14081E770462");
                if (lblAlfa3 == "Alfa3") lblAlfa3 = null;
                lblAlfa4 = GetMsg("B8B2E280-E8B5-426E-8890-4D84E3D36FA9");
                if (lblAlfa4 == "Alfa4") lblAlfa4 = null;
                lblAlfa5 = GetMsg("DC9909F7-0B1B-4EBA-B1D1-77459A91DED2");
                if (lblAlfa5 == "Alfa5") lblAlfa5 = null;
                lblAlfa6 = GetMsg("8A5C61F8-C70C-4155-AB12-E39CA3553D8E");
                if (lblAlfa6 == "Alfa6") lblAlfa6 = null;
                lblAlfa7 = GetMsg("34A914EF-BB9A-4DF1-8879-9F87A1A59B64");
                if (lblAlfa7 == "Alfa7") lblAlfa7 = null;
                #endregion

                #region Int
                // Integer boxes get a character filter on KeyPress and a parse check on
                // Validating; ReadFascicolo relies on the resulting text being convertible with
                // Convert.ToInt32.
                textmskInt1.KeyPress += new KeyPressEventHandler(TextmskInt_KeyPress);
                textmskInt1.Validating += new CancelEventHandler(TextmskInt_Validating);
                textmskInt2.KeyPress += new KeyPressEventHandler(TextmskInt_KeyPress);
                textmskInt2.Validating += new CancelEventHandler(TextmskInt_Validating);
                textmskInt3.KeyPress += new KeyPressEventHandler(TextmskInt_KeyPress);
                textmskInt3.Validating += new CancelEventHandler(TextmskInt_Validating);
                textmskInt4.KeyPress += new KeyPressEventHandler(TextmskInt_KeyPress);
                textmskInt4.Validating += new CancelEventHandler(TextmskInt_Validating);
                textmskInt5.KeyPress += new KeyPressEventHandler(TextmskInt_KeyPress);
                textmskInt5.Validating += new CancelEventHandler(TextmskInt_Validating);
                textmskInt6.KeyPress += new KeyPressEventHandler(TextmskInt_KeyPress);
                textmskInt6.Validating += new CancelEventHandler(TextmskInt_Validating);
                textmskInt7.KeyPress += new KeyPressEventHandler(TextmskInt_KeyPress);
                textmskInt7.Validating += new CancelEventHandler(TextmskInt_Validating);

                // Same rule as the text fields: a caption equal to "Int1" … "Int7" hides that
                // integer field.
                lblmskInt1 = GetMsg("AD2EAB8E-0D1D-4C8B-8183-78D52357F1FE");
                if (lblmskInt1 == "Int1") lblmskInt1 = null;
                lblmskInt2 = GetMsg("4570AF38-BAE9-42C9-9DBB-B2CA89534EC2");
                if (lblmskInt2 == "Int2") lblmskInt2 = null;
                lblmskInt3 = GetMsg("615B25BE-1584-4A68-989E-38BF381040F7");
                if (lblmskInt3 == "Int3") lblmskInt3 = null;
                lblmskInt4 = GetMsg("44F9AE54-181D-438C-9516-4205ED0E5CF6");
                if (lblmskInt4 == "Int4") lblmskInt4 = null;
                lblmskInt5 = GetMsg("99AD0184-1806-42A5-A69A-113CE3581166");
                if (lblmskInt5 == "Int5") lblmskInt5 = null;
                lblmskInt6 = GetMsg("A4FE837E-1031-40B6-84A4-E4CADFFECCDA");
                if (lblmskInt6 == "Int6") lblmskInt6 = null;
                lblmskInt7 = GetMsg("D4971ACD-57CA-4D36-99B9-BCBBE16CA032");
                if (lblmskInt7 == "Int7") lblmskInt7 = null;
                #endregion

                #region Decimal
                // Decimal boxes get the comma-aware key filter and a decimal parse check on
                // Validating.
                textmskDecimal1.KeyPress += new KeyPressEventHandler(TextmskDecimal_KeyPress);
                textmskDecimal1.Validating += new CancelEventHandler(TextmskDecimal_Validating);
                textmskDecimal2.KeyPress += new KeyPressEventHandler(TextmskDecimal_KeyPress);
                textmskDecimal2.Validating += new CancelEventHandler(TextmskDecimal_Validating);
                textmskDecimal3.KeyPress += new KeyPressEventHandler(TextmskDecimal_KeyPress);
                textmskDecimal3.Validating += new CancelEventHandler(TextmskDecimal_Validating);
                textmskDecimal4.KeyPress += new KeyPressEventHandler(TextmskDecimal_KeyPress);
                textmskDecimal4.Validating += new CancelEventHandler(TextmskDecimal_Validating);
                textmskDecimal5.KeyPress += new KeyPressEventHandler(TextmskDecimal_KeyPress);
                textmskDecimal5.Validating += new CancelEventHandler(TextmskDecimal_Validating);
                textmskDecimal6.KeyPress += new KeyPressEventHandler(TextmskDecimal_KeyPress);
                textmskDecimal6.Validating += new CancelEventHandler(TextmskDecimal_Validating);
                textmskDecimal7.KeyPress += new KeyPressEventHandler(TextmskDecimal_KeyPress);
                textmskDecimal7.Validating += new CancelEventHandler(TextmskDecimal_Validating);

                // The decimal fields use "Float1" … "Float7" as the default names that mark them
                // as unused.
                lblmskDecimal1 = GetMsg("F9873909-43EC-4CFA-AB3E-DC261E293F06");
                if (lblmskDecimal1 == "Float1") lblmskDecimal1 = null;
                lblmskDecimal2 = GetMsg("619F4531-BDB3-4646-AAB2-9F764BD01414");
                if (lblmskDecimal2 == "Float2") lblmskDecimal2 = null;
                lblmskDecimal3 = GetMsg("6F28139F-4BDC-4293-967C-D005CCE1C7A3");
                if (lblmskDecimal3 == "Float3") lblmskDecimal3 = null;
                lblmskDecimal4 = GetMsg("B683885C-F3FA-43A7-98E0-0345DFCC8072");
                if (lblmskDecimal4 == "Float4") lblmskDecimal4 = null;
                lblmskDecimal5 = GetMsg("9318A711-D69D-4CF8-A8E6-712BB11DD9DC");
                if (lblmskDecimal5 == "Float5") lblmskDecimal5 = null;
                lblmskDecimal6 = GetMsg("3661A46C-0E4C-4213-958B-A637AD8A2205");
                if (lblmskDecimal6 == "Float6") lblmskDecimal6 = null;
                lblmskDecimal7 = GetMsg("9BBF5059-C41A-4E48-BDC1-C35091BE43D5");
                if (lblmskDecimal7 == "Float7") lblmskDecimal7 = null;
                #endregion

                #region Datetime
                // The date pickers are the only dynamic controls given a Name here; the labels and
                // text boxes keep the Name they are created with.
                textDateTime1.Name = "textDateTime1";
                textDateTime2.Name = "textDateTime2";
                textDateTime3.Name = "textDateTime3";
                textDateTime4.Name = "textDateTime4";
                textDateTime5.Name = "textDateTime5";

                lblDateTime1 = GetMsg("13648386-CF4C-42B9-BCE0-GARDENIA0D722A128");
                // The date fields use "DateTime1" … "DateTime5" as the default names that mark
                // them as unused.
                if (lblDateTime1 == "DateTime1") lblDateTime1 = null;
                lblDateTime2 = GetMsg("B1F7D9C7-91E1-4216-AED4-59AB036EC2E4");
                if (lblDateTime2 == "DateTime2") lblDateTime2 = null;
                lblDateTime3 = GetMsg("DAD75A25-CAA8-49C2-A1FB-03ED441D35F0");
                if (lblDateTime3 == "DateTime3") lblDateTime3 = null;
                lblDateTime4 = GetMsg("05ECEA0A-CB68-4322-B661-40C25DECE0A2");
                if (lblDateTime4 == "DateTime4") lblDateTime4 = null;
                lblDateTime5 = GetMsg("4AE03661-B7B5-441F-97F6-382C5B97CACF");
                if (lblDateTime5 == "DateTime5") lblDateTime5 = null;
                #endregion
            }
            catch (Exception ex)
            {
                // An exception is reported and construction goes on, so captions resolved before
                // the failure keep their values and later ones keep the values the fields held
                // before the call.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // Runs on both paths, so the wait cursor set at the start does not stay on after
                // an error.
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Reports whether the text already holds a decimal comma and, if so, sets KeyChar to ','
        /// so the caller can find its position. The incoming KeyChar is left unchanged when no
        /// comma is found; for example, "12,5" returns true with KeyChar ',', and "125" returns
        /// false.
        /// </summary>
        private bool alreadyExist(string _text,ref char KeyChar) {

            if (_text.IndexOf(',') > -1)
            {
                KeyChar = ','; 
                return true;
            }           
            return false;
        }
        /// <summary>
        /// Lets through control keys (such as Backspace), digits and one minus sign. A minus is
        /// accepted at any caret position as long as the text has none yet, so "12-" can be typed,
        /// and the Validating handler is what rejects it.
        /// </summary>
        private void TextmskInt_KeyPress(object sender, KeyPressEventArgs e)
        {
            RadTextBox _txt = sender as RadTextBox;

            // Setting Handled discards the keystroke before it reaches the box.
            if (!char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar) && (e.KeyChar != '-'))
                e.Handled = true;
            //elimino il secondo carattere meno consentito
            if ((e.KeyChar == '-') && (_txt.Text.IndexOf('-') > -1))
                e.Handled = true;
        }

        /// <summary>
        /// Parses the box with int.TryParse using the current culture. A failed parse cancels the
        /// focus change so the user stays in the box; empty text also fails. On success the text is
        /// rewritten in normalized form, for example "007" becomes "7".
        /// </summary>
        private void TextmskInt_Validating(object sender, CancelEventArgs e)
        {
            RadTextBox MskInt = sender as RadTextBox;
            int checkValue;
            bool _ok = int.TryParse((sender as RadTextBox).Text, out checkValue);
            if (!_ok)
                e.Cancel = true;
            MskInt.Text = checkValue.ToString();
        }
        /// <summary>
        /// Filters keystrokes so the box holds an optional minus, an integer part, at most one
        /// comma and at most two digits after it. Comma rules: not on empty text, not at caret 0,
        /// not a second one, and not where more than two characters would end up after it. Digit
        /// rule: once a comma exists, a digit typed after it is rejected when two decimals are
        /// already there.
        /// </summary>
        private void TextmskDecimal_KeyPress(object sender, KeyPressEventArgs e)
        {
            RadTextBox _txt = sender as RadTextBox;

            if (!char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar) && (e.KeyChar != ',') && (e.KeyChar != '-'))
                e.Handled = true;
            //elimino il secondo carattere meno consentito
            if ((e.KeyChar == '-') && (_txt.Text.IndexOf('-') > -1))
                e.Handled = true;


            // Placeholder only; alreadyExist overwrites it with ',' whenever it returns true, and
            // IndexOf below runs only in that case.
            char _KeyChar = 's';
            // non accettp virgola nel primo posto
            if (e.KeyChar == ',')
            {
                if (_txt.Text.Length == 0) e.Handled = true;
                // non accetto virgola nel primo posto
                if (_txt.SelectionStart == 0) e.Handled = true;
                // non accetto seconda virgola
                if (alreadyExist(_txt.Text, ref _KeyChar)) e.Handled = true;
                // controllo maxLength decimali
                if (_txt.SelectionStart != _txt.Text.Length && !e.Handled && _txt.Text.Substring(_txt.SelectionStart).Length > 2)
                {
                    e.Handled = true;
                }
            }
            // Example: text "12,34" with the caret at the end: the comma is at index 2, "34" has
            // length 2 and the caret (5) is past the comma, so the digit is rejected. A digit
            // typed before the comma is still allowed.
            if (Char.IsDigit(e.KeyChar) && alreadyExist(_txt.Text, ref _KeyChar))
            {
                int index = _txt.Text.IndexOf(_KeyChar);
                string text = _txt.Text.Substring(index + 1);
                if (_txt.SelectionStart > index && text.Length > 1)
                {
                    e.Handled = true;
                }
            }
        }

        /// <summary>
        /// Parses with decimal.TryParse in the current culture; the key filter admits only ',' as a
        /// separator, so the box text is meant for cultures that use a comma. A failed parse,
        /// including empty text, cancels the focus change.
        /// </summary>
        private void TextmskDecimal_Validating(object sender, CancelEventArgs e)
        {
            RadTextBox MskDecimal = sender as RadTextBox;
            decimal checkValue;
            bool _ok = decimal.TryParse((sender as RadTextBox).Text, out checkValue);
            if (!_ok)
                e.Cancel = true;
            MskDecimal.Text = checkValue.ToString();

        }

        /// <summary>
        /// Public way to display an existing record. The change event is raised before
        /// WriteFascicolo, so listeners receive the new record while the controls still show the
        /// previous one.
        /// </summary>
        public void SetFascicolo(TestaFascicolo fascicolo)
		{
			fascicoloCorrente = fascicolo;

			//raise event for current File changed
			if (currentFascicoloChanged != null)
				currentFascicoloChanged(this, new ChangedEventArgs(fascicoloCorrente));

			WriteFascicolo();

			this.Focus();
		}

		/// <summary>
		/// Copies the controls into fascicoloCorrente; btnSalvaRiga_Click calls it after Validate
		/// and before ValidaDati. Only optional fields with a non-null caption are copied.
		/// Convert.ToInt32, Convert.ToDecimal and Convert.ToDateTime throw on text they cannot
		/// parse, and that exception reaches the outer catch of btnSalvaRiga_Click.
		/// </summary>
		private void ReadFascicolo()
		{
			fascicoloCorrente.Descrizione = txtFascicolo.Text;
			fascicoloCorrente.Note = txtNote.Text;
			fascicoloCorrente.Riferimento1 = txtRiferimento1.Text;
			fascicoloCorrente.Riferimento2 = txtRiferimento2.Text;
			fascicoloCorrente.Riferimento3 = txtRiferimento3.Text;
			fascicoloCorrente.DataApertura = dtDataApertura.Value;
			fascicoloCorrente.DataChiusura = dtDataChiusura.Value;
			fascicoloCorrente.Blocco = chBlocco.Checked;
			fascicoloCorrente.Completo = chCompleto.Checked;

			// The workflow id is cleared first and set again only from a positive integer value.
			// Examples: a null SelectedValue becomes "" through the + "" concatenation and leaves
			// null; "0" leaves null; "12" gives 12.
			fascicoloCorrente.idWorkFlow = null;
			int iTemp;
			if (!string.IsNullOrEmpty(ddlWF.SelectedValue + ""))
			{
				if (int.TryParse(ddlWF.SelectedValue + "", out iTemp))
				{
					if (iTemp > 0)
					{
						fascicoloCorrente.idWorkFlow = iTemp;
					}
				}
			}

			#region Alfa
			// A hidden Alfa field is skipped, so the value it was loaded with is saved unchanged.
			if (lblAlfa1 != null) fascicoloCorrente.Alfa1 = textAlfa1.Text;
			if (lblAlfa2 != null) fascicoloCorrente.Alfa2 = textAlfa2.Text;
			if (lblAlfa3 != null) fascicoloCorrente.Alfa3 = textAlfa3.Text;
			if (lblAlfa4 != null) fascicoloCorrente.Alfa4 = textAlfa4.Text;
			if (lblAlfa5 != null) fascicoloCorrente.Alfa5 = textAlfa5.Text;
			if (lblAlfa6 != null) fascicoloCorrente.Alfa6 = textAlfa6.Text;
			if (lblAlfa7 != null) fascicoloCorrente.Alfa7 = textAlfa7.Text;

			#endregion
			#region Int
			// Integer boxes that are displayed are converted here; text that has not passed the
			// Validating handler can make Convert.ToInt32 throw.
			if (lblmskInt1 != null) fascicoloCorrente.Int1 = Convert.ToInt32(textmskInt1.Text);
			if (lblmskInt2 != null) fascicoloCorrente.Int2 = Convert.ToInt32(textmskInt2.Text);
			if (lblmskInt3 != null) fascicoloCorrente.Int3 = Convert.ToInt32(textmskInt3.Text);
			if (lblmskInt4 != null) fascicoloCorrente.Int4 = Convert.ToInt32(textmskInt4.Text);
			if (lblmskInt5 != null) fascicoloCorrente.Int5 = Convert.ToInt32(textmskInt5.Text);
			if (lblmskInt6 != null) fascicoloCorrente.Int6 = Convert.ToInt32(textmskInt6.Text);
			if (lblmskInt7 != null) fascicoloCorrente.Int7 = Convert.ToInt32(textmskInt7.Text);

			#endregion
			#region Decimal
			// Decimal boxes that are displayed are converted in the current culture, as in
			// TextmskDecimal_Validating.
			if (lblmskDecimal1 != null) fascicoloCorrente.Decimal1 = Convert.ToDecimal(textmskDecimal1.Text);
			if (lblmskDecimal2 != null) fascicoloCorrente.Decimal2 = Convert.ToDecimal(textmskDecimal2.Text);
			if (lblmskDecimal3 != null) fascicoloCorrente.Decimal3 = Convert.ToDecimal(textmskDecimal3.Text);
			if (lblmskDecimal4 != null) fascicoloCorrente.Decimal4 = Convert.ToDecimal(textmskDecimal4.Text);
			if (lblmskDecimal5 != null) fascicoloCorrente.Decimal5 = Convert.ToDecimal(textmskDecimal5.Text);
			if (lblmskDecimal6 != null) fascicoloCorrente.Decimal6 = Convert.ToDecimal(textmskDecimal6.Text);
			if (lblmskDecimal7 != null) fascicoloCorrente.Decimal7 = Convert.ToDecimal(textmskDecimal7.Text);

			#endregion
			#region Datetime
			// Empty picker text stores null; any other text is converted with Convert.ToDateTime.
			// WriteFascicolo produces empty text for a null value, so a null date survives a save
			// round trip.
			if (lblDateTime1 != null)
			{
				if (string.IsNullOrEmpty(textDateTime1.Text))
				{
					fascicoloCorrente.DateTime1 = null;
				}
				else
				{
					fascicoloCorrente.DateTime1 = Convert.ToDateTime(textDateTime1.Text);
				}
			}
			if (lblDateTime2 != null)
			{
				if (string.IsNullOrEmpty(textDateTime2.Text))
				{
					fascicoloCorrente.DateTime2 = null;
				}
				else
				{
					fascicoloCorrente.DateTime2 = Convert.ToDateTime(textDateTime2.Text);
				}
			}
			if (lblDateTime3 != null)
			{
				if (string.IsNullOrEmpty(textDateTime3.Text))
				{
					fascicoloCorrente.DateTime3 = null;
				}
				else
				{
					fascicoloCorrente.DateTime3 = Convert.ToDateTime(textDateTime3.Text);
				}
			}
			if (lblDateTime4 != null)
			{
				if (string.IsNullOrEmpty(textDateTime4.Text))
				{
					fascicoloCorrente.DateTime4 = null;
				}
				else
				{
					fascicoloCorrente.DateTime4 = Convert.ToDateTime(textDateTime4.Text);
				}
			}
			if (lblDateTime5 != null)
			{
				if (string.IsNullOrEmpty(textDateTime5.Text))
				{
					fascicoloCorrente.DateTime5 = null;
				}
				else
				{
					fascicoloCorrente.DateTime5 = Convert.ToDateTime(textDateTime5.Text);
				}
			}
			#endregion
		}

		/// <summary>
		/// Copies fascicoloCorrente into the controls, rebuilds the optional rows, decides which
		/// menu items are enabled, selects the workflow and locks it once one is assigned, and
		/// clears the import dictionary. Every path that replaces fascicoloCorrente ends here.
		/// </summary>
		private void WriteFascicolo()
		{
			txtFascicolo.Text = fascicoloCorrente.Descrizione;
			chBlocco.Checked = fascicoloCorrente.Blocco;
			chCompleto.Checked = fascicoloCorrente.Completo;
			// A record without an opening date shows the picker's minimum date rather than leaving
			// the previous value.
			if (fascicoloCorrente.DataApertura.HasValue)
				dtDataApertura.Value = fascicoloCorrente.DataApertura.Value;
			else
				dtDataApertura.Value = dtDataApertura.MinDate;
			if (fascicoloCorrente.DataChiusura.HasValue)
				dtDataChiusura.Value = fascicoloCorrente.DataChiusura.Value;
			else
				dtDataChiusura.Value = System.Convert.ToDateTime("31/12/2099");
			txtRiferimento1.Text = fascicoloCorrente.Riferimento1;
			txtRiferimento2.Text = fascicoloCorrente.Riferimento2;
			txtRiferimento3.Text = fascicoloCorrente.Riferimento3;
			txtNote.Text = fascicoloCorrente.Note;

			// The optional rows are rebuilt after the fixed fields so that they show the values of
			// the record just assigned.
			this.CreateCampiAggiuntiviTestata();
            
			// A saved record can be saved again or deleted only when TestaFascicolo.IsModificabile
			// allows it; a record with no Codice can be saved but not deleted.
			if (fascicoloCorrente.Codice != null)
			{
				btnSalvaRiga.Enabled = TestaFascicolo.IsModificabile(fascicoloCorrente.Codice.Value);
				btnEliminaRiga.Enabled = btnSalvaRiga.Enabled;
            }
			else
			{
				btnSalvaRiga.Enabled = true;
				btnEliminaRiga.Enabled = false;
			}


			// When IsUtenteAbilitatoModulo returns true for BusinessFileDocument, save, delete and
			// new are all switched off, overriding the choice made above.
			using (ClsSecurity security = new ClsSecurity(null))
			{
				if (security.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.BusinessFileDocument, false))
				{
					btnSalvaRiga.Enabled = false;
					btnEliminaRiga.Enabled = false;
					btnNuovaRiga.Enabled = false;
				}
			}

			// Moves the workflow list to its last entry; when the record has no idWorkFlow that
			// entry stays selected in ddlWF.
			this.clsWFMTestaBindingSource.MoveLast();

			ddlWF.Enabled = true; 
			// Once a record has a workflow, the dropdown shows it and is locked;
			// btnSalvaRiga_Click also locks it after the first assignment.
			if (fascicoloCorrente.idWorkFlow != null)
			{
				ddlWF.SelectedValue = fascicoloCorrente.idWorkFlow;
				ddlWF.Enabled = false;
			}

			// Each displayed record starts with an empty dictionary, which
			// btnImportDaFascicoli_Click passes to the import form.
			dElencoFascicoliAssociabili = new Dictionary<int, string>();
			btnImportDaFascicoli.Enabled = true;
		}

		/// <summary>
		/// Rebuilds the optional metadata rows below the designer fields, in the order Alfa, Int,
		/// Decimal, DateTime. Fields whose label is null take no space.
		/// </summary>
		private void CreateCampiAggiuntiviTestata()
		{
			// The panel shares the control's BindingContext, so the controls added to it bind
			// within the same context as the rest of the user control.
			panel.BindingContext = this.BindingContext;

			//Spostamento testo label
			int multiploQuotaSalto = 29; 

			// Rows start one step of 29 below Riferimento 3 (label 193, box 189 in the designer),
			// so the first optional label sits at y=224 and its box at y=220, with each box 4
			// pixels above its label. Each displayed field moves both by 29: with Alfa1, Alfa2 and
			// Int1 displayed, the labels land at 224, 253 and 282.
			int labelX = 20;
			int labelY = 195 + multiploQuotaSalto;
			int textX = 141;
			int textY = 191 + multiploQuotaSalto;

			// With no record, nothing is removed or added and the panel keeps its current rows.
			if (fascicoloCorrente != null)
			{
				//Rimozione controlli
				#region Rimozione controlli dai metodi

				panel.Controls.Remove(labelAlfa1);
				// Every pair is removed first so that re-adding cannot leave stale rows from the
				// previous record; removing a control that is not in the collection does nothing.
				panel.Controls.Remove(textAlfa1);

				panel.Controls.Remove(labelAlfa2);
				panel.Controls.Remove(textAlfa2);

				panel.Controls.Remove(labelAlfa3);
				panel.Controls.Remove(textAlfa3);

				panel.Controls.Remove(labelAlfa4);
				panel.Controls.Remove(textAlfa4);

				panel.Controls.Remove(labelAlfa5);
				panel.Controls.Remove(textAlfa5);

				panel.Controls.Remove(labelAlfa6);
				panel.Controls.Remove(textAlfa6);

				panel.Controls.Remove(labelAlfa7);
				panel.Controls.Remove(textAlfa7);


				panel.Controls.Remove(labelmskInt1);
				panel.Controls.Remove(textmskInt1);

				panel.Controls.Remove(labelmskInt2);
				panel.Controls.Remove(textmskInt2);

				panel.Controls.Remove(labelmskInt3);
				panel.Controls.Remove(textmskInt3);

				panel.Controls.Remove(labelmskInt4);
				panel.Controls.Remove(textmskInt4);

				panel.Controls.Remove(labelmskInt5);
				panel.Controls.Remove(textmskInt5);

				panel.Controls.Remove(labelmskInt6);
				panel.Controls.Remove(textmskInt6);

				panel.Controls.Remove(labelmskInt7);
				panel.Controls.Remove(textmskInt7);


				panel.Controls.Remove(labelmskDecimal1);
				panel.Controls.Remove(textmskDecimal1);

				panel.Controls.Remove(labelmskDecimal2);
				panel.Controls.Remove(textmskDecimal2);

				panel.Controls.Remove(labelmskDecimal3);
				panel.Controls.Remove(textmskDecimal3);

				panel.Controls.Remove(labelmskDecimal4);
				panel.Controls.Remove(textmskDecimal4);

				panel.Controls.Remove(labelmskDecimal5);
				panel.Controls.Remove(textmskDecimal5);

				panel.Controls.Remove(labelmskDecimal6);
				panel.Controls.Remove(textmskDecimal6);

				panel.Controls.Remove(labelmskDecimal7);
				panel.Controls.Remove(textmskDecimal7);

				panel.Controls.Remove(labelDateTime1);
				panel.Controls.Remove(textDateTime1);

				panel.Controls.Remove(labelDateTime2);
				panel.Controls.Remove(textDateTime2);

				panel.Controls.Remove(labelDateTime3);
				panel.Controls.Remove(textDateTime3);

				panel.Controls.Remove(labelDateTime4);
				panel.Controls.Remove(textDateTime4);

				panel.Controls.Remove(labelDateTime5);
				panel.Controls.Remove(textDateTime5);
				#endregion


				#region ALFA
				// Each displayed field takes the next row, gets its caption and value and then
				// advances the offsets; hidden fields do not advance them, so the visible rows
				// stay packed with no gaps.
				if (lblAlfa1 != null)
				{
					labelAlfa1.Location = new System.Drawing.Point(labelX, labelY);
					labelAlfa1.Text = lblAlfa1;
					textAlfa1.Location = new System.Drawing.Point(textX, textY);
					textAlfa1.Text = fascicoloCorrente.Alfa1;

					panel.Controls.Add(labelAlfa1);
					panel.Controls.Add(textAlfa1);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblAlfa2 != null)
				{
					labelAlfa2.Location = new System.Drawing.Point(labelX, labelY);
					labelAlfa2.Text = lblAlfa2;
					textAlfa2.Location = new System.Drawing.Point(textX, textY);
					textAlfa2.Text = fascicoloCorrente.Alfa2;

					panel.Controls.Add(labelAlfa2);
					panel.Controls.Add(textAlfa2);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblAlfa3 != null)
				{
					labelAlfa3.Location = new System.Drawing.Point(labelX, labelY);
					labelAlfa3.Text = lblAlfa3;
					textAlfa3.Location = new System.Drawing.Point(textX, textY);
					textAlfa3.Text = fascicoloCorrente.Alfa3;

					panel.Controls.Add(labelAlfa3);
					panel.Controls.Add(textAlfa3);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblAlfa4 != null)
				{
					labelAlfa4.Location = new System.Drawing.Point(labelX, labelY);
					labelAlfa4.Text = lblAlfa4;
					textAlfa4.Location = new System.Drawing.Point(textX, textY);
					textAlfa4.Text = fascicoloCorrente.Alfa4;

					panel.Controls.Add(labelAlfa4);
					panel.Controls.Add(textAlfa4);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblAlfa5 != null)
				{
					labelAlfa5.Location = new System.Drawing.Point(labelX, labelY);
					labelAlfa5.Text = lblAlfa5;
					textAlfa5.Location = new System.Drawing.Point(textX, textY);
					textAlfa5.Text = fascicoloCorrente.Alfa5;

					panel.Controls.Add(labelAlfa5);
					panel.Controls.Add(textAlfa5);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblAlfa6 != null)
				{
					labelAlfa6.Location = new System.Drawing.Point(labelX, labelY);
					labelAlfa6.Text = lblAlfa6;
					textAlfa6.Location = new System.Drawing.Point(textX, textY);
					textAlfa6.Text = fascicoloCorrente.Alfa6;

					panel.Controls.Add(labelAlfa6);
					panel.Controls.Add(textAlfa6);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblAlfa7 != null)
				{
					labelAlfa7.Location = new System.Drawing.Point(labelX, labelY);
					labelAlfa7.Text = lblAlfa7;
					textAlfa7.Location = new System.Drawing.Point(textX, textY);
					textAlfa7.Text = fascicoloCorrente.Alfa7;

					panel.Controls.Add(labelAlfa7);
					panel.Controls.Add(textAlfa7);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				#endregion

				#region INT

				// Integer values are shown with ToString in the current culture, which
				// TextmskInt_Validating and Convert.ToInt32 read back.
				if (lblmskInt1 != null)
				{
					labelmskInt1.Location = new System.Drawing.Point(labelX, labelY);
					labelmskInt1.Text = lblmskInt1;
					textmskInt1.Location = new System.Drawing.Point(textX, textY);
					textmskInt1.Text = fascicoloCorrente.Int1.ToString();


					panel.Controls.Add(labelmskInt1);
					panel.Controls.Add(textmskInt1);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskInt2 != null)
				{
					labelmskInt2.Location = new System.Drawing.Point(labelX, labelY);
					labelmskInt2.Text = lblmskInt2;
					textmskInt2.Location = new System.Drawing.Point(textX, textY);
					textmskInt2.Text = fascicoloCorrente.Int2.ToString();

					panel.Controls.Add(labelmskInt2);
					panel.Controls.Add(textmskInt2);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskInt3 != null)
				{
					labelmskInt3.Location = new System.Drawing.Point(labelX, labelY);
					labelmskInt3.Text = lblmskInt3;
					textmskInt3.Location = new System.Drawing.Point(textX, textY);
					textmskInt3.Text = fascicoloCorrente.Int3.ToString();



					panel.Controls.Add(labelmskInt3);
					panel.Controls.Add(textmskInt3);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskInt4 != null)
				{
					labelmskInt4.Location = new System.Drawing.Point(labelX, labelY);
					labelmskInt4.Text = lblmskInt4;
					textmskInt4.Location = new System.Drawing.Point(textX, textY);
					textmskInt4.Text = fascicoloCorrente.Int4.ToString();

					panel.Controls.Add(labelmskInt4);
					panel.Controls.Add(textmskInt4);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}


				if (lblmskInt5 != null)
				{
					labelmskInt5.Location = new System.Drawing.Point(labelX, labelY);
					labelmskInt5.Text = lblmskInt5;
					textmskInt5.Location = new System.Drawing.Point(textX, textY);
					textmskInt5.Text = fascicoloCorrente.Int5.ToString();

					panel.Controls.Add(labelmskInt5);
					panel.Controls.Add(textmskInt5);


					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskInt6 != null)
				{
					labelmskInt6.Location = new System.Drawing.Point(labelX, labelY);
					labelmskInt6.Text = lblmskInt6;
					textmskInt6.Location = new System.Drawing.Point(textX, textY);
					textmskInt6.Text = fascicoloCorrente.Int6.ToString();

					panel.Controls.Add(labelmskInt6);
					panel.Controls.Add(textmskInt6);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskInt7 != null)
				{
					labelmskInt7.Location = new System.Drawing.Point(labelX, labelY);
					labelmskInt7.Text = lblmskInt7;
					textmskInt7.Location = new System.Drawing.Point(textX, textY);
					textmskInt7.Text = fascicoloCorrente.Int7.ToString();


					panel.Controls.Add(labelmskInt7);
					panel.Controls.Add(textmskInt7);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				#endregion

				#region DECIMAL

				// Decimal values are shown with ToString in the current culture, so the separator
				// matches what the comma-based key filter accepts only in cultures that use a
				// comma.
				if (lblmskDecimal1 != null)
				{
					labelmskDecimal1.Location = new System.Drawing.Point(labelX, labelY);
					labelmskDecimal1.Text = lblmskDecimal1;
					textmskDecimal1.Location = new System.Drawing.Point(textX, textY);
					textmskDecimal1.Text = fascicoloCorrente.Decimal1.ToString();


					panel.Controls.Add(labelmskDecimal1);
					panel.Controls.Add(textmskDecimal1);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskDecimal2 != null)
				{
					labelmskDecimal2.Location = new System.Drawing.Point(labelX, labelY);
					labelmskDecimal2.Text = lblmskDecimal2;
					textmskDecimal2.Location = new System.Drawing.Point(textX, textY);
					textmskDecimal2.Text = fascicoloCorrente.Decimal2.ToString();

					panel.Controls.Add(labelmskDecimal2);
					panel.Controls.Add(textmskDecimal2);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskDecimal3 != null)
				{
					labelmskDecimal3.Location = new System.Drawing.Point(labelX, labelY);
					labelmskDecimal3.Text = lblmskDecimal3;
					textmskDecimal3.Location = new System.Drawing.Point(textX, textY);
					textmskDecimal3.Text = fascicoloCorrente.Decimal3.ToString();

					panel.Controls.Add(labelmskDecimal3);
					panel.Controls.Add(textmskDecimal3);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskDecimal4 != null)
				{
					labelmskDecimal4.Location = new System.Drawing.Point(labelX, labelY);
					labelmskDecimal4.Text = lblmskDecimal4;
					textmskDecimal4.Location = new System.Drawing.Point(textX, textY);
					textmskDecimal4.Text = fascicoloCorrente.Decimal4.ToString();

					panel.Controls.Add(labelmskDecimal4);
					panel.Controls.Add(textmskDecimal4);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;

				}

				if (lblmskDecimal5 != null)
				{
					labelmskDecimal5.Location = new System.Drawing.Point(labelX, labelY);
					labelmskDecimal5.Text = lblmskDecimal5;
					textmskDecimal5.Location = new System.Drawing.Point(textX, textY);
					textmskDecimal5.Text = fascicoloCorrente.Decimal5.ToString();

					panel.Controls.Add(labelmskDecimal5);
					panel.Controls.Add(textmskDecimal5);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskDecimal6 != null)
				{
					labelmskDecimal6.Location = new System.Drawing.Point(labelX, labelY);
					labelmskDecimal6.Text = lblmskDecimal6;
					textmskDecimal6.Location = new System.Drawing.Point(textX, textY);
					textmskDecimal6.Text = fascicoloCorrente.Decimal6.ToString();

					panel.Controls.Add(labelmskDecimal6);
					panel.Controls.Add(textmskDecimal6);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblmskDecimal7 != null)
				{
					labelmskDecimal7.Location = new System.Drawing.Point(labelX, labelY);
					labelmskDecimal7.Text = lblmskDecimal7;
					textmskDecimal7.Location = new System.Drawing.Point(textX, textY);
					textmskDecimal7.Text = fascicoloCorrente.Decimal7.ToString();

					panel.Controls.Add(labelmskDecimal7);
					panel.Controls.Add(textmskDecimal7);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				#endregion

				#region DATETIME

				// A null DateTime1 gives empty text through Nullable<DateTime>.ToString, and
				// ReadFascicolo turns empty text back into null; a non-null value is written with
				// both date and time.
				if (lblDateTime1 != null)
				{
					labelDateTime1.Location = new System.Drawing.Point(labelX, labelY);
					labelDateTime1.Text = lblDateTime1;
					textDateTime1.Location = new System.Drawing.Point(textX, textY);
					textDateTime1.Text = fascicoloCorrente.DateTime1.ToString();

					

					panel.Controls.Add(labelDateTime1);
					panel.Controls.Add(textDateTime1);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;
				}

				if (lblDateTime2 != null)
				{
					labelDateTime2.Location = new System.Drawing.Point(labelX, labelY);
					labelDateTime2.Text = lblDateTime2;
					textDateTime2.Location = new System.Drawing.Point(textX, textY);
					textDateTime2.Text = fascicoloCorrente.DateTime2.ToString();

					

					panel.Controls.Add(labelDateTime2);
					panel.Controls.Add(textDateTime2);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;

				}

				if (lblDateTime3 != null)
				{
					labelDateTime3.Location = new System.Drawing.Point(labelX, labelY);
					labelDateTime3.Text = lblDateTime3;
					textDateTime3.Location = new System.Drawing.Point(textX, textY);
					textDateTime3.Text = fascicoloCorrente.DateTime3.ToString();

					
					panel.Controls.Add(labelDateTime3);
					panel.Controls.Add(textDateTime3);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;

				}

				if (lblDateTime4 != null)
				{
					labelDateTime4.Location = new System.Drawing.Point(labelX, labelY);
					labelDateTime4.Text = lblDateTime4;
					textDateTime4.Location = new System.Drawing.Point(textX, textY);
					textDateTime4.Text = fascicoloCorrente.DateTime4.ToString();

					

					panel.Controls.Add(labelDateTime4);
					panel.Controls.Add(textDateTime4);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;

				}

				if (lblDateTime5 != null)
				{
					labelDateTime5.Location = new System.Drawing.Point(labelX, labelY);
					labelDateTime5.Text = lblDateTime5;
					textDateTime5.Location = new System.Drawing.Point(textX, textY);
					textDateTime5.Text = fascicoloCorrente.DateTime5.ToString();


					
					panel.Controls.Add(labelDateTime5);
					panel.Controls.Add(textDateTime5);

					labelY = labelY + multiploQuotaSalto;
					textY = textY + multiploQuotaSalto;

				}

				#endregion

			}
		}

		#endregion

		#region RadMenu events

		/// <summary>
		/// For a saved record, asks for confirmation and deletes. Answering No returns without
		/// touching the form. Confirming, or an exception in the dialog or Delete, ends with
		/// ResetFascicolo, and so does clicking with an unsaved record.
		/// </summary>
		private void btnElimina_Click(object sender, System.EventArgs e)
		{
			if (fascicoloCorrente.Codice != null)
			{
				try
				{
					if (ClsMessaggioCustom.showOptionSiNo(enumErrore.AvvertenzaEliminazioneNuovoFasciolo, fascicoloCorrente.Descrizione) == DialogResultBF.Yes)
					{
						fascicoloCorrente.Delete();
						ClsException.GestException(enumErrore.FascicoloEliminato, enumErrorType.INFORMAZIONE);
					}
					else
					{
						return;
					}
				}
				catch
				{
					// Any exception from the confirmation or from Delete is reported with the same
					// error code.
					ClsException.GestException(enumErrore.NessunFascicoloSelezionato, enumErrorType.ERRORE);
				}
			}
			ResetFascicolo();
		}

		/// <summary>
		/// Save flow: switch messages to inline display, validate the focused editor, keep the old
		/// workflow id, copy the controls into the record, check it with ValidaDati, then Update a
		/// record that has a Codice or Insert a new one.
		/// </summary>
		private void btnSalvaRiga_Click(object sender, EventArgs e)
		{
			Cursor.Current = Cursors.WaitCursor;
			try
			{
				Utility.ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Inline;
				Utility.ClsException.VisualizzaMessaggio = true;
				// Validate runs the Validating handler of the focused editor; a cancelled integer
				// or decimal check stops the save here.
				if (!this.Validate()) return;

				// Read before ReadFascicolo, which overwrites idWorkFlow, so the code can tell
				// whether a workflow is being assigned for the first time.
				int? idWorkFlowOld = fascicoloCorrente.idWorkFlow;
				
				ReadFascicolo();

				string szMessaggio = "";
				if (fascicoloCorrente.ValidaDati(out szMessaggio))
				{
					try
					{
						if (fascicoloCorrente.Codice != null)
						{
							// Assigning a workflow to an already saved record generates its first
							// activity; if generation fails the error is reported, and the Update
							// below still runs.
							if (fascicoloCorrente.idWorkFlow != null && idWorkFlowOld == null)
							{
								//Devo inserire attività ed attività Iniziali
								if (!ClsWF_Attivita_Funzionalita.GeneraPrimaAttivita(fascicoloCorrente.idWorkFlow.Value, fascicoloCorrente.Codice.Value, out szMessaggio))
								{
									ClsException.GestException(szMessaggio, enumErrorType.ERRORE, System.Reflection.MethodInfo.GetCurrentMethod().Name);
								}
								ddlWF.Enabled = false;
							}

							// The success message appears only when Update reports at least one
							// affected row.
							if (fascicoloCorrente.Update() > 0)
							{
								//messaggio
								ClsException.GestException(enumErrore.FascicoloSalvato, enumErrorType.INFORMAZIONE);
							}
						}
						else
						{
							// The new record is inserted with its workflow id; the link built
							// below reads fascicoloCorrente.Codice and CodiceDitta after this
							// call.
							fascicoloCorrente.Insert(fascicoloCorrente.idWorkFlow);
							//raise event for current File inserted
							if (currentFascicoloInserted != null)
								currentFascicoloInserted(this, new System.EventArgs());

							// The document's existing links are replaced by a single link to the
							// new record. The link is persisted with Aggiorna only when the
							// document already has a non-zero id; otherwise it stays in the
							// in-memory collection.
							if (this.Documento != null && this.Documento.Fascicolo != null)
							{
								CorpoFascicoli_Collection _cFascicolo = new CorpoFascicoli_Collection();
								_cFascicolo.Add(new CorpoFascicolo()
								{
									CodCategoria = Documento.IdCategoria,
									CodFascicolo = fascicoloCorrente.Codice,
									CodiceDitta = fascicoloCorrente.CodiceDitta,
									DaFascicolazioneAutomatica = "N",
								});

								Documento.Fascicolo.Clear();
								Documento.Fascicolo.Add(_cFascicolo[0]);
								if (Documento.IdDocumento != null && Documento.IdDocumento != 0)
								{
									Documento.Fascicolo.Aggiorna(Documento.IdCategoria.Value, Documento.IdDocumento.Value);
								}
								_cFascicolo = null;

							}
							// After an insert the form goes back to a blank record, so the saved
							// record is no longer shown.
							ResetFascicolo();
							ClsException.GestException(enumErrore.FascicoloAggiunto, enumErrorType.INFORMAZIONE);
						}
					}
					catch (Exception exc)
					{
						// Errors from Update, Insert, workflow generation or linking are reported
						// with the save error code; conversion errors from ReadFascicolo are
						// caught by the outer handler instead.
						ClsException.GestException(enumErrore.errFascicoliSalva, enumErrorType.ERRORE, exc.ToString());
					}
				}
				else
				{
					ClsException.GestException(szMessaggio, enumErrorType.ERRORE, "btnSalvaRiga_Click");
				}

			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalvaRiga_Click");
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}

		// aggiungi nuovo record corrente
		private void btnNuovaRiga_Click(object sender, System.EventArgs e)
		{

			// Discards unsaved edits and shows a blank record with the default dates.
			Cursor.Current = Cursors.WaitCursor;
			try
			{
				ResetFascicolo();
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnNuovaRiga_Click");
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}

		}


		/// <summary>
		/// Prints every document of the saved record as a separate print job. A Cancel in the first
		/// dialog reopens it in the extended style, and only OK from either dialog goes on. Each
		/// document is loaded, placed alone in the hidden viewer and printed; an exception for one
		/// document moves on to the next.
		/// </summary>
		private void btnStampa_Click(object sender, EventArgs e)
		{
			if (fascicoloCorrente.Codice != null)
			{
				List<Utility.Documento> docsCategoriaFascicolo = new ClsFascicolo(this).GetDocumentiPerFascicolo(fascicoloCorrente.Codice.Value, true);
				if (docsCategoriaFascicolo != null && docsCategoriaFascicolo.Count > 0)
				{
					// Only all pages or a page range can be chosen; BeginPrint and PrintImage read
					// FromPage, ToPage and PrintRange from the same settings.
					printDialog1.AllowSelection = false;
					var _result = printDialog1.ShowDialog();
					if (_result == DialogResult.Cancel)
					{
						printDialog1.UseEXDialog = true;
						_result = printDialog1.ShowDialog();
					}
					if (_result == DialogResult.OK)
					{
						foreach (Utility.Documento doc in docsCategoriaFascicolo)
						{
							ClsDocumento documento = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento, false);
							if (documento != null)
							{
								documento.LoadStreamFromfile(documento.PathCompletoFile, true);

								// attendo la fine dell'elaborazione delle immagini caricate
								for (int i = 0; i < imageViewer1.Images.Count; i++)
								{
									// Before the previous document's images are disposed, the loop
									// waits, pumping messages every 5 ms, until each one has
									// finished processing.
									VintasoftImage image = imageViewer1.Images[i];
									while (image.IsProcessing)
									{
										System.Threading.Thread.Sleep(5);
										Application.DoEvents();
									}
								}

								// Removes and disposes the previous document's images so that the
								// next job holds only the current document.
								if (imageViewer1.Images.Count > 0)
									imageViewer1.Images.ClearAndDisposeItems();

								try
								{
									// The stream becomes the viewer's image list, which the
									// PrintImage handler walks by index while Print runs.
									imageViewer1.Images.Add(documento.StreamFile);
									imagePrintDocument1.Print();
									// The document's stream is closed only after Print has
									// returned.
									documento.StreamFile.Close();
									documento.StreamFile.Dispose();
								}
								catch
								{
								}
							}
						}							
					}
				}
				else
					ClsException.GestException(enumErrore.NoFileDaStampare, enumErrorType.ATTENZIONE);
			}
			else
				ClsException.GestException(enumErrore.SelezFasSource, enumErrorType.INFORMAZIONE);
		}
		#endregion

		/// <summary>
		/// Builds a blank record. The opening date is 01/01/1900 unless the
		/// DATA_DEFAULT_FASCICOLI_NOW parameter for the current company and login is "S" in any
		/// case, in which case it is today; the closing date is 31/12/2099 and the five optional
		/// dates are set to today at midnight. It then raises the change event and writes the
		/// record into the controls.
		/// </summary>
		private void ResetFascicolo()
		{
			fascicoloCorrente = new TestaFascicolo(this);
			string _sValore = string.Empty;

			// Reads the parameter into _sValore for the current company code and login.
			Lanveren.BusinessObject.GestoreFramework.ClsElencoParametriValori.
				GetValore(ClsParametriPersonalizzazioni.Paramtri.DATA_DEFAULT_FASCICOLI_NOW,
				Lanveren.BusinessObject.GestoreFramework.ClsFramework.CodiceDitta,
				Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, out _sValore);
			fascicoloCorrente.DataApertura = System.Convert.ToDateTime("01/01/1900");

			// Example: a stored value of "s" becomes "S" after ToUpper, so the opening date is
			// today; null or empty keeps 1900.
			if (!string.IsNullOrEmpty(_sValore) && _sValore.ToUpper() == "S")

				fascicoloCorrente.DataApertura = DateTime.Today;

			fascicoloCorrente.DataChiusura = System.Convert.ToDateTime("31/12/2099");
			// Built from the year, month and day of Now, so the time part is zero, like
			// DateTime.Today.
			fascicoloCorrente.DateTime1 = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
			fascicoloCorrente.DateTime2 = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
			fascicoloCorrente.DateTime3 = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
			fascicoloCorrente.DateTime4 = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
			fascicoloCorrente.DateTime5 = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);

			//raise event for current File changed
			if (currentFascicoloChanged != null)
				currentFascicoloChanged(this, new ChangedEventArgs(fascicoloCorrente));

			WriteFascicolo();

		}

		#region GESTIONE RICERCA

		//control radmenu eventi
		private void btnRicerca_Click(object sender, EventArgs e)
		{
			// Opens the modal search form. When at least one record is selected, the first key is
			// loaded with GetByPk, the change event is raised and the record is shown; further
			// selections are ignored, and closing with no selection leaves the current record as
			// it is.
			Cursor.Current = Cursors.WaitCursor;

			try
			{

				using (frmRicercaFascicolo frm = new frmRicercaFascicolo(isSdk))
				{
					frm.ShowDialog();
					//visualizzo scheda fascicolo ma il fascicolo resta indipendente rispetto alla scelta 
					if (frm.Fascicoli != null && frm.Fascicoli.Count > 0)
					{
						fascicoloCorrente = new TestaFascicolo(this);
						fascicoloCorrente = TestaFascicolo.GetByPk(frm.Fascicoli[0]);

						//raise event for current File changed
						if (currentFascicoloChanged != null)
							currentFascicoloChanged(this, new ChangedEventArgs(fascicoloCorrente));

						WriteFascicolo();

					}
				}
			}
			catch (Exception ex)
			{
				ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRicerca_Click");
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}

		#endregion

		/// <summary>
		/// Only notifies the host through closedUc; nothing is saved or reset.
		/// </summary>
		private void btnChiudi_Click(object sender, System.EventArgs e)
		{
			//raise event for senza cambiamenti
			if (closedUc != null)
				closedUc(this, new System.EventArgs());
		}

		#region GESTIONE ARCHIVIAZIONE ZIP CON INDICI
		/// <summary>
		/// Export of the saved record's documents: the document list is fetched first, then
		/// ClsZip.ControlliPreliminariZip supplies the log, application, zip and base folder paths,
		/// and on success the parameters form runs with those paths and the list. A null list stops
		/// with a warning, and an empty but non-null list still goes on to the form.
		/// </summary>
		private void btnCreaZip_Click(object sender, EventArgs e)
		{
			try
			{
				if (fascicoloCorrente.Codice != null)
				{

					ClsFascicolo _fasc = new ClsFascicolo(this);
					List<Utility.Documento> corpiFas = new List<Utility.Documento>();

					//prima chiamata Salvo dati dove sono specificati data inserimento, codice ditta ecc ecc
					corpiFas = _fasc.GetDocumentiPerFascicolo(fascicoloCorrente.Codice.Value, true);
					if (corpiFas == null)
					{
						ClsException.GestException(enumErrore.FascicoloVuotoNoDataInserimento, enumErrorType.ATTENZIONE);
						return;
					}

					string _szPathLog = "";
					string _szPathApp = "";
					string _szMessaggioTemp = "";
					string _szNomeCompletoFileZip = "";
					string _szNomeCompletoFileLog = "";
					string _szCartellaDiBaseFileDaZippare = "";
					if (ClsZip.ControlliPreliminariZip(
						fascicoloCorrente.Descrizione,
						out _szPathLog,
						out _szPathApp,
						out _szNomeCompletoFileZip,
						out _szNomeCompletoFileLog,
						out _szCartellaDiBaseFileDaZippare,
						out _szMessaggioTemp
						))
					{
						//ecco la form di parametri zip
						frm_ParametriZip frm = new frm_ParametriZip(_szPathLog, _szPathApp, _szNomeCompletoFileZip, _szNomeCompletoFileLog, _szCartellaDiBaseFileDaZippare, corpiFas);
						frm.ShowDialog();
						frm.Dispose();
					}
					else
					{
						ClsException.GestException(_szMessaggioTemp, enumErrorType.INFORMAZIONE, "btnCreaZip_Click");
						return;
					}

				}
				else
				{
					ClsException.GestException(enumErrore.NoFascicoloSelezionato, enumErrorType.INFORMAZIONE);
				}
			}
			catch (System.Exception ex)
			{
				// Any exception in this flow is shown only with its message, at information level.
				ClsException.GestException("Si è verificata la seguente eccezione nella routine di avvio processo per creazione file zip. Err: " + ex.Message, enumErrorType.INFORMAZIONE, "btnCreaZip_Click");
			}

		}

		#endregion

		/// <summary>
		/// Opens the import form for the saved record with the associable dictionary. When the form
		/// reports that an import took place, currentFascicoloChanged is raised with the same
		/// record so that listeners can reload its contents.
		/// </summary>
		private void btnImportDaFascicoli_Click(object sender, EventArgs e)
		{
			if (fascicoloCorrente.Codice != null)
			{				

				FrmSelezionaFascicoloCategoriaImport selfascImport = new FrmSelezionaFascicoloCategoriaImport(dElencoFascicoliAssociabili, fascicoloCorrente.Codice.Value);
				selfascImport.StartPosition = FormStartPosition.CenterParent;
				selfascImport.ShowDialog();

				if (selfascImport.bImportEffettuato)
				{
					if (currentFascicoloChanged != null)
						currentFascicoloChanged(this, new ChangedEventArgs(fascicoloCorrente));
				}

				selfascImport.Dispose();

			}
			else
			{
				ClsException.GestException(enumErrore.NoFascicoloSelezionato, enumErrorType.ATTENZIONE);
			}
		}
		/// <summary>
		/// This event occurs when the user chooses Print from the Options menu in the dialog box created by the PrintDialog component.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void imagePrintDocument1_BeginPrint(object sender, PrintEventArgs e)
		{
			//can't print so cancel
			if (imageViewer1.Images.Count == 0) e.Cancel = true;

			// Chooses the first image: the focused one in single-image mode, otherwise FromPage -
			// 1. Example: FromPage 3 gives index 2; FromPage 0 gives -1, which the next check
			// turns into 0. When the viewer is empty, Cancel is set but the method still runs to
			// the end.
			if (_isSinglePagePrinting)
			{
				_printingImageIndex = imageViewer1.FocusedIndex;
			}
			else
			{
				_printingImageIndex = (imagePrintDocument1).PrinterSettings.FromPage - 1;
			}

			// FocusedIndex -1 (nothing focused) or FromPage 0 both produce -1 here, so printing
			// starts from the first image.
			if (_printingImageIndex == -1)
				_printingImageIndex = 0;

			// Preview only: one slot per image, in which PrintImage records the page count reached
			// when that image starts.
			if (((ImagePrintDocument)sender).PrintController.IsPreview)
			{
				if (imageViewer1.Images.Count == 0)
				{
					_indexesOfFirstPagesOfImages = null;
					return;
				}

				_indexesOfFirstPagesOfImages = new int[imageViewer1.Images.Count];
			}
		}
		/// <summary>
		/// Evento di stampa pagina 
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void imagePrintDocument1_PrintPage(object sender, PrintPageEventArgs e)
		{
		}
		/// <summary>
		/// This event is raised before printing or previewing the each outputting image.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void imagePrintDocument1_PrintImage(object sender, PrintImageEventArgs e)
		{
			// dispose disposable printing image
			if (_printingImage != null && _disposePrintingImageAfterPrint)
			{
				// The image handed out by the previous call is released here, but only when this
				// control owns it.
				_printingImage.Dispose();
				_printingImage = null;
			}

			// Taken before the index is incremented below, so this call prints the image at the
			// current position.
			int firstPageIndex = _printingImageIndex;
			// last printed image index
			int lastPrintedImageIndex = imageViewer1.Images.Count;

			// In preview, the current page count is stored under the image's index, so each
			// image's first page is known.
			if (((ImagePrintDocument)sender).PrintController.IsPreview)
			{
				_indexesOfFirstPagesOfImages[_printingImageIndex] = imagePrintDocument1.PrintedPageCount;
			}
			else
			{
				// Single-image mode sets the limit to 1: after the increment the index is at least
				// 1, so no further image follows. The flag is cleared so that the next job prints
				// normally. Otherwise a SomePages range caps the limit at ToPage.
				if (_isSinglePagePrinting)
				{
					_isSinglePagePrinting = false;
					lastPrintedImageIndex = 1;
				}
				else
				{
					// for raster image printing need process PrintDocument's settings
					if (imagePrintDocument1.PrinterSettings.PrintRange == PrintRange.SomePages)
						lastPrintedImageIndex =
							Math.Min(lastPrintedImageIndex, imagePrintDocument1.PrinterSettings.ToPage);
				}
			}

			// get the printing image according PrintImageEventArgs (may be it is not first page of the image)
			_printingImage = GetPrintingImage(firstPageIndex, out _disposePrintingImageAfterPrint);
			// GetPrintingImage returns the viewer's own item and sets the dispose flag to false,
			// so the viewer keeps ownership and the item is not disposed after printing.
			e.Image = _printingImage;

			_printingImageIndex++;
			// Example: five images with pages 2 to 4 selected start at index 1 with limit 4, so
			// indexes 1, 2 and 3 are printed and the third call reports no more images.
			e.HasMoreImages = (_printingImageIndex < lastPrintedImageIndex);
		}

		/// <summary>
		/// This event occurs after the Print Controller has completed the printing process and after the print document is finished printing.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void imagePrintDocument1_EndPrint(object sender, PrintEventArgs e)
		{
			// dispose printing image
			if (_printingImage != null && _disposePrintingImageAfterPrint)
			{
				// Releases the last image if this control owns it; images borrowed from the viewer
				// are left to the viewer.
				_printingImage.Dispose();
				_printingImage = null;
			}

		}

		/// <summary>
		/// Gets the printing image according to page index.
		/// </summary>
		/// <param name="pageIndex">Printing page index.</param>
		/// <param name="disposePrintingImageAfterPrint">Indicates that the printing image will be disposed after printing.</param>
		/// <returns>Printing image.</returns>
		private VintasoftImage GetPrintingImage(int pageIndex, out bool disposePrintingImageAfterPrint)
		{
			// Starts as false because the returned object belongs to imageViewer1. TIFF and
			// image-processing errors are reported as warnings and give null, while other
			// exceptions, such as an index out of range, reach the caller.
			disposePrintingImageAfterPrint = false;

			try
			{
				// return a link to the image at specified index
				return imageViewer1.Images[pageIndex];
			}
			catch (Vintasoft.Imaging.Codecs.ImageFiles.Tiff.TiffFileException ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.Message, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "GetPrintingImage");
			}
			catch (Vintasoft.Imaging.ImageProcessing.ImageProcessingException ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.Message, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "GetPrintingImage");
			}
			return null;
			
			
		}

		/// <summary>
		/// Draws the header and the footer on all the printing pages.
		/// </summary>
		/// <param name="e">The event data.</param>
		/// <remarks>
		/// This method works for the raster images. 
		/// </remarks>
		private void DrawPageHeaderAndFooter(PrintPageEventArgs e)
		{
		}

		/// <summary>
		/// Draws the header and the footer on the image.
		/// </summary>
		private void DrawImageHeaderAndFooter()
		{
			// union images
			int width = _printingImage.Width;
			int height = _printingImage.Height;

			// The canvas grows by these heights; with both at 0 the resize keeps the image size
			// and position.
			int headerHeigth = 0;
			int footerHeigth = 0;

			// create new image size
			ResizeCanvasCommand resizeCanvasCommand =
					 new ResizeCanvasCommand(width, height + headerHeigth + footerHeigth);

			// set new image background color
			resizeCanvasCommand.CanvasColor = Color.White;

			// set position of old image in new space
			resizeCanvasCommand.ImagePosition = new Point(0, headerHeigth);

			// resize the image
			if (_disposePrintingImageAfterPrint)
				resizeCanvasCommand.ExecuteInPlace(_printingImage);
			else
			{
				// A viewer-owned image is not changed: Execute produces a new image, which this
				// control then owns and disposes later.
				_printingImage = resizeCanvasCommand.Execute(_printingImage);
				_disposePrintingImageAfterPrint = true;
			}

			// if image is indexed, convert it to RGB
			if (_printingImage.BitsPerPixel <= 8)
			{
				// Cloning only when the image still belongs to the viewer means ConvertToRGB does
				// not alter a viewer item.
				if (!_disposePrintingImageAfterPrint)
					_printingImage = (VintasoftImage)_printingImage.Clone();

				_printingImage.ConvertToRGB();
				_disposePrintingImageAfterPrint = true;
			}

			// needed for drawing strings
			_printingImage.OpenGraphics();

			// Graphics are opened and closed as a pair; nothing is drawn between the two calls.
			_printingImage.CloseGraphics();
		}

		#region Component Designer generated code

		private System.ComponentModel.IContainer components;
		private VELTADEX_RadMenuItem btnNuovaRiga;
		private VELTADEX_RadMenuItem btnSalvaRiga;
		private VELTADEX_RadMenuItem btnEliminaRiga;
		private VELTADEX_RadMenuItem btnStampa;
		private VELTADEX_RadMenuItem btnChiudi;
		private VELTADEX_RadMenuItem btnCreaZip;
		private VELTADEX_RadMenuItem btnImportDaFascicoli;
		private VELTADEX_RadMenuItem btnRicerca;
		private Vintasoft.Imaging.Print.ImagePrintDocument imagePrintDocument1;
		private System.Windows.Forms.PrintDialog printDialog1;
		private System.Windows.Forms.SaveFileDialog saveFileDialog1;
		/// <summary>
		/// Data source of ddlWF, filled in the constructor with the workflow list.
		/// </summary>
		private System.Windows.Forms.BindingSource clsWFMTestaBindingSource;
		private VELTADEX_RadMenuItem btnStrumenti;
		private Telerik.WinControls.UI.RadMenu radMenuMetadato;
		private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
		private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
		private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem3;
		private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem4;
		private Telerik.WinControls.UI.RadPanel panel;
		private Telerik.WinControls.UI.RadDropDownList ddlWF;
		private Telerik.WinControls.UI.RadLabel lblWF;
		private Telerik.WinControls.UI.RadCheckBox chBlocco;
		private Telerik.WinControls.UI.RadCheckBox chCompleto;
		/// <summary>
		/// Kept invisible at 15×15; btnStampa_Click uses it only to hold the images that
		/// imagePrintDocument1 prints.
		/// </summary>
		private Vintasoft.Imaging.UI.ImageViewer imageViewer1;
		private Telerik.WinControls.UI.RadLabel radLabel8;
		private Telerik.WinControls.UI.RadTextBox txtRiferimento3;
		private Telerik.WinControls.UI.RadTextBox txtFascicolo;
		private Telerik.WinControls.UI.RadLabel radLabel7;
		private Telerik.WinControls.UI.RadLabel radLabel5;
		private Telerik.WinControls.UI.RadLabel radLabel4;
		private Telerik.WinControls.UI.RadTextBox txtRiferimento2;
		private Telerik.WinControls.UI.RadTextBox txtRiferimento1;
		private Telerik.WinControls.UI.RadLabel radLabel3;
		private Telerik.WinControls.UI.RadLabel radLabel2;
		private Telerik.WinControls.UI.RadLabel radLabel1;
		private Telerik.WinControls.UI.RadTextBox txtNote;
		private VELTADEX_RadDateTimePicker dtDataChiusura;
		private VELTADEX_RadDateTimePicker dtDataApertura;

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			
			#region Dispose delle classi

			// Releases the designer container and the components registered with it, such as the
			// workflow binding source.
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			
			#endregion
			
			base.Dispose( disposing );

		}

		/// <summary>
		/// Designer layout: a top menu with New, Save, a Tools submenu (search, delete, export,
		/// import, print) and a Close item hidden by default, plus the panel with the fixed fields.
		/// It also attaches the print handlers to imagePrintDocument1 and makes that document the
		/// one used by printDialog1.
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(UC_Fascicoli));
            Vintasoft.Imaging.Utils.WinFormsSystemClipboard winFormsSystemClipboard1 = new Vintasoft.Imaging.Utils.WinFormsSystemClipboard();
            Vintasoft.Imaging.Codecs.Decoders.RenderingSettings renderingSettings1 = new Vintasoft.Imaging.Codecs.Decoders.RenderingSettings();
            this.clsWFMTestaBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.btnSalvaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRicerca = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnCreaZip = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem3 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnImportDaFascicoli = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem4 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnStampa = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.imagePrintDocument1 = new Vintasoft.Imaging.Print.ImagePrintDocument();
            this.printDialog1 = new System.Windows.Forms.PrintDialog();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.panel = new Telerik.WinControls.UI.RadPanel();
            this.ddlWF = new Telerik.WinControls.UI.RadDropDownList();
            this.lblWF = new Telerik.WinControls.UI.RadLabel();
            this.chBlocco = new Telerik.WinControls.UI.RadCheckBox();
            this.chCompleto = new Telerik.WinControls.UI.RadCheckBox();
            this.imageViewer1 = new Vintasoft.Imaging.UI.ImageViewer();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.txtRiferimento3 = new Telerik.WinControls.UI.RadTextBox();
            this.txtFascicolo = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.txtRiferimento2 = new Telerik.WinControls.UI.RadTextBox();
            this.txtRiferimento1 = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.dtDataChiusura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.dtDataApertura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMTestaBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.panel)).BeginInit();
            this.panel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ddlWF)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblWF)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chBlocco)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chCompleto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFascicolo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura)).BeginInit();
            this.SuspendLayout();
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "";
            this.btnSalvaRiga.Text = "Salva";
            this.btnSalvaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaRiga.ToolTipText = "Salva";
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "";
            this.btnNuovaRiga.Text = "Nuovo";
            this.btnNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovaRiga.ToolTipText = "Nuovo";
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnRicerca,
            this.radMenuSeparatorItem1,
            this.btnEliminaRiga,
            this.radMenuSeparatorItem2,
            this.btnCreaZip,
            this.radMenuSeparatorItem3,
            this.btnImportDaFascicoli,
            this.radMenuSeparatorItem4,
            this.btnStampa});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnRicerca
            // 
            this.btnRicerca.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRicerca.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnRicerca.Image")));
            this.btnRicerca.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRicerca.Name = "btnRicerca";
            this.btnRicerca.Tag = "";
            this.btnRicerca.Text = "Cerca fascicoli";
            this.btnRicerca.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnRicerca.ToolTipText = "Cerca";
            this.btnRicerca.Click += new System.EventHandler(this.btnRicerca_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "";
            this.btnEliminaRiga.Text = "Elimina";
            this.btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEliminaRiga.ToolTipText = "Elimina";
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnCreaZip
            // 
            this.btnCreaZip.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCreaZip.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnCreaZip.Image = ((System.Drawing.Image)(resources.GetObject("btnCreaZip.Image")));
            this.btnCreaZip.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCreaZip.Name = "btnCreaZip";
            this.btnCreaZip.Text = "Esporta pacchetto";
            this.btnCreaZip.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCreaZip.ToolTipText = "Esporta pacchetto";
            this.btnCreaZip.Click += new System.EventHandler(this.btnCreaZip_Click);
            // 
            // radMenuSeparatorItem3
            // 
            this.radMenuSeparatorItem3.Name = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.Text = "radMenuSeparatorItem3";
            this.radMenuSeparatorItem3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnImportDaFascicoli
            // 
            this.btnImportDaFascicoli.BorderHighlightColor = System.Drawing.Color.White;
            this.btnImportDaFascicoli.Image = null;
            this.btnImportDaFascicoli.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnImportDaFascicoli.Name = "btnImportDaFascicoli";
            this.btnImportDaFascicoli.Text = "Importa da fascicoli";
            this.btnImportDaFascicoli.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnImportDaFascicoli.ToolTipText = "Importa da fascicoli";
            this.btnImportDaFascicoli.Click += new System.EventHandler(this.btnImportDaFascicoli_Click);
            // 
            // radMenuSeparatorItem4
            // 
            this.radMenuSeparatorItem4.Name = "radMenuSeparatorItem4";
            this.radMenuSeparatorItem4.Text = "radMenuSeparatorItem4";
            this.radMenuSeparatorItem4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnStampa
            // 
            this.btnStampa.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStampa.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnStampa.Image = ((System.Drawing.Image)(resources.GetObject("btnStampa.Image")));
            this.btnStampa.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStampa.Name = "btnStampa";
            this.btnStampa.Tag = "Stampa";
            this.btnStampa.Text = "Stampa";
            this.btnStampa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnStampa.ToolTipText = "Stampa";
            this.btnStampa.Click += new System.EventHandler(this.btnStampa_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // imagePrintDocument1
            // 
            this.imagePrintDocument1.Center = false;
            this.imagePrintDocument1.DistanceBetweenImages = 0;
            this.imagePrintDocument1.PrintScaleMode = Vintasoft.Imaging.Print.PrintScaleMode.FitToPageParams;
            this.imagePrintDocument1.PrintImage += new System.EventHandler<Vintasoft.Imaging.Print.PrintImageEventArgs>(this.imagePrintDocument1_PrintImage);
            this.imagePrintDocument1.BeginPrint += new System.Drawing.Printing.PrintEventHandler(this.imagePrintDocument1_BeginPrint);
            this.imagePrintDocument1.EndPrint += new System.Drawing.Printing.PrintEventHandler(this.imagePrintDocument1_EndPrint);
            this.imagePrintDocument1.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this.imagePrintDocument1_PrintPage);
            // 
            // printDialog1
            // 
            this.printDialog1.AllowCurrentPage = true;
            this.printDialog1.AllowSelection = true;
            this.printDialog1.AllowSomePages = true;
            this.printDialog1.Document = this.imagePrintDocument1;
            this.printDialog1.ShowNetwork = false;
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(792, 50);
            this.radMenuMetadato.TabIndex = 38;
            // 
            // panel
            // 
            this.panel.AutoScroll = true;
            this.panel.AutoScrollMargin = new System.Drawing.Size(10, 10);
            this.panel.Controls.Add(this.ddlWF);
            this.panel.Controls.Add(this.lblWF);
            this.panel.Controls.Add(this.chBlocco);
            this.panel.Controls.Add(this.chCompleto);
            this.panel.Controls.Add(this.imageViewer1);
            this.panel.Controls.Add(this.radLabel8);
            this.panel.Controls.Add(this.txtRiferimento3);
            this.panel.Controls.Add(this.txtFascicolo);
            this.panel.Controls.Add(this.radLabel7);
            this.panel.Controls.Add(this.radLabel5);
            this.panel.Controls.Add(this.radLabel4);
            this.panel.Controls.Add(this.txtRiferimento2);
            this.panel.Controls.Add(this.txtRiferimento1);
            this.panel.Controls.Add(this.radLabel3);
            this.panel.Controls.Add(this.radLabel2);
            this.panel.Controls.Add(this.radLabel1);
            this.panel.Controls.Add(this.txtNote);
            this.panel.Controls.Add(this.dtDataChiusura);
            this.panel.Controls.Add(this.dtDataApertura);
            this.panel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel.Location = new System.Drawing.Point(0, 50);
            this.panel.Name = "panel";
            this.panel.Size = new System.Drawing.Size(792, 230);
            this.panel.TabIndex = 39;
            ((Telerik.WinControls.Primitives.BorderPrimitive)(this.panel.GetChildAt(0).GetChildAt(1))).SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None;
            ((Telerik.WinControls.Primitives.BorderPrimitive)(this.panel.GetChildAt(0).GetChildAt(1))).Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // ddlWF
            // 
            this.ddlWF.AutoCompleteDisplayMember = "Descrizione";
            this.ddlWF.AutoCompleteValueMember = "Codice";
            this.ddlWF.DataSource = this.clsWFMTestaBindingSource;
            this.ddlWF.DisplayMember = "Descrizione";
            this.ddlWF.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlWF.Location = new System.Drawing.Point(572, 12);
            this.ddlWF.Name = "ddlWF";
            this.ddlWF.Size = new System.Drawing.Size(200, 23);
            this.ddlWF.TabIndex = 67;
            this.ddlWF.ValueMember = "Codice";
            // 
            // lblWF
            // 
            this.lblWF.Location = new System.Drawing.Point(507, 14);
            this.lblWF.Name = "lblWF";
            this.lblWF.Size = new System.Drawing.Size(64, 19);
            this.lblWF.TabIndex = 71;
            this.lblWF.Text = "Work Flow";
            // 
            // chBlocco
            // 
            this.chBlocco.Location = new System.Drawing.Point(664, 46);
            this.chBlocco.Name = "chBlocco";
            this.chBlocco.Size = new System.Drawing.Size(70, 18);
            this.chBlocco.TabIndex = 69;
            this.chBlocco.Text = "Bloccato";
            // 
            // chCompleto
            // 
            this.chCompleto.Location = new System.Drawing.Point(572, 46);
            this.chCompleto.Name = "chCompleto";
            this.chCompleto.Size = new System.Drawing.Size(77, 18);
            this.chCompleto.TabIndex = 68;
            this.chCompleto.Text = "Completo";
            // 
            // imageViewer1
            // 
            this.imageViewer1.Clipboard = winFormsSystemClipboard1;
            this.imageViewer1.ImageRenderingSettings = renderingSettings1;
            this.imageViewer1.Location = new System.Drawing.Point(757, 46);
            this.imageViewer1.Name = "imageViewer1";
            this.imageViewer1.Size = new System.Drawing.Size(15, 15);
            this.imageViewer1.TabIndex = 55;
            this.imageViewer1.Text = "imageViewer1";
            this.imageViewer1.Visible = false;
            // 
            // radLabel8
            // 
            this.radLabel8.AutoSize = false;
            this.radLabel8.Location = new System.Drawing.Point(20, 193);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(115, 19);
            this.radLabel8.TabIndex = 63;
            this.radLabel8.Text = "Riferimento 3";
            // 
            // txtRiferimento3
            // 
            this.txtRiferimento3.Location = new System.Drawing.Point(141, 189);
            this.txtRiferimento3.Name = "txtRiferimento3";
            this.txtRiferimento3.Size = new System.Drawing.Size(633, 23);
            this.txtRiferimento3.TabIndex = 62;
            this.txtRiferimento3.TabStop = false;
            // 
            // txtFascicolo
            // 
            this.txtFascicolo.Location = new System.Drawing.Point(141, 12);
            this.txtFascicolo.Name = "txtFascicolo";
            this.txtFascicolo.Size = new System.Drawing.Size(361, 23);
            this.txtFascicolo.TabIndex = 66;
            this.txtFascicolo.TabStop = false;
            // 
            // radLabel7
            // 
            this.radLabel7.AutoSize = false;
            this.radLabel7.Location = new System.Drawing.Point(20, 16);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(115, 19);
            this.radLabel7.TabIndex = 65;
            this.radLabel7.Text = "Fascicolo";
            // 
            // radLabel5
            // 
            this.radLabel5.AutoSize = false;
            this.radLabel5.Location = new System.Drawing.Point(20, 164);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(115, 19);
            this.radLabel5.TabIndex = 61;
            this.radLabel5.Text = "Riferimento 2";
            // 
            // radLabel4
            // 
            this.radLabel4.AutoSize = false;
            this.radLabel4.Location = new System.Drawing.Point(20, 135);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(115, 19);
            this.radLabel4.TabIndex = 60;
            this.radLabel4.Text = "Riferimento 1";
            // 
            // txtRiferimento2
            // 
            this.txtRiferimento2.Location = new System.Drawing.Point(141, 160);
            this.txtRiferimento2.Name = "txtRiferimento2";
            this.txtRiferimento2.Size = new System.Drawing.Size(633, 23);
            this.txtRiferimento2.TabIndex = 56;
            this.txtRiferimento2.TabStop = false;
            // 
            // txtRiferimento1
            // 
            this.txtRiferimento1.Location = new System.Drawing.Point(141, 131);
            this.txtRiferimento1.Name = "txtRiferimento1";
            this.txtRiferimento1.Size = new System.Drawing.Size(633, 23);
            this.txtRiferimento1.TabIndex = 57;
            this.txtRiferimento1.TabStop = false;
            // 
            // radLabel3
            // 
            this.radLabel3.AutoSize = false;
            this.radLabel3.Location = new System.Drawing.Point(20, 72);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(115, 19);
            this.radLabel3.TabIndex = 58;
            this.radLabel3.Text = "Note";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(281, 45);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(81, 19);
            this.radLabel2.TabIndex = 64;
            this.radLabel2.Text = "Data chiusura";
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.Location = new System.Drawing.Point(20, 47);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(115, 19);
            this.radLabel1.TabIndex = 59;
            this.radLabel1.Text = "Data apertura";
            // 
            // txtNote
            // 
            this.txtNote.Location = new System.Drawing.Point(141, 70);
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.RootElement.StretchVertically = true;
            this.txtNote.Size = new System.Drawing.Size(633, 55);
            this.txtNote.TabIndex = 73;
            this.txtNote.TabStop = false;
            // 
            // dtDataChiusura
            // 
            this.dtDataChiusura.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataChiusura.CustomFormat = "dd/MM/yyyy";
            this.dtDataChiusura.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataChiusura.Location = new System.Drawing.Point(368, 41);
            this.dtDataChiusura.Name = "dtDataChiusura";
            this.dtDataChiusura.Size = new System.Drawing.Size(134, 23);
            this.dtDataChiusura.TabIndex = 72;
            this.dtDataChiusura.TabStop = false;
            this.dtDataChiusura.Text = "27/08/2020";
            this.dtDataChiusura.Value = new System.DateTime(2020, 8, 27, 16, 37, 19, 336);
            // 
            // dtDataApertura
            // 
            this.dtDataApertura.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDataApertura.CustomFormat = "dd/MM/yyyy";
            this.dtDataApertura.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDataApertura.Location = new System.Drawing.Point(141, 41);
            this.dtDataApertura.Name = "dtDataApertura";
            this.dtDataApertura.Size = new System.Drawing.Size(134, 23);
            this.dtDataApertura.TabIndex = 70;
            this.dtDataApertura.TabStop = false;
            this.dtDataApertura.Text = "02/09/2020";
            this.dtDataApertura.Value = new System.DateTime(2020, 9, 2, 15, 26, 19, 818);
            // 
            // UC_Fascicoli
            // 
            this.AccessibleName = "UcFascicoli";
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoSize = true;
            this.Controls.Add(this.panel);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "UC_Fascicoli";
            this.Size = new System.Drawing.Size(792, 280);
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMTestaBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.panel)).EndInit();
            this.panel.ResumeLayout(false);
            this.panel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ddlWF)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblWF)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chBlocco)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chCompleto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFascicolo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
		#endregion


		#endregion
	}
}

/*
 * A Telerik Windows Forms window that manages lots in a grid, with a filter panel, a log pane and
 * a background worker. Either constructor builds the controls, enables actions from the user's
 * module rights and loads the grid. The parameterless one first applies stored filters and checks
 * a per-user parameter before loading. Load restores the saved window size and shows or enables
 * actions for optional customizations. Closing is held back while the worker is busy, and Closed
 * saves the grid layout and window size and then releases the collection and size store.
 */
using System;
using System.Data;
using System.Diagnostics.Eventing.Reader;
using System.Drawing.Imaging;
using System.Linq;
using System.Security.Policy;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls.UI.Localization;

namespace TelerikWinFormGriglie
{
public partial class frm_lotti : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm

	{
        /// <summary>
        /// Created in InitializeDesignComponent rather than by the designer, so it is null until
        /// that method runs; FormClosing reads IsBusy on it.
        /// </summary>
        private System.ComponentModel.BackgroundWorker BackgroundWorker1;
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Set to true only when the user tries to close while the worker is still running; that
        /// close is cancelled at that point and the form is hidden instead.
        /// </summary>
        private bool closePending;
        private string spathErrore;
        /// <summary>
        /// Lot-code filter, assigned from the argument of the filtered constructor; the
        /// parameterless constructor checks it after LoadFiltri to decide whether the
        /// default-display parameter applies.
        /// </summary>
        private string FiltroCodLotti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grdLottiGestione;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudiLotto;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnApriLotto;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnViewDoc;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnFirmaLotto;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btPreparaMasterizzazione;
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnInviaDocumentiDocEasy;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSpezzaLotto;
        private RadDropDownList ddlOperatoreAnnoImp;
        private RadDropDownList ddlOperatoreDitta;
        private RadDropDownList ddlDitta;
        private RadLabel radLabel10;
        private RadDropDownList ddlOperatoreClasse;
        private RadDropDownList ddlClasse;
        private RadLabel radLabel9;
        private RadDropDownList ddlAnnoA;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnExportPdVZip;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnInviaDocumentiFenberia;
        private RadDropDownList ddlAnno;
        private RadLabel txtAnnoAlabel;
        private RadLabel radLabel5;
        private RadDropDownList ddlOperatoreTipoDocumento;
        private RadDropDownList ddlOperatoreStatoDoceasy;
        private RadDropDownList ddlOperatoreStato;
        private RadDropDownList ddlTipoDocumento;
        private RadLabel radLabel8;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDataFirmaA;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDataFirmaDa;
        private RadLabel txtDataFirmaA;
        private RadDropDownList ddlOperatoreDataFirma;
        private RadLabel radLabel7;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDataChiusuraA;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDataChiusuraDa;
        private RadLabel txtDataChiusuraA;
        private RadDropDownList ddlOperatoreDatatChiusura;
        private RadLabel radLabel6;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDataCreazionaA;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDataCreazioneDa;
        private RadLabel txtDataCreazioneA;
        private RadDropDownList ddlOperatoreDatatCreazione;
        private RadLabel radLabel4;
        private RadDropDownList ddlStatoDoceasy;
        private RadLabel radLabel3;
        private RadDropDownList ddlStato;
        private RadLabel radLabel2;
        private RadTextBox txtCodice;
        private RadDropDownList ddlOperatoreCodici;
        private RadLabel radLabel1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnFiltra;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnFiltraRimuovi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVisualizzaIPdV;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnViewIControlloPeriodico;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVerificaIntegritaperiodica;
        private RadDropDownList ddlOperatoreStatoConservazione;
        private RadDropDownList ddlStatoConservazione;
        private RadLabel radLabel11;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAggiornaStatoFenberia;
        private RadDropDownList ddlStatoArancia;
        private RadDropDownList ddlOperatoreStatoArancia;
        private RadLabel lblstatoArancia;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnInviaDocumentiArancia;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAggiornaStatoArancia;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnExportPdVZipArancia;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem2;
        private RadStatusStrip radStatusStrip1;
        private RadProgressBarElement prBarElaborazione;
        private RadButtonElement BtnCancelProcess;
        private CommandBarSeparator commandBarSeparator1;
        private RadButtonElement BtnAnnulla;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRiepilogaAnalisiDocumenti;
        private RadPanel radPanel1;
        private RadPanel pnlFiltri;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCheck;
        private RadMenuSeparatorItem radMenuSeparatorItem2;
        private RadMenuSeparatorItem radMenuSeparatorItem3;
        private RadMenuSeparatorItem radMenuSeparatorItem4;
        private RadMenuSeparatorItem radMenuSeparatorItem5;
        private RadDock radDock1;
        private ToolWindow twFiltri;
        private DocumentContainer documentContainer1;
        private DocumentTabStrip documentTabStrip1;
        private DocumentWindow documentWindow1;
        private RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnPdA;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVisualizzaRicevute;
        private RadMenuSeparatorItem radMenuSeparatorItem6;
        private RadMenuSeparatorItem radMenuSeparatorItem7;
        private RadPanel radPanel2;
        private RadButton btnCancel;
        private RadButton btnCerca;
        private RadLabel lblSeparator;
        private RadTextBox TxtLogging;
        private ToolWindow twLog;
        private RadSplitContainer radSplitContainer2;
        private ToolTabStrip toolTabStrip2;
        private ToolTabStrip toolTabStrip4;
        private RadMenuItem btnFileNotificheAgg;
        private RadMenuSeparatorItem radMenuSeparatorItem1;
        /// <summary>
        /// Created with the form and set to null in the finally block of FormClosed, so it is
        /// unusable once the form has closed.
        /// </summary>
        private Lanveren.BusinessObject.GestoreFramework.ClsASLottiTestata_Collection collLotti = new Lanveren.BusinessObject.GestoreFramework.ClsASLottiTestata_Collection();
		/// <summary>
		/// Stores the window width and height per login under the key "FORM_AS_LOTTI"; read in
		/// Load, written in FormClosed, then set to null.
		/// </summary>
		private Lanveren.BusinessObject.GestoreFramework.ClsRecent rec = new Lanveren.BusinessObject.GestoreFramework.ClsRecent();

		#region " Initialization "

		public frm_lotti()
		{
			try
			{
				// InitializeComponent must run first because InitializeDesignComponent sets
				// properties on designer-created controls such as TxtLogging, twLog and the menu
				// items, which would otherwise be null.
				InitializeComponent();
				InitializeDesignComponent();
				// The security object is built over this form and used below to ask which modules
				// the current user may use.
				Lanveren.BusinessObject.GestoreFramework.ClsSecurity cc = new Lanveren.BusinessObject.GestoreFramework.ClsSecurity(this);
				// Both buttons start disabled and are enabled only after a positive rights check,
				// so an exception in that check leaves them disabled.
				btnFirmaLotto.Enabled = false;
				btnInviaDocumentiDocEasy.Enabled = false;

				//abilitati
				{
					if (cc.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.Firma))
					{
						btnFirmaLotto.Enabled = true;
					}
					else
					{
						// A refused module keeps its button disabled and puts the reason in the
						// tooltip, from the error description for that case.
						btnFirmaLotto.ToolTipText = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.LineaNonAbilitata);
					}

					if (cc.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.modulo_docEasy))
					{
						btnInviaDocumentiDocEasy.Enabled = true;
					}
					else
					{
						btnInviaDocumentiDocEasy.ToolTipText = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.LineaNonAbilitata_DocEasy);
					}
				}


				// The filter tool window starts hidden; LoadFiltri still runs so the filter
				// controls are prepared before the grid loads.
				twFiltri.Hide();
				LoadFiltri();
				//carico griglia
				bool caricaGriglia = true;
				// With no lot filter, the user's parameter decides the first load. Example: a
				// value "n" becomes "N" after ToUpper, so the grid stays empty until a search. Any
				// other value, including an empty string, loads it.
				if (string.IsNullOrEmpty(FiltroCodLotti))
				{
					string visualizzaLottiDiDefault = string.Empty;
					Lanveren.BusinessObject.GestoreFramework.ClsElencoParametriValori.GetValore(Lanveren.BusinessObject.Utilities.Utility.ClsParametriPersonalizzazioni.Paramtri.VisualizzaLottiDiDefaultAprilottas, Lanveren.BusinessObject.GestoreFramework.ClsFramework.CodiceDitta, Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, out visualizzaLottiDiDefault);
					if (visualizzaLottiDiDefault.ToUpper() == "N")
					{
						caricaGriglia = false;
					}
				}

				if (caricaGriglia)
				{
					ReloadGrid();
				}
				// Runs even when the grid was not loaded, so the cursor move must tolerate an
				// empty grid.
				ClsWinFormGriglie.MoveCursorToLastRow(grdLottiGestione);
			}
			catch (Exception ex)
			{
				// Any failure during construction is reported through GestException tagged
				// ".ctor"; the form object still exists, possibly half initialised.
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ".ctor");
			}
		}

		/// <summary>
		/// Unlike the parameterless constructor, this one sets no tooltip on refused buttons, skips
		/// twFiltri.Hide and LoadFiltri, and always loads the grid.
		/// </summary>
		public frm_lotti(string strFiltroCodLotti)
		{
			try
			{
				InitializeComponent();
				InitializeDesignComponent();
				Lanveren.BusinessObject.GestoreFramework.ClsSecurity cc = new Lanveren.BusinessObject.GestoreFramework.ClsSecurity(this);
				btnFirmaLotto.Enabled = false;
				btnInviaDocumentiDocEasy.Enabled = false;
				if (cc.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.Firma))
				{
					btnFirmaLotto.Enabled = true;
				}
				if (cc.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.modulo_docEasy))
				{
					btnInviaDocumentiDocEasy.Enabled = true;
				}
				// Assigned before ReloadGrid so the filter value is already in place when the grid
				// is loaded.
				FiltroCodLotti = strFiltroCodLotti;
				ReloadGrid();
				ClsWinFormGriglie.MoveCursorToLastRow(grdLottiGestione);
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ".ctor");
			}
		}

		#endregion


		#region " Frame "

		private void frm_lotti_Load(object sender, EventArgs e)
		{
			try
			{
				int w;
				int H;
				// The stored size is applied only when GetRecent returns true; otherwise the
				// designer size stays.
				if (rec.GetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_AS_LOTTI", out w, out H))
				{
					this.Width = w;
					this.Height = H;
				}

				// These items are deactivated first and reactivated below only when the
				// IsPersonalizzazioniFenberia check passes, so without it they stay unusable.
				this.MenuItemDeactivate(btnInviaDocumentiFenberia);
				this.MenuItemDeactivate(btnExportPdVZip);

				//-------------------------------------------
				//PERSONALIZZAZIONI  ARANCIA
				btnInviaDocumentiArancia.Enabled= false; 
				// The three actions and the state filter start disabled and hidden. Only the
				// IsPersonalizzazioniArancia check makes them visible and enables them.
				btnAggiornaStatoArancia.Enabled =false;
				btnExportPdVZipArancia.Enabled=false;
				lblstatoArancia.Visible = false;
				ddlOperatoreStatoArancia.Visible = false;
				ddlStatoArancia.Visible = false;
				if (Lanveren.BusinessObject.GestoreFramework.Cls_Pers_HH_Parametri_Arancia.IsPersonalizzazioniArancia())
				{
					btnInviaDocumentiArancia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
					btnAggiornaStatoArancia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
					btnExportPdVZipArancia.Visibility = Telerik.WinControls.ElementVisibility.Visible;
					lblstatoArancia.Visible = true;
					ddlOperatoreStatoArancia.Visible = true;
					ddlStatoArancia.Visible = true;

					btnInviaDocumentiArancia.Enabled = true;
					btnAggiornaStatoArancia.Enabled = true;
					btnExportPdVZipArancia.Enabled = true;
				}
				//-------------------------------------------


				//-------------------------------------------
				//PERSONALIZZAZIONI  FENBERIA
				this.MenuItemDeactivate(btnAggiornaStatoFenberia);
				// Under this customization the StatoFenberia grid column is also made visible.
				if (Lanveren.BusinessObject.GestoreFramework.Cls_Pers_HH_Parametri_Fenberia.IsPersonalizzazioniFenberia())
				{
					this.MenuItemActivate(btnInviaDocumentiFenberia);
					this.MenuItemActivate(btnExportPdVZip);
					this.MenuItemActivate(btnAggiornaStatoFenberia);
					var colonnaStato = this.grdLottiGestione.Columns.GetColumnByFieldName("StatoFenberia");
					if (colonnaStato[0] != null)
					{
						colonnaStato[0].IsVisible = true;
					}
				}
				//--------------------------------------------





				
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "frm_lotti_Load");
			}
		}

		/// <summary>
		/// Saves the grid layout first and the window size second; a failure while saving the size
		/// is swallowed by the inner catch, so it never blocks the close.
		/// </summary>
		private void frm_lotti_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
		{
			try
			{
				//salvo lo stato attuale della griglia
                Lanveren.BusinessObject.Utilities.ClsUtilityLayoutGrid.SaveLayoutGriglie(this);


				//memorizzo w e h
				try
				{
					// rec is checked because the finally block below sets it to null.
					if ((rec != null))
					{
						rec.SetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_AS_LOTTI", this.Width, this.Height);
					}
				}
				catch
				{
				}



			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "frm_lotti_FormClosed");
			}
			finally
			{
				// Runs whether or not saving failed, releasing the collection and the size store
				// when the form closes.
				collLotti = null;
				rec = null;
			}
		}

		/// <summary>
		/// When the worker is idle this handler does nothing and the close goes ahead normally.
		/// </summary>
		private void frm_lotti_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			if (this.BackgroundWorker1.IsBusy)
			{
				//
				// Notify the worker thread that a cancel has been requested.
				// The cancel will not actually happen until the thread in the
				// DoWork checks the Cancellation property.
				//
				this.closePending = true;
				this.BackgroundWorker1.CancelAsync();
				// The close is cancelled and the form hidden, so to the user the window looks
				// closed while the worker finishes its cancellation.
				e.Cancel = true;
				this.Hide();
			}
		}

		#endregion

		#region " Eventi "

		/// <summary>
		/// The "to" label and picker are hidden first and shown again only for the Range operator.
		/// Example: choosing Range shows them with today's date; choosing any other operator, or
		/// clearing the selection, leaves them hidden.
		/// </summary>
		private void ddlOperatoreDatatCreazione_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			txtDataCreazioneA.Visible = false;
			dtDataCreazionaA.Visible = false;
			try
			{
				if (ddlOperatoreDatatCreazione.SelectedValue == null)
				{
					return;
				}

				// SelectedValue is cast to TipoFiltro; a value of another type throws
				// InvalidCastException, which the empty catch swallows, leaving the "to" controls
				// hidden.
				if ((Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreDatatCreazione.SelectedValue == Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.Range)
				{
					dtDataCreazionaA.Value = DateTime.Now;
					txtDataCreazioneA.Visible = true;
					dtDataCreazionaA.Visible = true;
				}
			}
			catch
			{
			}
		}

		/// <summary>
		/// Same pattern as the creation-date handler, applied to the closing-date range controls.
		/// </summary>
		private void ddlOperatoreDatatChiusura_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			txtDataChiusuraA.Visible = false;
			dtDataChiusuraA.Visible = false;
			try
			{
				if (ddlOperatoreDatatChiusura.SelectedValue == null)
				{
					return;
				}

				if ((Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreDatatChiusura.SelectedValue == Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.Range)
				{
					dtDataChiusuraA.Value = DateTime.Now;
					txtDataChiusuraA.Visible = true;
					dtDataChiusuraA.Visible = true;
				}
			}
			catch
			{
			}
		}

		/// <summary>
		/// Same pattern for the signature-date range: "to" controls hidden unless the operator is
		/// Range, with the end date defaulted to now.
		/// </summary>
		private void ddlOperatoreDataFirma_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			txtDataFirmaA.Visible = false;
			dtDataFirmaA.Visible = false;
			try
			{
				if (ddlOperatoreDataFirma.SelectedValue == null)
				{
					return;
				}

				if ((Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreDataFirma.SelectedValue == Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.Range)
				{
					dtDataFirmaA.Value = DateTime.Now;
					txtDataFirmaA.Visible = true;
					dtDataFirmaA.Visible = true;
				}
			}
			catch {}
		}

		/// <summary>
		/// Year variant of the range toggle: it shows the second year list and its label for Range
		/// but, unlike the date handlers, assigns no default "to" value.
		/// </summary>
		private void ddlOperatoreAnnoImp_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			ddlAnnoA.Visible = false;
			txtAnnoAlabel.Visible = false;
			try
			{
				if (ddlOperatoreAnnoImp.SelectedValue == null)
				{
					return;
				}

				if ((Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreAnnoImp.SelectedValue == Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.Range)
				{
					ddlAnnoA.Visible = true;
					txtAnnoAlabel.Visible = true;
				}
			}
			catch {}
		}

		#endregion


		#region " Metodi "

		/// <summary>
		/// Sets the wait cursor for the whole setup, and the finally block always restores the
		/// default cursor, even after an error.
		/// </summary>
		private void InitializeDesignComponent()
		{
			Cursor.Current = Cursors.WaitCursor;
			try
			{
				this.BackgroundWorker1 = new System.ComponentModel.BackgroundWorker();
				this.BackgroundWorker1.DoWork += new System.ComponentModel.DoWorkEventHandler(BackgroundWorker1_DoWork);
				this.BackgroundWorker1.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(BackgroundWorker1_RunWorkerCompleted);
				// Needed for CancelAsync in FormClosing; without it BackgroundWorker.CancelAsync
				// throws InvalidOperationException.
				this.BackgroundWorker1.WorkerSupportsCancellation = true;

				bool hideStatusBar = true;
				bool hideCancelButton = true;
				// Both flags are passed as true, matching their hide names, so the status bar and
				// its cancel button start out of view.
				this.SetStatusBar(hideStatusBar, hideCancelButton);

				//log
				TxtLogging.AutoScroll = true;
				TxtLogging.Dock = System.Windows.Forms.DockStyle.Fill;
				TxtLogging.Multiline = true;
				TxtLogging.Visible = false;
				twLog.Hide();



				//form
				this.Text = this.GetMsg("71755CD1-8CA9-470D-86BF-1022E47816BD");
				btnAggiornaStatoArancia.Text = this.GetMsg("0768FD73-17C4-4F01-ADDA-A21379D0748A");
				btnAggiornaStatoFenberia.Text = this.GetMsg("021489B2-4A36-483D-8949-C79777FF08B1");
				btnApriLotto.Text = this.GetMsg("ECF85E45-E1E1-42D2-9A54-42B120413BD1");
				btnChiudiLotto.Text = this.GetMsg("0357AABA-A1C3-4C42-AB40-F0039DF7ABD6");
				btnExportPdVZip.Text = this.GetMsg("256CB33F-C7EC-4CB4-9A4B-2E4DD9787D91");
				btnExportPdVZipArancia.Text = this.GetMsg("D8FE7B94-8813-4EFA-9F7B-6E42260F60D4");
				btnFirmaLotto.Text = this.GetMsg("7B0B5971-8ED8-4424-A096-F65A872EC01D");
				btnInviaDocumentiArancia.Text = this.GetMsg("2CAE9115-E109-4D7A-829A-2A9C024F7B4C");
				btnInviaDocumentiFenberia.Text = this.GetMsg("DF9C28BD-446C-4455-AD9D-48C0CD5329F8");
				btnInviaDocumentiDocEasy.Text = this.GetMsg("2C2BAFF0-FC72-4B19-8681-CFF35C6FA0A1");
				btnPdA.Text = this.GetMsg("43538317-7BB9-44F1-BB4A-224A311FE2B5");
				btnRiepilogaAnalisiDocumenti.Text = this.GetMsg("4F839D57-9F30-47DB-9818-4A3C6ECE9B82");
				btnSpezzaLotto.Text = this.GetMsg("25330D62-20BB-418B-A66F-3AB16AB720F8");
				btnVerificaIntegritaperiodica.Text = this.GetMsg("A2D20373-D456-46F6-89E9-2134D09098BA");
				btnViewIControlloPeriodico.Text = this.GetMsg("B5DB8878-D8E9-4146-B858-2FF6AA610709");
				btnVisualizzaIPdV.Text = this.GetMsg("BB2B87E7-4696-47C4-A8C8-395CC9AAB07B");
				btnVisualizzaRicevute.Text = this.GetMsg("8AD6C89F-CF68-4A6E-A5BD-EFA61D863594");
				btPreparaMasterizzazione.Text = this.GetMsg("256700BC-F8FD-4DE1-9787-29D688AAD76B");
				lblstatoArancia.Text = this.GetMsg("90068D13-6904-4FAD-814B-55F699D52134");
				radLabel1.Text = this.GetMsg("383BE613-C410-4BE8-B7C7-5F6728E28B0F");
				radLabel10.Text = this.GetMsg("68BC7AB4-2824-4C06-9EC3-EE829B73A1FF");
				radLabel11.Text = this.GetMsg("C22367F5-4169-40C7-80BC-5FE9B5DACE1A");
				radLabel2.Text = this.GetMsg("269C3087-3891-4F02-8E8E-495E54392529");
				radLabel3.Text = this.GetMsg("497AB077-E8F3-4ACC-B92A-1EC08F0CF2C6");
				radLabel4.Text = this.GetMsg("F389C685-0D3D-4420-8F88-40EEA3862BB4");
				radLabel5.Text = this.GetMsg("B45823E6-956A-4E59-8167-DD25E5BE461A");
				radLabel6.Text = this.GetMsg("7297B358-4489-48EF-8DC9-BEC97680CDA3");
				radLabel7.Text = this.GetMsg("9DF4144A-54C6-4212-BE1B-D0934AC45479");
				radLabel8.Text = this.GetMsg("4287FC91-8F98-4391-ABDB-6800321D5BC2");
				radLabel9.Text = this.GetMsg("444AE8D9-5BB1-43A6-8B9E-85B24E537D83");

				// One key is shared by the four "to" captions of the range filters, so they all
				// show the same text.
				dtDataCreazionaA.Text = this.GetMsg("5777B220-FD94-47A0-9C9F-D8A534DE7288");
				txtDataChiusuraA.Text = this.GetMsg("5777B220-FD94-47A0-9C9F-D8A534DE7288");
				txtDataFirmaA.Text = this.GetMsg("5777B220-FD94-47A0-9C9F-D8A534DE7288");
				txtAnnoAlabel.Text = this.GetMsg("5777B220-FD94-47A0-9C9F-D8A534DE7288");
				twFiltri.Text = this.GetMsg("986B383B-8E03-41B1-8F4F-11452E5CE8DF");
				btnCerca.Text = this.GetMsg("87C85201-53F0-4EE6-AB5B-A23CA239E48B");
				btnCancel.Text = this.GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
				btnFileNotificheAgg.Text = this.GetMsg("42A28FAD-8223-479E-B93A-1C1070C1F11B");





				// The return leaves the try block, but the finally block still runs and resets the
				// cursor.
				return;
			}
			catch (Exception ex)
			{
				Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}

		}

		/// <summary>
		/// Switching to AutoHide and then to Docked leaves the log window docked whatever state it
		/// was in. It is then selected and emptied so each run starts with a clean log.
		/// </summary>
		private void OpenTextLog()
		{
			twLog.DockState = DockState.AutoHide;
			twLog.DockState = DockState.Docked;
			twLog.Select();
			TxtLogging.Clear();
			TxtLogging.Visible = true;
		}

		/// <summary>
		/// Only the text box is cleared and hidden; the log tool window keeps its dock state.
		/// </summary>
		private void CloseTextLog()
		{
			TxtLogging.Clear();
			TxtLogging.Visible = false;
		}

		#endregion
	}
}

/*
 * Edits the stored barcode archiving parameters in a dialog. On load, the category drop-down is
 * bound to the category list, and then ImpostaFormByClsParametri fetches the record into param and
 * copies each field into a control. The saved window size for the current login is also restored.
 * Saving copies the controls back into param with ImpostaClsParametriByForm, runs the record's own
 * validation and only then calls Update. The category code text box and the drop-down keep each
 * other in step through their Validated and SelectedIndexChanged handlers, and each track bar
 * shows its value in a label beside it.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.Themes;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public class Frm_ParametriBarcode : VELTADEX_RadForm
    {
        /// <summary>
        /// Parameter record shown by the form. It is set by ImpostaFormByClsParametri on load and
        /// on restore, and written by ImpostaClsParametriByForm before saving. If the fetch returns
        /// null it stays null, so a later save throws inside ImpostaClsParametriByForm and is
        /// reported by its catch.
        /// </summary>
        public ClsParametriBarcode param;
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadPanel pnlParametri;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadCheckBox chkGestisciBarcodeGenerici;
        private Telerik.WinControls.UI.RadCheckBox chkGestisciBarcodeSpecifici;
        private Telerik.WinControls.UI.RadGroupBox grp;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadMaskedEditBox txtPercentualeTolleranzaMinima;
        private Telerik.WinControls.UI.RadMaskedEditBox txtNumeroCategoria;
        private Telerik.WinControls.UI.RadDropDownList cmbCategoria;
        private Telerik.WinControls.UI.RadCheckBox chkGestisciSerieTreCaratteri;
        private Telerik.WinControls.UI.RadMaskedEditBox txtNumeroMassimoPagine;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadMaskedEditBox txtPercentualeTolleranzaMinimaPaginaBianca;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadTrackBar slideBarcodePrevisti;
        private Telerik.WinControls.UI.RadTrackBar slideIntervalloScansione;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadLabel radLabel12;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadLabel lblNumeroBarcodePrevisti;
        private Telerik.WinControls.UI.RadLabel lblIntervalloScansione;
        /// <summary>
        /// Reads and stores the window size per login under the key FRM_PARAMETRIBARCODE, in Load
        /// and FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
               
        /// <summary>
        /// Builds the controls and then applies the localized captions. If building the controls
        /// throws, the captions are never applied, and the form is still returned after the error
        /// is reported.
        /// </summary>
        public Frm_ParametriBarcode()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return;
            }
        }
        

        /// <summary>
        /// Replaces the designer captions with texts looked up by message key through GetMsg. It
        /// also sets the two value labels from the track bars, so they show the slider positions
        /// rather than the designer text "0". The finally block restores the cursor even when a
        /// lookup throws.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = this.GetMsg("B332DE49-18B0-44C8-A173-CF52C920E1D1");
                this.chkGestisciBarcodeGenerici.Text = this.GetMsg("B2A758A9-76B8-48D5-8180-DF5DEB95EB96");
                this.chkGestisciBarcodeSpecifici.Text = this.GetMsg("866A25ED-42DE-4FD3-8FAD-C6BFD0C6D3F5");
                this.chkGestisciSerieTreCaratteri.Text = this.GetMsg("B930BA7E-633B-49B6-936D-74A1659E2666");
                this.grp.Text = this.GetMsg("E9AE06A5-B712-45D9-92EE-0B04BEAB70FD");
                this.radLabel1.Text = this.GetMsg("3D350811-131B-4CBA-B736-5B334C49B62A");
                this.radLabel10.Text = this.GetMsg("FB15886E-C1B1-48EF-8ED9-D631CD2E9F4A");
                this.radLabel2.Text = this.GetMsg("293085EA-E55B-473A-8778-AF9CC2A7C8E7");
                this.radLabel3.Text = this.GetMsg("18163574-A770-4000-A685-BB7EF71F68AB");
                this.radLabel5.Text = this.GetMsg("1457B1AC-5812-404A-9C16-A655FCB9FCD9");
                this.radLabel6.Text = this.GetMsg("A79191AD-5202-46D2-GARDENIA0-BD6AB8617236");
                this.lblIntervalloScansione.Text = Convert.ToString(this.slideIntervalloScansione.Value);
                this.lblNumeroBarcodePrevisti.Text = Convert.ToString(this.slideBarcodePrevisti.Value);

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
            return;
        }

        /// <summary>
        /// Asks for confirmation and, on Yes, reloads the record from storage into the controls,
        /// discarding unsaved edits. The reload also replaces param with a freshly fetched object.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                if (ClsMessaggioCustom.show(enumErrore.Err2358, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    this.ImpostaFormByClsParametri();
                }
                return;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return;
            }
        }

        /// <summary>
        /// The information message appears only when the whole copy, validate and update sequence
        /// succeeds; every failure path is handled inside SalvaImpostazioni.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            if (this.SalvaImpostazioni())
            {
                ClsException.GestException(enumErrore.Err2959, enumErrorType.INFORMAZIONE);

            }
        }

        /// <summary>
        /// Copies the chosen category code into the code text box only after TestaCategoria.GetByPk
        /// confirms the code exists; otherwise a warning is shown and the text box keeps its value.
        /// The guard skips the cleared state with SelectedIndex -1, which the Validated handlers
        /// set for code 0. The cast requires the bound Codice value to be an Int32; any other type
        /// throws and is reported by the catch.
        /// </summary>
        private void cmbCategoria_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                if ((this.cmbCategoria.SelectedValue != null) && (this.cmbCategoria.SelectedIndex != -1))
                {
                    Int32 numero = (Int32)this.cmbCategoria.SelectedValue;
                    if (TestaCategoria.GetByPk(numero) != null)
                    {
                        this.txtNumeroCategoria.Text = numero.ToString();
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.Err2245, enumErrorType.ATTENZIONE);
                    }
                }
                return;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return;
            }
        }        

        /// <summary>
        /// Order matters here: the drop-down must be bound before ImpostaFormByClsParametri sets
        /// its SelectedValue, or no category could be selected. The saved size is applied only when
        /// GetRecent finds one, and the form is then recentred for its new size.
        /// </summary>
        private void Frm_ParametriBarcode_Load(object sender, System.EventArgs e)
        {
            try
            {
                this.LoadComboCategoria();
                this.ImpostaFormByClsParametri();
                Int32 w;
                Int32 h;
                if (rec.GetRecent(ClsFramework.Login, "FRM_PARAMETRIBARCODE", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Stores the size at close so the next Load can restore it. Errors are reported and the
        /// form still closes.
        /// </summary>
        private void Frm_ParametriBarcode_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FRM_PARAMETRIBARCODE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Returns true only when the controls were copied into param, the record passed ValidaDati
        /// for an update, and Update ran. On a validation failure, msg is compared with a field
        /// name to move focus to that control. The record is left unsaved, but param keeps the
        /// edited values.
        /// </summary>
        private bool SalvaImpostazioni()
        {
            try
            {
                if (this.ImpostaClsParametriByForm())
                {
                    var msg = string.Empty;
                    if (param.ValidaDati(ClsStrutture.enumOperazione.Update, out msg))
                    {
                        //Aggiorna i parametri di archiviazione
                        param.Update();
                    }
                    else 
                    {
                        if (msg.Equals("NumeroCategoria"))
                        {
                            this.txtNumeroCategoria.Focus();
                        }
                        else if (msg.Equals("NumeroCategoria"))
                        {
                            this.txtPercentualeTolleranzaMinima.Focus();
                        }
                        return false;
                    }
                }
                else
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di salvataggio " +
                    "impostazioni parametri archiviazione tramite barcode:" + ex.ToString(), enumErrorType.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Binds the drop-down to the categories sorted by description. Descrizione is displayed
        /// and Codice is returned as SelectedValue, which the other handlers compare with the typed
        /// code.
        /// </summary>
        private bool LoadComboCategoria()
        {
            try
            {
                TestaCategoria C = new TestaCategoria(this);

                this.cmbCategoria.Width = 200;
                this.cmbCategoria.DisplayMember = "Descrizione";
                this.cmbCategoria.ValueMember = "Codice";     
                this.cmbCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Fetches the parameter record and pushes each field into its control. A null record shows
        /// an error and returns false. Changing the track bar values raises their ValueChanged
        /// handlers, which refresh the labels. IntervalloScansione and NumeroBarcodePrevisti are
        /// read through .Value, so a record with either one empty throws and ends in the catch.
        /// </summary>
        private bool ImpostaFormByClsParametri()
        {
            try
            {
                ClsSecurity sec = new ClsSecurity(this);

                param = ClsParametriBarcode.GetRecordParametri();

                if (param != null)
                {
                    param.senderPerGestore = this;
                    this.txtPercentualeTolleranzaMinima.Text = param.PercentualeTolleranza.ToString();
                    this.txtNumeroCategoria.Text = param.CodCategoriaArchiviazioneBarcodeGenerici.ToString();
                    this.chkGestisciBarcodeSpecifici.Checked = param.GestisciBarcodeSpecifici;
                    this.chkGestisciBarcodeGenerici.Checked = param.GestisciBarcodeGenerici;
                    this.chkGestisciSerieTreCaratteri.Checked = param.UtilizzaSerieTreCaratteri;
                    this.cmbCategoria.SelectedValue = param.CodCategoriaArchiviazioneBarcodeGenerici;
                    this.txtNumeroMassimoPagine.Text = param.NumeroMassimoPagine.ToString();
                    this.txtPercentualeTolleranzaMinimaPaginaBianca.Text = param.PercentualeTolleranzaPaginaBianca.ToString();
                    this.slideIntervalloScansione.Value = param.IntervalloScansione.Value;
                    this.slideBarcodePrevisti.Value = param.NumeroBarcodePrevisti.Value;
                }
                else
                {
                    ClsException.GestException(enumErrore.Err2198, enumErrorType.ERRORE);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione al momento del caricamento controlli " +
                    "form parametri:" + ex.ToString(), enumErrorType.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Copies the controls into param in order, so a failure partway through leaves the earlier
        /// fields already changed in param. Convert.ToInt32 and Convert.ToDecimal throw on empty or
        /// non-numeric text, which the catch reports. The page count uses Int16.TryParse instead,
        /// so text such as 40000, above 32767, gets the specific Err1509 message. The casts to
        /// short cover the slider ranges of 1 to 25 and 1 to 75.
        /// </summary>
        private bool ImpostaClsParametriByForm()
        {
            try
            {
                param.CodCategoriaArchiviazioneBarcodeGenerici = Convert.ToInt32(this.txtNumeroCategoria.Text);
                param.GestisciBarcodeGenerici = this.chkGestisciBarcodeGenerici.Checked;
                param.GestisciBarcodeSpecifici = this.chkGestisciBarcodeSpecifici.Checked;
                param.UtilizzaSerieTreCaratteri = this.chkGestisciSerieTreCaratteri.Checked;
                param.PercentualeTolleranza = Convert.ToDecimal(this.txtPercentualeTolleranzaMinima.Text);
                param.PercentualeTolleranzaPaginaBianca = Convert.ToDecimal(this.txtPercentualeTolleranzaMinimaPaginaBianca.Text);
                Int16 numeroMassimoPagine = 0;
                if (!Int16.TryParse(this.txtNumeroMassimoPagine.Text, out numeroMassimoPagine))
                {
                    ClsException.GestException(enumErrore.Err1509, enumErrorType.ERRORE);
                    return false;
                }
                param.NumeroMassimoPagine = numeroMassimoPagine;
                param.IntervalloScansione = (short)this.slideIntervalloScansione.Value;
                param.NumeroBarcodePrevisti = (short)this.slideBarcodePrevisti.Value;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return false;
            }
        }


        /// <summary>
        /// Mirrors the typed code into the drop-down. A non-zero code selects the matching item,
        /// while 0 clears the selection and shows "---". Non-numeric text makes Convert.ToInt32
        /// throw, and a warning is shown instead.
        /// </summary>
        private void txtNumeroCategoria_Validated(object sender, EventArgs e)
        {
            try
            {
                Int32 numero = Convert.ToInt32(this.txtNumeroCategoria.Text);
                if (numero != 0)
                {
                    this.cmbCategoria.SelectedValue = numero;
                }
                else //valore vuoto=nessuna uscita
                {
                    this.cmbCategoria.SelectedIndex = -1;
                    this.cmbCategoria.Text = "---";
                    this.cmbCategoria.SelectedValue = 0;
                }
            }
            catch
            {
                ClsException.GestException(enumErrore.Err1810, enumErrorType.ATTENZIONE);
            }
        }

        /// <summary>
        /// Runs when focus leaves the drop-down and re-applies the code from the text box, so the
        /// text box decides the selection. The description is fetched again through
        /// TestaCategoria.GetByPk; if that returns null, the property access throws and the catch
        /// shows the warning.
        /// </summary>
        private void cmbCategoria_Validated(object sender, EventArgs e)
        {
            try
            {
                Int32 numero = Convert.ToInt32(this.txtNumeroCategoria.Text);
                if (numero != 0)
                {
                    this.cmbCategoria.SelectedValue = numero;
                    this.cmbCategoria.Text = TestaCategoria.GetByPk(numero).Descrizione;
                }
                else //valore vuoto=nessuna uscita
                {
                    this.cmbCategoria.SelectedIndex = -1;
                    this.cmbCategoria.Text = "---";
                    this.cmbCategoria.SelectedValue = 0;
                }
            }
            catch
            {
                ClsException.GestException(enumErrore.Err1810, enumErrorType.ATTENZIONE);
            }
        }


        /// <summary>
        /// Shows the slider position in its label. Convert.ToInt16 rounds the float track bar value
        /// to a whole number, so 12.0 becomes "12".
        /// </summary>
        private void slideIntervalloScansione_ValueChanged(object sender, EventArgs e)
        {
            Int16 val = Convert.ToInt16(((Telerik.WinControls.UI.RadTrackBar)(sender)).Value);
            this.lblIntervalloScansione.Text = Convert.ToString(val);
        }
        /// <summary>
        /// Same display for the expected barcode count slider, whose range is 1 to 75.
        /// </summary>
        private void slideBarcodePrevisti_ValueChanged(object sender, EventArgs e)
        {
            Int16 val = Convert.ToInt16(((Telerik.WinControls.UI.RadTrackBar)(sender)).Value);
            this.lblNumeroBarcodePrevisti.Text = Convert.ToString(val);
        }

        /// <summary>
        /// Releases the components held by the designer container, then the base form's resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: a menu with Salva, Annulla and Chiudi wired to their click handlers,
        /// and a docked panel holding the fields. The sliders are limited to 1 to 25 and 1 to 75,
        /// both starting at 1. Load and FormClosed are wired here, so restoring and saving the
        /// window size depend on this method running first.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ParametriBarcode));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.btnRipristina = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.pnlParametri = new Telerik.WinControls.UI.RadPanel();
            this.lblNumeroBarcodePrevisti = new Telerik.WinControls.UI.RadLabel();
            this.lblIntervalloScansione = new Telerik.WinControls.UI.RadLabel();
            this.radLabel12 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.slideBarcodePrevisti = new Telerik.WinControls.UI.RadTrackBar();
            this.slideIntervalloScansione = new Telerik.WinControls.UI.RadTrackBar();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtPercentualeTolleranzaMinimaPaginaBianca = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.txtNumeroMassimoPagine = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.cmbCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.txtPercentualeTolleranzaMinima = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.grp = new Telerik.WinControls.UI.RadGroupBox();
            this.chkGestisciSerieTreCaratteri = new Telerik.WinControls.UI.RadCheckBox();
            this.chkGestisciBarcodeGenerici = new Telerik.WinControls.UI.RadCheckBox();
            this.chkGestisciBarcodeSpecifici = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.txtNumeroCategoria = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlParametri)).BeginInit();
            this.pnlParametri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumeroBarcodePrevisti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIntervalloScansione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel12)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.slideBarcodePrevisti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.slideIntervalloScansione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentualeTolleranzaMinimaPaginaBianca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroMassimoPagine)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentualeTolleranzaMinima)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grp)).BeginInit();
            this.grp.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciSerieTreCaratteri)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciBarcodeGenerici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciBarcodeSpecifici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 23;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina riga";
            this.btnRipristina.Text = "Annulla";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Annulla";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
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
            this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // pnlParametri
            // 
            this.pnlParametri.Controls.Add(this.lblNumeroBarcodePrevisti);
            this.pnlParametri.Controls.Add(this.lblIntervalloScansione);
            this.pnlParametri.Controls.Add(this.radLabel12);
            this.pnlParametri.Controls.Add(this.radLabel9);
            this.pnlParametri.Controls.Add(this.radLabel8);
            this.pnlParametri.Controls.Add(this.radLabel7);
            this.pnlParametri.Controls.Add(this.slideBarcodePrevisti);
            this.pnlParametri.Controls.Add(this.slideIntervalloScansione);
            this.pnlParametri.Controls.Add(this.radLabel6);
            this.pnlParametri.Controls.Add(this.radLabel5);
            this.pnlParametri.Controls.Add(this.txtPercentualeTolleranzaMinimaPaginaBianca);
            this.pnlParametri.Controls.Add(this.radLabel3);
            this.pnlParametri.Controls.Add(this.radLabel4);
            this.pnlParametri.Controls.Add(this.txtNumeroMassimoPagine);
            this.pnlParametri.Controls.Add(this.radLabel2);
            this.pnlParametri.Controls.Add(this.cmbCategoria);
            this.pnlParametri.Controls.Add(this.txtPercentualeTolleranzaMinima);
            this.pnlParametri.Controls.Add(this.radLabel10);
            this.pnlParametri.Controls.Add(this.grp);
            this.pnlParametri.Controls.Add(this.radLabel11);
            this.pnlParametri.Controls.Add(this.txtNumeroCategoria);
            this.pnlParametri.Controls.Add(this.radLabel1);
            this.pnlParametri.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlParametri.Location = new System.Drawing.Point(0, 50);
            this.pnlParametri.Name = "pnlParametri";
            this.pnlParametri.Size = new System.Drawing.Size(692, 317);
            this.pnlParametri.TabIndex = 22;
            // 
            // lblNumeroBarcodePrevisti
            // 
            this.lblNumeroBarcodePrevisti.Location = new System.Drawing.Point(160, 159);
            this.lblNumeroBarcodePrevisti.Name = "lblNumeroBarcodePrevisti";
            this.lblNumeroBarcodePrevisti.Size = new System.Drawing.Size(13, 19);
            this.lblNumeroBarcodePrevisti.TabIndex = 21;
            this.lblNumeroBarcodePrevisti.Text = "0";
            this.lblNumeroBarcodePrevisti.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // 
            // lblIntervalloScansione
            // 
            this.lblIntervalloScansione.Location = new System.Drawing.Point(160, 129);
            this.lblIntervalloScansione.Name = "lblIntervalloScansione";
            this.lblIntervalloScansione.Size = new System.Drawing.Size(13, 19);
            this.lblIntervalloScansione.TabIndex = 20;
            this.lblIntervalloScansione.Text = "0";
            this.lblIntervalloScansione.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // 
            // radLabel12
            // 
            this.radLabel12.Location = new System.Drawing.Point(336, 159);
            this.radLabel12.Name = "radLabel12";
            this.radLabel12.Size = new System.Drawing.Size(13, 19);
            this.radLabel12.TabIndex = 19;
            this.radLabel12.Text = "1";
            this.radLabel12.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(601, 159);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(20, 19);
            this.radLabel9.TabIndex = 18;
            this.radLabel9.Text = "75";
            this.radLabel9.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(601, 129);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(20, 19);
            this.radLabel8.TabIndex = 17;
            this.radLabel8.Text = "25";
            this.radLabel8.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(336, 129);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(13, 19);
            this.radLabel7.TabIndex = 16;
            this.radLabel7.Text = "1";
            this.radLabel7.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // 
            // slideBarcodePrevisti
            // 
            this.slideBarcodePrevisti.LargeTickFrequency = 1;
            this.slideBarcodePrevisti.Location = new System.Drawing.Point(355, 154);
            this.slideBarcodePrevisti.Maximum = 75F;
            this.slideBarcodePrevisti.Minimum = 1F;
            this.slideBarcodePrevisti.Name = "slideBarcodePrevisti";
            this.slideBarcodePrevisti.Size = new System.Drawing.Size(240, 24);
            this.slideBarcodePrevisti.TabIndex = 14;
            this.slideBarcodePrevisti.ThumbSize = new System.Drawing.Size(8, 20);
            this.slideBarcodePrevisti.TickStyle = Telerik.WinControls.Enumerations.TickStyles.None;
            this.slideBarcodePrevisti.Value = 1F;
            this.slideBarcodePrevisti.ValueChanged += new System.EventHandler(this.slideBarcodePrevisti_ValueChanged);
            // 
            // slideIntervalloScansione
            // 
            this.slideIntervalloScansione.LargeTickFrequency = 1;
            this.slideIntervalloScansione.Location = new System.Drawing.Point(355, 124);
            this.slideIntervalloScansione.Maximum = 25F;
            this.slideIntervalloScansione.Minimum = 1F;
            this.slideIntervalloScansione.Name = "slideIntervalloScansione";
            this.slideIntervalloScansione.Size = new System.Drawing.Size(240, 24);
            this.slideIntervalloScansione.TabIndex = 12;
            this.slideIntervalloScansione.ThumbSize = new System.Drawing.Size(8, 20);
            this.slideIntervalloScansione.TickStyle = Telerik.WinControls.Enumerations.TickStyles.None;
            this.slideIntervalloScansione.Value = 1F;
            this.slideIntervalloScansione.ValueChanged += new System.EventHandler(this.slideIntervalloScansione_ValueChanged);
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(12, 159);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(142, 19);
            this.radLabel6.TabIndex = 13;
            this.radLabel6.Text = "Numero barcode previsti";
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(12, 129);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(127, 19);
            this.radLabel5.TabIndex = 11;
            this.radLabel5.Text = "Intervallo di scansione";
            // 
            // txtPercentualeTolleranzaMinimaPaginaBianca
            // 
            this.txtPercentualeTolleranzaMinimaPaginaBianca.Location = new System.Drawing.Point(355, 95);
            this.txtPercentualeTolleranzaMinimaPaginaBianca.Name = "txtPercentualeTolleranzaMinimaPaginaBianca";
            this.txtPercentualeTolleranzaMinimaPaginaBianca.Size = new System.Drawing.Size(47, 23);
            this.txtPercentualeTolleranzaMinimaPaginaBianca.TabIndex = 9;
            this.txtPercentualeTolleranzaMinimaPaginaBianca.TabStop = false;
            this.txtPercentualeTolleranzaMinimaPaginaBianca.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 99);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(231, 19);
            this.radLabel3.TabIndex = 8;
            this.radLabel3.Text = "Percentuale di tolleranza pagine bianche ";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(408, 97);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(17, 19);
            this.radLabel4.TabIndex = 10;
            this.radLabel4.Text = "%";
            // 
            // txtNumeroMassimoPagine
            // 
            this.txtNumeroMassimoPagine.Location = new System.Drawing.Point(355, 68);
            this.txtNumeroMassimoPagine.Name = "txtNumeroMassimoPagine";
            this.txtNumeroMassimoPagine.Size = new System.Drawing.Size(47, 23);
            this.txtNumeroMassimoPagine.TabIndex = 7;
            this.txtNumeroMassimoPagine.TabStop = false;
            this.txtNumeroMassimoPagine.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 72);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(347, 19);
            this.radLabel2.TabIndex = 6;
            this.radLabel2.Text = "Numero massimo pagine di un singolo file (0=non controllare)";
            // 
            // cmbCategoria
            // 
            this.cmbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbCategoria.Location = new System.Drawing.Point(408, 39);
            this.cmbCategoria.Name = "cmbCategoria";
            this.cmbCategoria.Size = new System.Drawing.Size(272, 23);
            this.cmbCategoria.TabIndex = 5;
            this.cmbCategoria.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbCategoria_SelectedIndexChanged);
            this.cmbCategoria.Validated += new System.EventHandler(this.cmbCategoria_Validated);
            // 
            // txtPercentualeTolleranzaMinima
            // 
            this.txtPercentualeTolleranzaMinima.Location = new System.Drawing.Point(355, 11);
            this.txtPercentualeTolleranzaMinima.Name = "txtPercentualeTolleranzaMinima";
            this.txtPercentualeTolleranzaMinima.Size = new System.Drawing.Size(47, 23);
            this.txtPercentualeTolleranzaMinima.TabIndex = 1;
            this.txtPercentualeTolleranzaMinima.TabStop = false;
            this.txtPercentualeTolleranzaMinima.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(12, 15);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(185, 19);
            this.radLabel10.TabIndex = 0;
            this.radLabel10.Text = "Percentuale di tolleranza minima";
            // 
            // grp
            // 
            this.grp.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grp.Controls.Add(this.chkGestisciSerieTreCaratteri);
            this.grp.Controls.Add(this.chkGestisciBarcodeGenerici);
            this.grp.Controls.Add(this.chkGestisciBarcodeSpecifici);
            this.grp.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grp.HeaderText = "Modalità operativa";
            this.grp.Location = new System.Drawing.Point(12, 193);
            this.grp.MinimumSize = new System.Drawing.Size(450, 0);
            this.grp.Name = "grp";
            this.grp.RootElement.MinSize = new System.Drawing.Size(450, 0);
            this.grp.Size = new System.Drawing.Size(668, 111);
            this.grp.TabIndex = 15;
            this.grp.Text = "Modalità operativa";
            // 
            // chkGestisciSerieTreCaratteri
            // 
            this.chkGestisciSerieTreCaratteri.Location = new System.Drawing.Point(16, 78);
            this.chkGestisciSerieTreCaratteri.Name = "chkGestisciSerieTreCaratteri";
            this.chkGestisciSerieTreCaratteri.Size = new System.Drawing.Size(221, 18);
            this.chkGestisciSerieTreCaratteri.TabIndex = 18;
            this.chkGestisciSerieTreCaratteri.Text = "Utilizza serie documenti a 3 caratteri";
            // 
            // chkGestisciBarcodeGenerici
            // 
            this.chkGestisciBarcodeGenerici.Location = new System.Drawing.Point(16, 54);
            this.chkGestisciBarcodeGenerici.Name = "chkGestisciBarcodeGenerici";
            this.chkGestisciBarcodeGenerici.Size = new System.Drawing.Size(451, 18);
            this.chkGestisciBarcodeGenerici.TabIndex = 17;
            this.chkGestisciBarcodeGenerici.Text = "Gestisci barcode generici (associa barcode esistenti agli oggetti del gestionale)";
            // 
            // chkGestisciBarcodeSpecifici
            // 
            this.chkGestisciBarcodeSpecifici.Location = new System.Drawing.Point(16, 30);
            this.chkGestisciBarcodeSpecifici.Name = "chkGestisciBarcodeSpecifici";
            this.chkGestisciBarcodeSpecifici.Size = new System.Drawing.Size(452, 18);
            this.chkGestisciBarcodeSpecifici.TabIndex = 16;
            this.chkGestisciBarcodeSpecifici.Text = "Gestisci barcode specifici (stampa barcode delle varie maschere del gestionale)";
            // 
            // radLabel11
            // 
            this.radLabel11.Location = new System.Drawing.Point(408, 13);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(17, 19);
            this.radLabel11.TabIndex = 2;
            this.radLabel11.Text = "%";
            // 
            // txtNumeroCategoria
            // 
            this.txtNumeroCategoria.Location = new System.Drawing.Point(355, 39);
            this.txtNumeroCategoria.Name = "txtNumeroCategoria";
            this.txtNumeroCategoria.Size = new System.Drawing.Size(47, 23);
            this.txtNumeroCategoria.TabIndex = 4;
            this.txtNumeroCategoria.TabStop = false;
            this.txtNumeroCategoria.Validated += new System.EventHandler(this.txtNumeroCategoria_Validated);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 43);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(263, 19);
            this.radLabel1.TabIndex = 3;
            this.radLabel1.Text = "Categoria per archiviazione di barcode generici";
            // 
            // Frm_ParametriBarcode
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.pnlParametri);
            this.Controls.Add(this.radMenu);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.Name = "Frm_ParametriBarcode";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Parametri barcode";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_ParametriBarcode_FormClosed);
            this.Load += new System.EventHandler(this.Frm_ParametriBarcode_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlParametri)).EndInit();
            this.pnlParametri.ResumeLayout(false);
            this.pnlParametri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumeroBarcodePrevisti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIntervalloScansione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel12)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.slideBarcodePrevisti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.slideIntervalloScansione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentualeTolleranzaMinimaPaginaBianca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroMassimoPagine)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPercentualeTolleranzaMinima)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grp)).EndInit();
            this.grp.ResumeLayout(false);
            this.grp.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciSerieTreCaratteri)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciBarcodeGenerici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGestisciBarcodeSpecifici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}

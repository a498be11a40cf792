/*
 * A Telerik WinForms dialog that collects options for linking documents and runs clsLD_Engine with
 * them. On load it fills the business-object and company combos, sets the date range from 1
 * January of the current year to today, and restores the window size saved for the current login.
 * The confirm handler builds the company list, a copy of the chosen business object and the
 * selected list-view items, then calls the engine once for each checked direction and reports its
 * two counters. Closing saves the size under the same key that load reads, and every handler sends
 * exceptions to ClsException.GestException.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using VelnoZo;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using System.Collections.Generic;
using System.Windows.Forms.VisualStyles;
using System.Runtime.CompilerServices;
using System.ComponentModel.Design;
using Telerik.WinControls;
using Telerik.WinControls.Primitives;

namespace TorroTia
{
    public partial class Frm_ElaboraLink : VELTADEX_RadForm
    {
        /// <summary>
        /// The company list bound to cmbDitteBusinessFile, including the extra "ALL" entry added by
        /// LoadComboDitte.
        /// </summary>
        private List<ClsDitte> lstDitte;
        private List<ClsTabcauc> lstCauc;
        private List<ClsBus_CodificaInternaOggetti> lst;

        protected override void Dispose(bool disposing)
        {
            // Designer components are released only on an explicit Dispose; the base class is
            // always called afterwards.
            if (disposing & (components != null))
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        private System.ComponentModel.IContainer components;

        private VELTADEX_RadMenuItem btnElabora;
        private VELTADEX_RadMenuItem btnEsci;
        private RadPanel radPanel;
        private RadLabel lblGruppo_CodDitta;
        private VELTADEX_RadMenuItem radMenuItem1;
        private VELTADEX_RadMenuItem radMenuItem2;
        private VELTADEX_RadMenuItem AbilitaFiltri;
        private VELTADEX_RadMenuItem DisabilitaFiltri;
        private RadDropDownList cmbOggettiBusiness;
        private RadDropDownList cmbDitteBusinessFile;
        private RadLabel radLabel3;
        private RadLabel lblDitte;
        private RadLabel lbDatFine;
        private RadListView lstCodOggettiInterna;
        private RadMenu radMenuMetadato;
        private RadCheckBox ckAssocMultipla;
        private RadTextBox txtcodini;
        private RadLabel lbcodFine;
        private RadLabel lbCodIni;
        private RadLabel lbDatIni;
        private RadTextBox txtcodfine;
        private VELTADEX_RadDateTimePicker DatFine;
        private VELTADEX_RadDateTimePicker DatIni;
        private RadLabel lblGiorniRecupero;
        private RadTextBox txtGiorniRecupero;
        private RadCheckBox chkBFtoBus;
        private RadCheckBox chkBusToBF;

        /// <summary>
        /// Stores the window size per login under the key "FORM_ELABORALINK"; load and close must
        /// use the same key for the size to round-trip.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        public Frm_ElaboraLink()
        {
            try
            {
                InitializeComponent();
                // Runs after InitializeComponent because it sets captions on controls created
                // there; in the other order it would fail on null controls and only log the error.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.DaLogMostra, ".ctor");
            }
        }

        private void Frm_Ditte_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            try
            {
                // Saves the size the user left the form at, which Frm_Ditte_Load reads back on the
                // next opening.
                this.rec.SetRecent(ClsFramework.Login, "FORM_ELABORALINK", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.DaLogMostra, "Frm_Ditte_FormClosed");
            }
        }

        private void Frm_Ditte_Load(object sender, EventArgs e)
        {
            try
            {
                LoadComboOggetti();
                LoadComboDitte();
                // Both Text and Value are set; the confirm handler reads Value, not Text.
                this.DatFine.Text = System.DateTime.Now.ToShortDateString();
                this.DatFine.Value = System.DateTime.Now;

                // Initialize the Date to the first day of the current year
                System.DateTime startOfYear = new System.DateTime(System.DateTime.Now.Year, 1, 1);
                // startOfYear.ToString() also includes the midnight time, but the following Value
                // assignment is what the picker keeps.
                this.DatIni.Text = startOfYear.ToString();
                this.DatIni.Value = startOfYear;

                int width;
                int height;
                // GetRecent returns false when nothing was saved for this login, so the form keeps
                // its designer size and position; otherwise it takes the saved size and is
                // recentred.
                if (this.rec.GetRecent(
                        ClsFramework.Login,
                        "FORM_ELABORALINK",
                        out width,
                        out height
                    ))
                {
                    Width = width;
                    Height = height;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.DaLogMostra, "Frm_Ditte_Load");
            }
        }

        private bool LoadComboOggetti()
        {
            try
            {
                // The old binding is cleared first so a failed or empty reload leaves no stale
                // items.
                this.cmbOggettiBusiness.DataSource = null;


                // SOLO GLI OGGETTI CHE PERMETTONO ELABORAZIONI
                ClsBusOggetti.BUS_Oggetti_Collection ogg = ClsBusOggetti.GetAllFl_Diff(true);

                // SE CE NE SONO, CARICO LE COMBO CON I VARI OGGETTI DI CODIFICA
                if (ogg.Count > 0)
                {
                    // DisplayMember and ValueMember are set before DataSource so the new binding
                    // uses them; the confirm handler later casts this DataSource to
                    // List<ClsBusOggetti> and matches on Codice.
                    cmbOggettiBusiness.DisplayMember = "Descrizione";
                    cmbOggettiBusiness.ValueMember = "Codice";
                    cmbOggettiBusiness.DataSource = ogg;
                    return true;
                }
                else
                {
                    // With no eligible objects, error 2798 is shown and the combo stays unbound;
                    // Frm_Ditte_Load ignores the false result.
                    ClsException.GestException(enumErrore.Errore2798, enumErrorType.Mostra);
                    return false;
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.DaLogMostra, "LoadComboOggetti");
            }
            return false;
        }

        private bool LoadComboDitte()
        {
            try
            {
                cmbDitteBusinessFile.DataSource = null;
                List<ClsDitte> ditte = new List<ClsDitte>();
                if (new ClsDitte().GetDitte(out ditte))
                {
                    // The "ALL"/"(Tutte)" entry goes last; the confirm handler treats the value
                    // "ALL" as every company in this list.
                    ditte.Add(new ClsDitte("ALL", "(Tutte)") );
                    this.lstDitte = ditte;
                    cmbDitteBusinessFile.DisplayMember = "Descrizione";
                    cmbDitteBusinessFile.ValueMember = "Codice";
                    cmbDitteBusinessFile.DataSource = this.lstDitte;
                    // The current session company is preselected.
                    cmbDitteBusinessFile.SelectedValue = ClsFramework.CodiceDitta;
                }
                // Returns true even when GetDitte fails, in which case the combo is left empty.
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.DaLogMostra, "LoadComboDitte");
            }
            return false;
        }


        public void InitializeDesignComponent()
        {
            //la clessidra
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Each caption is fetched through GetMsg with a fixed key, so the visible text
                // comes from the message catalogue rather than the designer.
                this.Text = GetMsg("E76B7C2F-8FD8-4E12-8D59-59CE1D5716C9");
                this.ckAssocMultipla.Text = GetMsg("B0B9D61F-6498-4AA6-B26A-6409B9E0A661");
                this.lbcodFine.Text = GetMsg("465630B8-50BB-4345-9D32-87FA2E79A5D7");
                this.lbCodIni.Text = GetMsg("A9659E0C-80D0-4BD2-810A-B228528753FB");
                this.lbDatFine.Text = GetMsg("7A707CBD-A458-47EB-8085-471F43171F83");
                this.lbDatIni.Text = GetMsg("C3D8409E-50C4-4A9F-9CAD-0FB5699D304D");
                this.lblDitte.Text = GetMsg("C805D67B-5D7A-42FB-A6BF-5DB00B780EDE");
                this.radLabel3.Text = GetMsg("CBAA771A-8C8E-41C7-88D1-E93E676CBDFC");
                this.chkBFtoBus.Text = GetMsg("3BD9DE11-6BB3-4C7B-A0C6-CDCFF0399F23");
                this.chkBusToBF.Text = GetMsg("469D0D85-0E40-48D6-93AE-D1B8D3E0C120");
                this.lblGiorniRecupero.Text = GetMsg("7651649C-33B7-4638-A96F-50BC07B1679E");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.DaLogMostra, "InitializeDesignComponent");
            }
            finally
            {
                // The wait cursor is reset here whether or not a lookup threw.
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            ClsBusOggetti obj = null;

            try
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

                // Cancel on confirmation message 2509 leaves before any work; the finally block
                // still resets the cursor.
                if(ClsMessaggioCustom.show(enumErrore.Errore2509, MessageBoxButtonsBF.OKCancel) == DialogResultBF.Cancel)
                {
                    return;
                }

                // ISTANZIO L'ENGINE DI ANALISI
                clsLD_Engine cont = new clsLD_Engine();

                // RECUPERO LE VAIRE OPZIONI
                object _datIni = DatIni.Visible ? DatIni.Value.ToString() : txtcodini.Text;
                object _datFin = DatFine.Visible ? DatFine.Value.ToString() : txtcodfine.Text;
                cont.assMultipla = ckAssocMultipla.Checked;
                cont.tipoElaborazione = "M";

                // INDIVIDUO LE DITTE DA ANALIZZARE
                List<ClsDitte> ditte = new List<ClsDitte>();
                // SE AVEVO INSERITO "ALL", PRELEVO TUTTE QUELLE PRESENTI IN COMBO
                if (cmbDitteBusinessFile.SelectedValue.ToString() == "ALL")
                {
                    // With "ALL" the combo's own bound list is passed as is, so it also contains
                    // the "ALL" entry itself.
                    ditte = (List<ClsDitte>)cmbDitteBusinessFile.DataSource;
                }
                else // ALTRIMENTI PRENDO L'UNICA SELEZIONATA
                {
                    // A single company is built from the selected code and the combo's displayed
                    // text.
                    ditte.Add(new ClsDitte(cmbDitteBusinessFile.SelectedValue.ToString(), cmbDitteBusinessFile.Text));
                }

                // RECUPERO L'OGGETTO DI BUSINESS DA ANALIZZARE
                foreach (ClsBusOggetti o in (List<ClsBusOggetti>)cmbOggettiBusiness.DataSource)
                {
                    // Matching is by Codice; if nothing matches, obj stays null and is passed to
                    // the engine as null.
                    if (o.Codice == cmbOggettiBusiness.SelectedValue.ToString())
                    {
                        // A new ClsBusOggetti is built from the bound item's values, so the engine
                        // works on a copy and not on the combo's instance.
                        obj = new ClsBusOggetti(
                                            o.Codice,
                                            o.Descrizione.ToString(),
                                            o.TabellaGestionale.ToString(),
                                            o.CampoRicerca,
                                            o.CampoTipoDoc,
                                            o.AmmetteTipoDoc,
                                            o.CampoSerie,
                                            o.AmmetteSerie,
                                            o.CampiSalvataggioDoc);
                        break;
                    }
                }

                // The data items behind the codes selected in the list view.
                List<object> lstCodOggettiSelezionati = new List<object>();
                // Only the underlying data items are passed; with no selection the engine receives
                // an empty list.
                foreach (Telerik.WinControls.UI.ListViewDataItem item in this.lstCodOggettiInterna.SelectedItems)
                {
                    lstCodOggettiSelezionati.Add(item.DataBoundItem);
                }

                // If both directions are checked, the Bus-to-BF run happens first, then BF-to-Bus,
                // on the same engine instance; if neither is checked nothing runs, but the
                // completion message is still shown.
                if (chkBusToBF.Checked)
                {
                    cont.CD_Engine(ditte, obj, lstCodOggettiSelezionati, (string)_datIni, (string)_datFin, false);
                }

                if (chkBFtoBus.Checked)
                {
                    int intGiorniRecupero = 0;
                    // Non-numeric or empty input leaves the value at 0, for example "abc" gives 0
                    // and "15" gives 15.
                    int.TryParse(txtGiorniRecupero.Text, out intGiorniRecupero);
                    cont.CD_EngineBFToBus(ditte, obj, lstCodOggettiSelezionati, (string)_datIni, (string)_datFin, false, intGiorniRecupero);
                }

                // MESSAGGIO FINALE DI COMPLETAMENTO
                 ClsException.GestException(
                     enumErrore.Errore2214, 
                     enumErrorType.Informazione,
                     cont.getDocElaborati.ToString(),
                     cont.getDocCollegati.ToString());
                
              }
              catch (Exception err)
              {
                  ClsException.GestException(err.ToString(), enumErrorType.DaLogMostra, "btnSalvaEsci_Click");
              }
              finally
              {
                  System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
              }
         }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void txtcodini_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            // The keystroke is rejected whenever the text it would produce is not accepted by
            // IsNumber.
            e.Cancel = !IsNumber(e.NewValue);
        }

        private void txtcodfine_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            e.Cancel = !IsNumber(e.NewValue);
        }

        /// <summary>
        /// Returns true for null or empty text, so the field can be cleared, and for a lone "-", so
        /// a negative number can be started. Any other text must parse as a decimal in the current
        /// culture; for example "12,5" passes where the comma is the decimal separator, and "1a"
        /// throws and returns false.
        /// </summary>
        private bool IsNumber(string text)
        {
            bool result = true;
            try
            {
                if (!string.IsNullOrEmpty(text))
                {
                    if (text.Length == 1 && text == "-")
                    {
                        // Is negative number, do nothing here
                    }
                    else
                    {
                        decimal val = decimal.Parse(text, System.Globalization.CultureInfo.CurrentCulture);
                    }
                }
            }
            catch
            {
                result = false;
            }
            return result;
        }

        private void chkBFtoBus_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            // Disabling first and re-enabling on Checked keeps the recovery-days box enabled
            // exactly while BF-to-Bus is checked.
            this.txtGiorniRecupero.Enabled = false;

            if (chkBFtoBus.Checked)
            {
                this.txtGiorniRecupero.Enabled = true;
            }
        }
    }
}

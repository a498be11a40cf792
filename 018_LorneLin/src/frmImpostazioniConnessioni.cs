/*
 * Manages a list of connection records and then runs an integration update, as a three-page
 * wizard. On the first page, grdDatabase is bound to bindListConnessioni. Changing the current row
 * first saves the record being edited (Salva), then loads the new row into busCorrente and rebinds
 * every edit control to it (CaricaAzienda). Entering the second page runs VerificaIntegrazione,
 * which fills the compatibility grid and hides Next while anything blocks. Entering the last page
 * runs AggiornaIntegrazionBF on the UI thread and lists its progress events. Cancel, Finish and
 * form closing all end in Chiusura, which exits with the ExitCode and ErroreDescript that the last
 * page set.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Security.AccessControl;
using System.Windows.Forms;
using System.Xml.Serialization;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls;

using Lanveren.BusinessObject.GestoreFramework;

using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFiles;
using System.IO;

namespace LorneLin
{
    public partial class frmImpostazioniConnessioni : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
       
        /// <summary>
        /// Passed unchanged to AggiornaIntegrazionBF when the last page is entered, so it must be
        /// set before that page is shown.
        /// </summary>
        public bool AggiornaSoloScript { get; set; }     
        /// <summary>
        /// Stays 0 until the update runs, then becomes -1 on failure or 1 on success. Chiusura
        /// treats 0 with an empty description as a cancelled run.
        /// </summary>
        int ExitCode;
        /// <summary>
        /// Starts as an empty string because Chiusura tests for exactly "" before filling in the
        /// cancel text.
        /// </summary>
        string ErroreDescript="";

        /// <summary>
        /// Together with id_Inizio_log, filled by ref from AggiornaIntegrazionBF and read by
        /// btnViewLog_Click to fetch that run's log range. Both stay 0 before any run.
        /// </summary>
        int id_Fine_log;
        int id_Inizio_log;

        /// <summary>
        /// The record currently being edited. Every edit control is data-bound to this object, so
        /// whenever CaricaAzienda replaces it, all bindings are rebuilt.
        /// </summary>
        ClsBusConnessioni busCorrente = new ClsBusConnessioni();


        /// <summary>
        /// Filled by ref from VerificaCompatibilita and used directly as the compatibility grid's
        /// data source.
        /// </summary>
        List<ClsIntegrazioneBF_BUS> collIntegrazioni;
        /// <summary>
        /// Progress entries of the current update run. It is set to null before each run and
        /// created lazily by whichever code adds the first entry.
        /// </summary>
        List<EventArgsElaborazione> lstEventiIntegrazioni;
        /// <summary>
        /// The grid's data source. Salva and btnCancella_Click add, replace or remove items here so
        /// the grid follows, and ControlloChiave scans it for duplicate codes.
        /// </summary>
        BindingList<ClsBusConnessioni> bindListConnessioni;
        /// <summary>
        /// Set by VerificaIntegrazione. btnAttivaintegrazione_Click inverts it to decide whether to
        /// enable or disable.
        /// </summary>
        bool busIntegrato;

        #region Inizializzazione

        public frmImpostazioniConnessioni()
        {
            InitializeComponent();

            // Must follow InitializeComponent because it overwrites the texts of controls the
            // designer creates. The wizard captions below are set afterwards.
            InitializeDesignComponent();
            this.wzdIntegrazioneBus.BackButton.Text = "Precedente";
            this.wzdIntegrazioneBus.NextButton.Text = "Successivo";
            this.wzdIntegrazioneBus.FinishButton.Text = "Fine";
            this.wzdIntegrazioneBus.CancelButton.Text = "Annulla";
            this.wzdIntegrazioneBus.HelpButton.Visibility=ElementVisibility.Hidden;
            
            // Hooked in code rather than in the designer. Salva detaches and reattaches this same
            // handler around adding a row.
            grdDatabase.CurrentRowChanged += grdDatabase_CurrentRowChanged;
        }

        
        /// <summary>
        /// Replaces designer texts with messages looked up by key. If any lookup throws, the
        /// remaining controls keep their designer text and the error is reported instead of
        /// rethrown.
        /// </summary>
        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("930232DC-0059-4DD3-8B2E-8BE5984FECA7");

                this.btnAnnulla.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                this.btnAttivaintegrazione.Text = GetMsg("F5B88550-46D8-41C5-A5B5-2243B35D9696");
                this.btnCancella.Text = GetMsg("B5E4F655-938C-4305-8357-1D98E00AB376");
                this.btnConferma.Text = GetMsg("E6FE094C-99F1-4B96-A96D-6DB48517891E");
                this.btnImportConnessioniPersonalizzate.Text = GetMsg("361A5381-2B2A-40D4-8ABD-A4870D87A99E");
                this.btnIntegrazionidisponibili.Text = GetMsg("2AFFBCCD-91C1-475D-86C6-241A7A5BDB78");
                this.btnNuovo.Text = GetMsg("E2BF5CE8-7447-45F2-98F8-B3323656CC3E");
                this.btnTestConnessione.Text = GetMsg("65DA4B83-35B9-4B7F-B855-4EEC384AF95C");
                this.btnViewLog.Text = GetMsg("6EAF768C-4D09-413E-998E-5C1525D75DE2");
                this.chkSBC.Text = GetMsg("7B7A3BCD-65A5-4EE7-834B-6D39332A27E4");
                this.gbGestione.Text = GetMsg("DD20C7B5-B93B-41BB-9307-8080A5E95582");
                this.gbMenuFE.Text = GetMsg("430848B6-823E-4050-AE05-3494A8293A05");
                this.gbPath.Text = GetMsg("F7B6B532-C66B-4061-8612-6AAF6E3205D6");
                this.lblNonProcedere.Text = GetMsg("001C1106-10D4-4A4D-9632-06EC138D88DB");
                this.lblPathAgg.Text = GetMsg("0530DF90-17E8-4C73-83CF-EA2AEBEBC070");
                this.lblPathRpt.Text = GetMsg("29C18FAF-CD19-4435-BC8F-929CB1818B08");
                this.radGroupBox1.Text = GetMsg("97922640-03A8-41F7-BA03-86121EB02DC1");
                this.radGroupBox2.Text = GetMsg("AB3505CF-FC63-452E-BBB0-02DA46BB0DD2");
                this.radGroupBox3.Text = GetMsg("0F726EAD-1050-40FB-AF8F-A6A6C71068B1");
                this.radLabel1.Text = GetMsg("84BBE7EE-C9B1-416F-84EA-6EC43BD32D81");
                this.radLabel10.Text = GetMsg("1A55ACB3-9121-449F-8E66-1AB2046E2269");
                this.radLabel11.Text = GetMsg("CFC6D37A-A90F-46BD-GARDENIA2-A5618E8857FB");
                this.radLabel2.Text = GetMsg("4F9C5CC5-CCDD-41D4-AB25-3BA44F33237C");
                this.radLabel3.Text = GetMsg("AEED2C4A-F615-4618-A26A-EEC8451AA0ED");
                this.radLabel4.Text = GetMsg("762A0069-89B8-46C2-8C17-1009FD7A0C80");
                this.radLabel5.Text = GetMsg("4C42B9C2-A983-4C41-965E-24C2807C6D78");
                this.radLabel6.Text = GetMsg("AED6A148-40F6-489D-BC5B-BC61B6BB5C26");
                this.radLabel8.Text = GetMsg("ADC437C0-0491-458E-8A8E-FB5D1FDD2E45");
                this.radLabel9.Text = GetMsg("9053C911-A4E5-4AD8-B0D4-13F7639056B0");

                this.wzdPageImpostazioniconnessione.Text = GetMsg("BDE3AA63-2A62-4AE4-8E41-CD966679E3BF");
                this.wzdPageVerificaIntegarazioni.Text = GetMsg("8041E759-701E-467B-9A09-B3C1F14A3C09");
                this.wzpTermina.Text = GetMsg("7C3501BE-B97B-4379-80C3-4D0FC2510C84");

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.errore, "InitializeDesignComponent");
            }
            finally { System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default; }
        }


        #endregion

        #region Eventi Form e griglia

        /// <summary>
        /// Items must be added before CaricaAzienda runs, because it selects an item by value
        /// ("ARCP ROC" or "AZIENDA"). Each RadListDataItem takes the display text first and the
        /// value second.
        /// </summary>
        private void frmImpostazioniConnessioni_Load(object sender, EventArgs e)
        {
            ddltipoAutenticazione.Items.Add(new RadListDataItem("MSSQL Server", "SQLSERVER"));
            ddltipoAutenticazione.Items.Add(new RadListDataItem("Integrata", "SQLSERVER_INTSEC"));          
            ddlTipoConnesssione.Items.Add(new RadListDataItem("Arc Proc", "ARCP ROC"));
            ddlTipoConnesssione.Items.Add(new RadListDataItem("Azienda", "AZIENDA"));        
            // Keeps only the designer's DescrizioneFase column when the event list is bound.
            grdElencoIntegrazioni.AutoGenerateColumns = false;
            
            SetBinding();
            // Starts in insert mode with a blank record, no selected row and delete disabled.
            CaricaAzienda("");            
        }


        private void frmImpostazioniConnessioni_FormClosed(object sender, FormClosedEventArgs e)
        {
            Chiusura();
        }
        /// <summary>
        /// Loads every record through a temporary instance that the using block disposes. Wrapping
        /// the collection in a BindingList lets later Add, Remove and index assignments show up in
        /// the grid.
        /// </summary>
        private void SetBinding()
        {
            using (ClsBusConnessioni appo = new ClsBusConnessioni())
            {
                bindListConnessioni = new BindingList<ClsBusConnessioni>(appo.GetAllCollection());
            }
            this.grdDatabase.DataSource = bindListConnessioni;
        }

        /// <summary>
        /// An empty code means insert mode: a fresh record, locked nothing, delete disabled. A
        /// non-empty code is only a flag: the record is not looked up by code but taken from the
        /// grid's current row, and code and type are locked. Bindings then use OnPropertyChanged,
        /// so each keystroke is written straight into busCorrente, and null shows as "".
        /// </summary>
        private void CaricaAzienda(string CodAzienda)
        {
            //Per visulizzare i dati corretti nonostante il Binding caricare Manualmente i campi
            if (!string.IsNullOrEmpty(CodAzienda))
            {
                // The record is taken from the item bound to the grid's current row.
                busCorrente = grdDatabase.CurrentRow.DataBoundItem as ClsBusConnessioni;          
                // This literal replaces the localized header set in InitializeDesignComponent.
                gbGestione.Text = "Modifica connessione";
                btnCancella.Enabled = true;
            }
            else
            {                
                busCorrente = new ClsBusConnessioni();
                grdDatabase.ClearSelection();          
                gbGestione.Text = "Inserimento connessione";
                btnCancella.Enabled = false;
            }

            // Setting the dropdown raises its SelectedIndexChanged handler, which calls
            // ImpostaTipoDatabase and writes IsArcProc and IsBusiness back into busCorrente.
            if (busCorrente.IsArcProc)
            {
                ddlTipoConnesssione.SelectedValue = "ARCP ROC";
            }
            else
            {
                ddlTipoConnesssione.SelectedValue = "AZIENDA";
            }            

            txtCodice.DataBindings.Clear();
            txtCodice.DataBindings.Add("Text", busCorrente, "AziendaBusiness", false, DataSourceUpdateMode.OnPropertyChanged, "");
            txtCodice.Enabled = true;           
            ddlTipoConnesssione.Enabled = true;

            // An existing record's code and type cannot change. Salva also relies on the disabled
            // dropdown to choose Update over Insert.
            if (!string.IsNullOrEmpty(CodAzienda))
            {
                txtCodice.Enabled = false;
                ddlTipoConnesssione.Enabled = false;
            }

            txtDescrizione.DataBindings.Clear();
            txtDescrizione.DataBindings.Add("Text", busCorrente, "Descrizione", false, DataSourceUpdateMode.OnPropertyChanged, "");

            txtCodice.DataBindings.Clear();
            txtCodice.DataBindings.Add("Text", busCorrente, "AziendaBusiness", false, DataSourceUpdateMode.OnPropertyChanged, "");            

            txtServer.DataBindings.Clear();
            txtServer.DataBindings.Add("Text", busCorrente, "Server", false, DataSourceUpdateMode.OnPropertyChanged, "");            

            txtDataBase.DataBindings.Clear();
            txtDataBase.DataBindings.Add("Text", busCorrente, "DataBase", false, DataSourceUpdateMode.OnPropertyChanged, "");            

            ddltipoAutenticazione.DataBindings.Clear();                        
            // This overload uses the default update mode, OnValidation, so the chosen value
            // reaches TipoDatabase only when the control validates, not on every change.
            ddltipoAutenticazione.DataBindings.Add("SelectedValue", busCorrente, "TipoDatabase"); 
               
          

            txtUserName.DataBindings.Clear();
            txtUserName.DataBindings.Add("Text", busCorrente, "Login", false, DataSourceUpdateMode.OnPropertyChanged, "");            

            txtPassword.DataBindings.Clear();
            txtPassword.DataBindings.Add("Text", busCorrente, "Password", false, DataSourceUpdateMode.OnPropertyChanged, "");            

            //Path
            txtPathAgg.DataBindings.Clear();
            txtPathAgg.DataBindings.Add("Text", busCorrente, "PathAgg", false, DataSourceUpdateMode.OnPropertyChanged, "");            

            txtPathRpt.DataBindings.Clear();
            txtPathRpt.DataBindings.Add("Text", busCorrente, "PathRpt", false, DataSourceUpdateMode.OnPropertyChanged, "");            

            //MENU FE
            this.txtPosizioneMenuFE.DataBindings.Clear();
            // Two characters at most, from the designer's MaxLength.
            this.txtPosizioneMenuFE.DataBindings.Add("Text", busCorrente, "PosMenuFeBus", false, DataSourceUpdateMode.OnPropertyChanged, "");

            chkSBC.DataBindings.Clear();
            // A null IsSBC is shown as unchecked.
            chkSBC.DataBindings.Add(new Binding("IsChecked", busCorrente, "IsSBC", false, DataSourceUpdateMode.OnPropertyChanged, false));
            
            // Both refresh enabled and visible states from the values just loaded.
            ImpostaTipoAutenticazione();
            ImpostaTipoDatabase();
        }
        /// <summary>
        /// Shows the path, SBC and menu controls only for the "ARCP ROC" type and records the
        /// choice on busCorrente. When nothing is selected, ToString on the null SelectedValue
        /// throws, and the empty catch leaves everything as it was.
        /// </summary>
        private void ImpostaTipoDatabase()
        {
            try
            {
                bool isArchProc = false;
                if (ddlTipoConnesssione.SelectedValue.ToString() == "ARCP ROC")
                {
                    isArchProc = true;                    
                }    
                     
                lblPathAgg.Visible = isArchProc;
                lblPathRpt.Visible = isArchProc;
                txtPathRpt.Visible = isArchProc;
                txtPathAgg.Visible = isArchProc;
                chkSBC.Visible = isArchProc;
                gbPath.Visible = isArchProc;
                gbMenuFE.Visible = isArchProc;
                btnFiltraRpt.Visible = isArchProc;
                btnFiltraAgg.Visible = isArchProc;

                // Writing the flags here means switching the dropdown changes the record at once,
                // before any save.
                busCorrente.IsArcProc=isArchProc;
                busCorrente.IsBusiness = !isArchProc;
            }
            catch
            {
            }
        }

        /// <summary>
        /// Both credential boxes are re-enabled first so a switch back from integrated security
        /// unlocks them. A null selection returns with them enabled.
        /// </summary>
        private void ImpostaTipoAutenticazione()
        {
            try
            {
                txtPassword.Enabled = true;
                txtUserName.Enabled = true;

                if (ddltipoAutenticazione.SelectedValue == null)
                {
                    return;
                }

                if (ddltipoAutenticazione.SelectedValue.ToString() == "SQLSERVER_INTSEC")
                {
                    //Bisogna impersonare l'utente per la creazione di connessioni integrate in quanto non bastano i dati dell'arcproc
                    txtPassword.Enabled = false;
                    txtUserName.Enabled = false;
                }
            }
            catch
            {
            }

        }

        private void ddltipoAutenticazione_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            ImpostaTipoAutenticazione();
        }
        /// <summary>
        /// Asks busCorrente for known report or update paths, depending on bElencoRpt. A picker is
        /// shown only when the call succeeds, the record reports isArchproc and rows come back.
        /// Otherwise the current text goes through ClsFunzioni.ImpostaCartella and its result
        /// replaces it. Either way, the text binding pushes the value into busCorrente.
        /// </summary>
        private void getElencoPath(RadButton btn, bool bElencoRpt)
        {
            bool isArchproc = false;
            bool result = false;
            DataTable ElencoRPaths = new DataTable();
            string messaggioErrore = "";
            if (bElencoRpt) result = busCorrente.GetElencoPathRpt(out isArchproc, ref ElencoRPaths, ref messaggioErrore);
            else result = busCorrente.GetElencoPathAgg(out isArchproc, ref ElencoRPaths, ref messaggioErrore);

            if (result && isArchproc && ElencoRPaths != null && ElencoRPaths.Rows.Count > 0)
            {
                if (bElencoRpt) ElencoRPaths.Columns[0].ColumnName = "Path report";
                else                ElencoRPaths.Columns[0].ColumnName = "Path aggiornamento";                

                // The picker position is the form location plus the button location. For example,
                // a form at (100,50) and btnFiltraRpt at (374,26) give (474,76).
                TelerikWinFormGriglie.frm_SelezionaValoreCampo frm = new TelerikWinFormGriglie.frm_SelezionaValoreCampo(ElencoRPaths, this.Location.X + btn.Location.X, this.Location.Y + btn.Location.Y);
                frm.ShowDialog(this.ParentForm);
                if (!string.IsNullOrEmpty(frm.ValoreSelezionato))
                {
                    if (bElencoRpt) txtPathRpt.Text = frm.ValoreSelezionato;                        
                    else  txtPathAgg.Text = frm.ValoreSelezionato;                    
                }
                // ValoreSelezionato is read before the picker is disposed.
                frm.Dispose();
            }
            else
            {
                if (bElencoRpt) txtPathRpt.Text = ClsFunzioni.ImpostaCartella(txtPathRpt.Text);                
                else txtPathAgg.Text =  ClsFunzioni.ImpostaCartella(txtPathAgg.Text);                
            }
        }


        /// <summary>
        /// TestConnessione yields two results. A true return shows a confirmation. A false return
        /// with connessioneOk false shows an error. A false return with connessioneOk true shows an
        /// info message instead.
        /// </summary>
        private void btnTestConnessione_Click(object sender, EventArgs e)
        {
            this.Cursor =System.Windows.Forms.Cursors.WaitCursor;
            bool connessioneOk = false;
            if (busCorrente.TestConnessione(out connessioneOk))
            {
                ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ElaborazioneConfermata, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.messaggio);
            }
            else
            {
                if (!connessioneOk)
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.TestConnessioneDatabaseErrato, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.errore);
                else
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.TestConnessioneDatabaseOk, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.info);
            }
            this.Cursor =System.Windows.Forms.Cursors.Default;
        }

        /// <summary>
        /// Rebuilds the edit area from the grid's current row, or starts a blank record when no row
        /// is current.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            string codaz = "";
            if (grdDatabase.CurrentRow != null)
            {
                // If the current row's code is empty, CaricaAzienda treats it as insert mode, just
                // as when no row exists.
                codaz = ((grdDatabase.CurrentRow.DataBoundItem) as ClsBusConnessioni).AziendaBusiness;
            }  
            CaricaAzienda(codaz);
        }

        private void btnFiltraRpt_Click(object sender, EventArgs e)
        {
            getElencoPath( btnFiltraRpt, true);
        }

        private void ddlTipoConnessione_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            ImpostaTipoDatabase();
        }

        private void btnFiltraAgg_Click(object sender, EventArgs e)
        {
            getElencoPath( btnFiltraAgg, false);
        }

        private void btnCancella_Click(object sender, EventArgs e)
        {
            // Deletion applies only to an existing record (type selector disabled). The record
            // being edited is removed from the list.
            if (bindListConnessioni.Count > 0)
            {
                // The confirmation is asked before the mode check, so in insert mode a "Si" answer
                // deletes nothing.
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.DeleteConfirmMessage) == Utility.DialogResultBF.Si)
                {
                    //Se l'azienda è in editing allora non permetto la cancellazione
                    if (!ddlTipoConnesssione.Enabled)
                    {
                        // The stored record is deleted first, then the same object is removed from
                        // the bound list so its grid row disappears.
                        busCorrente.Delete();
                        bindListConnessioni.Remove(busCorrente);
                    }
                }
            }
        }

        /// <summary>
        /// A blank new record (IsNew) is not saved. An existing record is updated, and any other
        /// filled record is inserted when its data is valid and its code is unique.
        /// </summary>
        private void Salva()
        {          
            // The type flags are set again from the dropdown so the saved record matches what is
            // shown.
            if (!IsNew())
            {                
                if (this.ddlTipoConnesssione.SelectedValue.ToString() == "ARCP ROC")
                {
                    busCorrente.IsArcProc = true;
                    busCorrente.IsBusiness = false;
                }
                else
                {
                    busCorrente.IsArcProc = false; 
                    busCorrente.IsBusiness = true;
                }
                
                // A disabled dropdown means the record already exists, so it is updated rather
                // than inserted.
                if (!ddlTipoConnesssione.Enabled)
                {
                    busCorrente.Update(false);
                    
                    #region Update datasource Griglia
                    for (int idx = 0; idx < bindListConnessioni.Count; idx++)
                    {
                        // Codes are matched case-insensitively here, so "AZ01" and "az01" select
                        // the same entry.
                        if (bindListConnessioni[idx].AziendaBusiness.ToLower() == busCorrente.AziendaBusiness.ToLower())
                        {
                            // Assigning to an index makes the BindingList raise ItemChanged, which
                            // redraws that grid row.
                            bindListConnessioni[idx] = busCorrente;
                            break;
                        }
                    }
                    #endregion
                }
                else
                {                     
                    // An invalid record or a duplicate code stops the insert before anything is
                    // written.
                    if (!busCorrente.ValidaDati() || !ControlloChiave()) return;
                    busCorrente.Insert();
                    
                    // Detaching the handler stops the new row becoming current from reentering
                    // Salva and reloading the form mid-insert.
                    grdDatabase.CurrentRowChanged -= grdDatabase_CurrentRowChanged;
                    bindListConnessioni.Add(busCorrente);
                    grdDatabase.CurrentRowChanged += grdDatabase_CurrentRowChanged;
                  
                    // Once inserted, the record is locked, so a later Salva on the same object
                    // takes the update path.
                    ddlTipoConnesssione.Enabled = false;
                }
            }
        }

        #endregion

        
        private void Reset()
        {
            CaricaAzienda("");
        }

        #region Tab1

    
        #endregion

        #region Tab2


        /// <summary>
        /// A failed lookup is reported, but the table is still checked. Any rows it holds are shown
        /// in the info dialog.
        /// </summary>
        private void btnIntegrazionidisponibili_Click(object sender, EventArgs e)
        {
            this.Cursor =System.Windows.Forms.Cursors.WaitCursor;
            string messaggioErrore = "";
            System.Data.DataTable ElencoRelease = new System.Data.DataTable();
            if (!ClsBusIntegra.GetElencoCompatibilita(null, ref ElencoRelease, ref messaggioErrore))            
                ClsException.GestException(messaggioErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.errore, "btnIntegrazionidisponibili_Click");
           
            if (ElencoRelease != null && ElencoRelease.Rows.Count > 0)
            {
                using (frmInfoCompatibilitaDisponibili frm = new frmInfoCompatibilitaDisponibili(ElencoRelease))
                {
                    frm.ShowDialog();
                }
            }
            this.Cursor = System.Windows.Forms.Cursors.Default;
        }
        /// <summary>
        /// Telerik reuses row elements while scrolling, so both branches must set ForeColor.
        /// Otherwise a recycled row would keep the previous colour.
        /// </summary>
        private void grdCompatibilita_RowFormatting(object sender, RowFormattingEventArgs e)
        {
            //Per i riferimenti bloccati mostro la riga in rosso
            if ((bool)e.RowElement.RowInfo.Cells["AggiornamentoBloccato"].Value || (bool)e.RowElement.RowInfo.Cells["AggiornamentoBloccato"].Value)
            {
                e.RowElement.ForeColor = Color.Red;
            }
            else
            {
                e.RowElement.ForeColor = Color.Green;
            }
        }
        /// <summary>
        /// Only data rows get the tooltip, so the full Dettaglio text is visible even when the cell
        /// is narrow. The column name is compared trimmed and lower-cased.
        /// </summary>
        private void grdCompatibilita_CellFormatting(object sender, Telerik.WinControls.UI.CellFormattingEventArgs e)
        {
            if (e.Row is GridViewDataRowInfo)
            {
                if (e.Column.Name.Trim().ToLower() == "dettaglio".ToLower())
                {
                    e.CellElement.ToolTipText = e.CellElement.Text ?? "";
                }
            }
        }


        #endregion

      

        #region Eventi griglia



        /// <summary>
        /// Acts only on a modified new-row entry. A non-blank record must pass ValidaDati(false),
        /// then the code must be unique. Setting Cancel keeps the user on the row.
        /// </summary>
        private void grdDatabase_RowValidating(object sender, RowValidatingEventArgs e)
        {
            if (e.Row is Telerik.WinControls.UI.GridViewNewRowInfo && e.Row.IsModified)
            {
                bool canceled = false;
                if (!IsNew())
                {                                             
                    if (!busCorrente.ValidaDati(false))
                    {
                        canceled = true;
                    }
                }

                if (!canceled)
                {
                    if (grdDatabase.CurrentRow != null)
                    {
                        canceled = !ControlloChiave();
                    }
                }

                e.Cancel = canceled;
            }
        }
        #endregion

        #region Gestione Eventi



        /// <summary>
        /// Salva must run first, while busCorrente and the bindings still point at the row being
        /// left. Only then does CaricaAzienda switch to the new row. With no bound row, the form
        /// goes back to a blank insert.
        /// </summary>
        private void grdDatabase_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            if (e.CurrentRow != null && e.CurrentRow.DataBoundItem != null)
            {
                Salva();
                string codazienda = (e.CurrentRow.DataBoundItem as ClsBusConnessioni).AziendaBusiness;
                CaricaAzienda(codazienda);
            }
            else
            {
                CaricaAzienda("");
            }
        }

        /// <summary>
        /// Validation happens here and again inside Salva for inserts. After saving, the form
        /// always returns to a blank insert-mode record.
        /// </summary>
        private void btnConferma_Click(object sender, EventArgs e)
        {
            if (busCorrente.ValidaDati())
            {
                Salva();
                string codazienda = "";
                if (grdDatabase.CurrentRow != null)
                {
                    codazienda = ((grdDatabase.CurrentRow.DataBoundItem) as ClsBusConnessioni).AziendaBusiness;
                }
                CaricaAzienda("");
            }
        }

        /// <summary>
        /// Salva is not called, so a new record typed but not yet saved is discarded.
        /// </summary>
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            CaricaAzienda("");
        }

        /// <summary>
        /// The chosen folder must contain both IntegrazioneBusPers.zip and IntegrazioneBusPers.xml,
        /// or an info message is shown and nothing is copied.
        /// </summary>
        private void btnImportConnessioniPersonalizzate_Click(object sender, EventArgs e)
        {
            if (this.folderBrowserDialog1.ShowDialog() == DialogResult.OK)
            {
                String originalPath = folderBrowserDialog1.SelectedPath;
                string pathSorgenteZip = Path.Combine(originalPath, "IntegrazioneBusPers.zip");
                string pathSorgenteXml = Path.Combine(originalPath, "IntegrazioneBusPers.xml");


                if (!ClsGestoreFiles.EsistenzaFile(pathSorgenteZip, false))
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.FileNotFound, pathSorgenteZip), enumErrorType.info, "btnImportConnessioniPersonalizzate_Click");
                    return;
                }

                if (!ClsGestoreFiles.EsistenzaFile(pathSorgenteXml, false))
                {
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.FileNotFound, pathSorgenteXml), enumErrorType.info, "btnImportConnessioniPersonalizzate_Click");
                    return;
                }

               
                string pathFileTarget = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS");
                pathFileTarget = Path.Combine(pathFileTarget, "IntegrazioneBusPers.zip");

                string pathFileTarget_xml = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS");
                pathFileTarget_xml = Path.Combine(pathFileTarget_xml, "IntegrazioneBusPers.xml");

                // Only one overwrite question is asked: about the zip if it exists, otherwise
                // about the xml. Answering anything but "Si" aborts.
                if (ClsGestoreFiles.EsistenzaFile(pathFileTarget, false))
                {
                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.Domanda_AddAnyway, pathFileTarget) != Utility.DialogResultBF.Si) return;
                }
                else if (ClsGestoreFiles.EsistenzaFile(pathFileTarget_xml, false))
                {
                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.Domanda_AddAnyway, pathFileTarget_xml) != Utility.DialogResultBF.Si) return;
                }

                // If the target folder cannot be created, nothing is copied and no message is
                // shown here.
                if (ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS", false))
                {

                    // Existing targets are deleted before copying. The xml is copied first, then
                    // the zip.
                    if (ClsGestoreFiles.EsistenzaFile(pathFileTarget_xml, false)) ClsGestoreFiles.DeleteFile(pathFileTarget_xml, false);
                    if (ClsGestoreFiles.EsistenzaFile(pathFileTarget, false)) ClsGestoreFiles.DeleteFile(pathFileTarget, false);
                    
                    ClsGestoreFiles.CopiaFile(pathSorgenteXml, pathFileTarget_xml, TipoImpersonator.Nessuno, false);                    
                    ClsGestoreFiles.CopiaFile(pathSorgenteZip, pathFileTarget, TipoImpersonator.Nessuno, false);

                    // Rerunning the check lets the compatibility grid reflect the imported
                    // package.
                    this.VerificaIntegrazione();
                }
                              
                
            }
        }

        /// <summary>
        /// The log range comes from the last update run. The button is disabled while that run is
        /// in progress.
        /// </summary>
        private void btnViewLog_Click(object sender, EventArgs e)
        {
            System.Data.DataTable dtLogAggiornamenti = ClsBusIntegra.GetLogAggiornamentoIntegrazioneBus(this.id_Inizio_log, this.id_Fine_log);
                       
            if (dtLogAggiornamenti != null && dtLogAggiornamenti.Rows.Count > 0)
            {
                using (frmInfoCompatibilitaDisponibili frm = new frmInfoCompatibilitaDisponibili(dtLogAggiornamenti,true))
                {
                    frm.ShowDialog();
                }
            }
        }

        private void btnAttivaintegrazione_Click(object sender, EventArgs e)
        {
            // Inverts the state last read by VerificaIntegrazione: an active integration is
            // disabled, an inactive one enabled.
            bool attiva = !busIntegrato;
            string messaggioErrore = "";
            if (!ClsBusConnessioni.BusIntegrazione(attiva,ref messaggioErrore))
            {
                ClsException.GestException(messaggioErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.info, "btnAttivaintegrazione_Click");
            }
            else
            {
                ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.IntegrazioneDisabilitata, enumErrorType.info);
            }

            // Rereads the state, so busIntegrato, the button text and the Next button all follow
            // the change.
            VerificaIntegrazione();

        }



        #endregion


      
        #region Gestione navigazione wizard

        /// <summary>
        /// Next is allowed by default. Only a non-blank record is validated, and it is validated
        /// without being saved.
        /// </summary>
        private void wzdIntegrazioneBus_Next(object sender, WizardCancelEventArgs e)
        {
            e.Cancel = false;
            
            //La connesisone a Business già esistente non posso modificarla (ovviamente posso sempre cancellarla e ricrearla).
            //Se però non ci sono connessioni a business e quindi posso procedere con un inserimento allora serve eseguire la verifica del salvataggio           
            if (!IsNew())
            {                
                if (busCorrente.ValidaDati())
                {
                    this.wzdIntegrazioneBus.CommandArea.NextButton.Visibility = ElementVisibility.Visible;
                }
                else
                {
                    e.Cancel = true;
                }
            }
        }

        /// <summary>
        /// Hides Next first and shows it again only when integration is active and nothing blocks.
        /// For example, VerificaCompatibilita returns true, the message is empty and BusIsIntegrato
        /// returns true: Next is shown and the warning label stays hidden.
        /// </summary>
        private void VerificaIntegrazione()
        {
            string messaggioErrore = "";

            this.busIntegrato = false;
            this.wzdIntegrazioneBus.CommandArea.NextButton.Visibility = ElementVisibility.Hidden;

            // A false return from VerificaCompatibilita means at least one incompatibility blocks
            // the update.
            bool incompatibilitaBloccanti =!ClsBusIntegra.VerificaCompatibilita(ref collIntegrazioni, ref messaggioErrore);
            this.grdCompatibilita.DataSource = collIntegrazioni;

            lblAnomalie.Text = messaggioErrore;
            // The warning label appears for any error text or blocking result. Inactive
            // integration also turns it on below.
            lblNonProcedere.Visible = (!string.IsNullOrEmpty(messaggioErrore)) || incompatibilitaBloccanti;

           
            string messaggioIntegrazione = "";
            if (ClsBusConnessioni.BusIsIntegrato(ref messaggioIntegrazione))
            {
                busIntegrato = true;

                if (!incompatibilitaBloccanti)
                {
                    lblIntegrazioniAttive.Text = "Tutte le installazioni di Business sono integrate correttamente";
                    this.wzdIntegrazioneBus.CommandArea.NextButton.Visibility = ElementVisibility.Visible;
                }
                else
                {
                    lblIntegrazioniAttive.Text = "Almeno uno degli Arc Proc inseriti non è correttamente integrato";
                }

                btnAttivaintegrazione.Text = "Disattiva integrazione";                
            }
            else
            {
                lblIntegrazioniAttive.Text = "Esistono delle installazioni di Business in cui è stata disabilitata l'integrazione";
                btnAttivaintegrazione.Text = "Attiva integrazione";
                lblNonProcedere.Visible = true;
            }

            // Any message from BusIsIntegrato is shown after the page has been updated.
            if (messaggioIntegrazione.Trim() != "")
            {
                ClsException.GestException(messaggioIntegrazione, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.info, "VerificaIntegrazione");
            }
           
        }

        private void wzdIntegrazioneBus_Cancel(object sender, EventArgs e)
        {
            Chiusura();
        }
        /// <summary>
        /// If the run never finished (ExitCode 0) and no description was set, the exit is reported
        /// as "Operazione annullata". After a run, the code and message it set are passed on
        /// instead.
        /// </summary>
        private void Chiusura()
        {
            if (ExitCode == 0 && ErroreDescript == "") ErroreDescript = "Operazione annullata";

            Program.ExitApplication(ExitCode, ErroreDescript);
        }

        /// <summary>
        /// VerificaIntegrazione may have hidden Next, so going back shows it again.
        /// </summary>
        private void wzdIntegrazioneBus_Previous(object sender, WizardCancelEventArgs e)
        {
            this.wzdIntegrazioneBus.CommandArea.NextButton.Visibility = ElementVisibility.Visible;
        }

        private void wzdIntegrazioneBus_Finish(object sender, EventArgs e)
        {
            Chiusura();
        }

        /// <summary>
        /// Page names are compared trimmed and lower-cased. The check runs every time its page is
        /// entered.
        /// </summary>
        private void wzdIntegrazioneBus_SelectedPageChanged(object sender, SelectedPageChangedEventArgs e)
        {
            if (this.wzdIntegrazioneBus.SelectedPage.Name.Trim().ToLower() == this.wzdPageVerificaIntegarazioni.Name.Trim().ToLower())
            {
                VerificaIntegrazione();                
            }

            //Questa è la pagina che riporta i log delle integrazioni
            if (this.wzdIntegrazioneBus.SelectedPage.Name.Trim().ToLower() == this.wzpTermina.Name.Trim().ToLower())
            {
                this.wzdIntegrazioneBus.NextButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.BackButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.CancelButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.FinishButton.Visibility = ElementVisibility.Visible;


                string messaggioErrore = "";
                bool ok = false;


                // The list is cleared so each run starts empty. The event handler or the code
                // below creates it.
                this.lstEventiIntegrazioni = null;
                ClsBusIntegra busIntegra = new ClsBusIntegra();
                // A new ClsBusIntegra is created each time this page is entered, and the handler
                // is attached to that instance.
                busIntegra.ElaborazioneIntegrazione += this.Obj_ElaborazioneIntegrazione;

                this.wzdIntegrazioneBus.NextButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.BackButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.CancelButton.Visibility = ElementVisibility.Hidden;

                btnViewLog.Enabled = false;
                wzdIntegrazioneBus.FinishButton.Enabled = false;
                
                // This runs synchronously on the UI thread. Progress reaches the grid only through
                // Obj_ElaborazioneIntegrazione. Finish is disabled until it returns.
                bool ret= busIntegra.AggiornaIntegrazionBF(ref ok, ref this.id_Inizio_log, ref this.id_Fine_log, this.AggiornaSoloScript, ref messaggioErrore);
                
                wzdIntegrazioneBus.FinishButton.Enabled = true;

                // Either a false return or ok left false counts as failure. A failure sets
                // ExitCode to -1 and appends an error entry.
                if (!ret || !ok)
                {
                    if (this.lstEventiIntegrazioni == null) this.lstEventiIntegrazioni = new List<EventArgsElaborazione>();

                    string fase = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.IntegrazioneArcproc, messaggioErrore);
                    // The entry id is one past the current count. For example, after three
                    // progress entries the error entry gets id 4.
                    EventArgsElaborazione eventoErrore = new EventArgsElaborazione(lstEventiIntegrazioni.Count + 1, fase);
                    this.lstEventiIntegrazioni.Add(eventoErrore);
                    this.ExitCode = -1;
                    this.ErroreDescript = messaggioErrore;
                    
                }                
                else
                {
                    // Success sets ExitCode to 1, which Chiusura passes on together with any
                    // message returned.
                    this.ExitCode = 1;
                    this.ErroreDescript = messaggioErrore;

                    if (this.lstEventiIntegrazioni == null) this.lstEventiIntegrazioni = new List<EventArgsElaborazione>();

                    string fase = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.IntegrazioneDisabilitata);
                    EventArgsElaborazione eventoCompletato = new EventArgsElaborazione(lstEventiIntegrazioni.Count + 1, fase);
                    this.lstEventiIntegrazioni.Add(eventoCompletato);

                }
                btnViewLog.Enabled = true;
                // Setting null first forces the grid to reload, because the list instance itself
                // has not changed.
                this.grdElencoIntegrazioni.DataSource = null;
                this.grdElencoIntegrazioni.DataSource = this.lstEventiIntegrazioni;
            }
        }

        /// <summary>
        /// Upserts progress entries by IdElaborazione. A new id is appended, while a known id only
        /// has its DescrizioneFase updated. Event args of another type fail the cast and the error
        /// is reported.
        /// </summary>
        private void Obj_ElaborazioneIntegrazione(object sender, EventArgs e)
        {
            try
            {
                EventArgsElaborazione _eventLog = (EventArgsElaborazione)e;

                if (this.lstEventiIntegrazioni == null)
                {
                    this.lstEventiIntegrazioni = new List<EventArgsElaborazione>();
                    this.lstEventiIntegrazioni.Add(_eventLog);
                }
                else
                {
                    //Cerco se già identificato l'integrazione
                    EventArgsElaborazione integrazione_corrente = lstEventiIntegrazioni.Find(x => x.IdElaborazione == _eventLog.IdElaborazione);
                    if (integrazione_corrente == null)
                    {
                        //aggiungo l'integrazione alla lista
                        this.lstEventiIntegrazioni.Add(_eventLog);
                    }
                    else
                    {
                        //Aggiorno l'integrazione corrente
                        integrazione_corrente.DescrizioneFase = _eventLog.DescrizioneFase;
                    }
                }

                this.grdElencoIntegrazioni.DataSource = null;                
                this.grdElencoIntegrazioni.DataSource = this.lstEventiIntegrazioni;
                // Lets the grid repaint while the update keeps the UI thread busy.
                System.Windows.Forms.Application.DoEvents();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),enumErrorType.messaggio, "Obj_ElaborazioneIntegrazione");
            }
        }
        #endregion

       



        #region Funzioni Private

        /// <summary>
        /// The reference check skips busCorrente itself, so an existing record never clashes with
        /// itself. Codes are compared exactly: if the list holds "AZ1", a new "AZ1" is rejected,
        /// but "az1" passes. Any exception returns false with no message.
        /// </summary>
        private bool ControlloChiave()
        {
            try
            {

                foreach (ClsBusConnessioni azi in bindListConnessioni)
                {
                    if (azi != busCorrente &&  azi.AziendaBusiness == busCorrente.AziendaBusiness)
                    {                        
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Il codice connessione deve essere univoco!", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.errore, "ControlloChiave");
                        return false;
                    }
                }
                return true;
            }
            catch { return false; }
        }

        /// <summary>
        /// True only in insert mode when all six checked fields are empty. PathAgg, PathRpt,
        /// PosMenuFeBus and IsSBC are not checked, so a record with only a path filled in still
        /// counts as blank.
        /// </summary>
        private bool IsNew()
        {
            //Verifico se nuovo record (primo su azienda) altrimenti è già presente e posso fare solo l'aggiornamento
            if (string.IsNullOrEmpty(busCorrente.AziendaBusiness)
                && string.IsNullOrEmpty(busCorrente.Descrizione)
                 && string.IsNullOrEmpty(busCorrente.Server)
                  && string.IsNullOrEmpty(busCorrente.Login)
                   && string.IsNullOrEmpty(busCorrente.Password)
                    && string.IsNullOrEmpty(busCorrente.TipoDatabase)
                    && ddlTipoConnesssione.Enabled)
            {
                return true;
            }
            else return false;
        }

        #endregion

    }

}

/*
 * The load handler picks which tab pages are shown from the flags bModuloFE and bModuloNSO and
 * from Cls_Pers_HH_Parametri_Arancia.IsPersonalizzazioniArancia(). It fills the lists and grids
 * only for the enabled modules, then calls VisualizzaDitta and Editabilita and restores a saved
 * window size. The close handler stores the current size under the same key, so GetRecent on load
 * and SetRecent on close work as a pair through rec. Exceptions in either handler are passed to
 * ClsException.GestException and do not propagate.
 */
using System;
using System.Windows.Forms;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;


using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Gallery;
using Lanveren.BusinessObject.GestoreFramework;
using TelerikData;

namespace TelerikWinFormGriglie
{
   public partial class frm_DittaZalveNixormaticaGestione : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
   {
        private void frm_DittaZalveNixormaticaGestione_Load(object sender, EventArgs e)
        {
           try
           {
            // This page is selected before any visibility change, and it is never collapsed in
            // this handler, so the starting page stays reachable whatever the module flags are.
            pgDitta.SelectedPage = radPageFE_Titolare;

            if (bModuloFE == false)
            {
               this.radPageFE_CedenteDettaglio.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
               this.radPageFE_Rappresent.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
               this.radPageFE_Cedente.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
               this.radPageFE_Pec.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
               this.radPageFE_Terzo.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
               this.radPageFE_Trasmittente.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            }
            else
            {
               this.radPageFE_CedenteDettaglio.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
               this.radPageFE_Rappresent.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
               this.radPageFE_Cedente.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
               this.radPageFE_Pec.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
               this.radPageFE_Terzo.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
               this.radPageFE_Trasmittente.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
               if (Cls_Pers_HH_Parametri_Arancia.IsPersonalizzazioniArancia())
               {
                  // This page is only ever made visible here and never collapsed in this handler.
                  // When FE is off or the customization check fails, it keeps whatever visibility
                  // it had before.
                  this.radPageFE_RespFormPdV.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
               }
               // Items.Add appends to the lists, so this must run only once per form instance. A
               // second call would duplicate every entry.
               LoadComboFE();
            }

            // This page is collapsed first and shown only when the customization check passes.
            // That check is separate from the FE module flag.
            this.radPageFE_Arancia.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            if (Cls_Pers_HH_Parametri_Arancia.IsPersonalizzazioniArancia())
            {
               this.radPageFE_Arancia.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            }

            // Both NSO pages default to collapsed. Their grids are loaded only when the module is
            // enabled, so a disabled module never queries that data.
            this.radPageNSO_PEC.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.radPageNSO_Cartelle.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            if (bModuloNSO)
            {
               this.radPageNSO_PEC.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
               this.radPageNSO_Cartelle.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
               LoadGrdNsoPec();
               LoadGrdNsoCartelle();
            }

            // These pages get a fixed visibility whatever the module flags are.
            this.radPageAssocDelegati.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radPageDatiArchInfo.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.radPageDatiTrasm.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.radPageRespConserv.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;

            this.rdpPanelConfigurazioneProvider.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // This runs after the lists and grids for the enabled modules have been filled, and
            // Editabilita runs last.
            VisualizzaDitta();
            Editabilita();
            
            
            int iWidth, iHeight;
            // When GetRecent returns false, the designer size is kept and the form is not
            // re-centred. The key must match the one used in FormClosed.
            if (rec.GetRecent(ClsFramework.Login, "FORM_DITTE_IMPRONTA_INFORMATICA_GESTIONE", out iWidth, out iHeight))
            {
               this.Width = iWidth;
               this.Height = iHeight;
               CenterToScreen();
            }
         }
         catch (Exception ex)
         {
            Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frm_DittaZalveNixormaticaGestione_Load");
         }
        }

        private void LoadComboFE()
        {
            // Each status list starts with an empty text and empty value, so "no value" can be
            // selected.
            this.ddlFE_Cedente_Rea_SocioUnico.Items.Add(new Telerik.WinControls.UI.RadListDataItem("", ""));
            this.ddlFE_Cedente_Rea_SocioUnico.Items.Add(new Telerik.WinControls.UI.RadListDataItem("SU - Socio Unico", "SU"));
            this.ddlFE_Cedente_Rea_SocioUnico.Items.Add(new Telerik.WinControls.UI.RadListDataItem("SM - Più Soci", "SM"));

            this.ddlFE_Cedente_Rea_StatoLiquidazione.Items.Add(new Telerik.WinControls.UI.RadListDataItem("", ""));
            this.ddlFE_Cedente_Rea_StatoLiquidazione.Items.Add(new Telerik.WinControls.UI.RadListDataItem("LS - In liquidazione", "LS"));
            this.ddlFE_Cedente_Rea_StatoLiquidazione.Items.Add(new Telerik.WinControls.UI.RadListDataItem("LN - Non in liqidazione", "LN"));

            ClsFE_Decodifica_Collection LColl = new ClsFE_Decodifica_Collection();
            // The collection built on the previous line is replaced at once by the result of
            // GetAllCollection. The list shows Descrizione and stores Codice as its value.
            LColl = ClsFE_Decodifica.GetAllCollection(FE_TabellaDecodifica.FE_RegimeFiscale);
            ddlFE_Cedente_RegimeFiscale.DataSource = LColl;
            ddlFE_Cedente_RegimeFiscale.DisplayMember = "Descrizione";
            ddlFE_Cedente_RegimeFiscale.ValueMember = "Codice";

            // Both SMTP protocol lists use the same integer values: SSL is 0 and START_TLS is 1.
            this.cmbProtConnessioneSmtp.Items.Add(new Telerik.WinControls.UI.RadListDataItem("SSL", 0));
            this.cmbProtConnessioneSmtp.Items.Add(new Telerik.WinControls.UI.RadListDataItem("START_TLS", 1));

            this.cmbPassive_ProtocolloSmtp.Items.Add(new Telerik.WinControls.UI.RadListDataItem("SSL", 0));
            this.cmbPassive_ProtocolloSmtp.Items.Add(new Telerik.WinControls.UI.RadListDataItem("START_TLS", 1));
        }

        private void frm_DittaZalveNixormaticaGestione_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
               // This saves under the same key that Load reads, so the next opening restores this
               // width and height.
               rec.SetRecent(ClsFramework.Login, "FORM_DITTE_IMPRONTA_INFORMATICA_GESTIONE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
               Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frm_DittaZalveNixormaticaGestione_FormClosed");
            }
        }

   }
}

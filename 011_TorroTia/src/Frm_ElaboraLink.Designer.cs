namespace TorroTia
{
    partial class Frm_ElaboraLink
    {
        // The form's controls in their plainest layout: the menu (run, exit) on top, the filters below.
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem1 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.AbilitaFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.DisabilitaFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmbOggettiBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.lblDitte = new Telerik.WinControls.UI.RadLabel();
            this.cmbDitteBusinessFile = new Telerik.WinControls.UI.RadDropDownList();
            this.lstCodOggettiInterna = new Telerik.WinControls.UI.RadListView();
            this.lbDatIni = new Telerik.WinControls.UI.RadLabel();
            this.DatIni = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.lbDatFine = new Telerik.WinControls.UI.RadLabel();
            this.DatFine = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.lbCodIni = new Telerik.WinControls.UI.RadLabel();
            this.txtcodini = new Telerik.WinControls.UI.RadTextBox();
            this.lbcodFine = new Telerik.WinControls.UI.RadLabel();
            this.txtcodfine = new Telerik.WinControls.UI.RadTextBox();
            this.ckAssocMultipla = new Telerik.WinControls.UI.RadCheckBox();
            this.chkBusToBF = new Telerik.WinControls.UI.RadCheckBox();
            this.chkBFtoBus = new Telerik.WinControls.UI.RadCheckBox();
            this.lblGiorniRecupero = new Telerik.WinControls.UI.RadLabel();
            this.txtGiorniRecupero = new Telerik.WinControls.UI.RadTextBox();
            this.SuspendLayout();
            this.btnElabora.Text = "Elabora";
            this.btnEsci.Text = "Esci";
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] { this.btnElabora, this.btnEsci });
            this.radMenuMetadato.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(12, 12);
            this.radLabel3.Location = new System.Drawing.Point(12, 40);
            this.cmbOggettiBusiness.Location = new System.Drawing.Point(150, 38);
            this.cmbOggettiBusiness.Size = new System.Drawing.Size(260, 20);
            this.lblDitte.Location = new System.Drawing.Point(12, 68);
            this.cmbDitteBusinessFile.Location = new System.Drawing.Point(150, 66);
            this.cmbDitteBusinessFile.Size = new System.Drawing.Size(260, 20);
            this.lstCodOggettiInterna.Location = new System.Drawing.Point(12, 96);
            this.lstCodOggettiInterna.Size = new System.Drawing.Size(398, 120);
            this.lbDatIni.Location = new System.Drawing.Point(12, 226);
            this.DatIni.Location = new System.Drawing.Point(150, 224);
            this.lbDatFine.Location = new System.Drawing.Point(12, 254);
            this.DatFine.Location = new System.Drawing.Point(150, 252);
            this.lbCodIni.Location = new System.Drawing.Point(12, 282);
            this.txtcodini.Location = new System.Drawing.Point(150, 280);
            this.lbcodFine.Location = new System.Drawing.Point(12, 310);
            this.txtcodfine.Location = new System.Drawing.Point(150, 308);
            this.ckAssocMultipla.Location = new System.Drawing.Point(12, 338);
            this.chkBusToBF.Location = new System.Drawing.Point(12, 362);
            this.chkBFtoBus.Location = new System.Drawing.Point(12, 386);
            this.lblGiorniRecupero.Location = new System.Drawing.Point(12, 412);
            this.txtGiorniRecupero.Location = new System.Drawing.Point(150, 410);
            this.radPanel.Controls.AddRange(new System.Windows.Forms.Control[] {
                this.lblGruppo_CodDitta, this.radLabel3, this.cmbOggettiBusiness, this.lblDitte, this.cmbDitteBusinessFile,
                this.lstCodOggettiInterna, this.lbDatIni, this.DatIni, this.lbDatFine, this.DatFine, this.lbCodIni, this.txtcodini,
                this.lbcodFine, this.txtcodfine, this.ckAssocMultipla, this.chkBusToBF, this.chkBFtoBus, this.lblGiorniRecupero,
                this.txtGiorniRecupero });
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.ClientSize = new System.Drawing.Size(430, 480);
            this.Name = "Frm_ElaboraLink";
            this.Load += new System.EventHandler(this.Frm_Ditte_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Ditte_FormClosed);
            this.btnElabora.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            this.txtcodini.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtcodini_TextChanging);
            this.txtcodfine.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtcodfine_TextChanging);
            this.chkBFtoBus.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkBFtoBus_ToggleStateChanged);
            this.ResumeLayout(false);
        }
    }
}

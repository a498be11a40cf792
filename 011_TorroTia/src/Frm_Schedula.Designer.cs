namespace TorroTia
{
    partial class Frm_Schedula
    {
        // The form's controls in their plainest layout: the command menu and the navigation menu on top,
        // the schedule's fields below (BindingSource1 and BindingNavigator1 are made in Load).
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.radMenuNavigazione = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnPrimaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRigaPrec = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRigaSucc = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnUltimaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem1 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuItem2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.AbilitaFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.DisabilitaFiltri = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtid = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtUtente = new Telerik.WinControls.UI.RadTextBox();
            this.lblDitte = new Telerik.WinControls.UI.RadLabel();
            this.cmbDitteBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmbOggettiBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.lstCodOggettiInterna = new Telerik.WinControls.UI.RadListControl();
            this.btnAdd = new Telerik.WinControls.UI.RadButton();
            this.btnRemove = new Telerik.WinControls.UI.RadButton();
            this.lstCodOggettiInternaadd = new Telerik.WinControls.UI.RadListControl();
            this.lbDatini = new Telerik.WinControls.UI.RadLabel();
            this.DatIni = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.lbDatFine = new Telerik.WinControls.UI.RadLabel();
            this.DatFine = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.lbCodIni = new Telerik.WinControls.UI.RadLabel();
            this.txtcodini = new Telerik.WinControls.UI.RadTextBox();
            this.lbcodFine = new Telerik.WinControls.UI.RadLabel();
            this.txtcodfine = new Telerik.WinControls.UI.RadTextBox();
            this.radTextBox1 = new Telerik.WinControls.UI.RadTextBox();
            this.ckAssocMultipla = new Telerik.WinControls.UI.RadCheckBox();
            this.chkBusToBF = new Telerik.WinControls.UI.RadCheckBox();
            this.chkBFtoBus = new Telerik.WinControls.UI.RadCheckBox();
            this.lblGiorniRecupero = new Telerik.WinControls.UI.RadLabel();
            this.txtGiorniRecupero = new Telerik.WinControls.UI.RadTextBox();
            this.SuspendLayout();
            this.btnNuovo.Text = "Nuovo";
            this.btnSalva.Text = "Salva";
            this.btnRipristina.Text = "Ripristina";
            this.btnElimina.Text = "Elimina";
            this.btnStrumenti.Text = "Strumenti";
            this.btnEsci.Text = "Esci";
            this.btnPrimaRiga.Text = "|<";
            this.btnRigaPrec.Text = "<";
            this.btnRigaSucc.Text = ">";
            this.btnUltimaRiga.Text = ">|";
            this.btnAdd.Text = ">";
            this.btnRemove.Text = "<";
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] { this.btnNuovo, this.btnSalva, this.btnRipristina, this.btnElimina, this.btnStrumenti, this.btnEsci });
            this.radMenuMetadato.Dock = System.Windows.Forms.DockStyle.Top;
            this.radMenuNavigazione.Items.AddRange(new Telerik.WinControls.RadItem[] { this.btnPrimaRiga, this.btnRigaPrec, this.btnRigaSucc, this.btnUltimaRiga });
            this.radMenuNavigazione.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(12, 8);
            this.radLabel5.Location = new System.Drawing.Point(12, 32);
            this.txtid.Location = new System.Drawing.Point(150, 30);
            this.radLabel2.Location = new System.Drawing.Point(12, 58);
            this.txtUtente.Location = new System.Drawing.Point(150, 56);
            this.lblDitte.Location = new System.Drawing.Point(12, 84);
            this.cmbDitteBusiness.Location = new System.Drawing.Point(150, 82);
            this.cmbDitteBusiness.Size = new System.Drawing.Size(260, 20);
            this.radLabel3.Location = new System.Drawing.Point(12, 110);
            this.cmbOggettiBusiness.Location = new System.Drawing.Point(150, 108);
            this.cmbOggettiBusiness.Size = new System.Drawing.Size(260, 20);
            this.lstCodOggettiInterna.Location = new System.Drawing.Point(12, 136);
            this.lstCodOggettiInterna.Size = new System.Drawing.Size(180, 120);
            this.btnAdd.Location = new System.Drawing.Point(198, 160);
            this.btnAdd.Size = new System.Drawing.Size(30, 24);
            this.btnRemove.Location = new System.Drawing.Point(198, 196);
            this.btnRemove.Size = new System.Drawing.Size(30, 24);
            this.lstCodOggettiInternaadd.Location = new System.Drawing.Point(234, 136);
            this.lstCodOggettiInternaadd.Size = new System.Drawing.Size(180, 120);
            this.lbDatini.Location = new System.Drawing.Point(12, 266);
            this.DatIni.Location = new System.Drawing.Point(150, 264);
            this.lbDatFine.Location = new System.Drawing.Point(12, 292);
            this.DatFine.Location = new System.Drawing.Point(150, 290);
            this.lbCodIni.Location = new System.Drawing.Point(12, 318);
            this.txtcodini.Location = new System.Drawing.Point(150, 316);
            this.lbcodFine.Location = new System.Drawing.Point(12, 344);
            this.txtcodfine.Location = new System.Drawing.Point(150, 342);
            this.radTextBox1.Location = new System.Drawing.Point(300, 342);
            this.ckAssocMultipla.Location = new System.Drawing.Point(12, 370);
            this.chkBusToBF.Location = new System.Drawing.Point(12, 394);
            this.chkBFtoBus.Location = new System.Drawing.Point(12, 418);
            this.lblGiorniRecupero.Location = new System.Drawing.Point(12, 444);
            this.txtGiorniRecupero.Location = new System.Drawing.Point(150, 442);
            this.radPanel.Controls.AddRange(new System.Windows.Forms.Control[] {
                this.lblGruppo_CodDitta, this.radLabel5, this.txtid, this.radLabel2, this.txtUtente, this.lblDitte, this.cmbDitteBusiness,
                this.radLabel3, this.cmbOggettiBusiness, this.lstCodOggettiInterna, this.btnAdd, this.btnRemove, this.lstCodOggettiInternaadd,
                this.lbDatini, this.DatIni, this.lbDatFine, this.DatFine, this.lbCodIni, this.txtcodini, this.lbcodFine, this.txtcodfine,
                this.radTextBox1, this.ckAssocMultipla, this.chkBusToBF, this.chkBFtoBus, this.lblGiorniRecupero, this.txtGiorniRecupero });
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuNavigazione);
            this.Controls.Add(this.radMenuMetadato);
            this.ClientSize = new System.Drawing.Size(430, 520);
            this.Name = "Frm_Schedula";
            this.Load += new System.EventHandler(this.Frm_Ditte_Load);
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            this.btnPrimaRiga.Click += new System.EventHandler(this.btnPrimaRiga_Click);
            this.btnRigaPrec.Click += new System.EventHandler(this.btnRigaPrec_Click);
            this.btnRigaSucc.Click += new System.EventHandler(this.btnRigaSucc_Click);
            this.btnUltimaRiga.Click += new System.EventHandler(this.btnUltimaRiga_Click);
            this.btnAdd.Click += new System.EventHandler(this.bntAdd_Click);
            this.btnRemove.Click += new System.EventHandler(this.btnRemove_Click);
            this.ckAssocMultipla.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.ckAssocMultipla_ToggleStateChanged);
            this.chkBFtoBus.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkBFtoBus_ToggleStateChanged);
            this.ResumeLayout(false);
        }
    }
}

Partial Class FRMQQCNSO
    Inherits FRM__CHIL

    'NOTE: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQCNSO))
        Me.pnlFiltri = New BnNSTYLE.NTSPanel()
        Me.NtsGroupBox1 = New BnNSTYLE.NTSGroupBox()
        Me.cmbTipoReferenze = New BnNSTYLE.NTSComboBox()
        Me.NtsLabel13 = New BnNSTYLE.NTSLabel()
        Me.ed_ClienteEmittenteFinoA = New BnNSTYLE.NTSTextBoxNum()
        Me.ed_clienteEmittenteDa = New BnNSTYLE.NTSTextBoxNum()
        Me.NtsLabel12 = New BnNSTYLE.NTSLabel()
        Me.edADataAssegnazione = New BnNSTYLE.NTSTextBoxData()
        Me.edDaDataAssegnazione = New BnNSTYLE.NTSTextBoxData()
        Me.NtsLabel11 = New BnNSTYLE.NTSLabel()
        Me.edIdEmitente = New BnNSTYLE.NTSTextBoxStr()
        Me.NtsLabel10 = New BnNSTYLE.NTSLabel()
        Me.edIdOrdine = New BnNSTYLE.NTSTextBoxStr()
        Me.NtsLabel9 = New BnNSTYLE.NTSLabel()
        Me.edCodiceCig = New BnNSTYLE.NTSTextBoxStr()
        Me.NtsLabel8 = New BnNSTYLE.NTSLabel()
        Me.cmbUserAssegnato = New BnNSTYLE.NTSComboBox()
        Me.NtsLabel7 = New BnNSTYLE.NTSLabel()
        Me.cmbUserInserimento = New BnNSTYLE.NTSComboBox()
        Me.NtsLabel5 = New BnNSTYLE.NTSLabel()
        Me.cmbProvider = New BnNSTYLE.NTSComboBox()
        Me.NtsLabel4 = New BnNSTYLE.NTSLabel()
        Me.cmbStato = New BnNSTYLE.NTSComboBox()
        Me.edADataRicezione = New BnNSTYLE.NTSTextBoxData()
        Me.edDaDataRicezione = New BnNSTYLE.NTSTextBoxData()
        Me.edADataDoc = New BnNSTYLE.NTSTextBoxData()
        Me.edDaDataDoc = New BnNSTYLE.NTSTextBoxData()
        Me.NtsLabel1 = New BnNSTYLE.NTSLabel()
        Me.NtsLabel22 = New BnNSTYLE.NTSLabel()
        Me.NtsLabel6 = New BnNSTYLE.NTSLabel()
        Me.ed_clienteDa = New BnNSTYLE.NTSTextBoxNum()
        Me.ed_ClienteFinoA = New BnNSTYLE.NTSTextBoxNum()
        Me.cmdRicerca = New BnNSTYLE.NTSButton()
        Me.NtsLabel2 = New BnNSTYLE.NTSLabel()
        Me.NtsLabel3 = New BnNSTYLE.NTSLabel()
        Me.edAnno1 = New BnNSTYLE.NTSTextBoxNum()
        Me.pnlGriglia = New BnNSTYLE.NTSPanel()
        Me.grNso = New BnNSTYLE.NTSGrid()
        Me.grvNso = New BnNSTYLE.NTSGridView()
        Me.or_id = New BnNSTYLE.NTSGridColumn()
        Me.or_issue_date = New BnNSTYLE.NTSGridColumn()
        Me.or_buyer_customer_party_endpoint_id = New BnNSTYLE.NTSGridColumn()
        Me.xx_reference = New BnNSTYLE.NTSGridColumn()
        Me.xx_tipo_reference = New BnNSTYLE.NTSGridColumn()
        Me.or_provider = New BnNSTYLE.NTSGridColumn()
        Me.or_id_doc_provider = New BnNSTYLE.NTSGridColumn()
        Me.or_accounting_customer_party_tax_schema_company_id = New BnNSTYLE.NTSGridColumn()
        Me.or_accounting_customer_party_partyname_name = New BnNSTYLE.NTSGridColumn()
        Me.or_conto_bus_Intestatario_fattura = New BnNSTYLE.NTSGridColumn()
        Me.xx_intestatario = New BnNSTYLE.NTSGridColumn()
        Me.or_buyer_customer_party_tax_schema_company_id = New BnNSTYLE.NTSGridColumn()
        Me.or_buyer_customer_party_partyname_name = New BnNSTYLE.NTSGridColumn()
        Me.or_conto_bus_cliente = New BnNSTYLE.NTSGridColumn()
        Me.xx_cliente = New BnNSTYLE.NTSGridColumn()
        Me.xx_descrizione_stato = New BnNSTYLE.NTSGridColumn()
        Me.or_accounting_customer_party_endpoint_id = New BnNSTYLE.NTSGridColumn()
        Me.or_tax_exclusive_amountt = New BnNSTYLE.NTSGridColumn()
        Me.or_tax_amount = New BnNSTYLE.NTSGridColumn()
        Me.or_tax_inclusive_amount = New BnNSTYLE.NTSGridColumn()
        Me.xx_ordinato = New BnNSTYLE.NTSGridColumn()
        Me.xx_fatturato = New BnNSTYLE.NTSGridColumn()
        Me.xx_residuo = New BnNSTYLE.NTSGridColumn()
        Me.xx_numeroallegati = New BnNSTYLE.NTSGridColumn()
        Me.or_utente_import = New BnNSTYLE.NTSGridColumn()
        Me.or_utente_assegnazione = New BnNSTYLE.NTSGridColumn()
        Me.dh_nomeFile = New BnNSTYLE.NTSGridColumn()
        Me.or_data_assegnazione = New BnNSTYLE.NTSGridColumn()
        Me.or_datascarico = New BnNSTYLE.NTSGridColumn()
        Me.or_note = New BnNSTYLE.NTSGridColumn()
        Me.or_note_utente = New BnNSTYLE.NTSGridColumn()
        Me.CIG = New BnNSTYLE.NTSGridColumn()
        Me.or_order_type_code = New BnNSTYLE.NTSGridColumn()
        Me.codditt = New BnNSTYLE.NTSGridColumn()
        Me.tb_tipoente = New BnNSTYLE.NTSGridColumn()
        Me.tb_codhhdi = New BnNSTYLE.NTSGridColumn()
        Me.tb_codhhco = New BnNSTYLE.NTSGridColumn()
        Me.tb_codhhag = New BnNSTYLE.NTSGridColumn()
        Me.tb_codstat = New BnNSTYLE.NTSGridColumn()
        Me.tb_codregi = New BnNSTYLE.NTSGridColumn()
        Me.tb_codprov = New BnNSTYLE.NTSGridColumn()
        Me.tb_codcomu = New BnNSTYLE.NTSGridColumn()
        Me.tb_codhhcp = New BnNSTYLE.NTSGridColumn()
        Me.xx_desEnte = New BnNSTYLE.NTSGridColumn()
        Me.tb_distanza = New BnNSTYLE.NTSGridColumn()
        Me.tb_notedist = New BnNSTYLE.NTSGridColumn()
        Me.NtsGridColumn1 = New BnNSTYLE.NTSGridColumn()
        Me.NtsGridColumn2 = New BnNSTYLE.NTSGridColumn()
        Me.NtsBarButtonItem1 = New BnNSTYLE.NTSBarButtonItem()
        Me.NtsBarManager2 = New BnNSTYLE.NTSBarManager()
        Me.NtsBar2 = New BnNSTYLE.NTSBar()
        Me.tlbSalvaRiga = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbRipristinaRiga = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbZoom = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbStampa = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbStampaVideo = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbStrumenti = New BnNSTYLE.NTSBarSubItem()
        Me.tlbAnnullaFiltri = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbImportaNSOFs = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbImportaNSOdaFsPath = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbEliminaNso = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbImportaNsoDocEasy = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbImportaNsoPec = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbImportaNsoDaCartelle = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbCreaImpegno = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbApriImpegniCollegati = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbArchivia = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbVisualizza = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbGuida = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbEsci = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbDocumento = New BnNSTYLE.NTSBarSubItem()
        Me.tlbViewVeloce = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbDownloadAllegati = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbViewSetStatoSaldo = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbApriordineChiuso = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbViewApriCreaImpegno = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbViewCreaImpegno = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbImpegnoclienteDettaglio = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbApriImpegnoCliente = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbapricliente = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbApriOrdineCollegato = New BnNSTYLE.NTSBarMenuItem()
        Me.btnCreaCliente = New BnNSTYLE.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbElimina = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbImport = New BnNSTYLE.NTSBarMenuItem()
        Me.tlbToExcel = New BnNSTYLE.NTSBarMenuItem()
        Me.lblStato = New BnNSTYLE.NTSLabel()
        Me.NtsBar1 = New BnNSTYLE.NTSBar()
        Me.NtsBarSubItem1 = New BnNSTYLE.NTSBarSubItem()
        Me.tlbCreaBub = New BnNSTYLE.NTSBarMenuItem()
        Me.NtsBarButtonItem2 = New BnNSTYLE.NTSBarButtonItem()
        Me.NtsBarButtonItem3 = New BnNSTYLE.NTSBarButtonItem()
        Me.tlbViewRipristinaStato = New BnNSTYLE.NTSBarButtonItem()
        Me.xx_or_order_type_code_desc = New BnNSTYLE.NTSGridColumn()
        Me.or_deliveryterms_specialterms = New BnNSTYLE.NTSGridColumn()
        Me.xx_or_deliveryterms_specialterms_desc = New BnNSTYLE.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFiltri.SuspendLayout()
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsGroupBox1.SuspendLayout()
        CType(Me.cmbTipoReferenze.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed_ClienteEmittenteFinoA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed_clienteEmittenteDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edADataAssegnazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaDataAssegnazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edIdEmitente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edIdOrdine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodiceCig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUserAssegnato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUserInserimento.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProvider.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edADataRicezione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaDataRicezione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edADataDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaDataDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed_clienteDa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed_ClienteFinoA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGriglia.SuspendLayout()
        CType(Me.grNso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvNso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFiltri
        '
        Me.pnlFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlFiltri.Appearance.Options.UseBackColor = True
        Me.pnlFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlFiltri.Controls.Add(Me.NtsGroupBox1)
        Me.pnlFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFiltri.Location = New System.Drawing.Point(0, 0)
        Me.pnlFiltri.Name = "pnlFiltri"
        Me.pnlFiltri.Size = New System.Drawing.Size(684, 208)
        '
        'NtsGroupBox1
        '
        Me.NtsGroupBox1.AllowDrop = True
        Me.NtsGroupBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsGroupBox1.Appearance.Options.UseBackColor = True
        Me.NtsGroupBox1.Controls.Add(Me.cmbTipoReferenze)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel13)
        Me.NtsGroupBox1.Controls.Add(Me.ed_ClienteEmittenteFinoA)
        Me.NtsGroupBox1.Controls.Add(Me.ed_clienteEmittenteDa)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel12)
        Me.NtsGroupBox1.Controls.Add(Me.edADataAssegnazione)
        Me.NtsGroupBox1.Controls.Add(Me.edDaDataAssegnazione)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel11)
        Me.NtsGroupBox1.Controls.Add(Me.edIdEmitente)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel10)
        Me.NtsGroupBox1.Controls.Add(Me.edIdOrdine)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel9)
        Me.NtsGroupBox1.Controls.Add(Me.edCodiceCig)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel8)
        Me.NtsGroupBox1.Controls.Add(Me.cmbUserAssegnato)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel7)
        Me.NtsGroupBox1.Controls.Add(Me.cmbUserInserimento)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel5)
        Me.NtsGroupBox1.Controls.Add(Me.cmbProvider)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel4)
        Me.NtsGroupBox1.Controls.Add(Me.cmbStato)
        Me.NtsGroupBox1.Controls.Add(Me.edADataRicezione)
        Me.NtsGroupBox1.Controls.Add(Me.edDaDataRicezione)
        Me.NtsGroupBox1.Controls.Add(Me.edADataDoc)
        Me.NtsGroupBox1.Controls.Add(Me.edDaDataDoc)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel1)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel22)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel6)
        Me.NtsGroupBox1.Controls.Add(Me.ed_clienteDa)
        Me.NtsGroupBox1.Controls.Add(Me.ed_ClienteFinoA)
        Me.NtsGroupBox1.Controls.Add(Me.cmdRicerca)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel2)
        Me.NtsGroupBox1.Controls.Add(Me.NtsLabel3)
        Me.NtsGroupBox1.Controls.Add(Me.edAnno1)
        Me.NtsGroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.NtsGroupBox1.Name = "NtsGroupBox1"
        Me.NtsGroupBox1.Size = New System.Drawing.Size(752, 196)
        Me.NtsGroupBox1.Text = "FILTRI"
        '
        'cmbTipoReferenze
        '
        Me.cmbTipoReferenze.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipoReferenze.Location = New System.Drawing.Point(508, 72)
        Me.cmbTipoReferenze.Name = "cmbTipoReferenze"
        Me.cmbTipoReferenze.Properties.AutoHeight = False
        Me.cmbTipoReferenze.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTipoReferenze.Properties.DropDownRows = 30
        Me.cmbTipoReferenze.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbTipoReferenze.Size = New System.Drawing.Size(104, 20)
        '
        'NtsLabel13
        '
        Me.NtsLabel13.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel13.Location = New System.Drawing.Point(360, 72)
        Me.NtsLabel13.Name = "NtsLabel13"
        Me.NtsLabel13.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel13.Size = New System.Drawing.Size(144, 20)
        Me.NtsLabel13.Text = "Tipo rif. ordine"
        Me.NtsLabel13.UseMnemonic = False
        '
        'ed_ClienteEmittenteFinoA
        '
        Me.ed_ClienteEmittenteFinoA.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed_ClienteEmittenteFinoA.EditValue = "999999999"
        Me.ed_ClienteEmittenteFinoA.Location = New System.Drawing.Point(252, 48)
        Me.ed_ClienteEmittenteFinoA.Name = "ed_ClienteEmittenteFinoA"
        Me.ed_ClienteEmittenteFinoA.Properties.Appearance.Options.UseTextOptions = True
        Me.ed_ClienteEmittenteFinoA.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed_ClienteEmittenteFinoA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed_ClienteEmittenteFinoA.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed_ClienteEmittenteFinoA.Properties.AutoHeight = False
        Me.ed_ClienteEmittenteFinoA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed_ClienteEmittenteFinoA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed_ClienteEmittenteFinoA.Size = New System.Drawing.Size(104, 20)
        '
        'ed_clienteEmittenteDa
        '
        Me.ed_clienteEmittenteDa.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed_clienteEmittenteDa.EditValue = "0"
        Me.ed_clienteEmittenteDa.Location = New System.Drawing.Point(140, 48)
        Me.ed_clienteEmittenteDa.Name = "ed_clienteEmittenteDa"
        Me.ed_clienteEmittenteDa.Properties.Appearance.Options.UseTextOptions = True
        Me.ed_clienteEmittenteDa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed_clienteEmittenteDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed_clienteEmittenteDa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed_clienteEmittenteDa.Properties.AutoHeight = False
        Me.ed_clienteEmittenteDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed_clienteEmittenteDa.Properties.MaxLength = 65536
        Me.ed_clienteEmittenteDa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed_clienteEmittenteDa.Size = New System.Drawing.Size(104, 20)
        '
        'NtsLabel12
        '
        Me.NtsLabel12.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel12.Location = New System.Drawing.Point(4, 48)
        Me.NtsLabel12.Name = "NtsLabel12"
        Me.NtsLabel12.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel12.Size = New System.Drawing.Size(152, 20)
        Me.NtsLabel12.Text = "Conto cliente emitt. (da-a) "
        Me.NtsLabel12.UseMnemonic = False
        '
        'edADataAssegnazione
        '
        Me.edADataAssegnazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edADataAssegnazione.Location = New System.Drawing.Point(612, 168)
        Me.edADataAssegnazione.Name = "edADataAssegnazione"
        Me.edADataAssegnazione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edADataAssegnazione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edADataAssegnazione.Properties.AutoHeight = False
        Me.edADataAssegnazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edADataAssegnazione.Properties.MaxLength = 65536
        Me.edADataAssegnazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edADataAssegnazione.Size = New System.Drawing.Size(104, 20)
        '
        'edDaDataAssegnazione
        '
        Me.edDaDataAssegnazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaDataAssegnazione.Location = New System.Drawing.Point(508, 168)
        Me.edDaDataAssegnazione.Name = "edDaDataAssegnazione"
        Me.edDaDataAssegnazione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaDataAssegnazione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaDataAssegnazione.Properties.AutoHeight = False
        Me.edDaDataAssegnazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaDataAssegnazione.Properties.MaxLength = 65536
        Me.edDaDataAssegnazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaDataAssegnazione.Size = New System.Drawing.Size(104, 20)
        '
        'NtsLabel11
        '
        Me.NtsLabel11.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel11.Location = New System.Drawing.Point(360, 168)
        Me.NtsLabel11.Name = "NtsLabel11"
        Me.NtsLabel11.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel11.Size = New System.Drawing.Size(144, 20)
        Me.NtsLabel11.Text = "Data assegnazione (da-a)"
        Me.NtsLabel11.UseMnemonic = False
        '
        'edIdEmitente
        '
        Me.edIdEmitente.EditValue = ""
        Me.edIdEmitente.Location = New System.Drawing.Point(140, 168)
        Me.edIdEmitente.Name = "edIdEmitente"
        Me.edIdEmitente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edIdEmitente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edIdEmitente.Properties.AutoHeight = False
        Me.edIdEmitente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edIdEmitente.Properties.MaxLength = 65536
        Me.edIdEmitente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edIdEmitente.Size = New System.Drawing.Size(216, 20)
        '
        'NtsLabel10
        '
        Me.NtsLabel10.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel10.Location = New System.Drawing.Point(4, 168)
        Me.NtsLabel10.Name = "NtsLabel10"
        Me.NtsLabel10.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel10.Size = New System.Drawing.Size(132, 20)
        Me.NtsLabel10.Text = "Identificativo emittente"
        Me.NtsLabel10.UseMnemonic = False
        '
        'edIdOrdine
        '
        Me.edIdOrdine.EditValue = ""
        Me.edIdOrdine.Location = New System.Drawing.Point(140, 144)
        Me.edIdOrdine.Name = "edIdOrdine"
        Me.edIdOrdine.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edIdOrdine.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edIdOrdine.Properties.AutoHeight = False
        Me.edIdOrdine.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edIdOrdine.Properties.MaxLength = 65536
        Me.edIdOrdine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edIdOrdine.Size = New System.Drawing.Size(216, 20)
        '
        'NtsLabel9
        '
        Me.NtsLabel9.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel9.Location = New System.Drawing.Point(4, 144)
        Me.NtsLabel9.Name = "NtsLabel9"
        Me.NtsLabel9.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel9.Size = New System.Drawing.Size(132, 20)
        Me.NtsLabel9.Text = "Identificativo ordine"
        Me.NtsLabel9.UseMnemonic = False
        '
        'edCodiceCig
        '
        Me.edCodiceCig.EditValue = ""
        Me.edCodiceCig.Location = New System.Drawing.Point(140, 120)
        Me.edCodiceCig.Name = "edCodiceCig"
        Me.edCodiceCig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodiceCig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodiceCig.Properties.AutoHeight = False
        Me.edCodiceCig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodiceCig.Properties.MaxLength = 65536
        Me.edCodiceCig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodiceCig.Size = New System.Drawing.Size(216, 20)
        '
        'NtsLabel8
        '
        Me.NtsLabel8.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel8.Location = New System.Drawing.Point(4, 120)
        Me.NtsLabel8.Name = "NtsLabel8"
        Me.NtsLabel8.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel8.Size = New System.Drawing.Size(132, 20)
        Me.NtsLabel8.Text = "Cod. CIG"
        Me.NtsLabel8.UseMnemonic = False
        '
        'cmbUserAssegnato
        '
        Me.cmbUserAssegnato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbUserAssegnato.Location = New System.Drawing.Point(508, 144)
        Me.cmbUserAssegnato.Name = "cmbUserAssegnato"
        Me.cmbUserAssegnato.Properties.AutoHeight = False
        Me.cmbUserAssegnato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbUserAssegnato.Properties.DropDownRows = 30
        Me.cmbUserAssegnato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbUserAssegnato.Size = New System.Drawing.Size(104, 20)
        '
        'NtsLabel7
        '
        Me.NtsLabel7.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel7.Location = New System.Drawing.Point(360, 144)
        Me.NtsLabel7.Name = "NtsLabel7"
        Me.NtsLabel7.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel7.Size = New System.Drawing.Size(144, 20)
        Me.NtsLabel7.Text = "Utente assegnato"
        Me.NtsLabel7.UseMnemonic = False
        '
        'cmbUserInserimento
        '
        Me.cmbUserInserimento.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbUserInserimento.Location = New System.Drawing.Point(508, 120)
        Me.cmbUserInserimento.Name = "cmbUserInserimento"
        Me.cmbUserInserimento.Properties.AutoHeight = False
        Me.cmbUserInserimento.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbUserInserimento.Properties.DropDownRows = 30
        Me.cmbUserInserimento.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbUserInserimento.Size = New System.Drawing.Size(104, 20)
        '
        'NtsLabel5
        '
        Me.NtsLabel5.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel5.Location = New System.Drawing.Point(360, 120)
        Me.NtsLabel5.Name = "NtsLabel5"
        Me.NtsLabel5.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel5.Size = New System.Drawing.Size(144, 20)
        Me.NtsLabel5.Text = "Utente importazione"
        Me.NtsLabel5.UseMnemonic = False
        '
        'cmbProvider
        '
        Me.cmbProvider.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbProvider.Location = New System.Drawing.Point(508, 96)
        Me.cmbProvider.Name = "cmbProvider"
        Me.cmbProvider.Properties.AutoHeight = False
        Me.cmbProvider.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProvider.Properties.DropDownRows = 30
        Me.cmbProvider.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbProvider.Size = New System.Drawing.Size(104, 20)
        '
        'NtsLabel4
        '
        Me.NtsLabel4.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel4.Location = New System.Drawing.Point(360, 96)
        Me.NtsLabel4.Name = "NtsLabel4"
        Me.NtsLabel4.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel4.Size = New System.Drawing.Size(144, 20)
        Me.NtsLabel4.Text = "Provider"
        Me.NtsLabel4.UseMnemonic = False
        '
        'cmbStato
        '
        Me.cmbStato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStato.Location = New System.Drawing.Point(508, 48)
        Me.cmbStato.Name = "cmbStato"
        Me.cmbStato.Properties.AutoHeight = False
        Me.cmbStato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStato.Properties.DropDownRows = 30
        Me.cmbStato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbStato.Size = New System.Drawing.Size(104, 20)
        '
        'edADataRicezione
        '
        Me.edADataRicezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edADataRicezione.Location = New System.Drawing.Point(252, 96)
        Me.edADataRicezione.Name = "edADataRicezione"
        Me.edADataRicezione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edADataRicezione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edADataRicezione.Properties.AutoHeight = False
        Me.edADataRicezione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edADataRicezione.Properties.MaxLength = 65536
        Me.edADataRicezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edADataRicezione.Size = New System.Drawing.Size(104, 20)
        '
        'edDaDataRicezione
        '
        Me.edDaDataRicezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaDataRicezione.Location = New System.Drawing.Point(140, 96)
        Me.edDaDataRicezione.Name = "edDaDataRicezione"
        Me.edDaDataRicezione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaDataRicezione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaDataRicezione.Properties.AutoHeight = False
        Me.edDaDataRicezione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaDataRicezione.Properties.MaxLength = 65536
        Me.edDaDataRicezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaDataRicezione.Size = New System.Drawing.Size(104, 20)
        '
        'edADataDoc
        '
        Me.edADataDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edADataDoc.Location = New System.Drawing.Point(252, 72)
        Me.edADataDoc.Name = "edADataDoc"
        Me.edADataDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edADataDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edADataDoc.Properties.AutoHeight = False
        Me.edADataDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edADataDoc.Properties.MaxLength = 65536
        Me.edADataDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edADataDoc.Size = New System.Drawing.Size(104, 20)
        '
        'edDaDataDoc
        '
        Me.edDaDataDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaDataDoc.Location = New System.Drawing.Point(140, 72)
        Me.edDaDataDoc.Name = "edDaDataDoc"
        Me.edDaDataDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaDataDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaDataDoc.Properties.AutoHeight = False
        Me.edDaDataDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaDataDoc.Properties.MaxLength = 65536
        Me.edDaDataDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaDataDoc.Size = New System.Drawing.Size(104, 20)
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(4, 72)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel1.Size = New System.Drawing.Size(132, 20)
        Me.NtsLabel1.Text = "Data emissione (da-a)"
        Me.NtsLabel1.UseMnemonic = False
        '
        'NtsLabel22
        '
        Me.NtsLabel22.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel22.Location = New System.Drawing.Point(360, 48)
        Me.NtsLabel22.Name = "NtsLabel22"
        Me.NtsLabel22.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel22.Size = New System.Drawing.Size(144, 20)
        Me.NtsLabel22.Text = "Stato ordine"
        Me.NtsLabel22.UseMnemonic = False
        '
        'NtsLabel6
        '
        Me.NtsLabel6.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel6.Location = New System.Drawing.Point(4, 96)
        Me.NtsLabel6.Name = "NtsLabel6"
        Me.NtsLabel6.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel6.Size = New System.Drawing.Size(132, 20)
        Me.NtsLabel6.Text = "Data ricezione (da-a)"
        Me.NtsLabel6.UseMnemonic = False
        '
        'ed_clienteDa
        '
        Me.ed_clienteDa.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed_clienteDa.EditValue = "0"
        Me.ed_clienteDa.Location = New System.Drawing.Point(140, 24)
        Me.ed_clienteDa.Name = "ed_clienteDa"
        Me.ed_clienteDa.Properties.Appearance.Options.UseTextOptions = True
        Me.ed_clienteDa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed_clienteDa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed_clienteDa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed_clienteDa.Properties.AutoHeight = False
        Me.ed_clienteDa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed_clienteDa.Properties.MaxLength = 65536
        Me.ed_clienteDa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed_clienteDa.Size = New System.Drawing.Size(104, 20)
        '
        'ed_ClienteFinoA
        '
        Me.ed_ClienteFinoA.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed_ClienteFinoA.EditValue = "999999999"
        Me.ed_ClienteFinoA.Location = New System.Drawing.Point(252, 24)
        Me.ed_ClienteFinoA.Name = "ed_ClienteFinoA"
        Me.ed_ClienteFinoA.Properties.Appearance.Options.UseTextOptions = True
        Me.ed_ClienteFinoA.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed_ClienteFinoA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed_ClienteFinoA.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed_ClienteFinoA.Properties.AutoHeight = False
        Me.ed_ClienteFinoA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed_ClienteFinoA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed_ClienteFinoA.Size = New System.Drawing.Size(104, 20)
        '
        'cmdRicerca
        '
        Me.cmdRicerca.Location = New System.Drawing.Point(628, 24)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(104, 26)
        Me.cmdRicerca.Text = "Filtra"
        '
        'NtsLabel2
        '
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(360, 24)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel2.Size = New System.Drawing.Size(144, 20)
        Me.NtsLabel2.Text = "Anno emissione"
        Me.NtsLabel2.UseMnemonic = False
        '
        'NtsLabel3
        '
        Me.NtsLabel3.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel3.Location = New System.Drawing.Point(4, 24)
        Me.NtsLabel3.Name = "NtsLabel3"
        Me.NtsLabel3.NTSBordeStyle = BnNSTYLE.NTSLabel.NTSBorderStyle.BAS
        Me.NtsLabel3.Size = New System.Drawing.Size(144, 20)
        Me.NtsLabel3.Text = "Conto cliente fatt. (da-a) "
        Me.NtsLabel3.UseMnemonic = False
        '
        'edAnno1
        '
        Me.edAnno1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno1.Location = New System.Drawing.Point(508, 24)
        Me.edAnno1.Name = "edAnno1"
        Me.edAnno1.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno1.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno1.Properties.MaxLength = 65536
        Me.edAnno1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno1.Size = New System.Drawing.Size(104, 20)
        '
        'pnlGriglia
        '
        Me.pnlGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlGriglia.Appearance.Options.UseBackColor = True
        Me.pnlGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlGriglia.Controls.Add(Me.grNso)
        Me.pnlGriglia.Controls.Add(Me.pnlFiltri)
        Me.pnlGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGriglia.Location = New System.Drawing.Point(0, 42)
        Me.pnlGriglia.Name = "pnlGriglia"
        Me.pnlGriglia.Size = New System.Drawing.Size(684, 449)
        '
        'grNso
        '
        Me.grNso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grNso.Location = New System.Drawing.Point(0, 208)
        Me.grNso.MainView = Me.grvNso
        Me.grNso.Name = "grNso"
        Me.grNso.Size = New System.Drawing.Size(684, 241)
        Me.grNso.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvNso})
        '
        'grvNso
        '
        Me.grvNso.ActiveFilterEnabled = False
        Me.grvNso.Appearance.FixedLine.Options.UseTextOptions = True
        Me.grvNso.Appearance.FixedLine.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvNso.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.grvNso.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.grvNso.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvNso.Appearance.Row.Options.UseTextOptions = True
        Me.grvNso.Appearance.Row.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvNso.AppearancePrint.HeaderPanel.Options.UseTextOptions = True
        Me.grvNso.AppearancePrint.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvNso.AppearancePrint.Preview.Options.UseTextOptions = True
        Me.grvNso.AppearancePrint.Preview.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.grvNso.AppearancePrint.Preview.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvNso.AppearancePrint.Row.Options.UseTextOptions = True
        Me.grvNso.AppearancePrint.Row.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grvNso.ColumnPanelRowHeight = 21
        Me.grvNso.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.or_id, Me.or_issue_date, Me.or_buyer_customer_party_endpoint_id, Me.xx_reference, Me.xx_tipo_reference, Me.or_provider, Me.or_id_doc_provider, Me.or_accounting_customer_party_tax_schema_company_id, Me.or_accounting_customer_party_partyname_name, Me.or_conto_bus_Intestatario_fattura, Me.xx_intestatario, Me.or_buyer_customer_party_tax_schema_company_id, Me.or_buyer_customer_party_partyname_name, Me.or_conto_bus_cliente, Me.xx_cliente, Me.xx_descrizione_stato, Me.or_accounting_customer_party_endpoint_id, Me.or_tax_exclusive_amountt, Me.or_tax_amount, Me.or_tax_inclusive_amount, Me.xx_ordinato, Me.xx_fatturato, Me.xx_residuo, Me.xx_numeroallegati, Me.or_utente_import, Me.or_utente_assegnazione, Me.dh_nomeFile, Me.or_data_assegnazione, Me.or_datascarico, Me.or_note, Me.or_note_utente, Me.CIG, Me.or_order_type_code, Me.xx_or_order_type_code_desc, Me.or_deliveryterms_specialterms, Me.xx_or_deliveryterms_specialterms_desc})
        Me.grvNso.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvNso.DetailHeight = 50
        Me.grvNso.Enabled = True
        Me.grvNso.GridControl = Me.grNso
        Me.grvNso.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" & _
    "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvNso.Name = "grvNso"
        Me.grvNso.OptionsCustomization.AllowRowSizing = True
        Me.grvNso.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvNso.OptionsNavigation.UseTabKey = False
        Me.grvNso.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.grvNso.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvNso.OptionsView.ColumnAutoWidth = False
        Me.grvNso.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        Me.grvNso.OptionsView.RowAutoHeight = True
        Me.grvNso.OptionsView.ShowFooter = True
        Me.grvNso.OptionsView.ShowGroupedColumns = True
        Me.grvNso.OptionsView.ShowGroupPanel = False
        '
        'or_id
        '
        Me.or_id.AppearanceCell.Options.UseBackColor = True
        Me.or_id.AppearanceCell.Options.UseTextOptions = True
        Me.or_id.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_id.Caption = "Identificativo ordine"
        Me.or_id.Enabled = False
        Me.or_id.FieldName = "or_id"
        Me.or_id.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_id.Name = "or_id"
        Me.or_id.OptionsColumn.AllowEdit = False
        Me.or_id.OptionsColumn.ReadOnly = True
        Me.or_id.Visible = True
        Me.or_id.VisibleIndex = 0
        '
        'or_issue_date
        '
        Me.or_issue_date.AppearanceCell.Options.UseBackColor = True
        Me.or_issue_date.AppearanceCell.Options.UseTextOptions = True
        Me.or_issue_date.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_issue_date.Caption = "Data emissione"
        Me.or_issue_date.Enabled = False
        Me.or_issue_date.FieldName = "or_issue_date"
        Me.or_issue_date.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_issue_date.Name = "or_issue_date"
        Me.or_issue_date.OptionsColumn.AllowEdit = False
        Me.or_issue_date.OptionsColumn.ReadOnly = True
        Me.or_issue_date.Visible = True
        Me.or_issue_date.VisibleIndex = 1
        '
        'or_buyer_customer_party_endpoint_id
        '
        Me.or_buyer_customer_party_endpoint_id.AppearanceCell.Options.UseBackColor = True
        Me.or_buyer_customer_party_endpoint_id.AppearanceCell.Options.UseTextOptions = True
        Me.or_buyer_customer_party_endpoint_id.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_buyer_customer_party_endpoint_id.Caption = "Identificativo emittente"
        Me.or_buyer_customer_party_endpoint_id.Enabled = False
        Me.or_buyer_customer_party_endpoint_id.FieldName = "or_buyer_customer_party_endpoint_id"
        Me.or_buyer_customer_party_endpoint_id.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_buyer_customer_party_endpoint_id.Name = "or_buyer_customer_party_endpoint_id"
        Me.or_buyer_customer_party_endpoint_id.OptionsColumn.AllowEdit = False
        Me.or_buyer_customer_party_endpoint_id.OptionsColumn.ReadOnly = True
        Me.or_buyer_customer_party_endpoint_id.Visible = True
        Me.or_buyer_customer_party_endpoint_id.VisibleIndex = 2
        '
        'xx_reference
        '
        Me.xx_reference.AppearanceCell.Options.UseBackColor = True
        Me.xx_reference.AppearanceCell.Options.UseTextOptions = True
        Me.xx_reference.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_reference.Caption = "Rif. ordine"
        Me.xx_reference.Enabled = False
        Me.xx_reference.FieldName = "xx_reference"
        Me.xx_reference.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_reference.Name = "xx_reference"
        Me.xx_reference.OptionsColumn.AllowEdit = False
        Me.xx_reference.OptionsColumn.ReadOnly = True
        Me.xx_reference.Visible = True
        Me.xx_reference.VisibleIndex = 3
        '
        'xx_tipo_reference
        '
        Me.xx_tipo_reference.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipo_reference.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipo_reference.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipo_reference.Caption = "Tipo rif. ordine"
        Me.xx_tipo_reference.Enabled = False
        Me.xx_tipo_reference.FieldName = "xx_tipo_reference"
        Me.xx_tipo_reference.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipo_reference.Name = "xx_tipo_reference"
        Me.xx_tipo_reference.OptionsColumn.AllowEdit = False
        Me.xx_tipo_reference.OptionsColumn.ReadOnly = True
        Me.xx_tipo_reference.Visible = True
        Me.xx_tipo_reference.VisibleIndex = 4
        '
        'or_provider
        '
        Me.or_provider.AppearanceCell.Options.UseBackColor = True
        Me.or_provider.AppearanceCell.Options.UseTextOptions = True
        Me.or_provider.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_provider.Caption = "Provider"
        Me.or_provider.Enabled = False
        Me.or_provider.FieldName = "or_provider"
        Me.or_provider.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_provider.Name = "or_provider"
        Me.or_provider.OptionsColumn.AllowEdit = False
        Me.or_provider.OptionsColumn.ReadOnly = True
        Me.or_provider.Visible = True
        Me.or_provider.VisibleIndex = 5
        '
        'or_id_doc_provider
        '
        Me.or_id_doc_provider.AppearanceCell.Options.UseBackColor = True
        Me.or_id_doc_provider.AppearanceCell.Options.UseTextOptions = True
        Me.or_id_doc_provider.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_id_doc_provider.Caption = "Id provider"
        Me.or_id_doc_provider.Enabled = False
        Me.or_id_doc_provider.FieldName = "or_id_doc_provider"
        Me.or_id_doc_provider.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_id_doc_provider.Name = "or_id_doc_provider"
        Me.or_id_doc_provider.OptionsColumn.AllowEdit = False
        Me.or_id_doc_provider.OptionsColumn.ReadOnly = True
        Me.or_id_doc_provider.Visible = True
        Me.or_id_doc_provider.VisibleIndex = 6
        '
        'or_accounting_customer_party_tax_schema_company_id
        '
        Me.or_accounting_customer_party_tax_schema_company_id.AppearanceCell.Options.UseBackColor = True
        Me.or_accounting_customer_party_tax_schema_company_id.AppearanceCell.Options.UseTextOptions = True
        Me.or_accounting_customer_party_tax_schema_company_id.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_accounting_customer_party_tax_schema_company_id.Caption = "P. iva conto fatt. XML"
        Me.or_accounting_customer_party_tax_schema_company_id.Enabled = False
        Me.or_accounting_customer_party_tax_schema_company_id.FieldName = "or_accounting_customer_party_tax_schema_company_id"
        Me.or_accounting_customer_party_tax_schema_company_id.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_accounting_customer_party_tax_schema_company_id.Name = "or_accounting_customer_party_tax_schema_company_id"
        Me.or_accounting_customer_party_tax_schema_company_id.OptionsColumn.AllowEdit = False
        Me.or_accounting_customer_party_tax_schema_company_id.OptionsColumn.ReadOnly = True
        Me.or_accounting_customer_party_tax_schema_company_id.Visible = True
        Me.or_accounting_customer_party_tax_schema_company_id.VisibleIndex = 7
        '
        'or_accounting_customer_party_partyname_name
        '
        Me.or_accounting_customer_party_partyname_name.AppearanceCell.Options.UseBackColor = True
        Me.or_accounting_customer_party_partyname_name.AppearanceCell.Options.UseTextOptions = True
        Me.or_accounting_customer_party_partyname_name.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_accounting_customer_party_partyname_name.Caption = "Rag. soc. conto fatt. XML"
        Me.or_accounting_customer_party_partyname_name.Enabled = False
        Me.or_accounting_customer_party_partyname_name.FieldName = "or_accounting_customer_party_partyname_name"
        Me.or_accounting_customer_party_partyname_name.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_accounting_customer_party_partyname_name.Name = "or_accounting_customer_party_partyname_name"
        Me.or_accounting_customer_party_partyname_name.OptionsColumn.AllowEdit = False
        Me.or_accounting_customer_party_partyname_name.OptionsColumn.ReadOnly = True
        Me.or_accounting_customer_party_partyname_name.Visible = True
        Me.or_accounting_customer_party_partyname_name.VisibleIndex = 8
        '
        'or_conto_bus_Intestatario_fattura
        '
        Me.or_conto_bus_Intestatario_fattura.AppearanceCell.Options.UseBackColor = True
        Me.or_conto_bus_Intestatario_fattura.AppearanceCell.Options.UseTextOptions = True
        Me.or_conto_bus_Intestatario_fattura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_conto_bus_Intestatario_fattura.Caption = "Conto cliente fatt."
        Me.or_conto_bus_Intestatario_fattura.Enabled = True
        Me.or_conto_bus_Intestatario_fattura.FieldName = "or_conto_bus_Intestatario_fattura"
        Me.or_conto_bus_Intestatario_fattura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_conto_bus_Intestatario_fattura.Name = "or_conto_bus_Intestatario_fattura"
        Me.or_conto_bus_Intestatario_fattura.Visible = True
        Me.or_conto_bus_Intestatario_fattura.VisibleIndex = 9
        '
        'xx_intestatario
        '
        Me.xx_intestatario.AppearanceCell.Options.UseBackColor = True
        Me.xx_intestatario.AppearanceCell.Options.UseTextOptions = True
        Me.xx_intestatario.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_intestatario.Caption = "Rag. soc. conto cliente fatt."
        Me.xx_intestatario.Enabled = False
        Me.xx_intestatario.FieldName = "xx_intestatario"
        Me.xx_intestatario.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_intestatario.Name = "xx_intestatario"
        Me.xx_intestatario.OptionsColumn.AllowEdit = False
        Me.xx_intestatario.OptionsColumn.ReadOnly = True
        Me.xx_intestatario.Visible = True
        Me.xx_intestatario.VisibleIndex = 10
        '
        'or_buyer_customer_party_tax_schema_company_id
        '
        Me.or_buyer_customer_party_tax_schema_company_id.AppearanceCell.Options.UseBackColor = True
        Me.or_buyer_customer_party_tax_schema_company_id.AppearanceCell.Options.UseTextOptions = True
        Me.or_buyer_customer_party_tax_schema_company_id.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_buyer_customer_party_tax_schema_company_id.Caption = "P. iva conto emitt. XML"
        Me.or_buyer_customer_party_tax_schema_company_id.Enabled = False
        Me.or_buyer_customer_party_tax_schema_company_id.FieldName = "or_buyer_customer_party_tax_schema_company_id"
        Me.or_buyer_customer_party_tax_schema_company_id.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_buyer_customer_party_tax_schema_company_id.Name = "or_buyer_customer_party_tax_schema_company_id"
        Me.or_buyer_customer_party_tax_schema_company_id.OptionsColumn.AllowEdit = False
        Me.or_buyer_customer_party_tax_schema_company_id.OptionsColumn.ReadOnly = True
        Me.or_buyer_customer_party_tax_schema_company_id.Visible = True
        Me.or_buyer_customer_party_tax_schema_company_id.VisibleIndex = 11
        '
        'or_buyer_customer_party_partyname_name
        '
        Me.or_buyer_customer_party_partyname_name.AppearanceCell.Options.UseBackColor = True
        Me.or_buyer_customer_party_partyname_name.AppearanceCell.Options.UseTextOptions = True
        Me.or_buyer_customer_party_partyname_name.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_buyer_customer_party_partyname_name.Caption = "Rag. soc. conto emitt. XML"
        Me.or_buyer_customer_party_partyname_name.Enabled = False
        Me.or_buyer_customer_party_partyname_name.FieldName = "or_buyer_customer_party_partyname_name"
        Me.or_buyer_customer_party_partyname_name.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_buyer_customer_party_partyname_name.Name = "or_buyer_customer_party_partyname_name"
        Me.or_buyer_customer_party_partyname_name.OptionsColumn.AllowEdit = False
        Me.or_buyer_customer_party_partyname_name.OptionsColumn.ReadOnly = True
        Me.or_buyer_customer_party_partyname_name.Visible = True
        Me.or_buyer_customer_party_partyname_name.VisibleIndex = 12
        '
        'or_conto_bus_cliente
        '
        Me.or_conto_bus_cliente.AppearanceCell.Options.UseBackColor = True
        Me.or_conto_bus_cliente.AppearanceCell.Options.UseTextOptions = True
        Me.or_conto_bus_cliente.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_conto_bus_cliente.Caption = "Conto cliente emitt."
        Me.or_conto_bus_cliente.Enabled = True
        Me.or_conto_bus_cliente.FieldName = "or_conto_bus_cliente"
        Me.or_conto_bus_cliente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_conto_bus_cliente.Name = "or_conto_bus_cliente"
        Me.or_conto_bus_cliente.Visible = True
        Me.or_conto_bus_cliente.VisibleIndex = 13
        '
        'xx_cliente
        '
        Me.xx_cliente.AppearanceCell.Options.UseBackColor = True
        Me.xx_cliente.AppearanceCell.Options.UseTextOptions = True
        Me.xx_cliente.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_cliente.Caption = "Rag. soc. conto cliente emitt."
        Me.xx_cliente.Enabled = False
        Me.xx_cliente.FieldName = "xx_cliente"
        Me.xx_cliente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_cliente.Name = "xx_cliente"
        Me.xx_cliente.OptionsColumn.AllowEdit = False
        Me.xx_cliente.OptionsColumn.ReadOnly = True
        Me.xx_cliente.Visible = True
        Me.xx_cliente.VisibleIndex = 14
        '
        'xx_descrizione_stato
        '
        Me.xx_descrizione_stato.AppearanceCell.Options.UseBackColor = True
        Me.xx_descrizione_stato.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descrizione_stato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descrizione_stato.Caption = "Stato"
        Me.xx_descrizione_stato.Enabled = False
        Me.xx_descrizione_stato.FieldName = "xx_descrizione_stato"
        Me.xx_descrizione_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descrizione_stato.Name = "xx_descrizione_stato"
        Me.xx_descrizione_stato.OptionsColumn.AllowEdit = False
        Me.xx_descrizione_stato.OptionsColumn.ReadOnly = True
        Me.xx_descrizione_stato.Visible = True
        Me.xx_descrizione_stato.VisibleIndex = 15
        '
        'or_accounting_customer_party_endpoint_id
        '
        Me.or_accounting_customer_party_endpoint_id.AppearanceCell.Options.UseBackColor = True
        Me.or_accounting_customer_party_endpoint_id.AppearanceCell.Options.UseTextOptions = True
        Me.or_accounting_customer_party_endpoint_id.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_accounting_customer_party_endpoint_id.Caption = "Identificativo  fatt."
        Me.or_accounting_customer_party_endpoint_id.Enabled = False
        Me.or_accounting_customer_party_endpoint_id.FieldName = "or_accounting_customer_party_endpoint_id"
        Me.or_accounting_customer_party_endpoint_id.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_accounting_customer_party_endpoint_id.Name = "or_accounting_customer_party_endpoint_id"
        Me.or_accounting_customer_party_endpoint_id.OptionsColumn.AllowEdit = False
        Me.or_accounting_customer_party_endpoint_id.OptionsColumn.ReadOnly = True
        Me.or_accounting_customer_party_endpoint_id.Visible = True
        Me.or_accounting_customer_party_endpoint_id.VisibleIndex = 16
        '
        'or_tax_exclusive_amountt
        '
        Me.or_tax_exclusive_amountt.AppearanceCell.Options.UseBackColor = True
        Me.or_tax_exclusive_amountt.AppearanceCell.Options.UseTextOptions = True
        Me.or_tax_exclusive_amountt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_tax_exclusive_amountt.Caption = "Imponibile XML"
        Me.or_tax_exclusive_amountt.Enabled = False
        Me.or_tax_exclusive_amountt.FieldName = "or_tax_exclusive_amountt"
        Me.or_tax_exclusive_amountt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_tax_exclusive_amountt.Name = "or_tax_exclusive_amountt"
        Me.or_tax_exclusive_amountt.OptionsColumn.AllowEdit = False
        Me.or_tax_exclusive_amountt.OptionsColumn.ReadOnly = True
        Me.or_tax_exclusive_amountt.Visible = True
        Me.or_tax_exclusive_amountt.VisibleIndex = 17
        '
        'or_tax_amount
        '
        Me.or_tax_amount.AppearanceCell.Options.UseBackColor = True
        Me.or_tax_amount.AppearanceCell.Options.UseTextOptions = True
        Me.or_tax_amount.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_tax_amount.Caption = "Imposta XML"
        Me.or_tax_amount.Enabled = False
        Me.or_tax_amount.FieldName = "or_tax_amount"
        Me.or_tax_amount.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_tax_amount.Name = "or_tax_amount"
        Me.or_tax_amount.OptionsColumn.AllowEdit = False
        Me.or_tax_amount.OptionsColumn.ReadOnly = True
        Me.or_tax_amount.Visible = True
        Me.or_tax_amount.VisibleIndex = 18
        '
        'or_tax_inclusive_amount
        '
        Me.or_tax_inclusive_amount.AppearanceCell.Options.UseBackColor = True
        Me.or_tax_inclusive_amount.AppearanceCell.Options.UseTextOptions = True
        Me.or_tax_inclusive_amount.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_tax_inclusive_amount.Caption = "Totale XML"
        Me.or_tax_inclusive_amount.Enabled = False
        Me.or_tax_inclusive_amount.FieldName = "or_tax_inclusive_amount"
        Me.or_tax_inclusive_amount.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_tax_inclusive_amount.Name = "or_tax_inclusive_amount"
        Me.or_tax_inclusive_amount.OptionsColumn.AllowEdit = False
        Me.or_tax_inclusive_amount.OptionsColumn.ReadOnly = True
        Me.or_tax_inclusive_amount.Visible = True
        Me.or_tax_inclusive_amount.VisibleIndex = 19
        '
        'xx_ordinato
        '
        Me.xx_ordinato.AppearanceCell.Options.UseBackColor = True
        Me.xx_ordinato.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ordinato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ordinato.Caption = "Ordinato"
        Me.xx_ordinato.Enabled = False
        Me.xx_ordinato.FieldName = "xx_ordinato"
        Me.xx_ordinato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ordinato.Name = "xx_ordinato"
        Me.xx_ordinato.OptionsColumn.AllowEdit = False
        Me.xx_ordinato.OptionsColumn.ReadOnly = True
        Me.xx_ordinato.Visible = True
        Me.xx_ordinato.VisibleIndex = 20
        '
        'xx_fatturato
        '
        Me.xx_fatturato.AppearanceCell.Options.UseBackColor = True
        Me.xx_fatturato.AppearanceCell.Options.UseTextOptions = True
        Me.xx_fatturato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_fatturato.Caption = "Valore evaso"
        Me.xx_fatturato.Enabled = False
        Me.xx_fatturato.FieldName = "xx_fatturato"
        Me.xx_fatturato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_fatturato.Name = "xx_fatturato"
        Me.xx_fatturato.OptionsColumn.AllowEdit = False
        Me.xx_fatturato.OptionsColumn.ReadOnly = True
        Me.xx_fatturato.Visible = True
        Me.xx_fatturato.VisibleIndex = 21
        '
        'xx_residuo
        '
        Me.xx_residuo.AppearanceCell.Options.UseBackColor = True
        Me.xx_residuo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_residuo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_residuo.Caption = "Valore da evadere"
        Me.xx_residuo.Enabled = False
        Me.xx_residuo.FieldName = "xx_residuo"
        Me.xx_residuo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_residuo.Name = "xx_residuo"
        Me.xx_residuo.OptionsColumn.AllowEdit = False
        Me.xx_residuo.OptionsColumn.ReadOnly = True
        Me.xx_residuo.Visible = True
        Me.xx_residuo.VisibleIndex = 22
        '
        'xx_numeroallegati
        '
        Me.xx_numeroallegati.AppearanceCell.Options.UseBackColor = True
        Me.xx_numeroallegati.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numeroallegati.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_numeroallegati.Caption = "Num. Allegati"
        Me.xx_numeroallegati.Enabled = False
        Me.xx_numeroallegati.FieldName = "xx_numeroallegati"
        Me.xx_numeroallegati.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numeroallegati.Name = "xx_numeroallegati"
        Me.xx_numeroallegati.OptionsColumn.AllowEdit = False
        Me.xx_numeroallegati.OptionsColumn.ReadOnly = True
        Me.xx_numeroallegati.Visible = True
        Me.xx_numeroallegati.VisibleIndex = 23
        '
        'or_utente_import
        '
        Me.or_utente_import.AppearanceCell.Options.UseBackColor = True
        Me.or_utente_import.AppearanceCell.Options.UseTextOptions = True
        Me.or_utente_import.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_utente_import.Caption = "Utente importazione"
        Me.or_utente_import.Enabled = False
        Me.or_utente_import.FieldName = "or_utente_import"
        Me.or_utente_import.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_utente_import.Name = "or_utente_import"
        Me.or_utente_import.OptionsColumn.AllowEdit = False
        Me.or_utente_import.OptionsColumn.ReadOnly = True
        Me.or_utente_import.Visible = True
        Me.or_utente_import.VisibleIndex = 24
        '
        'or_utente_assegnazione
        '
        Me.or_utente_assegnazione.AppearanceCell.Options.UseBackColor = True
        Me.or_utente_assegnazione.AppearanceCell.Options.UseTextOptions = True
        Me.or_utente_assegnazione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_utente_assegnazione.Caption = "Utente assegnato"
        Me.or_utente_assegnazione.Enabled = True
        Me.or_utente_assegnazione.FieldName = "or_utente_assegnazione"
        Me.or_utente_assegnazione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_utente_assegnazione.Name = "or_utente_assegnazione"
        Me.or_utente_assegnazione.Visible = True
        Me.or_utente_assegnazione.VisibleIndex = 25
        '
        'dh_nomeFile
        '
        Me.dh_nomeFile.AppearanceCell.Options.UseBackColor = True
        Me.dh_nomeFile.AppearanceCell.Options.UseTextOptions = True
        Me.dh_nomeFile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.dh_nomeFile.Caption = "Nome file "
        Me.dh_nomeFile.Enabled = False
        Me.dh_nomeFile.FieldName = "xx_nomefile"
        Me.dh_nomeFile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dh_nomeFile.Name = "dh_nomeFile"
        Me.dh_nomeFile.OptionsColumn.AllowEdit = False
        Me.dh_nomeFile.OptionsColumn.ReadOnly = True
        Me.dh_nomeFile.Visible = True
        Me.dh_nomeFile.VisibleIndex = 26
        '
        'or_data_assegnazione
        '
        Me.or_data_assegnazione.AppearanceCell.Options.UseBackColor = True
        Me.or_data_assegnazione.AppearanceCell.Options.UseTextOptions = True
        Me.or_data_assegnazione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_data_assegnazione.Caption = "Data assegnazione"
        Me.or_data_assegnazione.Enabled = False
        Me.or_data_assegnazione.FieldName = "or_data_assegnazione"
        Me.or_data_assegnazione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_data_assegnazione.Name = "or_data_assegnazione"
        Me.or_data_assegnazione.OptionsColumn.AllowEdit = False
        Me.or_data_assegnazione.OptionsColumn.ReadOnly = True
        Me.or_data_assegnazione.Visible = True
        Me.or_data_assegnazione.VisibleIndex = 27
        '
        'or_datascarico
        '
        Me.or_datascarico.AppearanceCell.Options.UseBackColor = True
        Me.or_datascarico.AppearanceCell.Options.UseTextOptions = True
        Me.or_datascarico.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_datascarico.Caption = "Data ricezione "
        Me.or_datascarico.Enabled = True
        Me.or_datascarico.FieldName = "or_datascarico"
        Me.or_datascarico.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_datascarico.Name = "or_datascarico"
        Me.or_datascarico.Visible = True
        Me.or_datascarico.VisibleIndex = 28
        '
        'or_note
        '
        Me.or_note.AppearanceCell.Options.UseBackColor = True
        Me.or_note.AppearanceCell.Options.UseTextOptions = True
        Me.or_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_note.Caption = "Note"
        Me.or_note.Enabled = False
        Me.or_note.FieldName = "or_note"
        Me.or_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_note.Name = "or_note"
        Me.or_note.OptionsColumn.AllowEdit = False
        Me.or_note.OptionsColumn.ReadOnly = True
        Me.or_note.Visible = True
        Me.or_note.VisibleIndex = 29
        '
        'or_note_utente
        '
        Me.or_note_utente.AppearanceCell.Options.UseBackColor = True
        Me.or_note_utente.AppearanceCell.Options.UseTextOptions = True
        Me.or_note_utente.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_note_utente.Caption = "Note utente"
        Me.or_note_utente.Enabled = True
        Me.or_note_utente.FieldName = "or_note_utente"
        Me.or_note_utente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_note_utente.Name = "or_note_utente"
        Me.or_note_utente.Visible = True
        Me.or_note_utente.VisibleIndex = 30
        '
        'CIG
        '
        Me.CIG.AppearanceCell.Options.UseBackColor = True
        Me.CIG.AppearanceCell.Options.UseTextOptions = True
        Me.CIG.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.CIG.Caption = "CIG"
        Me.CIG.Enabled = True
        Me.CIG.FieldName = "or_originator_document_reference_id"
        Me.CIG.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.CIG.Name = "CIG"
        Me.CIG.Visible = True
        Me.CIG.VisibleIndex = 31
        '
        'or_order_type_code
        '
        Me.or_order_type_code.AppearanceCell.Options.UseBackColor = True
        Me.or_order_type_code.AppearanceCell.Options.UseTextOptions = True
        Me.or_order_type_code.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_order_type_code.Caption = "Tipo "
        Me.or_order_type_code.Enabled = False
        Me.or_order_type_code.FieldName = "or_order_type_code"
        Me.or_order_type_code.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_order_type_code.Name = "or_order_type_code"
        Me.or_order_type_code.OptionsColumn.AllowEdit = False
        Me.or_order_type_code.OptionsColumn.ReadOnly = True
        Me.or_order_type_code.Visible = True
        Me.or_order_type_code.VisibleIndex = 32
        '
        'codditt
        '
        Me.codditt.AppearanceCell.Options.UseBackColor = True
        Me.codditt.AppearanceCell.Options.UseTextOptions = True
        Me.codditt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.codditt.Caption = "CODICE DITTA"
        Me.codditt.Enabled = False
        Me.codditt.FieldName = "codditt"
        Me.codditt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.codditt.Name = "codditt"
        Me.codditt.OptionsColumn.AllowEdit = False
        Me.codditt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.codditt.OptionsColumn.ReadOnly = True
        Me.codditt.OptionsFilter.AllowFilter = False
        '
        'tb_tipoente
        '
        Me.tb_tipoente.AppearanceCell.Options.UseBackColor = True
        Me.tb_tipoente.AppearanceCell.Options.UseTextOptions = True
        Me.tb_tipoente.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_tipoente.Caption = "Tipo Ente"
        Me.tb_tipoente.Enabled = False
        Me.tb_tipoente.FieldName = "tb_tipoente"
        Me.tb_tipoente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_tipoente.Name = "tb_tipoente"
        Me.tb_tipoente.OptionsColumn.AllowEdit = False
        Me.tb_tipoente.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_tipoente.OptionsColumn.ReadOnly = True
        Me.tb_tipoente.OptionsFilter.AllowFilter = False
        '
        'tb_codhhdi
        '
        Me.tb_codhhdi.AppearanceCell.Options.UseBackColor = True
        Me.tb_codhhdi.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codhhdi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codhhdi.Caption = "ID"
        Me.tb_codhhdi.Enabled = False
        Me.tb_codhhdi.FieldName = "tb_codhhdi"
        Me.tb_codhhdi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codhhdi.Name = "tb_codhhdi"
        Me.tb_codhhdi.OptionsColumn.AllowEdit = False
        Me.tb_codhhdi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codhhdi.OptionsColumn.ReadOnly = True
        Me.tb_codhhdi.OptionsFilter.AllowFilter = False
        Me.tb_codhhdi.Width = 50
        '
        'tb_codhhco
        '
        Me.tb_codhhco.AppearanceCell.Options.UseBackColor = True
        Me.tb_codhhco.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codhhco.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codhhco.Caption = "Cod Continente"
        Me.tb_codhhco.Enabled = False
        Me.tb_codhhco.FieldName = "tb_codhhco"
        Me.tb_codhhco.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codhhco.Name = "tb_codhhco"
        Me.tb_codhhco.OptionsColumn.AllowEdit = False
        Me.tb_codhhco.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codhhco.OptionsColumn.ReadOnly = True
        Me.tb_codhhco.OptionsFilter.AllowFilter = False
        Me.tb_codhhco.Width = 50
        '
        'tb_codhhag
        '
        Me.tb_codhhag.AppearanceCell.Options.UseBackColor = True
        Me.tb_codhhag.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codhhag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codhhag.Caption = "Cod Area"
        Me.tb_codhhag.Enabled = False
        Me.tb_codhhag.FieldName = "tb_codhhag"
        Me.tb_codhhag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codhhag.Name = "tb_codhhag"
        Me.tb_codhhag.OptionsColumn.AllowEdit = False
        Me.tb_codhhag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codhhag.OptionsColumn.ReadOnly = True
        Me.tb_codhhag.OptionsFilter.AllowFilter = False
        Me.tb_codhhag.Width = 50
        '
        'tb_codstat
        '
        Me.tb_codstat.AppearanceCell.Options.UseBackColor = True
        Me.tb_codstat.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codstat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codstat.Caption = "Cod Stato"
        Me.tb_codstat.Enabled = False
        Me.tb_codstat.FieldName = "tb_codstat"
        Me.tb_codstat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codstat.Name = "tb_codstat"
        Me.tb_codstat.OptionsColumn.AllowEdit = False
        Me.tb_codstat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codstat.OptionsColumn.ReadOnly = True
        Me.tb_codstat.OptionsFilter.AllowFilter = False
        Me.tb_codstat.Width = 50
        '
        'tb_codregi
        '
        Me.tb_codregi.AppearanceCell.Options.UseBackColor = True
        Me.tb_codregi.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codregi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codregi.Caption = "Cod Regione"
        Me.tb_codregi.Enabled = True
        Me.tb_codregi.FieldName = "tb_codregi"
        Me.tb_codregi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codregi.Name = "tb_codregi"
        Me.tb_codregi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codregi.OptionsFilter.AllowFilter = False
        Me.tb_codregi.Visible = True
        Me.tb_codregi.VisibleIndex = 6
        Me.tb_codregi.Width = 50
        '
        'tb_codprov
        '
        Me.tb_codprov.AppearanceCell.Options.UseBackColor = True
        Me.tb_codprov.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codprov.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codprov.Caption = "Cod Provincia"
        Me.tb_codprov.Enabled = True
        Me.tb_codprov.FieldName = "tb_codprov"
        Me.tb_codprov.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codprov.Name = "tb_codprov"
        Me.tb_codprov.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codprov.OptionsFilter.AllowFilter = False
        Me.tb_codprov.Visible = True
        Me.tb_codprov.VisibleIndex = 5
        Me.tb_codprov.Width = 50
        '
        'tb_codcomu
        '
        Me.tb_codcomu.AppearanceCell.Options.UseBackColor = True
        Me.tb_codcomu.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codcomu.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codcomu.Caption = "Codice comune"
        Me.tb_codcomu.Enabled = True
        Me.tb_codcomu.FieldName = "tb_codcomu"
        Me.tb_codcomu.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codcomu.Name = "tb_codcomu"
        Me.tb_codcomu.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codcomu.OptionsFilter.AllowFilter = False
        Me.tb_codcomu.Visible = True
        Me.tb_codcomu.VisibleIndex = 0
        Me.tb_codcomu.Width = 100
        '
        'tb_codhhcp
        '
        Me.tb_codhhcp.AppearanceCell.Options.UseBackColor = True
        Me.tb_codhhcp.AppearanceCell.Options.UseTextOptions = True
        Me.tb_codhhcp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_codhhcp.Caption = "Codice Cap"
        Me.tb_codhhcp.Enabled = True
        Me.tb_codhhcp.FieldName = "tb_codhhcp"
        Me.tb_codhhcp.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_codhhcp.Name = "tb_codhhcp"
        Me.tb_codhhcp.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_codhhcp.OptionsFilter.AllowFilter = False
        Me.tb_codhhcp.Visible = True
        Me.tb_codhhcp.VisibleIndex = 1
        Me.tb_codhhcp.Width = 100
        '
        'xx_desEnte
        '
        Me.xx_desEnte.AppearanceCell.Options.UseBackColor = True
        Me.xx_desEnte.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desEnte.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desEnte.Caption = "Descrizione Ente"
        Me.xx_desEnte.Enabled = False
        Me.xx_desEnte.FieldName = "xx_desEnte"
        Me.xx_desEnte.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desEnte.Name = "xx_desEnte"
        Me.xx_desEnte.OptionsColumn.AllowEdit = False
        Me.xx_desEnte.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desEnte.OptionsColumn.ReadOnly = True
        Me.xx_desEnte.OptionsFilter.AllowFilter = False
        Me.xx_desEnte.Visible = True
        Me.xx_desEnte.VisibleIndex = 2
        Me.xx_desEnte.Width = 150
        '
        'tb_distanza
        '
        Me.tb_distanza.AppearanceCell.Options.UseBackColor = True
        Me.tb_distanza.AppearanceCell.Options.UseTextOptions = True
        Me.tb_distanza.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_distanza.Caption = "Distanza (Km)"
        Me.tb_distanza.Enabled = True
        Me.tb_distanza.FieldName = "tb_distanza"
        Me.tb_distanza.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_distanza.Name = "tb_distanza"
        Me.tb_distanza.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_distanza.OptionsFilter.AllowFilter = False
        Me.tb_distanza.Visible = True
        Me.tb_distanza.VisibleIndex = 3
        Me.tb_distanza.Width = 90
        '
        'tb_notedist
        '
        Me.tb_notedist.AppearanceCell.Options.UseBackColor = True
        Me.tb_notedist.AppearanceCell.Options.UseTextOptions = True
        Me.tb_notedist.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.tb_notedist.Caption = "Descrizione"
        Me.tb_notedist.Enabled = True
        Me.tb_notedist.FieldName = "tb_notedist"
        Me.tb_notedist.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tb_notedist.Name = "tb_notedist"
        Me.tb_notedist.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tb_notedist.OptionsFilter.AllowFilter = False
        Me.tb_notedist.Visible = True
        Me.tb_notedist.VisibleIndex = 4
        Me.tb_notedist.Width = 450
        '
        'NtsGridColumn1
        '
        Me.NtsGridColumn1.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn1.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.NtsGridColumn1.Enabled = True
        Me.NtsGridColumn1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn1.Name = "NtsGridColumn1"
        '
        'NtsGridColumn2
        '
        Me.NtsGridColumn2.AppearanceCell.Options.UseBackColor = True
        Me.NtsGridColumn2.AppearanceCell.Options.UseTextOptions = True
        Me.NtsGridColumn2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.NtsGridColumn2.Enabled = True
        Me.NtsGridColumn2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsGridColumn2.Name = "NtsGridColumn2"
        '
        'NtsBarButtonItem1
        '
        Me.NtsBarButtonItem1.Caption = "Esci"
        Me.NtsBarButtonItem1.Glyph = CType(resources.GetObject("NtsBarButtonItem1.Glyph"), System.Drawing.Image)
        Me.NtsBarButtonItem1.Id = 55
        Me.NtsBarButtonItem1.Name = "NtsBarButtonItem1"
        Me.NtsBarButtonItem1.Visible = True
        '
        'NtsBarManager2
        '
        Me.NtsBarManager2.AllowCustomization = False
        Me.NtsBarManager2.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.NtsBar2})
        Me.NtsBarManager2.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager2.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager2.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager2.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager2.Form = Me
        Me.NtsBarManager2.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbZoom, Me.tlbSalvaRiga, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbDocumento, Me.tlbViewVeloce, Me.tlbapricliente, Me.tlbApriImpegnoCliente, Me.tlbViewCreaImpegno, Me.tlbViewSetStatoSaldo, Me.tlbDownloadAllegati, Me.tlbRipristinaRiga, Me.tlbArchivia, Me.tlbVisualizza, Me.tlbStrumenti, Me.tlbAnnullaFiltri, Me.tlbImportaNSOFs, Me.tlbImportaNSOdaFsPath, Me.tlbElimina, Me.tlbEliminaNso, Me.tlbImport, Me.tlbImportaNsoDaCartelle, Me.tlbToExcel, Me.tlbImportaNsoDocEasy, Me.tlbImportaNsoPec, Me.tlbCreaImpegno, Me.tlbApriImpegniCollegati, Me.tlbApriOrdineCollegato, Me.tlbViewApriCreaImpegno, Me.btnCreaCliente, Me.tlbImpegnoclienteDettaglio, Me.tlbApriordineChiuso})
        Me.NtsBarManager2.MaxItemId = 86
        '
        'NtsBar2
        '
        Me.NtsBar2.BarName = "tlbMain"
        Me.NtsBar2.DockCol = 0
        Me.NtsBar2.DockRow = 0
        Me.NtsBar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristinaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbStampaVideo, False), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbArchivia, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisualizza), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDocumento)})
        Me.NtsBar2.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar2.OptionsBar.DisableClose = True
        Me.NtsBar2.OptionsBar.DrawDragBorder = False
        Me.NtsBar2.OptionsBar.UseWholeRow = True
        Me.NtsBar2.Text = "tlbMain"
        '
        'tlbSalvaRiga
        '
        Me.tlbSalvaRiga.Caption = "Salva riga"
        Me.tlbSalvaRiga.Glyph = CType(resources.GetObject("tlbSalvaRiga.Glyph"), System.Drawing.Image)
        Me.tlbSalvaRiga.Id = 61
        Me.tlbSalvaRiga.Name = "tlbSalvaRiga"
        Me.tlbSalvaRiga.Visible = True
        '
        'tlbRipristinaRiga
        '
        Me.tlbRipristinaRiga.Caption = "Ripristina riga"
        Me.tlbRipristinaRiga.Glyph = CType(resources.GetObject("tlbRipristinaRiga.Glyph"), System.Drawing.Image)
        Me.tlbRipristinaRiga.Id = 60
        Me.tlbRipristinaRiga.Name = "tlbRipristinaRiga"
        Me.tlbRipristinaRiga.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 58
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 9
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = False
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 10
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = False
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 69
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAnnullaFiltri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNSOFs, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNSOdaFsPath), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEliminaNso, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNsoDocEasy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNsoPec), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaNsoDaCartelle), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCreaImpegno, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriImpegniCollegati)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbAnnullaFiltri
        '
        Me.tlbAnnullaFiltri.Caption = "Pulisci filtri"
        Me.tlbAnnullaFiltri.Id = 70
        Me.tlbAnnullaFiltri.Name = "tlbAnnullaFiltri"
        Me.tlbAnnullaFiltri.NTSIsCheckBox = False
        Me.tlbAnnullaFiltri.Visible = True
        '
        'tlbImportaNSOFs
        '
        Me.tlbImportaNSOFs.Caption = "Aggiungi ordine manualmente"
        Me.tlbImportaNSOFs.Id = 70
        Me.tlbImportaNSOFs.Name = "tlbImportaNSOFs"
        Me.tlbImportaNSOFs.NTSIsCheckBox = False
        Me.tlbImportaNSOFs.Visible = True
        '
        'tlbImportaNSOdaFsPath
        '
        Me.tlbImportaNSOdaFsPath.Caption = "Aggiungi man. da cartella"
        Me.tlbImportaNSOdaFsPath.Id = 71
        Me.tlbImportaNSOdaFsPath.Name = "tlbImportaNSOdaFsPath"
        Me.tlbImportaNSOdaFsPath.NTSIsCheckBox = False
        Me.tlbImportaNSOdaFsPath.Visible = True
        '
        'tlbEliminaNso
        '
        Me.tlbEliminaNso.Caption = "Elimina ordine"
        Me.tlbEliminaNso.Id = 75
        Me.tlbEliminaNso.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbEliminaNso.Name = "tlbEliminaNso"
        Me.tlbEliminaNso.NTSIsCheckBox = False
        Me.tlbEliminaNso.Visible = True
        '
        'tlbImportaNsoDocEasy
        '
        Me.tlbImportaNsoDocEasy.Caption = "Importa ordini da DocEasy"
        Me.tlbImportaNsoDocEasy.Id = 76
        Me.tlbImportaNsoDocEasy.Name = "tlbImportaNsoDocEasy"
        Me.tlbImportaNsoDocEasy.NTSIsCheckBox = False
        Me.tlbImportaNsoDocEasy.Visible = True
        '
        'tlbImportaNsoPec
        '
        Me.tlbImportaNsoPec.Caption = "Importa ordini da PEC"
        Me.tlbImportaNsoPec.Id = 79
        Me.tlbImportaNsoPec.Name = "tlbImportaNsoPec"
        Me.tlbImportaNsoPec.NTSIsCheckBox = False
        Me.tlbImportaNsoPec.Visible = True
        '
        'tlbImportaNsoDaCartelle
        '
        Me.tlbImportaNsoDaCartelle.Caption = "Importa ordini da Cartelle"
        Me.tlbImportaNsoDaCartelle.Id = 81
        Me.tlbImportaNsoDaCartelle.Name = "tlbImportaNsoDaCartelle"
        Me.tlbImportaNsoDaCartelle.NTSIsCheckBox = False
        Me.tlbImportaNsoDaCartelle.Visible = True
        '
        'tlbCreaImpegno
        '
        Me.tlbCreaImpegno.Caption = "Crea Impegno Cliente"
        Me.tlbCreaImpegno.Id = 80
        Me.tlbCreaImpegno.Name = "tlbCreaImpegno"
        Me.tlbCreaImpegno.Visible = True
        '
        'tlbApriImpegniCollegati
        '
        Me.tlbApriImpegniCollegati.Caption = "Apri Impegni Collegati"
        Me.tlbApriImpegniCollegati.Id = 81
        Me.tlbApriImpegniCollegati.Name = "tlbApriImpegniCollegati"
        Me.tlbApriImpegniCollegati.Visible = True
        '
        'tlbArchivia
        '
        Me.tlbArchivia.Caption = "Archivia BusinessFile"
        Me.tlbArchivia.Glyph = CType(resources.GetObject("tlbArchivia.Glyph"), System.Drawing.Image)
        Me.tlbArchivia.Id = 65
        Me.tlbArchivia.Name = "tlbArchivia"
        Me.tlbArchivia.Visible = True
        '
        'tlbVisualizza
        '
        Me.tlbVisualizza.Caption = "Visualizza BusinessFile"
        Me.tlbVisualizza.Glyph = CType(resources.GetObject("tlbVisualizza.Glyph"), System.Drawing.Image)
        Me.tlbVisualizza.Id = 66
        Me.tlbVisualizza.Name = "tlbVisualizza"
        Me.tlbVisualizza.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 54
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 55
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbDocumento
        '
        Me.tlbDocumento.Caption = "Documento"
        Me.tlbDocumento.Description = "Documento"
        Me.tlbDocumento.Id = 63
        Me.tlbDocumento.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewVeloce), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDownloadAllegati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewSetStatoSaldo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriordineChiuso), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewApriCreaImpegno, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewCreaImpegno), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpegnoclienteDettaglio), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriImpegnoCliente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbapricliente, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriOrdineCollegato, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCreaCliente)})
        Me.tlbDocumento.Name = "tlbDocumento"
        Me.tlbDocumento.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbDocumento.Visible = True
        '
        'tlbViewVeloce
        '
        Me.tlbViewVeloce.Caption = "Visualizzazione ordine  NSO"
        Me.tlbViewVeloce.Id = 67
        Me.tlbViewVeloce.Name = "tlbViewVeloce"
        Me.tlbViewVeloce.NTSIsCheckBox = False
        Me.tlbViewVeloce.Visible = True
        '
        'tlbDownloadAllegati
        '
        Me.tlbDownloadAllegati.Caption = "Scarica allegati "
        Me.tlbDownloadAllegati.Id = 79
        Me.tlbDownloadAllegati.Name = "tlbDownloadAllegati"
        Me.tlbDownloadAllegati.NTSIsCheckBox = False
        Me.tlbDownloadAllegati.Visible = True
        '
        'tlbViewSetStatoSaldo
        '
        Me.tlbViewSetStatoSaldo.Caption = "Chiudi ordine NSO a saldo"
        Me.tlbViewSetStatoSaldo.Id = 81
        Me.tlbViewSetStatoSaldo.Name = "tlbViewSetStatoSaldo"
        Me.tlbViewSetStatoSaldo.NTSIsCheckBox = False
        Me.tlbViewSetStatoSaldo.Visible = True
        '
        'tlbApriordineChiuso
        '
        Me.tlbApriordineChiuso.Caption = "Aggiorna stato ordine"
        Me.tlbApriordineChiuso.Id = 85
        Me.tlbApriordineChiuso.Name = "tlbApriordineChiuso"
        Me.tlbApriordineChiuso.NTSIsCheckBox = False
        Me.tlbApriordineChiuso.Visible = True
        '
        'tlbViewApriCreaImpegno
        '
        Me.tlbViewApriCreaImpegno.Caption = "Apri NSO e Crea impegno"
        Me.tlbViewApriCreaImpegno.Id = 82
        Me.tlbViewApriCreaImpegno.Name = "tlbViewApriCreaImpegno"
        Me.tlbViewApriCreaImpegno.NTSIsCheckBox = False
        Me.tlbViewApriCreaImpegno.Visible = True
        '
        'tlbViewCreaImpegno
        '
        Me.tlbViewCreaImpegno.Caption = "Crea impegno cliente"
        Me.tlbViewCreaImpegno.Id = 76
        Me.tlbViewCreaImpegno.Name = "tlbViewCreaImpegno"
        Me.tlbViewCreaImpegno.NTSIsCheckBox = False
        Me.tlbViewCreaImpegno.Visible = True
        '
        'tlbImpegnoclienteDettaglio
        '
        Me.tlbImpegnoclienteDettaglio.Caption = "Crea impegno cliente-righe"
        Me.tlbImpegnoclienteDettaglio.Id = 84
        Me.tlbImpegnoclienteDettaglio.Name = "tlbImpegnoclienteDettaglio"
        Me.tlbImpegnoclienteDettaglio.Visible = True
        '
        'tlbApriImpegnoCliente
        '
        Me.tlbApriImpegnoCliente.Caption = "Apri impegno cliente"
        Me.tlbApriImpegnoCliente.Id = 78
        Me.tlbApriImpegnoCliente.Name = "tlbApriImpegnoCliente"
        Me.tlbApriImpegnoCliente.NTSIsCheckBox = False
        Me.tlbApriImpegnoCliente.Visible = True
        '
        'tlbapricliente
        '
        Me.tlbapricliente.Caption = "Apri cliente fatturazione"
        Me.tlbapricliente.Id = 77
        Me.tlbapricliente.Name = "tlbapricliente"
        Me.tlbapricliente.NTSIsCheckBox = False
        Me.tlbapricliente.Visible = True
        '
        'tlbApriOrdineCollegato
        '
        Me.tlbApriOrdineCollegato.Caption = "Imposta filtri ordine collegato"
        Me.tlbApriOrdineCollegato.Id = 81
        Me.tlbApriOrdineCollegato.Name = "tlbApriOrdineCollegato"
        Me.tlbApriOrdineCollegato.NTSIsCheckBox = False
        Me.tlbApriOrdineCollegato.Visible = True
        '
        'btnCreaCliente
        '
        Me.btnCreaCliente.Caption = "Crea Cliente"
        Me.btnCreaCliente.Id = 83
        Me.btnCreaCliente.Name = "btnCreaCliente"
        Me.btnCreaCliente.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 42)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 42)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 469)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 42)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 469)
        '
        'tlbElimina
        '
        Me.tlbElimina.Caption = "Elimina documento corrente"
        Me.tlbElimina.Glyph = CType(resources.GetObject("tlbElimina.Glyph"), System.Drawing.Image)
        Me.tlbElimina.Id = 72
        Me.tlbElimina.Name = "tlbElimina"
        Me.tlbElimina.Visible = True
        '
        'tlbImport
        '
        Me.tlbImport.Caption = "Importa "
        Me.tlbImport.CausesValidation = True
        Me.tlbImport.Id = 80
        Me.tlbImport.Name = "tlbImport"
        Me.tlbImport.NTSIsCheckBox = False
        Me.tlbImport.Visible = True
        '
        'tlbToExcel
        '
        Me.tlbToExcel.Caption = "Excel"
        Me.tlbToExcel.Id = 82
        Me.tlbToExcel.Name = "tlbToExcel"
        Me.tlbToExcel.NTSIsCheckBox = False
        Me.tlbToExcel.Visible = True
        '
        'lblStato
        '
        Me.lblStato.BackColor = System.Drawing.Color.Transparent
        Me.lblStato.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStato.Location = New System.Drawing.Point(0, 491)
        Me.lblStato.Name = "lblStato"
        Me.lblStato.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.lblStato.Size = New System.Drawing.Size(684, 20)
        Me.lblStato.UseMnemonic = False
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.NtsBarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.NtsBarButtonItem2, True), New DevExpress.XtraBars.LinkPersistInfo(Me.NtsBarButtonItem3)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'NtsBarSubItem1
        '
        Me.NtsBarSubItem1.Caption = "Strumenti"
        Me.NtsBarSubItem1.Id = 69
        Me.NtsBarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCreaBub)})
        Me.NtsBarSubItem1.Name = "NtsBarSubItem1"
        Me.NtsBarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.NtsBarSubItem1.Visible = True
        '
        'tlbCreaBub
        '
        Me.tlbCreaBub.Caption = "Crea file per la schedulazione"
        Me.tlbCreaBub.Id = 70
        Me.tlbCreaBub.Name = "tlbCreaBub"
        Me.tlbCreaBub.NTSIsCheckBox = False
        Me.tlbCreaBub.Visible = True
        '
        'NtsBarButtonItem2
        '
        Me.NtsBarButtonItem2.Caption = "Guida"
        Me.NtsBarButtonItem2.Id = 54
        Me.NtsBarButtonItem2.Name = "NtsBarButtonItem2"
        Me.NtsBarButtonItem2.Visible = True
        '
        'NtsBarButtonItem3
        '
        Me.NtsBarButtonItem3.Caption = "Esci"
        Me.NtsBarButtonItem3.Id = 55
        Me.NtsBarButtonItem3.Name = "NtsBarButtonItem3"
        Me.NtsBarButtonItem3.Visible = True
        '
        'tlbViewRipristinaStato
        '
        Me.tlbViewRipristinaStato.Caption = "Riapri ordine chiuso a saldo"
        Me.tlbViewRipristinaStato.Id = 84
        Me.tlbViewRipristinaStato.Name = "tlbViewRipristinaStato"
        Me.tlbViewRipristinaStato.Visible = True
        '
        'xx_or_order_type_code_desc
        '
        Me.xx_or_order_type_code_desc.AppearanceCell.Options.UseBackColor = True
        Me.xx_or_order_type_code_desc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_or_order_type_code_desc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_or_order_type_code_desc.Caption = "Tipo Desc"
        Me.xx_or_order_type_code_desc.Enabled = False
        Me.xx_or_order_type_code_desc.FieldName = "xx_or_order_type_code_desc"
        Me.xx_or_order_type_code_desc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_or_order_type_code_desc.Name = "xx_or_order_type_code_desc"
        Me.xx_or_order_type_code_desc.OptionsColumn.AllowEdit = False
        Me.xx_or_order_type_code_desc.OptionsColumn.ReadOnly = True
        Me.xx_or_order_type_code_desc.Visible = True
        Me.xx_or_order_type_code_desc.VisibleIndex = 33
        '
        'or_deliveryterms_specialterms
        '
        Me.or_deliveryterms_specialterms.AppearanceCell.Options.UseBackColor = True
        Me.or_deliveryterms_specialterms.AppearanceCell.Options.UseTextOptions = True
        Me.or_deliveryterms_specialterms.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.or_deliveryterms_specialterms.Caption = "Sottotipo"
        Me.or_deliveryterms_specialterms.Enabled = False
        Me.or_deliveryterms_specialterms.FieldName = "or_deliveryterms_specialterms"
        Me.or_deliveryterms_specialterms.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.or_deliveryterms_specialterms.Name = "or_deliveryterms_specialterms"
        Me.or_deliveryterms_specialterms.OptionsColumn.AllowEdit = False
        Me.or_deliveryterms_specialterms.OptionsColumn.ReadOnly = True
        Me.or_deliveryterms_specialterms.Visible = True
        Me.or_deliveryterms_specialterms.VisibleIndex = 34
        '
        'xx_or_deliveryterms_specialterms_desc
        '
        Me.xx_or_deliveryterms_specialterms_desc.AppearanceCell.Options.UseBackColor = True
        Me.xx_or_deliveryterms_specialterms_desc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_or_deliveryterms_specialterms_desc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_or_deliveryterms_specialterms_desc.Caption = "Sottotipo desc"
        Me.xx_or_deliveryterms_specialterms_desc.Enabled = False
        Me.xx_or_deliveryterms_specialterms_desc.FieldName = "xx_or_deliveryterms_specialterms_desc"
        Me.xx_or_deliveryterms_specialterms_desc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_or_deliveryterms_specialterms_desc.Name = "xx_or_deliveryterms_specialterms_desc"
        Me.xx_or_deliveryterms_specialterms_desc.OptionsColumn.AllowEdit = False
        Me.xx_or_deliveryterms_specialterms_desc.OptionsColumn.ReadOnly = True
        Me.xx_or_deliveryterms_specialterms_desc.Visible = True
        Me.xx_or_deliveryterms_specialterms_desc.VisibleIndex = 35
        '
        'FRMQQCNSO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 511)
        Me.Controls.Add(Me.pnlGriglia)
        Me.Controls.Add(Me.lblStato)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpContext = ""
        Me.Name = "FRMQQCNSO"
        Me.Text = "CONSOLLE NSO"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFiltri.ResumeLayout(False)
        CType(Me.NtsGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsGroupBox1.ResumeLayout(False)
        CType(Me.cmbTipoReferenze.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed_ClienteEmittenteFinoA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed_clienteEmittenteDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edADataAssegnazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaDataAssegnazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edIdEmitente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edIdOrdine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodiceCig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUserAssegnato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUserInserimento.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProvider.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edADataRicezione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaDataRicezione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edADataDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaDataDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed_clienteDa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed_ClienteFinoA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGriglia.ResumeLayout(False)
        CType(Me.grNso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvNso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

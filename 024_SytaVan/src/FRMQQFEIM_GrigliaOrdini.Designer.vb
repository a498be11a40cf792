Partial Class FRMQQFEIM
    Inherits SytaVan.FRM__CHIL
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQFEIM))
        '
        'chkXmlAnteAutoSize.Properties
        '
        Me.chkXmlAnteAutoSize.Properties.PictureChecked = CType(resources.GetObject("chkXmlAnteAutoSize.Properties.PictureChecked"), System.Drawing.Image)
        Me.chkXmlAnteAutoSize.Properties.PictureUnchecked = CType(resources.GetObject("chkXmlAnteAutoSize.Properties.PictureUnchecked"), System.Drawing.Image)
        '
        'chkXmlAnteAutoSize
        '
        Me.chkXmlAnteAutoSize.Size = New System.Drawing.Size(116, 20)
        Me.chkXmlAnteAutoSize.Visible = False
        '
        'lbXmlAnteSel
        '
        Me.lbXmlAnteSel.BackColor = System.Drawing.Color.Transparent
        Me.lbXmlAnteSel.Location = New System.Drawing.Point(4, 4)
        Me.lbXmlAnteSel.Name = "lbXmlAnteSel"
        Me.lbXmlAnteSel.Size = New System.Drawing.Size(36, 20)
        Me.lbXmlAnteSel.Text = "Tipo:"
        Me.lbXmlAnteSel.UseMnemonic = False
        '
        'cmbXmlAnteSel
        '
        Me.cmbXmlAnteSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbXmlAnteSel.Location = New System.Drawing.Point(44, 4)
        Me.cmbXmlAnteSel.Name = "cmbXmlAnteSel"
        Me.cmbXmlAnteSel.Properties.AutoHeight = False
        Me.cmbXmlAnteSel.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbXmlAnteSel.Properties.DropDownRows = 30
        Me.cmbXmlAnteSel.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbXmlAnteSel.Size = New System.Drawing.Size(260, 20)
        '
        'gbXmlBottom
        '
        Me.gbXmlBottom.AllowDrop = True
        Me.gbXmlBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbXmlBottom.Appearance.Options.UseBackColor = True
        Me.gbXmlBottom.Controls.Add(Me.edXmlBottom_TotDoc)
        Me.gbXmlBottom.Controls.Add(Me.lbXmlBottom_TotDoc)
        Me.gbXmlBottom.Controls.Add(Me.edXmlBottom_TotIva)
        Me.gbXmlBottom.Controls.Add(Me.lbXmlBottom_TotIva)
        Me.gbXmlBottom.Controls.Add(Me.edXmlBottom_TotImpo)
        Me.gbXmlBottom.Controls.Add(Me.lbXmlBottom_TotImpo)
        Me.gbXmlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gbXmlBottom.Location = New System.Drawing.Point(0, 240)
        Me.gbXmlBottom.Name = "gbXmlBottom"
        Me.gbXmlBottom.ShowCaption = False
        Me.gbXmlBottom.Size = New System.Drawing.Size(545, 32)
        '
        'edXmlBottom_TotDoc
        '
        Me.edXmlBottom_TotDoc.EditValue = "0"
        Me.edXmlBottom_TotDoc.Location = New System.Drawing.Point(360, 4)
        Me.edXmlBottom_TotDoc.Name = "edXmlBottom_TotDoc"
        Me.edXmlBottom_TotDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edXmlBottom_TotDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXmlBottom_TotDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXmlBottom_TotDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXmlBottom_TotDoc.Properties.AutoHeight = False
        Me.edXmlBottom_TotDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXmlBottom_TotDoc.Properties.MaxLength = 65536
        Me.edXmlBottom_TotDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXmlBottom_TotDoc.Size = New System.Drawing.Size(88, 20)
        '
        'lbXmlBottom_TotDoc
        '
        Me.lbXmlBottom_TotDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbXmlBottom_TotDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXmlBottom_TotDoc.Location = New System.Drawing.Point(308, 4)
        Me.lbXmlBottom_TotDoc.Name = "lbXmlBottom_TotDoc"
        Me.lbXmlBottom_TotDoc.Size = New System.Drawing.Size(60, 20)
        Me.lbXmlBottom_TotDoc.Text = "Tot.Doc."
        Me.lbXmlBottom_TotDoc.UseMnemonic = False
        '
        'edXmlBottom_TotIva
        '
        Me.edXmlBottom_TotIva.EditValue = "0"
        Me.edXmlBottom_TotIva.Location = New System.Drawing.Point(236, 4)
        Me.edXmlBottom_TotIva.Name = "edXmlBottom_TotIva"
        Me.edXmlBottom_TotIva.Properties.Appearance.Options.UseTextOptions = True
        Me.edXmlBottom_TotIva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXmlBottom_TotIva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXmlBottom_TotIva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXmlBottom_TotIva.Properties.AutoHeight = False
        Me.edXmlBottom_TotIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXmlBottom_TotIva.Properties.MaxLength = 65536
        Me.edXmlBottom_TotIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXmlBottom_TotIva.Size = New System.Drawing.Size(68, 20)
        '
        'lbXmlBottom_TotIva
        '
        Me.lbXmlBottom_TotIva.BackColor = System.Drawing.Color.Transparent
        Me.lbXmlBottom_TotIva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXmlBottom_TotIva.Location = New System.Drawing.Point(184, 4)
        Me.lbXmlBottom_TotIva.Name = "lbXmlBottom_TotIva"
        Me.lbXmlBottom_TotIva.Size = New System.Drawing.Size(56, 20)
        Me.lbXmlBottom_TotIva.Text = "Tot.Iva"
        Me.lbXmlBottom_TotIva.UseMnemonic = False
        '
        'edXmlBottom_TotImpo
        '
        Me.edXmlBottom_TotImpo.EditValue = ""
        Me.edXmlBottom_TotImpo.Location = New System.Drawing.Point(96, 4)
        Me.edXmlBottom_TotImpo.Name = "edXmlBottom_TotImpo"
        Me.edXmlBottom_TotImpo.Properties.Appearance.Options.UseTextOptions = True
        Me.edXmlBottom_TotImpo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXmlBottom_TotImpo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXmlBottom_TotImpo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXmlBottom_TotImpo.Properties.AutoHeight = False
        Me.edXmlBottom_TotImpo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXmlBottom_TotImpo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXmlBottom_TotImpo.Size = New System.Drawing.Size(84, 20)
        '
        'lbXmlBottom_TotImpo
        '
        Me.lbXmlBottom_TotImpo.BackColor = System.Drawing.Color.Transparent
        Me.lbXmlBottom_TotImpo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXmlBottom_TotImpo.Location = New System.Drawing.Point(4, 4)
        Me.lbXmlBottom_TotImpo.Name = "lbXmlBottom_TotImpo"
        Me.lbXmlBottom_TotImpo.Size = New System.Drawing.Size(100, 20)
        Me.lbXmlBottom_TotImpo.Text = "Tot.Imponibile"
        Me.lbXmlBottom_TotImpo.UseMnemonic = False
        '
        'gbXmlTop
        '
        Me.gbXmlTop.AllowDrop = True
        Me.gbXmlTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbXmlTop.Appearance.Options.UseBackColor = True
        Me.gbXmlTop.Controls.Add(Me.lbXmlTop_Title)
        Me.gbXmlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbXmlTop.Location = New System.Drawing.Point(0, 0)
        Me.gbXmlTop.Name = "gbXmlTop"
        Me.gbXmlTop.ShowCaption = False
        Me.gbXmlTop.Size = New System.Drawing.Size(545, 32)
        '
        'lbXmlTop_Title
        '
        Me.lbXmlTop_Title.BackColor = System.Drawing.Color.Transparent
        Me.lbXmlTop_Title.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbXmlTop_Title.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXmlTop_Title.Location = New System.Drawing.Point(2, 2)
        Me.lbXmlTop_Title.Name = "lbXmlTop_Title"
        Me.lbXmlTop_Title.Size = New System.Drawing.Size(541, 28)
        Me.lbXmlTop_Title.Text = "DOCUMENTO FATTURA XML"
        Me.lbXmlTop_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbXmlTop_Title.UseMnemonic = False
        '
        'pnBUS
        '
        Me.pnBUS.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBUS.Appearance.Options.UseBackColor = True
        Me.pnBUS.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBUS.Controls.Add(Me.pnBusCenter)
        Me.pnBUS.Controls.Add(Me.gbBusBottom)
        Me.pnBUS.Controls.Add(Me.gbBusTop)
        Me.pnBUS.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnBUS.Location = New System.Drawing.Point(545, 0)
        Me.pnBUS.Name = "pnBUS"
        Me.pnBUS.Size = New System.Drawing.Size(560, 272)
        '
        'pnBusCenter
        '
        Me.pnBusCenter.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBusCenter.Appearance.Options.UseBackColor = True
        Me.pnBusCenter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBusCenter.Controls.Add(Me.NtsTabControl1)
        Me.pnBusCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBusCenter.Location = New System.Drawing.Point(0, 32)
        Me.pnBusCenter.Name = "pnBusCenter"
        Me.pnBusCenter.Size = New System.Drawing.Size(560, 208)
        '
        'NtsTabControl1
        '
        Me.NtsTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.NtsTabControl1.Name = "NtsTabControl1"
        Me.NtsTabControl1.SelectedTabPage = Me.NtsTabPage1
        Me.NtsTabControl1.Size = New System.Drawing.Size(560, 208)
        Me.NtsTabControl1.TabIndex = 80
        Me.NtsTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1})
        '
        'NtsTabPage1
        '
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.NtsTabPage1.Appearance.Header.Options.UseFont = True
        Me.NtsTabPage1.Controls.Add(Me.NtsPanel1)
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(554, 177)
        Me.NtsTabPage1.Text = "&1 - Ordini Collegati"
        '
        'NtsPanel1
        '
        Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel1.Appearance.Options.UseBackColor = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.NtsPanel2)
        Me.NtsPanel1.Controls.Add(Me.NtsSplitter1)
        Me.NtsPanel1.Controls.Add(Me.pnGridCorpoOrd)
        Me.NtsPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel1.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.Size = New System.Drawing.Size(554, 177)
        '
        'NtsPanel2
        '
        Me.NtsPanel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel2.Controls.Add(Me.grTesta)
        Me.NtsPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel2.Location = New System.Drawing.Point(0, 0)
        Me.NtsPanel2.MinimumSize = New System.Drawing.Size(0, 100)
        Me.NtsPanel2.Name = "NtsPanel2"
        Me.NtsPanel2.Size = New System.Drawing.Size(554, 100)
        '
        'grTesta
        '
        Me.grTesta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grTesta.Location = New System.Drawing.Point(0, 0)
        Me.grTesta.MainView = Me.grvTesta
        Me.grTesta.Name = "grTesta"
        Me.grTesta.Size = New System.Drawing.Size(554, 100)
        Me.grTesta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTesta})
        '
        'grvTesta
        '
        Me.grvTesta.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_selez, Me.td_conto, Me.td_desconto, Me.td_tipork, Me.td_anno, Me.td_serie, Me.td_numord, Me.td_cig, Me.td_cup, Me.td_riferim, Me.xx_seltutto, Me.td_scont1, Me.td_scont2, Me.td_scopag})
        Me.grvTesta.Enabled = True
        Me.grvTesta.GridControl = Me.grTesta
        Me.grvTesta.Name = "grvTesta"
        Me.grvTesta.OptionsCustomization.AllowRowSizing = True
        Me.grvTesta.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvTesta.OptionsNavigation.UseTabKey = False
        Me.grvTesta.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvTesta.OptionsView.ColumnAutoWidth = False
        Me.grvTesta.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvTesta.OptionsView.ShowGroupPanel = False
        '
        'xx_selez
        '
        Me.xx_selez.AppearanceCell.Options.UseBackColor = True
        Me.xx_selez.AppearanceCell.Options.UseTextOptions = True
        Me.xx_selez.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_selez.Caption = "Visualizza"
        Me.xx_selez.Enabled = True
        Me.xx_selez.FieldName = "xx_selez"
        Me.xx_selez.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_selez.Name = "xx_selez"
        Me.xx_selez.Visible = True
        Me.xx_selez.VisibleIndex = 0
        '
        'td_conto
        '
        Me.td_conto.AppearanceCell.Options.UseBackColor = True
        Me.td_conto.AppearanceCell.Options.UseTextOptions = True
        Me.td_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_conto.Caption = "Cod. conto"
        Me.td_conto.Enabled = False
        Me.td_conto.FieldName = "td_conto"
        Me.td_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_conto.Name = "td_conto"
        Me.td_conto.OptionsColumn.AllowEdit = False
        Me.td_conto.OptionsColumn.ReadOnly = True
        Me.td_conto.Visible = True
        Me.td_conto.VisibleIndex = 1
        '
        'td_desconto
        '
        Me.td_desconto.AppearanceCell.Options.UseBackColor = True
        Me.td_desconto.AppearanceCell.Options.UseTextOptions = True
        Me.td_desconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_desconto.Caption = "Decr. conto"
        Me.td_desconto.Enabled = False
        Me.td_desconto.FieldName = "td_desconto"
        Me.td_desconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_desconto.Name = "td_desconto"
        Me.td_desconto.OptionsColumn.AllowEdit = False
        Me.td_desconto.OptionsColumn.ReadOnly = True
        Me.td_desconto.Visible = True
        Me.td_desconto.VisibleIndex = 2
        '
        'td_tipork
        '
        Me.td_tipork.AppearanceCell.Options.UseBackColor = True
        Me.td_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.td_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_tipork.Caption = "Tipo doc."
        Me.td_tipork.Enabled = False
        Me.td_tipork.FieldName = "td_tipork"
        Me.td_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_tipork.Name = "td_tipork"
        Me.td_tipork.OptionsColumn.AllowEdit = False
        Me.td_tipork.OptionsColumn.ReadOnly = True
        Me.td_tipork.Visible = True
        Me.td_tipork.VisibleIndex = 3
        '
        'td_anno
        '
        Me.td_anno.AppearanceCell.Options.UseBackColor = True
        Me.td_anno.AppearanceCell.Options.UseTextOptions = True
        Me.td_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_anno.Caption = "Anno"
        Me.td_anno.Enabled = False
        Me.td_anno.FieldName = "td_anno"
        Me.td_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_anno.Name = "td_anno"
        Me.td_anno.OptionsColumn.AllowEdit = False
        Me.td_anno.OptionsColumn.ReadOnly = True
        Me.td_anno.Visible = True
        Me.td_anno.VisibleIndex = 4
        '
        'td_serie
        '
        Me.td_serie.AppearanceCell.Options.UseBackColor = True
        Me.td_serie.AppearanceCell.Options.UseTextOptions = True
        Me.td_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_serie.Caption = "Serie"
        Me.td_serie.Enabled = False
        Me.td_serie.FieldName = "td_serie"
        Me.td_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_serie.Name = "td_serie"
        Me.td_serie.OptionsColumn.AllowEdit = False
        Me.td_serie.OptionsColumn.ReadOnly = True
        Me.td_serie.Visible = True
        Me.td_serie.VisibleIndex = 5
        '
        'td_numord
        '
        Me.td_numord.AppearanceCell.Options.UseBackColor = True
        Me.td_numord.AppearanceCell.Options.UseTextOptions = True
        Me.td_numord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_numord.Caption = "Numero"
        Me.td_numord.Enabled = False
        Me.td_numord.FieldName = "td_numord"
        Me.td_numord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_numord.Name = "td_numord"
        Me.td_numord.OptionsColumn.AllowEdit = False
        Me.td_numord.OptionsColumn.ReadOnly = True
        Me.td_numord.Visible = True
        Me.td_numord.VisibleIndex = 6
        '
        'td_cig
        '
        Me.td_cig.AppearanceCell.Options.UseBackColor = True
        Me.td_cig.AppearanceCell.Options.UseTextOptions = True
        Me.td_cig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_cig.Caption = "CIG"
        Me.td_cig.Enabled = False
        Me.td_cig.FieldName = "td_cig"
        Me.td_cig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_cig.Name = "td_cig"
        Me.td_cig.OptionsColumn.AllowEdit = False
        Me.td_cig.OptionsColumn.ReadOnly = True
        Me.td_cig.Visible = True
        Me.td_cig.VisibleIndex = 7
        '
        'td_cup
        '
        Me.td_cup.AppearanceCell.Options.UseBackColor = True
        Me.td_cup.AppearanceCell.Options.UseTextOptions = True
        Me.td_cup.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_cup.Caption = "CUP"
        Me.td_cup.Enabled = False
        Me.td_cup.FieldName = "td_cup"
        Me.td_cup.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_cup.Name = "td_cup"
        Me.td_cup.OptionsColumn.AllowEdit = False
        Me.td_cup.OptionsColumn.ReadOnly = True
        Me.td_cup.Visible = True
        Me.td_cup.VisibleIndex = 8
        '
        'td_riferim
        '
        Me.td_riferim.AppearanceCell.Options.UseBackColor = True
        Me.td_riferim.AppearanceCell.Options.UseTextOptions = True
        Me.td_riferim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_riferim.Caption = "Riferimenti"
        Me.td_riferim.Enabled = False
        Me.td_riferim.FieldName = "td_riferim"
        Me.td_riferim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_riferim.Name = "td_riferim"
        Me.td_riferim.OptionsColumn.AllowEdit = False
        Me.td_riferim.OptionsColumn.ReadOnly = True
        Me.td_riferim.Visible = True
        Me.td_riferim.VisibleIndex = 9
        '
        'xx_seltutto
        '
        Me.xx_seltutto.AppearanceCell.Options.UseBackColor = True
        Me.xx_seltutto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_seltutto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_seltutto.Caption = "Sel. tutte le righe"
        Me.xx_seltutto.Enabled = True
        Me.xx_seltutto.FieldName = "xx_seltutto"
        Me.xx_seltutto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_seltutto.Name = "xx_seltutto"
        Me.xx_seltutto.Visible = True
        Me.xx_seltutto.VisibleIndex = 10
        '
        'td_scont1
        '
        Me.td_scont1.AppearanceCell.Options.UseBackColor = True
        Me.td_scont1.AppearanceCell.Options.UseTextOptions = True
        Me.td_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_scont1.Caption = "Sconto 1"
        Me.td_scont1.Enabled = False
        Me.td_scont1.FieldName = "td_scont1"
        Me.td_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_scont1.Name = "td_scont1"
        Me.td_scont1.OptionsColumn.AllowEdit = False
        Me.td_scont1.OptionsColumn.ReadOnly = True
        '
        'td_scont2
        '
        Me.td_scont2.AppearanceCell.Options.UseBackColor = True
        Me.td_scont2.AppearanceCell.Options.UseTextOptions = True
        Me.td_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_scont2.Caption = "Sconto 2"
        Me.td_scont2.Enabled = False
        Me.td_scont2.FieldName = "td_scont2"
        Me.td_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_scont2.Name = "td_scont2"
        Me.td_scont2.OptionsColumn.AllowEdit = False
        Me.td_scont2.OptionsColumn.ReadOnly = True
        '
        'td_scopag
        '
        Me.td_scopag.AppearanceCell.Options.UseBackColor = True
        Me.td_scopag.AppearanceCell.Options.UseTextOptions = True
        Me.td_scopag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.td_scopag.Caption = "Sconto pag."
        Me.td_scopag.Enabled = False
        Me.td_scopag.FieldName = "td_scopag"
        Me.td_scopag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.td_scopag.Name = "td_scopag"
        Me.td_scopag.OptionsColumn.AllowEdit = False
        Me.td_scopag.OptionsColumn.ReadOnly = True
        '
        'NtsSplitter1
        '
        Me.NtsSplitter1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.NtsSplitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.NtsSplitter1.Location = New System.Drawing.Point(0, 87)
        Me.NtsSplitter1.Name = "NtsSplitter1"
        Me.NtsSplitter1.Size = New System.Drawing.Size(554, 10)
        Me.NtsSplitter1.TabIndex = 619
        Me.NtsSplitter1.TabStop = False
        '
        'pnGridCorpoOrd
        '
        Me.pnGridCorpoOrd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGridCorpoOrd.Appearance.Options.UseBackColor = True
        Me.pnGridCorpoOrd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGridCorpoOrd.Controls.Add(Me.NtsTabControl2)
        Me.pnGridCorpoOrd.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnGridCorpoOrd.Location = New System.Drawing.Point(0, 97)
        Me.pnGridCorpoOrd.Name = "pnGridCorpoOrd"
        Me.pnGridCorpoOrd.Size = New System.Drawing.Size(554, 80)
        '
        'NtsTabControl2
        '
        Me.NtsTabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsTabControl2.Location = New System.Drawing.Point(0, 0)
        Me.NtsTabControl2.Name = "NtsTabControl2"
        Me.NtsTabControl2.SelectedTabPage = Me.NtsTabPage2
        Me.NtsTabControl2.Size = New System.Drawing.Size(554, 80)
        Me.NtsTabControl2.TabIndex = 0
        Me.NtsTabControl2.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage2})
        '
        'NtsTabPage2
        '
        Me.NtsTabPage2.AllowDrop = True
        Me.NtsTabPage2.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.NtsTabPage2.Appearance.Header.Options.UseFont = True
        Me.NtsTabPage2.Controls.Add(Me.pnCorpoOrdine)
        Me.NtsTabPage2.Enable = True
        Me.NtsTabPage2.Name = "NtsTabPage2"
        Me.NtsTabPage2.Size = New System.Drawing.Size(548, 49)
        Me.NtsTabPage2.Text = "Corpo Ordine"
        '
        'pnCorpoOrdine
        '
        Me.pnCorpoOrdine.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpoOrdine.Appearance.Options.UseBackColor = True
        Me.pnCorpoOrdine.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpoOrdine.Controls.Add(Me.grHlmo)
        Me.pnCorpoOrdine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCorpoOrdine.Location = New System.Drawing.Point(0, 0)
        Me.pnCorpoOrdine.Name = "pnCorpoOrdine"
        Me.pnCorpoOrdine.Size = New System.Drawing.Size(548, 49)
        '
        'grHlmo
        '
        Me.grHlmo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grHlmo.Location = New System.Drawing.Point(0, 0)
        Me.grHlmo.MainView = Me.grvHlmo
        Me.grHlmo.Name = "grHlmo"
        Me.grHlmo.Size = New System.Drawing.Size(548, 49)
        Me.grHlmo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvHlmo, Me.NtsGridView1})
        '
        'grvHlmo
        '
        Me.grvHlmo.ActiveFilterEnabled = False
        Me.grvHlmo.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvHlmo.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvHlmo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_seleziona, Me.xx_quadaeva, Me.xx_flevasdaeva, Me.xx_conto, Me.xx_desconto, Me.mo_codart, Me.mo_descr, Me.mo_magaz, Me.xx_magaz, Me.mo_magaz2, Me.xx_magaz2, Me.mo_fase, Me.mo_tipork, Me.mo_anno, Me.mo_serie, Me.mo_numord, Me.mo_riga, Me.xx_datord, Me.mo_datcons, Me.mo_quant, Me.mo_quapre, Me.mo_quaeva, Me.xx_qtares, Me.mo_valore, Me.xx_annpar, Me.xx_alfpar, Me.xx_numpar, Me.xx_riferim, Me.mo_note, Me.mo_prezzo, Me.mo_scont1, Me.mo_scont2, Me.mo_scont3, Me.mo_scont4, Me.mo_scont5, Me.mo_scont6, Me.xx_prezzonetto, Me.mo_commeca, Me.mo_subcommeca, Me.xx_commeca, Me.xx_articopadre, Me.xx_desarticopadre, Me.xx_agente, Me.xx_desagente, Me.xx_codappr, Me.xx_desappr, Me.mo_desint, Me.xx_codalt, Me.mo_quant01, Me.mo_quant02, Me.mo_quant03, Me.mo_quant04, Me.mo_quant05, Me.mo_quant06, Me.mo_quant07, Me.mo_quant08, Me.mo_quant09, Me.mo_quant10, Me.mo_quant11, Me.mo_quant12, Me.mo_quant13, Me.mo_quant14, Me.mo_quant15, Me.mo_quant16, Me.mo_quant17, Me.mo_quant18, Me.mo_quant19, Me.mo_quant20, Me.mo_quant21, Me.mo_quant22, Me.mo_quant23, Me.mo_quant24, Me.mo_quaeva01, Me.mo_quaeva02, Me.mo_quaeva03, Me.mo_quaeva04, Me.mo_quaeva05, Me.mo_quaeva06, Me.mo_quaeva07, Me.mo_quaeva08, Me.mo_quaeva09, Me.mo_quaeva10, Me.mo_quaeva11, Me.mo_quaeva12, Me.mo_quaeva13, Me.mo_quaeva14, Me.mo_quaeva15, Me.mo_quaeva16, Me.mo_quaeva17, Me.mo_quaeva18, Me.mo_quaeva19, Me.mo_quaeva20, Me.mo_quaeva21, Me.mo_quaeva22, Me.mo_quaeva23, Me.mo_quaeva24, Me.mo_quapre01, Me.mo_quapre02, Me.mo_quapre03, Me.mo_quapre04, Me.mo_quapre05, Me.mo_quapre06, Me.mo_quapre07, Me.mo_quapre08, Me.mo_quapre09, Me.mo_quapre10, Me.mo_quapre11, Me.mo_quapre12, Me.mo_quapre13, Me.mo_quapre14, Me.mo_quapre15, Me.mo_quapre16, Me.mo_quapre17, Me.mo_quapre18, Me.mo_quapre19, Me.mo_quapre20, Me.mo_quapre21, Me.mo_quapre22, Me.mo_quapre23, Me.mo_quapre24, Me.xx_quadaeva01, Me.xx_quadaeva02, Me.xx_quadaeva03, Me.xx_quadaeva04, Me.xx_quadaeva05, Me.xx_quadaeva06, Me.xx_quadaeva07, Me.xx_quadaeva08, Me.xx_quadaeva09, Me.xx_quadaeva10, Me.xx_quadaeva11, Me.xx_quadaeva12, Me.xx_quadaeva13, Me.xx_quadaeva14, Me.xx_quadaeva15, Me.xx_quadaeva16, Me.xx_quadaeva17, Me.xx_quadaeva18, Me.xx_quadaeva19, Me.xx_quadaeva20, Me.xx_quadaeva21, Me.xx_quadaeva22, Me.xx_quadaeva23, Me.xx_quadaeva24, Me.mo_commeca2, Me.mo_subcommeca2, Me.xx_commeca2, Me.xx_numordweb, Me.xx_versweb, Me.xx_datpar, Me.mo_codcena, Me.xx_descena, Me.mo_codcfam, Me.xx_descfam, Me.mo_datini, Me.mo_datfin, Me.mo_codiva, Me.xx_desiva})
        Me.grvHlmo.CustomizationFormBounds = New System.Drawing.Rectangle(592, 326, 208, 170)
        Me.grvHlmo.Enabled = True
        Me.grvHlmo.GridControl = Me.grHlmo
        Me.grvHlmo.Name = "grvHlmo"
        Me.grvHlmo.OptionsCustomization.AllowRowSizing = True
        Me.grvHlmo.OptionsFilter.AllowFilterEditor = False
        Me.grvHlmo.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvHlmo.OptionsNavigation.UseTabKey = False
        Me.grvHlmo.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvHlmo.OptionsView.ColumnAutoWidth = False
        Me.grvHlmo.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvHlmo.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvHlmo.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvHlmo.OptionsView.ShowGroupPanel = False
        '
        'xx_seleziona
        '
        Me.xx_seleziona.AppearanceCell.Options.UseBackColor = True
        Me.xx_seleziona.AppearanceCell.Options.UseTextOptions = True
        Me.xx_seleziona.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_seleziona.Caption = "Seleziona"
        Me.xx_seleziona.Enabled = True
        Me.xx_seleziona.FieldName = "xx_seleziona"
        Me.xx_seleziona.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_seleziona.Name = "xx_seleziona"
        Me.xx_seleziona.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_seleziona.OptionsFilter.AllowFilter = False
        Me.xx_seleziona.Visible = True
        Me.xx_seleziona.VisibleIndex = 0
        '
        'xx_quadaeva
        '
        Me.xx_quadaeva.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva.Caption = "Qta da evadere"
        Me.xx_quadaeva.Enabled = True
        Me.xx_quadaeva.FieldName = "xx_quadaeva"
        Me.xx_quadaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva.Name = "xx_quadaeva"
        Me.xx_quadaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva.Visible = True
        Me.xx_quadaeva.VisibleIndex = 1
        '
        'xx_flevasdaeva
        '
        Me.xx_flevasdaeva.AppearanceCell.Options.UseBackColor = True
        Me.xx_flevasdaeva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_flevasdaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_flevasdaeva.Caption = "Evaso C/S"
        Me.xx_flevasdaeva.Enabled = True
        Me.xx_flevasdaeva.FieldName = "xx_flevasdaeva"
        Me.xx_flevasdaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_flevasdaeva.Name = "xx_flevasdaeva"
        Me.xx_flevasdaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_flevasdaeva.OptionsFilter.AllowFilter = False
        Me.xx_flevasdaeva.Visible = True
        Me.xx_flevasdaeva.VisibleIndex = 2
        '
        'xx_conto
        '
        Me.xx_conto.AppearanceCell.Options.UseBackColor = True
        Me.xx_conto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_conto.Caption = "Conto"
        Me.xx_conto.Enabled = False
        Me.xx_conto.FieldName = "xx_conto"
        Me.xx_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_conto.Name = "xx_conto"
        Me.xx_conto.OptionsColumn.AllowEdit = False
        Me.xx_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_conto.OptionsColumn.ReadOnly = True
        Me.xx_conto.OptionsFilter.AllowFilter = False
        Me.xx_conto.Visible = True
        Me.xx_conto.VisibleIndex = 3
        '
        'xx_desconto
        '
        Me.xx_desconto.AppearanceCell.Options.UseBackColor = True
        Me.xx_desconto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desconto.Caption = "Descr. Conto"
        Me.xx_desconto.Enabled = False
        Me.xx_desconto.FieldName = "xx_desconto"
        Me.xx_desconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desconto.Name = "xx_desconto"
        Me.xx_desconto.OptionsColumn.AllowEdit = False
        Me.xx_desconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desconto.OptionsColumn.ReadOnly = True
        Me.xx_desconto.OptionsFilter.AllowFilter = False
        Me.xx_desconto.Visible = True
        Me.xx_desconto.VisibleIndex = 4
        '
        'mo_codart
        '
        Me.mo_codart.AppearanceCell.Options.UseBackColor = True
        Me.mo_codart.AppearanceCell.Options.UseTextOptions = True
        Me.mo_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_codart.Caption = "Articolo"
        Me.mo_codart.Enabled = False
        Me.mo_codart.FieldName = "mo_codart"
        Me.mo_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_codart.Name = "mo_codart"
        Me.mo_codart.OptionsColumn.AllowEdit = False
        Me.mo_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_codart.OptionsColumn.ReadOnly = True
        Me.mo_codart.OptionsFilter.AllowFilter = False
        Me.mo_codart.Visible = True
        Me.mo_codart.VisibleIndex = 5
        '
        'mo_descr
        '
        Me.mo_descr.AppearanceCell.Options.UseBackColor = True
        Me.mo_descr.AppearanceCell.Options.UseTextOptions = True
        Me.mo_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_descr.Caption = "Descr. Articolo"
        Me.mo_descr.Enabled = False
        Me.mo_descr.FieldName = "mo_descr"
        Me.mo_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_descr.Name = "mo_descr"
        Me.mo_descr.OptionsColumn.AllowEdit = False
        Me.mo_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_descr.OptionsColumn.ReadOnly = True
        Me.mo_descr.OptionsFilter.AllowFilter = False
        Me.mo_descr.Visible = True
        Me.mo_descr.VisibleIndex = 6
        '
        'mo_magaz
        '
        Me.mo_magaz.AppearanceCell.Options.UseBackColor = True
        Me.mo_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.mo_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_magaz.Caption = "Magazzino"
        Me.mo_magaz.Enabled = False
        Me.mo_magaz.FieldName = "mo_magaz"
        Me.mo_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_magaz.Name = "mo_magaz"
        Me.mo_magaz.OptionsColumn.AllowEdit = False
        Me.mo_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_magaz.OptionsColumn.ReadOnly = True
        Me.mo_magaz.OptionsFilter.AllowFilter = False
        Me.mo_magaz.Visible = True
        Me.mo_magaz.VisibleIndex = 7
        '
        'xx_magaz
        '
        Me.xx_magaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_magaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_magaz.Caption = "Descr. magazzino"
        Me.xx_magaz.Enabled = False
        Me.xx_magaz.FieldName = "xx_magaz"
        Me.xx_magaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
    End Sub
End Class

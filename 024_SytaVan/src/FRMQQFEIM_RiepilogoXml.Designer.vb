Partial Class FRMQQFEIM
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart3()
        Me.XmlOrdineRNumLinea.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlOrdineRNumLinea.Name = "XmlOrdineRNumLinea"
        Me.XmlOrdineRNumLinea.OptionsColumn.AllowEdit = False
        Me.XmlOrdineRNumLinea.OptionsColumn.ReadOnly = True
        Me.XmlOrdineRNumLinea.Visible = True
        Me.XmlOrdineRNumLinea.VisibleIndex = 0
        Me.XmlOrdineRArtCod.AppearanceCell.Options.UseBackColor = True
        Me.XmlOrdineRArtCod.AppearanceCell.Options.UseTextOptions = True
        Me.XmlOrdineRArtCod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlOrdineRArtCod.Caption = "Cod.Art."
        Me.XmlOrdineRArtCod.Enabled = False
        Me.XmlOrdineRArtCod.FieldName = "XmlOrdineRArtCod"
        Me.XmlOrdineRArtCod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlOrdineRArtCod.Name = "XmlOrdineRArtCod"
        Me.XmlOrdineRArtCod.OptionsColumn.AllowEdit = False
        Me.XmlOrdineRArtCod.OptionsColumn.ReadOnly = True
        Me.XmlOrdineRArtCod.Visible = True
        Me.XmlOrdineRArtCod.VisibleIndex = 1
        Me.XmlOrdineRArtDes.AppearanceCell.Options.UseBackColor = True
        Me.XmlOrdineRArtDes.AppearanceCell.Options.UseTextOptions = True
        Me.XmlOrdineRArtDes.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlOrdineRArtDes.Caption = "Descrizione"
        Me.XmlOrdineRArtDes.Enabled = False
        Me.XmlOrdineRArtDes.FieldName = "XmlOrdineRArtDes"
        Me.XmlOrdineRArtDes.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlOrdineRArtDes.Name = "XmlOrdineRArtDes"
        Me.XmlOrdineRArtDes.OptionsColumn.AllowEdit = False
        Me.XmlOrdineRArtDes.OptionsColumn.ReadOnly = True
        Me.XmlOrdineRArtDes.Visible = True
        Me.XmlOrdineRArtDes.VisibleIndex = 2
        Me.XmlOrdineRUnMis.AppearanceCell.Options.UseBackColor = True
        Me.XmlOrdineRUnMis.AppearanceCell.Options.UseTextOptions = True
        Me.XmlOrdineRUnMis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlOrdineRUnMis.Caption = "UM"
        Me.XmlOrdineRUnMis.Enabled = False
        Me.XmlOrdineRUnMis.FieldName = "XmlOrdineRUnMis"
        Me.XmlOrdineRUnMis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlOrdineRUnMis.Name = "XmlOrdineRUnMis"
        Me.XmlOrdineRUnMis.OptionsColumn.AllowEdit = False
        Me.XmlOrdineRUnMis.OptionsColumn.ReadOnly = True
        Me.XmlOrdineRUnMis.Visible = True
        Me.XmlOrdineRUnMis.VisibleIndex = 3
        Me.XmlOrdineRQta.AppearanceCell.Options.UseBackColor = True
        Me.XmlOrdineRQta.AppearanceCell.Options.UseTextOptions = True
        Me.XmlOrdineRQta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlOrdineRQta.Caption = "Q.tà"
        Me.XmlOrdineRQta.Enabled = False
        Me.XmlOrdineRQta.FieldName = "XmlOrdineRQta"
        Me.XmlOrdineRQta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlOrdineRQta.Name = "XmlOrdineRQta"
        Me.XmlOrdineRQta.OptionsColumn.AllowEdit = False
        Me.XmlOrdineRQta.OptionsColumn.ReadOnly = True
        Me.XmlOrdineRQta.Visible = True
        Me.XmlOrdineRQta.VisibleIndex = 4
        Me.XmlOrdineRPrezzo.AppearanceCell.Options.UseBackColor = True
        Me.XmlOrdineRPrezzo.AppearanceCell.Options.UseTextOptions = True
        Me.XmlOrdineRPrezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlOrdineRPrezzo.Caption = "Prezzo"
        Me.XmlOrdineRPrezzo.Enabled = False
        Me.XmlOrdineRPrezzo.FieldName = "XmlOrdineRPrezzo"
        Me.XmlOrdineRPrezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlOrdineRPrezzo.Name = "XmlOrdineRPrezzo"
        Me.XmlOrdineRPrezzo.OptionsColumn.AllowEdit = False
        Me.XmlOrdineRPrezzo.OptionsColumn.ReadOnly = True
        Me.XmlOrdineRPrezzo.Visible = True
        Me.XmlOrdineRPrezzo.VisibleIndex = 5
        Me.XmlOrdineRValRiga.AppearanceCell.Options.UseBackColor = True
        Me.XmlOrdineRValRiga.AppearanceCell.Options.UseTextOptions = True
        Me.XmlOrdineRValRiga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlOrdineRValRiga.Caption = "Valore Riga"
        Me.XmlOrdineRValRiga.Enabled = False
        Me.XmlOrdineRValRiga.FieldName = "XmlOrdineRValRiga"
        Me.XmlOrdineRValRiga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlOrdineRValRiga.Name = "XmlOrdineRValRiga"
        Me.XmlOrdineRValRiga.OptionsColumn.AllowEdit = False
        Me.XmlOrdineRValRiga.OptionsColumn.ReadOnly = True
        Me.XmlOrdineRValRiga.Visible = True
        Me.XmlOrdineRValRiga.VisibleIndex = 6
        Me.XmlOrdineRAliqIva.AppearanceCell.Options.UseBackColor = True
        Me.XmlOrdineRAliqIva.AppearanceCell.Options.UseTextOptions = True
        Me.XmlOrdineRAliqIva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlOrdineRAliqIva.Caption = "Aliq.Iva"
        Me.XmlOrdineRAliqIva.Enabled = False
        Me.XmlOrdineRAliqIva.FieldName = "XmlOrdineRAliqIva"
        Me.XmlOrdineRAliqIva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlOrdineRAliqIva.Name = "XmlOrdineRAliqIva"
        Me.XmlOrdineRAliqIva.OptionsColumn.AllowEdit = False
        Me.XmlOrdineRAliqIva.OptionsColumn.ReadOnly = True
        Me.XmlOrdineRAliqIva.Visible = True
        Me.XmlOrdineRAliqIva.VisibleIndex = 7
        Me.XmlOrdineRNaturaEse.AppearanceCell.Options.UseBackColor = True
        Me.XmlOrdineRNaturaEse.AppearanceCell.Options.UseTextOptions = True
        Me.XmlOrdineRNaturaEse.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlOrdineRNaturaEse.Caption = "Natura"
        Me.XmlOrdineRNaturaEse.Enabled = False
        Me.XmlOrdineRNaturaEse.FieldName = "XmlOrdineRNaturaEse"
        Me.XmlOrdineRNaturaEse.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlOrdineRNaturaEse.Name = "XmlOrdineRNaturaEse"
        Me.XmlOrdineRNaturaEse.OptionsColumn.AllowEdit = False
        Me.XmlOrdineRNaturaEse.OptionsColumn.ReadOnly = True
        Me.XmlOrdineRNaturaEse.Visible = True
        Me.XmlOrdineRNaturaEse.VisibleIndex = 8
        Me.xml_sconto.AppearanceCell.Options.UseBackColor = True
        Me.xml_sconto.AppearanceCell.Options.UseTextOptions = True
        Me.xml_sconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xml_sconto.Caption = "SolnonexGridColumn1"
        Me.xml_sconto.Enabled = False
        Me.xml_sconto.FieldName = "xml_sconto"
        Me.xml_sconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xml_sconto.Name = "xml_sconto"
        Me.xml_sconto.OptionsColumn.AllowEdit = False
        Me.xml_sconto.OptionsColumn.ReadOnly = True
        Me.xml_sconto.Visible = True
        Me.xml_sconto.VisibleIndex = 9
        '
        'tpXmlRiepFatt
        '
        Me.tpXmlRiepFatt.AllowDrop = True
        Me.tpXmlRiepFatt.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tpXmlRiepFatt.Appearance.Header.Options.UseFont = True
        Me.tpXmlRiepFatt.Controls.Add(Me.pnXmlRiepFatt)
        Me.tpXmlRiepFatt.Enable = True
        Me.tpXmlRiepFatt.Name = "tpXmlRiepFatt"
        Me.tpXmlRiepFatt.Size = New System.Drawing.Size(533, 146)
        Me.tpXmlRiepFatt.Text = "&2 - Riepilogo Fattura"
        '
        'pnXmlRiepFatt
        '
        Me.pnXmlRiepFatt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnXmlRiepFatt.Appearance.Options.UseBackColor = True
        Me.pnXmlRiepFatt.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnXmlRiepFatt.Controls.Add(Me.flXmlRiepFatt)
        Me.pnXmlRiepFatt.Controls.Add(Me.gbXmlRiepFatt)
        Me.pnXmlRiepFatt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnXmlRiepFatt.Location = New System.Drawing.Point(0, 0)
        Me.pnXmlRiepFatt.Name = "pnXmlRiepFatt"
        Me.pnXmlRiepFatt.Size = New System.Drawing.Size(533, 146)
        '
        'flXmlRiepFatt
        '
        Me.flXmlRiepFatt.AllowDrop = True
        Me.flXmlRiepFatt.AutoScroll = True
        Me.flXmlRiepFatt.Controls.Add(Me.gbXmlFattCastIva)
        Me.flXmlRiepFatt.Controls.Add(Me.gbXmlFattSpese)
        Me.flXmlRiepFatt.Controls.Add(Me.gbXmlFattScaden)
        Me.flXmlRiepFatt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flXmlRiepFatt.Location = New System.Drawing.Point(0, 28)
        Me.flXmlRiepFatt.Name = "flXmlRiepFatt"
        Me.flXmlRiepFatt.Size = New System.Drawing.Size(533, 118)
        Me.flXmlRiepFatt.TabIndex = 96
        '
        'gbXmlFattCastIva
        '
        Me.gbXmlFattCastIva.AllowDrop = True
        Me.gbXmlFattCastIva.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbXmlFattCastIva.Appearance.Options.UseBackColor = True
        Me.gbXmlFattCastIva.Controls.Add(Me.grXmlFattCastIva)
        Me.gbXmlFattCastIva.Controls.Add(Me.pnXmlFattCastIva)
        Me.gbXmlFattCastIva.Location = New System.Drawing.Point(4, 4)
        Me.gbXmlFattCastIva.Margin = New System.Windows.Forms.Padding(4)
        Me.gbXmlFattCastIva.Name = "gbXmlFattCastIva"
        Me.gbXmlFattCastIva.Size = New System.Drawing.Size(688, 248)
        Me.gbXmlFattCastIva.Text = "CASTELLETTO IVA"
        Me.gbXmlFattCastIva.Tile = True
        Me.gbXmlFattCastIva.TileIndex = 0
        '
        'grXmlFattCastIva
        '
        Me.grXmlFattCastIva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grXmlFattCastIva.Location = New System.Drawing.Point(2, 41)
        Me.grXmlFattCastIva.MainView = Me.grvXmlFattCastIva
        Me.grXmlFattCastIva.Name = "grXmlFattCastIva"
        Me.grXmlFattCastIva.Size = New System.Drawing.Size(684, 205)
        Me.grXmlFattCastIva.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvXmlFattCastIva})
        '
        'grvXmlFattCastIva
        '
        Me.grvXmlFattCastIva.ActiveFilterEnabled = False
        Me.grvXmlFattCastIva.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvXmlFattCastIva.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.XmlFattCastIvaId, Me.XmlFattCastIvaAliq, Me.XmlFattCastIvaNatura, Me.XmlFattCastIvaImponibile, Me.XmlFattCastIvaImposta, Me.XmlFattCastIvaRifNor})
        Me.grvXmlFattCastIva.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvXmlFattCastIva.Enabled = True
        Me.grvXmlFattCastIva.GridControl = Me.grXmlFattCastIva
        Me.grvXmlFattCastIva.Name = "grvXmlFattCastIva"
        Me.grvXmlFattCastIva.OptionsCustomization.AllowRowSizing = True
        Me.grvXmlFattCastIva.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvXmlFattCastIva.OptionsNavigation.UseTabKey = False
        Me.grvXmlFattCastIva.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvXmlFattCastIva.OptionsView.ColumnAutoWidth = False
        Me.grvXmlFattCastIva.OptionsView.EnableAppearanceEvenRow = True
        Me.grvXmlFattCastIva.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvXmlFattCastIva.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvXmlFattCastIva.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvXmlFattCastIva.OptionsView.ShowGroupPanel = False
        '
        'XmlFattCastIvaId
        '
        Me.XmlFattCastIvaId.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattCastIvaId.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattCastIvaId.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattCastIvaId.Caption = "ID"
        Me.XmlFattCastIvaId.Enabled = False
        Me.XmlFattCastIvaId.FieldName = "XmlFattCastIvaId"
        Me.XmlFattCastIvaId.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattCastIvaId.Name = "XmlFattCastIvaId"
        Me.XmlFattCastIvaId.OptionsColumn.AllowEdit = False
        Me.XmlFattCastIvaId.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattCastIvaId.OptionsColumn.ReadOnly = True
        Me.XmlFattCastIvaId.OptionsFilter.AllowFilter = False
        Me.XmlFattCastIvaId.Visible = True
        Me.XmlFattCastIvaId.VisibleIndex = 0
        '
        'XmlFattCastIvaAliq
        '
        Me.XmlFattCastIvaAliq.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattCastIvaAliq.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattCastIvaAliq.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattCastIvaAliq.Caption = "Aliq.IVA"
        Me.XmlFattCastIvaAliq.Enabled = False
        Me.XmlFattCastIvaAliq.FieldName = "XmlFattCastIvaAliq"
        Me.XmlFattCastIvaAliq.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattCastIvaAliq.Name = "XmlFattCastIvaAliq"
        Me.XmlFattCastIvaAliq.OptionsColumn.AllowEdit = False
        Me.XmlFattCastIvaAliq.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattCastIvaAliq.OptionsColumn.ReadOnly = True
        Me.XmlFattCastIvaAliq.OptionsFilter.AllowFilter = False
        Me.XmlFattCastIvaAliq.Visible = True
        Me.XmlFattCastIvaAliq.VisibleIndex = 1
        Me.XmlFattCastIvaAliq.Width = 70
        '
        'XmlFattCastIvaNatura
        '
        Me.XmlFattCastIvaNatura.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattCastIvaNatura.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattCastIvaNatura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattCastIvaNatura.Caption = "Natura"
        Me.XmlFattCastIvaNatura.Enabled = False
        Me.XmlFattCastIvaNatura.FieldName = "XmlFattCastIvaNatura"
        Me.XmlFattCastIvaNatura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattCastIvaNatura.Name = "XmlFattCastIvaNatura"
        Me.XmlFattCastIvaNatura.OptionsColumn.AllowEdit = False
        Me.XmlFattCastIvaNatura.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattCastIvaNatura.OptionsColumn.ReadOnly = True
        Me.XmlFattCastIvaNatura.OptionsFilter.AllowFilter = False
        Me.XmlFattCastIvaNatura.Visible = True
        Me.XmlFattCastIvaNatura.VisibleIndex = 2
        '
        'XmlFattCastIvaImponibile
        '
        Me.XmlFattCastIvaImponibile.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattCastIvaImponibile.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattCastIvaImponibile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattCastIvaImponibile.Caption = "Imponibile"
        Me.XmlFattCastIvaImponibile.Enabled = False
        Me.XmlFattCastIvaImponibile.FieldName = "XmlFattCastIvaImponibile"
        Me.XmlFattCastIvaImponibile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattCastIvaImponibile.Name = "XmlFattCastIvaImponibile"
        Me.XmlFattCastIvaImponibile.OptionsColumn.AllowEdit = False
        Me.XmlFattCastIvaImponibile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattCastIvaImponibile.OptionsColumn.ReadOnly = True
        Me.XmlFattCastIvaImponibile.OptionsFilter.AllowFilter = False
        Me.XmlFattCastIvaImponibile.Visible = True
        Me.XmlFattCastIvaImponibile.VisibleIndex = 3
        Me.XmlFattCastIvaImponibile.Width = 70
        '
        'XmlFattCastIvaImposta
        '
        Me.XmlFattCastIvaImposta.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattCastIvaImposta.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattCastIvaImposta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattCastIvaImposta.Caption = "Imposta"
        Me.XmlFattCastIvaImposta.Enabled = False
        Me.XmlFattCastIvaImposta.FieldName = "XmlFattCastIvaImposta"
        Me.XmlFattCastIvaImposta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattCastIvaImposta.Name = "XmlFattCastIvaImposta"
        Me.XmlFattCastIvaImposta.OptionsColumn.AllowEdit = False
        Me.XmlFattCastIvaImposta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattCastIvaImposta.OptionsColumn.ReadOnly = True
        Me.XmlFattCastIvaImposta.OptionsFilter.AllowFilter = False
        Me.XmlFattCastIvaImposta.Visible = True
        Me.XmlFattCastIvaImposta.VisibleIndex = 4
        Me.XmlFattCastIvaImposta.Width = 70
        '
        'XmlFattCastIvaRifNor
        '
        Me.XmlFattCastIvaRifNor.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattCastIvaRifNor.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattCastIvaRifNor.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattCastIvaRifNor.Caption = "Rif.Normativo"
        Me.XmlFattCastIvaRifNor.Enabled = False
        Me.XmlFattCastIvaRifNor.FieldName = "XmlFattCastIvaRifNor"
        Me.XmlFattCastIvaRifNor.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattCastIvaRifNor.Name = "XmlFattCastIvaRifNor"
        Me.XmlFattCastIvaRifNor.OptionsColumn.AllowEdit = False
        Me.XmlFattCastIvaRifNor.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattCastIvaRifNor.OptionsColumn.ReadOnly = True
        Me.XmlFattCastIvaRifNor.OptionsFilter.AllowFilter = False
        Me.XmlFattCastIvaRifNor.Visible = True
        Me.XmlFattCastIvaRifNor.VisibleIndex = 5
        '
        'pnXmlFattCastIva
        '
        Me.pnXmlFattCastIva.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnXmlFattCastIva.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnXmlFattCastIva.Location = New System.Drawing.Point(2, 21)
        Me.pnXmlFattCastIva.Name = "pnXmlFattCastIva"
        Me.pnXmlFattCastIva.Size = New System.Drawing.Size(684, 20)
        '
        'gbXmlFattSpese
        '
        Me.gbXmlFattSpese.AllowDrop = True
        Me.gbXmlFattSpese.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbXmlFattSpese.Appearance.Options.UseBackColor = True
        Me.gbXmlFattSpese.Controls.Add(Me.edXmlFattBollo)
        Me.gbXmlFattSpese.Controls.Add(Me.lbXmlFattBollo)
        Me.gbXmlFattSpese.Location = New System.Drawing.Point(4, 260)
        Me.gbXmlFattSpese.Margin = New System.Windows.Forms.Padding(4)
        Me.gbXmlFattSpese.Name = "gbXmlFattSpese"
        Me.gbXmlFattSpese.ShowCaption = False
        Me.gbXmlFattSpese.Size = New System.Drawing.Size(456, 28)
        Me.gbXmlFattSpese.Text = "SPESE"
        Me.gbXmlFattSpese.Tile = True
        Me.gbXmlFattSpese.TileIndex = 1
        '
        'edXmlFattBollo
        '
        Me.edXmlFattBollo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXmlFattBollo.Location = New System.Drawing.Point(44, 4)
        Me.edXmlFattBollo.Name = "edXmlFattBollo"
        Me.edXmlFattBollo.Properties.Appearance.Options.UseTextOptions = True
        Me.edXmlFattBollo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXmlFattBollo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXmlFattBollo.Properties.MaxLength = 65536
        Me.edXmlFattBollo.Properties.ReadOnly = True
        Me.edXmlFattBollo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXmlFattBollo.Size = New System.Drawing.Size(64, 20)
        '
        'lbXmlFattBollo
        '
        Me.lbXmlFattBollo.BackColor = System.Drawing.Color.Transparent
        Me.lbXmlFattBollo.Location = New System.Drawing.Point(4, 4)
        Me.lbXmlFattBollo.Name = "lbXmlFattBollo"
        Me.lbXmlFattBollo.SOLNONEXBordeStyle = SOLNONEXLabel.SOLNONEXBorderStyle.Inscrivi_stile
        Me.lbXmlFattBollo.Size = New System.Drawing.Size(36, 20)
        Me.lbXmlFattBollo.Text = "Bolli"
        Me.lbXmlFattBollo.UseMnemonic = False
        '
        'gbXmlFattScaden
        '
        Me.gbXmlFattScaden.AllowDrop = True
        Me.gbXmlFattScaden.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbXmlFattScaden.Appearance.Options.UseBackColor = True
        Me.gbXmlFattScaden.Controls.Add(Me.grXmlFattScaden)
        Me.gbXmlFattScaden.Location = New System.Drawing.Point(4, 296)
        Me.gbXmlFattScaden.Margin = New System.Windows.Forms.Padding(4)
        Me.gbXmlFattScaden.Name = "gbXmlFattScaden"
        Me.gbXmlFattScaden.Size = New System.Drawing.Size(688, 248)
        Me.gbXmlFattScaden.Text = "RATE SCADENZE"
        Me.gbXmlFattScaden.Tile = True
        Me.gbXmlFattScaden.TileIndex = 2
        '
        'grXmlFattScaden
        '
        Me.grXmlFattScaden.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grXmlFattScaden.Location = New System.Drawing.Point(2, 21)
        Me.grXmlFattScaden.MainView = Me.grvXmlFattScaden
        Me.grXmlFattScaden.Name = "grXmlFattScaden"
        Me.grXmlFattScaden.Size = New System.Drawing.Size(684, 225)
        Me.grXmlFattScaden.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvXmlFattScaden})
        '
        'grvXmlFattScaden
        '
        Me.grvXmlFattScaden.ActiveFilterEnabled = False
        Me.grvXmlFattScaden.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvXmlFattScaden.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvXmlFattScaden.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.XmlFattScadId, Me.XmlFattScadModPag, Me.XmlFattScadDataScad, Me.XmlFattScadImporto, Me.XmlFattScadCondPag, Me.XmlFattScadCodPag, Me.XmlFattScadIstFin, Me.XmlFattScadIBAN, Me.XmlFattScadBeneficiario})
        Me.grvXmlFattScaden.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvXmlFattScaden.Enabled = True
        Me.grvXmlFattScaden.GridControl = Me.grXmlFattScaden
        Me.grvXmlFattScaden.Name = "grvXmlFattScaden"
        Me.grvXmlFattScaden.OptionsCustomization.AllowRowSizing = True
        Me.grvXmlFattScaden.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvXmlFattScaden.OptionsNavigation.UseTabKey = False
        Me.grvXmlFattScaden.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvXmlFattScaden.OptionsView.ColumnAutoWidth = False
        Me.grvXmlFattScaden.OptionsView.EnableAppearanceEvenRow = True
        Me.grvXmlFattScaden.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvXmlFattScaden.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvXmlFattScaden.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvXmlFattScaden.OptionsView.ShowGroupPanel = False
        '
        'XmlFattScadId
        '
        Me.XmlFattScadId.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattScadId.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattScadId.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattScadId.Caption = "ID"
        Me.XmlFattScadId.Enabled = False
        Me.XmlFattScadId.FieldName = "XmlFattScadId"
        Me.XmlFattScadId.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattScadId.Name = "XmlFattScadId"
        Me.XmlFattScadId.OptionsColumn.AllowEdit = False
        Me.XmlFattScadId.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattScadId.OptionsColumn.ReadOnly = True
        Me.XmlFattScadId.OptionsFilter.AllowFilter = False
        Me.XmlFattScadId.Visible = True
        Me.XmlFattScadId.VisibleIndex = 0
        '
        'XmlFattScadModPag
        '
        Me.XmlFattScadModPag.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattScadModPag.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattScadModPag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattScadModPag.Caption = "Mod.Pag."
        Me.XmlFattScadModPag.Enabled = False
        Me.XmlFattScadModPag.FieldName = "XmlFattScadModPag"
        Me.XmlFattScadModPag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattScadModPag.Name = "XmlFattScadModPag"
        Me.XmlFattScadModPag.OptionsColumn.AllowEdit = False
        Me.XmlFattScadModPag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattScadModPag.OptionsColumn.ReadOnly = True
        Me.XmlFattScadModPag.OptionsFilter.AllowFilter = False
        Me.XmlFattScadModPag.Visible = True
        Me.XmlFattScadModPag.VisibleIndex = 1
        '
        'XmlFattScadDataScad
        '
        Me.XmlFattScadDataScad.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattScadDataScad.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattScadDataScad.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattScadDataScad.Caption = "Data Scad."
        Me.XmlFattScadDataScad.Enabled = False
        Me.XmlFattScadDataScad.FieldName = "XmlFattScadDataScad"
        Me.XmlFattScadDataScad.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattScadDataScad.Name = "XmlFattScadDataScad"
        Me.XmlFattScadDataScad.OptionsColumn.AllowEdit = False
        Me.XmlFattScadDataScad.OptionsColumn.ReadOnly = True
        Me.XmlFattScadDataScad.Visible = True
        Me.XmlFattScadDataScad.VisibleIndex = 2
        '
        'XmlFattScadImporto
        '
        Me.XmlFattScadImporto.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattScadImporto.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattScadImporto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattScadImporto.Caption = "Importo"
        Me.XmlFattScadImporto.Enabled = False
        Me.XmlFattScadImporto.FieldName = "XmlFattScadImporto"
        Me.XmlFattScadImporto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattScadImporto.Name = "XmlFattScadImporto"
        Me.XmlFattScadImporto.OptionsColumn.AllowEdit = False
        Me.XmlFattScadImporto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattScadImporto.OptionsColumn.ReadOnly = True
        Me.XmlFattScadImporto.OptionsFilter.AllowFilter = False
        Me.XmlFattScadImporto.Visible = True
        Me.XmlFattScadImporto.VisibleIndex = 3
        Me.XmlFattScadImporto.Width = 70
        '
        'XmlFattScadCondPag
        '
        Me.XmlFattScadCondPag.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattScadCondPag.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattScadCondPag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattScadCondPag.Caption = "Cond.Pag."
        Me.XmlFattScadCondPag.Enabled = False
        Me.XmlFattScadCondPag.FieldName = "XmlFattScadCondPag"
        Me.XmlFattScadCondPag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattScadCondPag.Name = "XmlFattScadCondPag"
        Me.XmlFattScadCondPag.OptionsColumn.AllowEdit = False
        Me.XmlFattScadCondPag.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattScadCondPag.OptionsColumn.ReadOnly = True
        Me.XmlFattScadCondPag.OptionsFilter.AllowFilter = False
        Me.XmlFattScadCondPag.Width = 70
        '
        'XmlFattScadCodPag
        '
        Me.XmlFattScadCodPag.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattScadCodPag.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattScadCodPag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattScadCodPag.Caption = "Cod.Pag."
        Me.XmlFattScadCodPag.Enabled = False
        Me.XmlFattScadCodPag.FieldName = "XmlFattScadCodPag"
        Me.XmlFattScadCodPag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattScadCodPag.Name = "XmlFattScadCodPag"
        Me.XmlFattScadCodPag.OptionsColumn.AllowEdit = False
        Me.XmlFattScadCodPag.OptionsColumn.ReadOnly = True
        Me.XmlFattScadCodPag.Width = 68
        '
        'XmlFattScadIstFin
        '
        Me.XmlFattScadIstFin.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattScadIstFin.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattScadIstFin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattScadIstFin.Caption = "Banca"
        Me.XmlFattScadIstFin.Enabled = False
        Me.XmlFattScadIstFin.FieldName = "XmlFattScadIstFin"
        Me.XmlFattScadIstFin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattScadIstFin.Name = "XmlFattScadIstFin"
        Me.XmlFattScadIstFin.OptionsColumn.AllowEdit = False
        Me.XmlFattScadIstFin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattScadIstFin.OptionsColumn.ReadOnly = True
        Me.XmlFattScadIstFin.OptionsFilter.AllowFilter = False
        Me.XmlFattScadIstFin.Visible = True
        Me.XmlFattScadIstFin.VisibleIndex = 4
        '
        'XmlFattScadIBAN
        '
        Me.XmlFattScadIBAN.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattScadIBAN.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattScadIBAN.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattScadIBAN.Caption = "IBAN"
        Me.XmlFattScadIBAN.Enabled = False
        Me.XmlFattScadIBAN.FieldName = "XmlFattScadIBAN"
        Me.XmlFattScadIBAN.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattScadIBAN.Name = "XmlFattScadIBAN"
        Me.XmlFattScadIBAN.OptionsColumn.AllowEdit = False
        Me.XmlFattScadIBAN.OptionsColumn.ReadOnly = True
        Me.XmlFattScadIBAN.Visible = True
        Me.XmlFattScadIBAN.VisibleIndex = 5
        '
        'XmlFattScadBeneficiario
        '
        Me.XmlFattScadBeneficiario.AppearanceCell.Options.UseBackColor = True
        Me.XmlFattScadBeneficiario.AppearanceCell.Options.UseTextOptions = True
        Me.XmlFattScadBeneficiario.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.XmlFattScadBeneficiario.Caption = "Beneficiario"
        Me.XmlFattScadBeneficiario.Enabled = False
        Me.XmlFattScadBeneficiario.FieldName = "XmlFattScadBeneficiario"
        Me.XmlFattScadBeneficiario.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.XmlFattScadBeneficiario.Name = "XmlFattScadBeneficiario"
        Me.XmlFattScadBeneficiario.OptionsColumn.AllowEdit = False
        Me.XmlFattScadBeneficiario.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.XmlFattScadBeneficiario.OptionsColumn.ReadOnly = True
        Me.XmlFattScadBeneficiario.OptionsFilter.AllowFilter = False
        Me.XmlFattScadBeneficiario.Visible = True
        Me.XmlFattScadBeneficiario.VisibleIndex = 6
        Me.XmlFattScadBeneficiario.Width = 70
        '
        'gbXmlRiepFatt
        '
        Me.gbXmlRiepFatt.AllowDrop = True
        Me.gbXmlRiepFatt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbXmlRiepFatt.Appearance.Options.UseBackColor = True
        Me.gbXmlRiepFatt.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbXmlRiepFatt.Location = New System.Drawing.Point(0, 0)
        Me.gbXmlRiepFatt.Name = "gbXmlRiepFatt"
        Me.gbXmlRiepFatt.ShowCaption = False
        Me.gbXmlRiepFatt.Size = New System.Drawing.Size(533, 28)
        '
        'tpXmlAnteprima
        '
        Me.tpXmlAnteprima.AllowDrop = True
        Me.tpXmlAnteprima.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tpXmlAnteprima.Appearance.Header.Options.UseFont = True
        Me.tpXmlAnteprima.Controls.Add(Me.pnXmlAnteShow)
        Me.tpXmlAnteprima.Controls.Add(Me.pnXmlAnteSelect)
        Me.tpXmlAnteprima.Enable = True
        Me.tpXmlAnteprima.Name = "tpXmlAnteprima"
        Me.tpXmlAnteprima.Size = New System.Drawing.Size(539, 177)
        Me.tpXmlAnteprima.Text = "Anteprima"
        '
        'pnXmlAnteShow
        '
        Me.pnXmlAnteShow.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnXmlAnteShow.Appearance.Options.UseBackColor = True
        Me.pnXmlAnteShow.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnXmlAnteShow.Controls.Add(Me.wbXmlAnte)
        Me.pnXmlAnteShow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnXmlAnteShow.Location = New System.Drawing.Point(0, 32)
        Me.pnXmlAnteShow.Name = "pnXmlAnteShow"
        Me.pnXmlAnteShow.Size = New System.Drawing.Size(539, 145)
        '
        'wbXmlAnte
        '
        Me.wbXmlAnte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbXmlAnte.DocumentHtml = ""
        Me.wbXmlAnte.Location = New System.Drawing.Point(0, 0)
        Me.wbXmlAnte.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbXmlAnte.Name = "wbXmlAnte"
        Me.wbXmlAnte.Size = New System.Drawing.Size(539, 145)
        Me.wbXmlAnte.TabIndex = 10
        '
        'pnXmlAnteSelect
        '
        Me.pnXmlAnteSelect.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnXmlAnteSelect.Appearance.Options.UseBackColor = True
        Me.pnXmlAnteSelect.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnXmlAnteSelect.Controls.Add(Me.chkXmlAnteAutoSize)
        Me.pnXmlAnteSelect.Controls.Add(Me.lbXmlAnteSel)
        Me.pnXmlAnteSelect.Controls.Add(Me.cmbXmlAnteSel)
        Me.pnXmlAnteSelect.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnXmlAnteSelect.Location = New System.Drawing.Point(0, 0)
        Me.pnXmlAnteSelect.Name = "pnXmlAnteSelect"
        Me.pnXmlAnteSelect.Size = New System.Drawing.Size(539, 32)
        '
        'chkXmlAnteAutoSize
        '
        Me.chkXmlAnteAutoSize.Location = New System.Drawing.Point(356, 4)
        Me.chkXmlAnteAutoSize.Name = "chkXmlAnteAutoSize"
        Me.chkXmlAnteAutoSize.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkXmlAnteAutoSize.Properties.Appearance.Options.UseBackColor = True
        Me.chkXmlAnteAutoSize.Properties.Appearance.Options.UseTextOptions = True
        Me.chkXmlAnteAutoSize.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.chkXmlAnteAutoSize.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkXmlAnteAutoSize.Properties.AutoHeight = False
        Me.chkXmlAnteAutoSize.Properties.Caption = "Autosize"
        Me.chkXmlAnteAutoSize.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style15
    End Sub

End Class

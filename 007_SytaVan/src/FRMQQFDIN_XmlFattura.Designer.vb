Partial Class FRMQQFDIN
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQFDIN))
        Me.tpXmlRiepFatt.Controls.Add(Me.pnXmlRiepFatt)
        Me.tpXmlRiepFatt.Enable = True
        Me.tpXmlRiepFatt.Name = "tpXmlRiepFatt"
        Me.tpXmlRiepFatt.Size = New System.Drawing.Size(533, 142)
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
        Me.pnXmlRiepFatt.Size = New System.Drawing.Size(533, 142)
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
        Me.flXmlRiepFatt.Size = New System.Drawing.Size(533, 114)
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
        Me.lbXmlFattBollo.SOLNONEXBordeStyle = SOLNONEXLabel.SOLNONEXBorderStyle.OutLine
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
        Me.tpXmlAnteprima.Size = New System.Drawing.Size(539, 173)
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
        Me.pnXmlAnteShow.Size = New System.Drawing.Size(539, 141)
        '
        'wbXmlAnte
        '
        Me.wbXmlAnte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbXmlAnte.DocumentHtml = ""
        Me.wbXmlAnte.Location = New System.Drawing.Point(0, 0)
        Me.wbXmlAnte.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbXmlAnte.Name = "wbXmlAnte"
        Me.wbXmlAnte.Size = New System.Drawing.Size(539, 141)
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
        Me.chkXmlAnteAutoSize.Properties.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.chkXmlAnteAutoSize.Properties.PictureChecked = CType(resources.GetObject("chkXmlAnteAutoSize.Properties.PictureChecked"), System.Drawing.Image)
        Me.chkXmlAnteAutoSize.Properties.PictureUnchecked = CType(resources.GetObject("chkXmlAnteAutoSize.Properties.PictureUnchecked"), System.Drawing.Image)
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
        Me.cmbXmlAnteSel.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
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
        Me.gbXmlBottom.Location = New System.Drawing.Point(0, 236)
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
        Me.pnBUS.Size = New System.Drawing.Size(560, 268)
        '
        'pnBusCenter
        '
        Me.pnBusCenter.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBusCenter.Appearance.Options.UseBackColor = True
        Me.pnBusCenter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBusCenter.Controls.Add(Me.tsFdin)
        Me.pnBusCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBusCenter.Location = New System.Drawing.Point(0, 32)
    End Sub

End Class

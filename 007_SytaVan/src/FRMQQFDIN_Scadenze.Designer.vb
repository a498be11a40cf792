Partial Class FRMQQFDIN
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart4()
        Me.edTm_bolliv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_bolliv.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_bolliv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_bolliv.Size = New System.Drawing.Size(128, 20)
        Me.edTm_bolliv.Visible = False
        '
        'lbTm_bolliv
        '
        Me.lbTm_bolliv.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_bolliv.Location = New System.Drawing.Point(4, 144)
        Me.lbTm_bolliv.Name = "lbTm_bolliv"
        Me.lbTm_bolliv.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lbTm_bolliv.Size = New System.Drawing.Size(84, 20)
        Me.lbTm_bolliv.Text = "Bolli"
        Me.lbTm_bolliv.UseMnemonic = False
        Me.lbTm_bolliv.Visible = False
        '
        'edTm_speincv
        '
        Me.edTm_speincv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_speincv.Enabled = False
        Me.edTm_speincv.Location = New System.Drawing.Point(92, 120)
        Me.edTm_speincv.Name = "edTm_speincv"
        Me.edTm_speincv.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_speincv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_speincv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_speincv.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_speincv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_speincv.Size = New System.Drawing.Size(128, 20)
        Me.edTm_speincv.Visible = False
        '
        'lbTm_speincv
        '
        Me.lbTm_speincv.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_speincv.Location = New System.Drawing.Point(4, 120)
        Me.lbTm_speincv.Name = "lbTm_speincv"
        Me.lbTm_speincv.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lbTm_speincv.Size = New System.Drawing.Size(84, 20)
        Me.lbTm_speincv.Text = "Spese incasso"
        Me.lbTm_speincv.UseMnemonic = False
        Me.lbTm_speincv.Visible = False
        '
        'edTm_totomag
        '
        Me.edTm_totomag.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_totomag.Enabled = False
        Me.edTm_totomag.Location = New System.Drawing.Point(92, 72)
        Me.edTm_totomag.Name = "edTm_totomag"
        Me.edTm_totomag.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_totomag.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_totomag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_totomag.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_totomag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_totomag.Size = New System.Drawing.Size(128, 20)
        '
        'lbTm_totomag
        '
        Me.lbTm_totomag.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_totomag.Location = New System.Drawing.Point(4, 72)
        Me.lbTm_totomag.Name = "lbTm_totomag"
        Me.lbTm_totomag.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lbTm_totomag.Size = New System.Drawing.Size(84, 20)
        Me.lbTm_totomag.Text = "Omaggi"
        Me.lbTm_totomag.UseMnemonic = False
        '
        'edTm_bolli
        '
        Me.edTm_bolli.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_bolli.Enabled = False
        Me.edTm_bolli.Location = New System.Drawing.Point(92, 48)
        Me.edTm_bolli.Name = "edTm_bolli"
        Me.edTm_bolli.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_bolli.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_bolli.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_bolli.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_bolli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_bolli.Size = New System.Drawing.Size(128, 20)
        '
        'lbTm_bolli
        '
        Me.lbTm_bolli.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_bolli.Location = New System.Drawing.Point(4, 48)
        Me.lbTm_bolli.Name = "lbTm_bolli"
        Me.lbTm_bolli.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lbTm_bolli.Size = New System.Drawing.Size(84, 20)
        Me.lbTm_bolli.Text = "Bolli"
        Me.lbTm_bolli.UseMnemonic = False
        '
        'edTm_speinc
        '
        Me.edTm_speinc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_speinc.Enabled = False
        Me.edTm_speinc.Location = New System.Drawing.Point(92, 24)
        Me.edTm_speinc.Name = "edTm_speinc"
        Me.edTm_speinc.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_speinc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_speinc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_speinc.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_speinc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_speinc.Size = New System.Drawing.Size(128, 20)
        '
        'lbTm_speinc
        '
        Me.lbTm_speinc.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_speinc.Location = New System.Drawing.Point(4, 24)
        Me.lbTm_speinc.Name = "lbTm_speinc"
        Me.lbTm_speinc.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lbTm_speinc.Size = New System.Drawing.Size(84, 20)
        Me.lbTm_speinc.Text = "Spese incasso"
        Me.lbTm_speinc.UseMnemonic = False
        '
        'fmScadenze
        '
        Me.fmScadenze.AllowDrop = True
        Me.fmScadenze.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmScadenze.Appearance.Options.UseBackColor = True
        Me.fmScadenze.Controls.Add(Me.pnScadenze)
        Me.fmScadenze.Location = New System.Drawing.Point(4, 772)
        Me.fmScadenze.Margin = New System.Windows.Forms.Padding(4)
        Me.fmScadenze.Name = "fmScadenze"
        Me.fmScadenze.Size = New System.Drawing.Size(456, 248)
        Me.fmScadenze.Text = "RATE SCADENZE"
        Me.fmScadenze.Tile = True
        Me.fmScadenze.TileIndex = 4
        '
        'pnScadenze
        '
        Me.pnScadenze.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnScadenze.Controls.Add(Me.lb8)
        Me.pnScadenze.Controls.Add(Me.lbTipo)
        Me.pnScadenze.Controls.Add(Me.cbTm_tippaga_8)
        Me.pnScadenze.Controls.Add(Me.edTm_impsca_1)
        Me.pnScadenze.Controls.Add(Me.cbTm_tippaga_7)
        Me.pnScadenze.Controls.Add(Me.edTm_datsca_1)
        Me.pnScadenze.Controls.Add(Me.cbTm_tippaga_6)
        Me.pnScadenze.Controls.Add(Me.cbTm_tippaga_1)
        Me.pnScadenze.Controls.Add(Me.lb1)
        Me.pnScadenze.Controls.Add(Me.edTm_impscav_2)
        Me.pnScadenze.Controls.Add(Me.cbTm_tippaga_5)
        Me.pnScadenze.Controls.Add(Me.edTm_impscav_3)
        Me.pnScadenze.Controls.Add(Me.edTm_impsca_2)
        Me.pnScadenze.Controls.Add(Me.edTm_impscav_1)
        Me.pnScadenze.Controls.Add(Me.cbTm_tippaga_4)
        Me.pnScadenze.Controls.Add(Me.edTm_impscav_4)
        Me.pnScadenze.Controls.Add(Me.edTm_impsca_3)
        Me.pnScadenze.Controls.Add(Me.lbImportoValuta)
        Me.pnScadenze.Controls.Add(Me.cbTm_tippaga_3)
        Me.pnScadenze.Controls.Add(Me.edTm_impscav_5)
        Me.pnScadenze.Controls.Add(Me.edTm_impsca_4)
        Me.pnScadenze.Controls.Add(Me.lbImporto)
        Me.pnScadenze.Controls.Add(Me.cbTm_tippaga_2)
        Me.pnScadenze.Controls.Add(Me.edTm_impscav_6)
        Me.pnScadenze.Controls.Add(Me.edTm_impsca_5)
        Me.pnScadenze.Controls.Add(Me.lbScadenza)
        Me.pnScadenze.Controls.Add(Me.lb2)
        Me.pnScadenze.Controls.Add(Me.edTm_impscav_7)
        Me.pnScadenze.Controls.Add(Me.edTm_datsca_8)
        Me.pnScadenze.Controls.Add(Me.edTm_impscav_8)
        Me.pnScadenze.Controls.Add(Me.lb3)
        Me.pnScadenze.Controls.Add(Me.edTm_impsca_8)
        Me.pnScadenze.Controls.Add(Me.edTm_datsca_7)
        Me.pnScadenze.Controls.Add(Me.lb7)
        Me.pnScadenze.Controls.Add(Me.lb4)
        Me.pnScadenze.Controls.Add(Me.edTm_datsca_2)
        Me.pnScadenze.Controls.Add(Me.edTm_datsca_6)
        Me.pnScadenze.Controls.Add(Me.edTm_impsca_7)
        Me.pnScadenze.Controls.Add(Me.lb5)
        Me.pnScadenze.Controls.Add(Me.edTm_datsca_3)
        Me.pnScadenze.Controls.Add(Me.edTm_datsca_5)
        Me.pnScadenze.Controls.Add(Me.lb6)
        Me.pnScadenze.Controls.Add(Me.edTm_impsca_6)
        Me.pnScadenze.Controls.Add(Me.edTm_datsca_4)
        Me.pnScadenze.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnScadenze.Location = New System.Drawing.Point(2, 21)
        Me.pnScadenze.Name = "pnScadenze"
        Me.pnScadenze.Size = New System.Drawing.Size(452, 225)
        '
        'lb8
        '
        Me.lb8.BackColor = System.Drawing.Color.Transparent
        Me.lb8.Location = New System.Drawing.Point(4, 196)
        Me.lb8.Name = "lb8"
        Me.lb8.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lb8.Size = New System.Drawing.Size(20, 20)
        Me.lb8.Text = "8:"
        Me.lb8.UseMnemonic = False
        '
        'lbTipo
        '
        Me.lbTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbTipo.Location = New System.Drawing.Point(28, 4)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(116, 20)
        Me.lbTipo.Text = "Tipo"
        Me.lbTipo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbTipo.UseMnemonic = False
        '
        'cbTm_tippaga_8
        '
        Me.cbTm_tippaga_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTm_tippaga_8.Location = New System.Drawing.Point(28, 196)
        Me.cbTm_tippaga_8.Name = "cbTm_tippaga_8"
        CType(Me.cbTm_tippaga_8.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTm_tippaga_8.Properties.DropDownRows = 30
        CType(Me.cbTm_tippaga_8.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTm_tippaga_8.Size = New System.Drawing.Size(116, 20)
        '
        'edTm_impsca_1
        '
        Me.edTm_impsca_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impsca_1.EditValue = "0"
        Me.edTm_impsca_1.Location = New System.Drawing.Point(252, 28)
        Me.edTm_impsca_1.Name = "edTm_impsca_1"
        Me.edTm_impsca_1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impsca_1.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impsca_1.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impsca_1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impsca_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impsca_1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impsca_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impsca_1.Size = New System.Drawing.Size(96, 20)
        '
        'cbTm_tippaga_7
        '
        Me.cbTm_tippaga_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTm_tippaga_7.Location = New System.Drawing.Point(28, 172)
        Me.cbTm_tippaga_7.Name = "cbTm_tippaga_7"
        CType(Me.cbTm_tippaga_7.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTm_tippaga_7.Properties.DropDownRows = 30
        CType(Me.cbTm_tippaga_7.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTm_tippaga_7.Size = New System.Drawing.Size(116, 20)
        '
        'edTm_datsca_1
        '
        Me.edTm_datsca_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_datsca_1.Location = New System.Drawing.Point(148, 28)
        Me.edTm_datsca_1.Name = "edTm_datsca_1"
        Me.edTm_datsca_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_datsca_1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_datsca_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_datsca_1.Size = New System.Drawing.Size(100, 20)
        '
        'cbTm_tippaga_6
        '
        Me.cbTm_tippaga_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTm_tippaga_6.Location = New System.Drawing.Point(28, 148)
        Me.cbTm_tippaga_6.Name = "cbTm_tippaga_6"
        CType(Me.cbTm_tippaga_6.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTm_tippaga_6.Properties.DropDownRows = 30
        CType(Me.cbTm_tippaga_6.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTm_tippaga_6.Size = New System.Drawing.Size(116, 20)
        '
        'cbTm_tippaga_1
        '
        Me.cbTm_tippaga_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTm_tippaga_1.Location = New System.Drawing.Point(28, 28)
        Me.cbTm_tippaga_1.Name = "cbTm_tippaga_1"
        CType(Me.cbTm_tippaga_1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTm_tippaga_1.Properties.DropDownRows = 30
        CType(Me.cbTm_tippaga_1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTm_tippaga_1.Size = New System.Drawing.Size(116, 20)
        '
        'lb1
        '
        Me.lb1.BackColor = System.Drawing.Color.Transparent
        Me.lb1.Location = New System.Drawing.Point(4, 28)
        Me.lb1.Name = "lb1"
        Me.lb1.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lb1.Size = New System.Drawing.Size(20, 20)
        Me.lb1.Text = "1:"
        Me.lb1.UseMnemonic = False
        '
        'edTm_impscav_2
        '
        Me.edTm_impscav_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impscav_2.EditValue = "0"
        Me.edTm_impscav_2.Location = New System.Drawing.Point(350, 51)
        Me.edTm_impscav_2.Name = "edTm_impscav_2"
        Me.edTm_impscav_2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impscav_2.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impscav_2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impscav_2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impscav_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impscav_2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impscav_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impscav_2.Size = New System.Drawing.Size(98, 20)
        Me.edTm_impscav_2.Visible = False
        '
        'cbTm_tippaga_5
        '
        Me.cbTm_tippaga_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTm_tippaga_5.Location = New System.Drawing.Point(28, 124)
        Me.cbTm_tippaga_5.Name = "cbTm_tippaga_5"
        CType(Me.cbTm_tippaga_5.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTm_tippaga_5.Properties.DropDownRows = 30
        CType(Me.cbTm_tippaga_5.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTm_tippaga_5.Size = New System.Drawing.Size(116, 20)
        '
        'edTm_impscav_3
        '
        Me.edTm_impscav_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impscav_3.EditValue = "0"
        Me.edTm_impscav_3.Location = New System.Drawing.Point(350, 75)
        Me.edTm_impscav_3.Name = "edTm_impscav_3"
        Me.edTm_impscav_3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impscav_3.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impscav_3.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impscav_3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impscav_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impscav_3.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impscav_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impscav_3.Size = New System.Drawing.Size(98, 20)
        Me.edTm_impscav_3.Visible = False
        '
        'edTm_impsca_2
        '
        Me.edTm_impsca_2.AllowDrop = True
        Me.edTm_impsca_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impsca_2.EditValue = "0"
        Me.edTm_impsca_2.Location = New System.Drawing.Point(252, 52)
        Me.edTm_impsca_2.Name = "edTm_impsca_2"
        Me.edTm_impsca_2.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impsca_2.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impsca_2.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impsca_2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impsca_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impsca_2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impsca_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impsca_2.Size = New System.Drawing.Size(96, 20)
        '
        'edTm_impscav_1
        '
        Me.edTm_impscav_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impscav_1.EditValue = "0"
        Me.edTm_impscav_1.Location = New System.Drawing.Point(350, 27)
        Me.edTm_impscav_1.Name = "edTm_impscav_1"
        Me.edTm_impscav_1.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impscav_1.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impscav_1.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impscav_1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impscav_1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impscav_1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impscav_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impscav_1.Size = New System.Drawing.Size(98, 20)
        Me.edTm_impscav_1.Visible = False
        '
        'cbTm_tippaga_4
        '
        Me.cbTm_tippaga_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTm_tippaga_4.Location = New System.Drawing.Point(28, 100)
        Me.cbTm_tippaga_4.Name = "cbTm_tippaga_4"
        CType(Me.cbTm_tippaga_4.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTm_tippaga_4.Properties.DropDownRows = 30
        CType(Me.cbTm_tippaga_4.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTm_tippaga_4.Size = New System.Drawing.Size(116, 20)
        '
        'edTm_impscav_4
        '
        Me.edTm_impscav_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impscav_4.EditValue = "0"
        Me.edTm_impscav_4.Location = New System.Drawing.Point(350, 99)
        Me.edTm_impscav_4.Name = "edTm_impscav_4"
        Me.edTm_impscav_4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impscav_4.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impscav_4.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impscav_4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impscav_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impscav_4.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impscav_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impscav_4.Size = New System.Drawing.Size(98, 20)
        Me.edTm_impscav_4.Visible = False
        '
        'edTm_impsca_3
        '
        Me.edTm_impsca_3.AllowDrop = True
        Me.edTm_impsca_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impsca_3.EditValue = "0"
        Me.edTm_impsca_3.Location = New System.Drawing.Point(252, 76)
        Me.edTm_impsca_3.Name = "edTm_impsca_3"
        Me.edTm_impsca_3.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impsca_3.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impsca_3.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impsca_3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impsca_3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impsca_3.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impsca_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impsca_3.Size = New System.Drawing.Size(96, 20)
        '
        'lbImportoValuta
        '
        Me.lbImportoValuta.BackColor = System.Drawing.Color.Transparent
        Me.lbImportoValuta.Location = New System.Drawing.Point(350, 3)
        Me.lbImportoValuta.Name = "lbImportoValuta"
        Me.lbImportoValuta.Size = New System.Drawing.Size(98, 20)
        Me.lbImportoValuta.Text = "Importo valuta"
        Me.lbImportoValuta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbImportoValuta.UseMnemonic = False
        Me.lbImportoValuta.Visible = False
        '
        'cbTm_tippaga_3
        '
        Me.cbTm_tippaga_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTm_tippaga_3.Location = New System.Drawing.Point(28, 76)
        Me.cbTm_tippaga_3.Name = "cbTm_tippaga_3"
        CType(Me.cbTm_tippaga_3.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTm_tippaga_3.Properties.DropDownRows = 30
        CType(Me.cbTm_tippaga_3.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTm_tippaga_3.Size = New System.Drawing.Size(116, 20)
        '
        'edTm_impscav_5
        '
        Me.edTm_impscav_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impscav_5.EditValue = "0"
        Me.edTm_impscav_5.Location = New System.Drawing.Point(350, 123)
        Me.edTm_impscav_5.Name = "edTm_impscav_5"
        Me.edTm_impscav_5.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impscav_5.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impscav_5.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impscav_5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impscav_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impscav_5.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impscav_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impscav_5.Size = New System.Drawing.Size(98, 20)
        Me.edTm_impscav_5.Visible = False
        '
        'edTm_impsca_4
        '
        Me.edTm_impsca_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impsca_4.EditValue = "0"
        Me.edTm_impsca_4.Location = New System.Drawing.Point(252, 100)
        Me.edTm_impsca_4.Name = "edTm_impsca_4"
        Me.edTm_impsca_4.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impsca_4.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impsca_4.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impsca_4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impsca_4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impsca_4.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impsca_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impsca_4.Size = New System.Drawing.Size(96, 20)
        '
        'lbImporto
        '
        Me.lbImporto.BackColor = System.Drawing.Color.Transparent
        Me.lbImporto.Location = New System.Drawing.Point(252, 4)
        Me.lbImporto.Name = "lbImporto"
        Me.lbImporto.Size = New System.Drawing.Size(96, 20)
        Me.lbImporto.Text = "Importo"
        Me.lbImporto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbImporto.UseMnemonic = False
        '
        'cbTm_tippaga_2
        '
        Me.cbTm_tippaga_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTm_tippaga_2.Location = New System.Drawing.Point(28, 52)
        Me.cbTm_tippaga_2.Name = "cbTm_tippaga_2"
        CType(Me.cbTm_tippaga_2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTm_tippaga_2.Properties.DropDownRows = 30
        CType(Me.cbTm_tippaga_2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTm_tippaga_2.Size = New System.Drawing.Size(116, 20)
        '
        'edTm_impscav_6
        '
        Me.edTm_impscav_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impscav_6.EditValue = "0"
        Me.edTm_impscav_6.Location = New System.Drawing.Point(350, 147)
        Me.edTm_impscav_6.Name = "edTm_impscav_6"
        Me.edTm_impscav_6.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impscav_6.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impscav_6.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impscav_6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impscav_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impscav_6.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impscav_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impscav_6.Size = New System.Drawing.Size(98, 20)
        Me.edTm_impscav_6.Visible = False
        '
        'edTm_impsca_5
        '
        Me.edTm_impsca_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impsca_5.EditValue = "0"
        Me.edTm_impsca_5.Location = New System.Drawing.Point(252, 124)
        Me.edTm_impsca_5.Name = "edTm_impsca_5"
        Me.edTm_impsca_5.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impsca_5.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impsca_5.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impsca_5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impsca_5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impsca_5.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impsca_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impsca_5.Size = New System.Drawing.Size(96, 20)
        '
        'lbScadenza
        '
        Me.lbScadenza.BackColor = System.Drawing.Color.Transparent
        Me.lbScadenza.Location = New System.Drawing.Point(148, 4)
        Me.lbScadenza.Name = "lbScadenza"
        Me.lbScadenza.Size = New System.Drawing.Size(100, 20)
        Me.lbScadenza.Text = "Scadenza"
        Me.lbScadenza.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbScadenza.UseMnemonic = False
        '
        'lb2
        '
        Me.lb2.BackColor = System.Drawing.Color.Transparent
        Me.lb2.Location = New System.Drawing.Point(4, 52)
        Me.lb2.Name = "lb2"
        Me.lb2.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lb2.Size = New System.Drawing.Size(20, 20)
        Me.lb2.Text = "2:"
        Me.lb2.UseMnemonic = False
        '
        'edTm_impscav_7
        '
        Me.edTm_impscav_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impscav_7.EditValue = "0"
        Me.edTm_impscav_7.Location = New System.Drawing.Point(350, 171)
        Me.edTm_impscav_7.Name = "edTm_impscav_7"
        Me.edTm_impscav_7.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impscav_7.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impscav_7.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impscav_7.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impscav_7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impscav_7.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impscav_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impscav_7.Size = New System.Drawing.Size(98, 20)
        Me.edTm_impscav_7.Visible = False
        '
        'edTm_datsca_8
        '
        Me.edTm_datsca_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_datsca_8.Location = New System.Drawing.Point(148, 196)
        Me.edTm_datsca_8.Name = "edTm_datsca_8"
        Me.edTm_datsca_8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_datsca_8.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_datsca_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_datsca_8.Size = New System.Drawing.Size(100, 20)
        '
        'edTm_impscav_8
        '
        Me.edTm_impscav_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impscav_8.EditValue = "0"
        Me.edTm_impscav_8.Location = New System.Drawing.Point(350, 195)
        Me.edTm_impscav_8.Name = "edTm_impscav_8"
        Me.edTm_impscav_8.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impscav_8.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impscav_8.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impscav_8.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impscav_8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impscav_8.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impscav_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impscav_8.Size = New System.Drawing.Size(98, 20)
        Me.edTm_impscav_8.Visible = False
        '
        'lb3
        '
        Me.lb3.BackColor = System.Drawing.Color.Transparent
        Me.lb3.Location = New System.Drawing.Point(4, 76)
        Me.lb3.Name = "lb3"
        Me.lb3.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lb3.Size = New System.Drawing.Size(20, 20)
        Me.lb3.Text = "3:"
        Me.lb3.UseMnemonic = False
        '
        'edTm_impsca_8
        '
        Me.edTm_impsca_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impsca_8.EditValue = "0"
        Me.edTm_impsca_8.Location = New System.Drawing.Point(252, 196)
        Me.edTm_impsca_8.Name = "edTm_impsca_8"
        Me.edTm_impsca_8.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impsca_8.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impsca_8.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impsca_8.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_impsca_8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_impsca_8.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 9
        Me.edTm_impsca_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_impsca_8.Size = New System.Drawing.Size(96, 20)
        '
        'edTm_datsca_7
        '
        Me.edTm_datsca_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_datsca_7.Location = New System.Drawing.Point(148, 172)
        Me.edTm_datsca_7.Name = "edTm_datsca_7"
        Me.edTm_datsca_7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_datsca_7.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_datsca_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_datsca_7.Size = New System.Drawing.Size(100, 20)
        '
        'lb7
        '
        Me.lb7.BackColor = System.Drawing.Color.Transparent
        Me.lb7.Location = New System.Drawing.Point(4, 172)
        Me.lb7.Name = "lb7"
        Me.lb7.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lb7.Size = New System.Drawing.Size(20, 20)
        Me.lb7.Text = "7:"
        Me.lb7.UseMnemonic = False
        '
        'lb4
        '
        Me.lb4.BackColor = System.Drawing.Color.Transparent
        Me.lb4.Location = New System.Drawing.Point(4, 100)
        Me.lb4.Name = "lb4"
        Me.lb4.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Sunken
        Me.lb4.Size = New System.Drawing.Size(20, 20)
        Me.lb4.Text = "4:"
        Me.lb4.UseMnemonic = False
        '
        'edTm_datsca_2
        '
        Me.edTm_datsca_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_datsca_2.Location = New System.Drawing.Point(148, 52)
        Me.edTm_datsca_2.Name = "edTm_datsca_2"
        Me.edTm_datsca_2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_datsca_2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_datsca_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_datsca_2.Size = New System.Drawing.Size(100, 20)
        '
        'edTm_datsca_6
        '
        Me.edTm_datsca_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_datsca_6.Location = New System.Drawing.Point(148, 148)
        Me.edTm_datsca_6.Name = "edTm_datsca_6"
        Me.edTm_datsca_6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        CType(Me.edTm_datsca_6.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 65536
        Me.edTm_datsca_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_datsca_6.Size = New System.Drawing.Size(100, 20)
        '
        'edTm_impsca_7
        '
        Me.edTm_impsca_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_impsca_7.EditValue = "0"
        Me.edTm_impsca_7.Location = New System.Drawing.Point(252, 172)
        Me.edTm_impsca_7.Name = "edTm_impsca_7"
        Me.edTm_impsca_7.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_impsca_7.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_impsca_7.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_impsca_7.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    End Sub
End Class

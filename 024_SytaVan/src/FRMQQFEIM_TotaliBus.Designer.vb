Partial Class FRMQQFEIM
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponentPart8()
        Me.xx_quadaeva11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva11.Caption = "Q.D.11"
        Me.xx_quadaeva11.Enabled = False
        Me.xx_quadaeva11.FieldName = "xx_quadaeva11"
        Me.xx_quadaeva11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva11.Name = "xx_quadaeva11"
        Me.xx_quadaeva11.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva11.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva11.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva12.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva12.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva12.Caption = "Q.D.12"
        Me.xx_quadaeva12.Enabled = False
        Me.xx_quadaeva12.FieldName = "xx_quadaeva12"
        Me.xx_quadaeva12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva12.Name = "xx_quadaeva12"
        Me.xx_quadaeva12.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva12.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva12.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva13.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva13.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva13.Caption = "Q.D.13"
        Me.xx_quadaeva13.Enabled = False
        Me.xx_quadaeva13.FieldName = "xx_quadaeva13"
        Me.xx_quadaeva13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva13.Name = "xx_quadaeva13"
        Me.xx_quadaeva13.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva13.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva13.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva14.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva14.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva14.Caption = "Q.D.14"
        Me.xx_quadaeva14.Enabled = False
        Me.xx_quadaeva14.FieldName = "xx_quadaeva14"
        Me.xx_quadaeva14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva14.Name = "xx_quadaeva14"
        Me.xx_quadaeva14.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva14.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva14.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva15.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva15.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva15.Caption = "Q.D.15"
        Me.xx_quadaeva15.Enabled = False
        Me.xx_quadaeva15.FieldName = "xx_quadaeva15"
        Me.xx_quadaeva15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva15.Name = "xx_quadaeva15"
        Me.xx_quadaeva15.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva15.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva15.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva16.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva16.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva16.Caption = "Q.D.16"
        Me.xx_quadaeva16.Enabled = False
        Me.xx_quadaeva16.FieldName = "xx_quadaeva16"
        Me.xx_quadaeva16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva16.Name = "xx_quadaeva16"
        Me.xx_quadaeva16.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva16.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva16.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva17.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva17.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva17.Caption = "Q.D.17"
        Me.xx_quadaeva17.Enabled = False
        Me.xx_quadaeva17.FieldName = "xx_quadaeva17"
        Me.xx_quadaeva17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva17.Name = "xx_quadaeva17"
        Me.xx_quadaeva17.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva17.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva17.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva18.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva18.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva18.Caption = "Q.D.18"
        Me.xx_quadaeva18.Enabled = False
        Me.xx_quadaeva18.FieldName = "xx_quadaeva18"
        Me.xx_quadaeva18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva18.Name = "xx_quadaeva18"
        Me.xx_quadaeva18.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva18.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva18.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva19.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva19.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva19.Caption = "Q.D.19"
        Me.xx_quadaeva19.Enabled = False
        Me.xx_quadaeva19.FieldName = "xx_quadaeva19"
        Me.xx_quadaeva19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva19.Name = "xx_quadaeva19"
        Me.xx_quadaeva19.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva19.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva19.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva20.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva20.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva20.Caption = "Q.D.20"
        Me.xx_quadaeva20.Enabled = False
        Me.xx_quadaeva20.FieldName = "xx_quadaeva20"
        Me.xx_quadaeva20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva20.Name = "xx_quadaeva20"
        Me.xx_quadaeva20.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva20.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva20.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva21.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva21.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva21.Caption = "Q.D.21"
        Me.xx_quadaeva21.Enabled = False
        Me.xx_quadaeva21.FieldName = "xx_quadaeva21"
        Me.xx_quadaeva21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva21.Name = "xx_quadaeva21"
        Me.xx_quadaeva21.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva21.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva21.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva22.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva22.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva22.Caption = "Q.D.22"
        Me.xx_quadaeva22.Enabled = False
        Me.xx_quadaeva22.FieldName = "xx_quadaeva22"
        Me.xx_quadaeva22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva22.Name = "xx_quadaeva22"
        Me.xx_quadaeva22.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva22.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva22.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva23.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva23.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva23.Caption = "Q.D.23"
        Me.xx_quadaeva23.Enabled = False
        Me.xx_quadaeva23.FieldName = "xx_quadaeva23"
        Me.xx_quadaeva23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva23.Name = "xx_quadaeva23"
        Me.xx_quadaeva23.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva23.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva23.OptionsFilter.AllowFilter = False
        Me.xx_quadaeva24.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva24.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_quadaeva24.Caption = "Q.D.24"
        Me.xx_quadaeva24.Enabled = False
        Me.xx_quadaeva24.FieldName = "xx_quadaeva24"
        Me.xx_quadaeva24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva24.Name = "xx_quadaeva24"
        Me.xx_quadaeva24.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva24.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva24.OptionsFilter.AllowFilter = False
        Me.mo_commeca2.AppearanceCell.Options.UseBackColor = True
        Me.mo_commeca2.AppearanceCell.Options.UseTextOptions = True
        Me.mo_commeca2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_commeca2.Caption = "Commessa 2"
        Me.mo_commeca2.Enabled = False
        Me.mo_commeca2.FieldName = "mo_commeca2"
        Me.mo_commeca2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_commeca2.Name = "mo_commeca2"
        Me.mo_commeca2.OptionsColumn.AllowEdit = False
        Me.mo_commeca2.OptionsColumn.ReadOnly = True
        Me.mo_commeca2.Visible = True
        Me.mo_commeca2.VisibleIndex = 54
        Me.mo_subcommeca2.AppearanceCell.Options.UseBackColor = True
        Me.mo_subcommeca2.AppearanceCell.Options.UseTextOptions = True
        Me.mo_subcommeca2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_subcommeca2.Caption = "S. comm."
        Me.mo_subcommeca2.Enabled = False
        Me.mo_subcommeca2.FieldName = "mo_subcommeca2"
        Me.mo_subcommeca2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_subcommeca2.Name = "mo_subcommeca2"
        Me.mo_subcommeca2.OptionsColumn.AllowEdit = False
        Me.mo_subcommeca2.OptionsColumn.ReadOnly = True
        Me.mo_subcommeca2.Visible = True
        Me.mo_subcommeca2.VisibleIndex = 55
        Me.xx_commeca2.AppearanceCell.Options.UseBackColor = True
        Me.xx_commeca2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_commeca2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_commeca2.Caption = "Descr. commessa"
        Me.xx_commeca2.Enabled = False
        Me.xx_commeca2.FieldName = "xx_commeca2"
        Me.xx_commeca2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_commeca2.Name = "xx_commeca2"
        Me.xx_commeca2.OptionsColumn.AllowEdit = False
        Me.xx_commeca2.OptionsColumn.ReadOnly = True
        Me.xx_commeca2.Visible = True
        Me.xx_commeca2.VisibleIndex = 56
        Me.xx_numordweb.AppearanceCell.Options.UseBackColor = True
        Me.xx_numordweb.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numordweb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_numordweb.Caption = "EComm: N° ordine"
        Me.xx_numordweb.Enabled = False
        Me.xx_numordweb.FieldName = "xx_numordweb"
        Me.xx_numordweb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numordweb.Name = "xx_numordweb"
        Me.xx_numordweb.OptionsColumn.AllowEdit = False
        Me.xx_numordweb.OptionsColumn.ReadOnly = True
        Me.xx_numordweb.Visible = True
        Me.xx_numordweb.VisibleIndex = 57
        Me.xx_versweb.AppearanceCell.Options.UseBackColor = True
        Me.xx_versweb.AppearanceCell.Options.UseTextOptions = True
        Me.xx_versweb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_versweb.Caption = "EComm: vers. ordine"
        Me.xx_versweb.Enabled = False
        Me.xx_versweb.FieldName = "xx_versweb"
        Me.xx_versweb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_versweb.Name = "xx_versweb"
        Me.xx_versweb.OptionsColumn.AllowEdit = False
        Me.xx_versweb.OptionsColumn.ReadOnly = True
        Me.xx_versweb.Visible = True
        Me.xx_versweb.VisibleIndex = 58
        Me.xx_datpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_datpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_datpar.Caption = "Data partita"
        Me.xx_datpar.Enabled = False
        Me.xx_datpar.FieldName = "xx_datpar"
        Me.xx_datpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datpar.Name = "xx_datpar"
        Me.xx_datpar.OptionsColumn.AllowEdit = False
        Me.xx_datpar.OptionsColumn.ReadOnly = True
        Me.xx_datpar.Visible = True
        Me.xx_datpar.VisibleIndex = 59
        Me.mo_codcena.AppearanceCell.Options.UseBackColor = True
        Me.mo_codcena.AppearanceCell.Options.UseTextOptions = True
        Me.mo_codcena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_codcena.Caption = "Centro"
        Me.mo_codcena.Enabled = True
        Me.mo_codcena.FieldName = "mo_codcena"
        Me.mo_codcena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_codcena.Name = "mo_codcena"
        Me.mo_codcena.Visible = True
        Me.mo_codcena.VisibleIndex = 52
        Me.xx_descena.AppearanceCell.Options.UseBackColor = True
        Me.xx_descena.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descena.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descena.Caption = "Descr. Centro"
        Me.xx_descena.Enabled = False
        Me.xx_descena.FieldName = "xx_descena"
        Me.xx_descena.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descena.Name = "xx_descena"
        Me.xx_descena.OptionsColumn.AllowEdit = False
        Me.xx_descena.OptionsColumn.ReadOnly = True
        Me.xx_descena.Visible = True
        Me.xx_descena.VisibleIndex = 53
        Me.mo_codcfam.AppearanceCell.Options.UseBackColor = True
        Me.mo_codcfam.AppearanceCell.Options.UseTextOptions = True
        Me.mo_codcfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_codcfam.Caption = "Famiglia"
        Me.mo_codcfam.Enabled = True
        Me.mo_codcfam.FieldName = "mo_codcfam"
        Me.mo_codcfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_codcfam.Name = "mo_codcfam"
        Me.mo_codcfam.Visible = True
        Me.mo_codcfam.VisibleIndex = 50
        Me.xx_descfam.AppearanceCell.Options.UseBackColor = True
        Me.xx_descfam.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descfam.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descfam.Caption = "Descr. Famiglia"
        Me.xx_descfam.Enabled = False
        Me.xx_descfam.FieldName = "xx_descfam"
        Me.xx_descfam.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descfam.Name = "xx_descfam"
        Me.xx_descfam.OptionsColumn.AllowEdit = False
        Me.xx_descfam.OptionsColumn.ReadOnly = True
        Me.xx_descfam.Visible = True
        Me.xx_descfam.VisibleIndex = 51
        Me.mo_datini.AppearanceCell.Options.UseBackColor = True
        Me.mo_datini.AppearanceCell.Options.UseTextOptions = True
        Me.mo_datini.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_datini.Caption = "Data inizio"
        Me.mo_datini.Enabled = True
        Me.mo_datini.FieldName = "mo_datini"
        Me.mo_datini.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_datini.Name = "mo_datini"
        Me.mo_datini.Visible = True
        Me.mo_datini.VisibleIndex = 49
        Me.mo_datfin.AppearanceCell.Options.UseBackColor = True
        Me.mo_datfin.AppearanceCell.Options.UseTextOptions = True
        Me.mo_datfin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_datfin.Caption = "Data fine"
        Me.mo_datfin.Enabled = True
        Me.mo_datfin.FieldName = "mo_datfin"
        Me.mo_datfin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_datfin.Name = "mo_datfin"
        Me.mo_datfin.Visible = True
        Me.mo_datfin.VisibleIndex = 48
        Me.mo_codiva.AppearanceCell.Options.UseBackColor = True
        Me.mo_codiva.AppearanceCell.Options.UseTextOptions = True
        Me.mo_codiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_codiva.Caption = "Codive IVA"
        Me.mo_codiva.Enabled = False
        Me.mo_codiva.FieldName = "mo_codiva"
        Me.mo_codiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_codiva.Name = "mo_codiva"
        Me.mo_codiva.OptionsColumn.AllowEdit = False
        Me.mo_codiva.OptionsColumn.ReadOnly = True
        Me.mo_codiva.Visible = True
        Me.mo_codiva.VisibleIndex = 60
        Me.xx_desiva.AppearanceCell.Options.UseBackColor = True
        Me.xx_desiva.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desiva.Caption = "Descrizione IVA"
        Me.xx_desiva.Enabled = False
        Me.xx_desiva.FieldName = "xx_desiva"
        Me.xx_desiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desiva.Name = "xx_desiva"
        Me.xx_desiva.OptionsColumn.AllowEdit = False
        Me.xx_desiva.OptionsColumn.ReadOnly = True
        Me.xx_desiva.Visible = True
        Me.xx_desiva.VisibleIndex = 61
        Me.NtsGridView1.ActiveFilterEnabled = False
        Me.NtsGridView1.CustomizationFormBounds = New System.Drawing.Rectangle(592, 326, 208, 170)
        Me.NtsGridView1.Enabled = True
        Me.NtsGridView1.GridControl = Me.grHlmo
        Me.NtsGridView1.Name = "NtsGridView1"
        Me.NtsGridView1.OptionsCustomization.AllowRowSizing = True
        Me.NtsGridView1.OptionsFilter.AllowFilterEditor = False
        Me.NtsGridView1.OptionsNavigation.EnterMoveNextColumn = True
        Me.NtsGridView1.OptionsNavigation.UseTabKey = False
        Me.NtsGridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.NtsGridView1.OptionsView.ColumnAutoWidth = False
        Me.NtsGridView1.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.NtsGridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.NtsGridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.NtsGridView1.OptionsView.ShowGroupPanel = False
        '
        'gbBusBottom
        '
        Me.gbBusBottom.AllowDrop = True
        Me.gbBusBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbBusBottom.Appearance.Options.UseBackColor = True
        Me.gbBusBottom.Controls.Add(Me.cmdCalcolaTot)
        Me.gbBusBottom.Controls.Add(Me.edBusBottom_TotDoc_DeltaXml)
        Me.gbBusBottom.Controls.Add(Me.lbBusBottom_TotDoc_DeltaXml)
        Me.gbBusBottom.Controls.Add(Me.edBusBottom_TotDoc)
        Me.gbBusBottom.Controls.Add(Me.lbBusBottom_TotDoc)
        Me.gbBusBottom.Controls.Add(Me.edBusBottom_TotIva)
        Me.gbBusBottom.Controls.Add(Me.lbBusBottom_TotIva)
        Me.gbBusBottom.Controls.Add(Me.edBusBottom_TotImpo)
        Me.gbBusBottom.Controls.Add(Me.lbBusBottom_TotImpo)
        Me.gbBusBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gbBusBottom.Location = New System.Drawing.Point(0, 240)
        Me.gbBusBottom.Name = "gbBusBottom"
        Me.gbBusBottom.ShowCaption = False
        Me.gbBusBottom.Size = New System.Drawing.Size(560, 32)
        '
        'cmdCalcolaTot
        '
        Me.cmdCalcolaTot.Location = New System.Drawing.Point(516, 4)
        Me.cmdCalcolaTot.Name = "cmdCalcolaTot"
        Me.cmdCalcolaTot.Size = New System.Drawing.Size(76, 26)
        Me.cmdCalcolaTot.Text = "Calcola Tot."
        '
        'edBusBottom_TotDoc_DeltaXml
        '
        Me.edBusBottom_TotDoc_DeltaXml.EditValue = "0"
        Me.edBusBottom_TotDoc_DeltaXml.Location = New System.Drawing.Point(432, 4)
        Me.edBusBottom_TotDoc_DeltaXml.Name = "edBusBottom_TotDoc_DeltaXml"
        Me.edBusBottom_TotDoc_DeltaXml.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edBusBottom_TotDoc_DeltaXml.Properties.Appearance.Options.UseBackColor = True
        Me.edBusBottom_TotDoc_DeltaXml.Properties.Appearance.Options.UseTextOptions = True
        Me.edBusBottom_TotDoc_DeltaXml.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edBusBottom_TotDoc_DeltaXml.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edBusBottom_TotDoc_DeltaXml.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edBusBottom_TotDoc_DeltaXml.Properties.AutoHeight = False
        Me.edBusBottom_TotDoc_DeltaXml.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edBusBottom_TotDoc_DeltaXml.Properties.MaxLength = 65536
        Me.edBusBottom_TotDoc_DeltaXml.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBusBottom_TotDoc_DeltaXml.Size = New System.Drawing.Size(76, 20)
        '
        'lbBusBottom_TotDoc_DeltaXml
        '
        Me.lbBusBottom_TotDoc_DeltaXml.BackColor = System.Drawing.Color.Transparent
        Me.lbBusBottom_TotDoc_DeltaXml.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBusBottom_TotDoc_DeltaXml.Location = New System.Drawing.Point(384, 4)
        Me.lbBusBottom_TotDoc_DeltaXml.Name = "lbBusBottom_TotDoc_DeltaXml"
        Me.lbBusBottom_TotDoc_DeltaXml.Size = New System.Drawing.Size(56, 20)
        Me.lbBusBottom_TotDoc_DeltaXml.Text = "Diff.Xml"
        Me.lbBusBottom_TotDoc_DeltaXml.UseMnemonic = False
        '
        'edBusBottom_TotDoc
        '
        Me.edBusBottom_TotDoc.EditValue = "0"
        Me.edBusBottom_TotDoc.Location = New System.Drawing.Point(292, 4)
        Me.edBusBottom_TotDoc.Name = "edBusBottom_TotDoc"
        Me.edBusBottom_TotDoc.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edBusBottom_TotDoc.Properties.Appearance.Options.UseBackColor = True
        Me.edBusBottom_TotDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.edBusBottom_TotDoc.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edBusBottom_TotDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edBusBottom_TotDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edBusBottom_TotDoc.Properties.AutoHeight = False
        Me.edBusBottom_TotDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edBusBottom_TotDoc.Properties.MaxLength = 65536
        Me.edBusBottom_TotDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBusBottom_TotDoc.Size = New System.Drawing.Size(88, 20)
        '
        'lbBusBottom_TotDoc
        '
        Me.lbBusBottom_TotDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbBusBottom_TotDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBusBottom_TotDoc.Location = New System.Drawing.Point(240, 4)
        Me.lbBusBottom_TotDoc.Name = "lbBusBottom_TotDoc"
        Me.lbBusBottom_TotDoc.Size = New System.Drawing.Size(60, 20)
        Me.lbBusBottom_TotDoc.Text = "Tot.Doc."
        Me.lbBusBottom_TotDoc.UseMnemonic = False
        '
        'edBusBottom_TotIva
        '
        Me.edBusBottom_TotIva.EditValue = "0"
        Me.edBusBottom_TotIva.Location = New System.Drawing.Point(172, 4)
        Me.edBusBottom_TotIva.Name = "edBusBottom_TotIva"
        Me.edBusBottom_TotIva.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edBusBottom_TotIva.Properties.Appearance.Options.UseBackColor = True
        Me.edBusBottom_TotIva.Properties.Appearance.Options.UseTextOptions = True
        Me.edBusBottom_TotIva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edBusBottom_TotIva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edBusBottom_TotIva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edBusBottom_TotIva.Properties.AutoHeight = False
        Me.edBusBottom_TotIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edBusBottom_TotIva.Properties.MaxLength = 65536
        Me.edBusBottom_TotIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBusBottom_TotIva.Size = New System.Drawing.Size(64, 20)
        '
        'lbBusBottom_TotIva
        '
        Me.lbBusBottom_TotIva.BackColor = System.Drawing.Color.Transparent
        Me.lbBusBottom_TotIva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBusBottom_TotIva.Location = New System.Drawing.Point(144, 4)
        Me.lbBusBottom_TotIva.Name = "lbBusBottom_TotIva"
        Me.lbBusBottom_TotIva.Size = New System.Drawing.Size(32, 20)
        Me.lbBusBottom_TotIva.Text = "Iva"
        Me.lbBusBottom_TotIva.UseMnemonic = False
        '
        'edBusBottom_TotImpo
        '
        Me.edBusBottom_TotImpo.EditValue = ""
        Me.edBusBottom_TotImpo.Location = New System.Drawing.Point(56, 4)
        Me.edBusBottom_TotImpo.Name = "edBusBottom_TotImpo"
        Me.edBusBottom_TotImpo.Properties.Appearance.Options.UseTextOptions = True
        Me.edBusBottom_TotImpo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edBusBottom_TotImpo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edBusBottom_TotImpo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edBusBottom_TotImpo.Properties.AutoHeight = False
        Me.edBusBottom_TotImpo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edBusBottom_TotImpo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edBusBottom_TotImpo.Size = New System.Drawing.Size(84, 20)
        '
        'lbBusBottom_TotImpo
        '
        Me.lbBusBottom_TotImpo.BackColor = System.Drawing.Color.Transparent
        Me.lbBusBottom_TotImpo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBusBottom_TotImpo.Location = New System.Drawing.Point(4, 4)
        Me.lbBusBottom_TotImpo.Name = "lbBusBottom_TotImpo"
        Me.lbBusBottom_TotImpo.Size = New System.Drawing.Size(68, 20)
        Me.lbBusBottom_TotImpo.Text = "Imponib."
        Me.lbBusBottom_TotImpo.UseMnemonic = False
        '
        'gbBusTop
        '
        Me.gbBusTop.AllowDrop = True
        Me.gbBusTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbBusTop.Appearance.Options.UseBackColor = True
        Me.gbBusTop.Controls.Add(Me.lbBusTop_Title)
        Me.gbBusTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbBusTop.Location = New System.Drawing.Point(0, 0)
        Me.gbBusTop.Name = "gbBusTop"
        Me.gbBusTop.ShowCaption = False
        Me.gbBusTop.Size = New System.Drawing.Size(560, 32)
        '
        'lbBusTop_Title
        '
        Me.lbBusTop_Title.BackColor = System.Drawing.Color.Transparent
        Me.lbBusTop_Title.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbBusTop_Title.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBusTop_Title.Location = New System.Drawing.Point(2, 2)
        Me.lbBusTop_Title.Name = "lbBusTop_Title"
        Me.lbBusTop_Title.Size = New System.Drawing.Size(556, 28)
        Me.lbBusTop_Title.Text = "DOCUMENTO BUSINESS"
        Me.lbBusTop_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbBusTop_Title.UseMnemonic = False
        '
        'pnDocumento
        '
        Me.pnDocumento.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDocumento.Controls.Add(Me.gbBusDocRic)
        Me.pnDocumento.Controls.Add(Me.gbXmlDocRic)
        Me.pnDocumento.Controls.Add(Me.fmDocumento)
        Me.pnDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDocumento.Location = New System.Drawing.Point(0, 43)
        Me.pnDocumento.Name = "pnDocumento"
        Me.pnDocumento.Size = New System.Drawing.Size(1105, 196)
        '
        'gbBusDocRic
        '
        Me.gbBusDocRic.AllowDrop = True
        Me.gbBusDocRic.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbBusDocRic.Appearance.Options.UseBackColor = True
        Me.gbBusDocRic.Controls.Add(Me.lbDocRic_NumPar)
        Me.gbBusDocRic.Controls.Add(Me.lbBusDocRic)
        Me.gbBusDocRic.Controls.Add(Me.lbDocRic_NumDocExt)
        Me.gbBusDocRic.Controls.Add(Me.lbDocRic_SeriePar)
        Me.gbBusDocRic.Controls.Add(Me.edTm_numdocex)
        Me.gbBusDocRic.Controls.Add(Me.lbDocRic_DataPar)
        Me.gbBusDocRic.Controls.Add(Me.edTm_alfpar)
        Me.gbBusDocRic.Controls.Add(Me.edTm_numpar)
        Me.gbBusDocRic.Controls.Add(Me.edTm_datpar)
        Me.gbBusDocRic.Location = New System.Drawing.Point(4, 124)
        Me.gbBusDocRic.Name = "gbBusDocRic"
        Me.gbBusDocRic.ShowCaption = False
        Me.gbBusDocRic.Size = New System.Drawing.Size(1004, 32)
        '
        'lbDocRic_NumPar
        '
        Me.lbDocRic_NumPar.BackColor = System.Drawing.Color.Transparent
        Me.lbDocRic_NumPar.Location = New System.Drawing.Point(444, 4)
        Me.lbDocRic_NumPar.Name = "lbDocRic_NumPar"
        Me.lbDocRic_NumPar.NTSBordeStyle = NTSLabel.NTSBorderStyle.RoundBox
        Me.lbDocRic_NumPar.Size = New System.Drawing.Size(56, 20)
        Me.lbDocRic_NumPar.Text = "Numero"
        Me.lbDocRic_NumPar.UseMnemonic = False
        '
        'lbBusDocRic
        '
        Me.lbBusDocRic.BackColor = System.Drawing.Color.Transparent
        Me.lbBusDocRic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class

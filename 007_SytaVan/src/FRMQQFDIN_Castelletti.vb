Imports System.Xml
Imports BusinessFnc
Imports BusinessFncMag
Imports BusinessFncMagRound
Imports BusinessFncStd
Imports System.Drawing.Imaging
Imports SytaVan.CLR___TABELLE
Imports SytaVan.BCN__TABELLE
Imports SytaVan.CLN__STD
Imports System.Xml.Serialization
Imports BCM__Std


Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart3()
        CType(Me.tm_numdocex, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.tm_numdocex, DevExpress.XtraGrid.Columns.GridColumn).Name = "tm_numdocex"
        Me.tm_numdocex.Visible = True
        CType(Me.tm_numdocex, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 11
        CType(Me.tm_riferim.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.tm_riferim.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.tm_riferim.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.tm_riferim, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Riferimenti"
        Me.tm_riferim.Enabled = False
        CType(Me.tm_riferim, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "tm_riferim"
        CType(Me.tm_riferim, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.tm_riferim, DevExpress.XtraGrid.Columns.GridColumn).Name = "tm_riferim"
        CType(Me.tm_riferim, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.tm_riferim, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        Me.tm_riferim.Visible = True
        CType(Me.tm_riferim, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 12
        CType(Me.tm_scorpo.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.tm_scorpo.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.tm_scorpo.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.tm_scorpo, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Scorporo"
        Me.tm_scorpo.Enabled = False
        CType(Me.tm_scorpo, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "tm_scorpo"
        CType(Me.tm_scorpo, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.tm_scorpo, DevExpress.XtraGrid.Columns.GridColumn).Name = "tm_scorpo"
        CType(Me.tm_scorpo, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.tm_scorpo, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        CType(Me.tm_valuta.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.tm_valuta.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.tm_valuta.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.tm_valuta, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Valuta"
        Me.tm_valuta.Enabled = False
        CType(Me.tm_valuta, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "tm_valuta"
        CType(Me.tm_valuta, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.tm_valuta, DevExpress.XtraGrid.Columns.GridColumn).Name = "tm_valuta"
        CType(Me.tm_valuta, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.tm_valuta, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        CType(Me.xx_codvalu.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_codvalu.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_codvalu.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_codvalu, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Descr. valuta"
        Me.xx_codvalu.Enabled = False
        CType(Me.xx_codvalu, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_codvalu"
        CType(Me.xx_codvalu, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_codvalu, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_codvalu"
        CType(Me.xx_codvalu, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.xx_codvalu, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        CType(Me.xx_XmlJoinLevel.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_XmlJoinLevel.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_XmlJoinLevel.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_XmlJoinLevel, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Join"
        Me.xx_XmlJoinLevel.Enabled = True
        CType(Me.xx_XmlJoinLevel, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_XmlJoinLevel"
        CType(Me.xx_XmlJoinLevel, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_XmlJoinLevel, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_XmlJoinLevel"
        CType(Me.xx_XmlDdtId.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_XmlDdtId.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_XmlDdtId.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_XmlDdtId, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Id DDT Xml "
        Me.xx_XmlDdtId.Enabled = True
        CType(Me.xx_XmlDdtId, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_XmlDdtId"
        CType(Me.xx_XmlDdtId, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_XmlDdtId, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_XmlDdtId"
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.pnCorpoDDT)
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 9)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(554, 164)
        Me.pnBottom.Visible = False
        Me.pnCorpoDDT.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpoDDT.Appearance.Options.UseBackColor = True
        Me.pnCorpoDDT.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpoDDT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCorpoDDT.Location = New System.Drawing.Point(0, 0)
        Me.pnCorpoDDT.Name = "pnCorpoDDT"
        Me.pnCorpoDDT.Size = New System.Drawing.Size(554, 164)
        Me.tsFdin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsFdin.Location = New System.Drawing.Point(0, 0)
        Me.tsFdin.Name = "tsFdin"
        Me.tsFdin.SelectedTabPage = Me.tpDDT
        Me.tsFdin.Size = New System.Drawing.Size(560, 204)
        Me.tsFdin.TabIndex = 78
        Me.tsFdin.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpDDT, Me.tpCastelletti})
        Me.tsFdin.Visible = False
        Me.tpDDT.AllowDrop = True
        Me.tpDDT.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tpDDT.Appearance.Header.Options.UseFont = True
        Me.tpDDT.Controls.Add(Me.pnDDT)
        Me.tpDDT.Enable = True
        Me.tpDDT.Name = "tpDDT"
        Me.tpDDT.Size = New System.Drawing.Size(554, 173)
        Me.tpDDT.Text = "&1 - DDT Collegati"
        Me.pnDDT.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDDT.Appearance.Options.UseBackColor = True
        Me.pnDDT.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDDT.Controls.Add(Me.pnFill)
        Me.pnDDT.Controls.Add(Me.spSplitterBus)
        Me.pnDDT.Controls.Add(Me.pnBottom)
        Me.pnDDT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDDT.Location = New System.Drawing.Point(0, 0)
        Me.pnDDT.Name = "pnDDT"
        Me.pnDDT.Size = New System.Drawing.Size(554, 173)
        Me.spSplitterBus.BackColor = System.Drawing.SystemColors.ControlDark
        Me.spSplitterBus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spSplitterBus.Location = New System.Drawing.Point(0, -1)
        Me.spSplitterBus.Name = "spSplitterBus"
        Me.spSplitterBus.Size = New System.Drawing.Size(554, 10)
        Me.spSplitterBus.TabIndex = 619
        Me.spSplitterBus.TabStop = False
        Me.spSplitterBus.Visible = False
        Me.tpCastelletti.AllowDrop = True
        Me.tpCastelletti.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.tpCastelletti.Appearance.Header.Options.UseFont = True
        Me.tpCastelletti.Controls.Add(Me.pnVarie)
        Me.tpCastelletti.Enable = True
        Me.tpCastelletti.Name = "tpCastelletti"
        Me.tpCastelletti.Size = New System.Drawing.Size(554, 173)
        Me.tpCastelletti.Text = "&2 - Castelletti"
        Me.pnVarie.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnVarie.Appearance.Options.UseBackColor = True
        Me.pnVarie.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnVarie.Controls.Add(Me.pnCastelletti)
        Me.pnVarie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnVarie.Location = New System.Drawing.Point(0, 0)
        Me.pnVarie.Name = "pnVarie"
        Me.pnVarie.Size = New System.Drawing.Size(554, 173)
        Me.pnCastelletti.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCastelletti.Appearance.Options.UseBackColor = True
        Me.pnCastelletti.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCastelletti.Controls.Add(Me.flCastelletti)
        Me.pnCastelletti.Controls.Add(Me.fmTopCastelletti)
        Me.pnCastelletti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCastelletti.Location = New System.Drawing.Point(0, 0)
        Me.pnCastelletti.Name = "pnCastelletti"
        Me.pnCastelletti.Size = New System.Drawing.Size(554, 173)
        Me.flCastelletti.AllowDrop = True
        Me.flCastelletti.AutoScroll = True
        Me.flCastelletti.Controls.Add(Me.fmIva)
        Me.flCastelletti.Controls.Add(Me.fmControp)
        Me.flCastelletti.Controls.Add(Me.fmEsito)
        Me.flCastelletti.Controls.Add(Me.fmAltreSpese)
        Me.flCastelletti.Controls.Add(Me.fmScadenze)
        Me.flCastelletti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flCastelletti.Location = New System.Drawing.Point(0, 28)
        Me.flCastelletti.Name = "flCastelletti"
        Me.flCastelletti.Size = New System.Drawing.Size(554, 145)
        Me.flCastelletti.TabIndex = 96
        Me.fmIva.AllowDrop = True
        Me.fmIva.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmIva.Appearance.Options.UseBackColor = True
        Me.fmIva.Controls.Add(Me.grIva)
        Me.fmIva.Controls.Add(Me.pnIvaTop)
        Me.fmIva.Location = New System.Drawing.Point(4, 4)
        Me.fmIva.Margin = New System.Windows.Forms.Padding(4)
        Me.fmIva.Name = "fmIva"
        Me.fmIva.Size = New System.Drawing.Size(688, 248)
        Me.fmIva.Text = "CASTELLETTO IVA"
        Me.fmIva.Tile = True
        Me.fmIva.TileIndex = 0
        Me.grIva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grIva.Location = New System.Drawing.Point(2, 49)
        Me.grIva.MainView = Me.grvIva
        Me.grIva.Name = "grIva"
        Me.grIva.Size = New System.Drawing.Size(684, 197)
        Me.grIva.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvIva})
        Me.grvIva.ActiveFilterEnabled = False
        Me.grvIva.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_idiva, Me.xx_codiva, Me.xx_imponib, Me.xx_imposta, Me.xx_imponibv, Me.xx_impostav, Me.xx_descodiva})
        Me.grvIva.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvIva.Enabled = True
        Me.grvIva.GridControl = Me.grIva
        Me.grvIva.Name = "grvIva"
        Me.grvIva.OptionsCustomization.AllowRowSizing = True
        Me.grvIva.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvIva.OptionsNavigation.UseTabKey = False
        Me.grvIva.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvIva.OptionsView.ColumnAutoWidth = False
        Me.grvIva.OptionsView.EnableAppearanceEvenRow = True
        Me.grvIva.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvIva.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvIva.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvIva.OptionsView.ShowGroupPanel = False
        CType(Me.xx_idiva.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_idiva.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_idiva.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_idiva, DevExpress.XtraGrid.Columns.GridColumn).Caption = "ID"
        Me.xx_idiva.Enabled = False
        CType(Me.xx_idiva, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_idiva"
        CType(Me.xx_idiva, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_idiva, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_idiva"
        CType(Me.xx_idiva, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.xx_idiva, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_idiva, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        CType(Me.xx_idiva, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        Me.xx_idiva.Visible = True
        CType(Me.xx_idiva, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 0
        CType(Me.xx_codiva.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_codiva.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_codiva.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_codiva, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Cod. IVA"
        Me.xx_codiva.Enabled = True
        CType(Me.xx_codiva, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_codiva"
        CType(Me.xx_codiva, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_codiva, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_codiva"
        CType(Me.xx_codiva, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_codiva, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        Me.xx_codiva.Visible = True
        CType(Me.xx_codiva, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 1
        Me.xx_codiva.Width = 70
        CType(Me.xx_imponib.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_imponib.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_imponib.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_imponib, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Imponibile"
        Me.xx_imponib.Enabled = True
        CType(Me.xx_imponib, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_imponib"
        CType(Me.xx_imponib, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_imponib, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_imponib"
        CType(Me.xx_imponib, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_imponib, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        Me.xx_imponib.Visible = True
        CType(Me.xx_imponib, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 2
        Me.xx_imponib.Width = 70
        CType(Me.xx_imposta.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_imposta.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_imposta.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_imposta, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Imposta"
        Me.xx_imposta.Enabled = True
        CType(Me.xx_imposta, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_imposta"
        CType(Me.xx_imposta, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_imposta, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_imposta"
        CType(Me.xx_imposta, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_imposta, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        Me.xx_imposta.Visible = True
        CType(Me.xx_imposta, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 3
        Me.xx_imposta.Width = 70
        CType(Me.xx_imponibv.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_imponibv.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_imponibv.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_imponibv, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Imponib. valuta"
        Me.xx_imponibv.Enabled = True
        CType(Me.xx_imponibv, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_imponibv"
        CType(Me.xx_imponibv, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_imponibv, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_imponibv"
        CType(Me.xx_imponibv, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_imponibv, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        CType(Me.xx_impostav.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_impostav.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_impostav.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_impostav, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Imposta valuta"
        Me.xx_impostav.Enabled = True
        CType(Me.xx_impostav, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_impostav"
        CType(Me.xx_impostav, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_impostav, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_impostav"
        CType(Me.xx_impostav, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_impostav, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        CType(Me.xx_descodiva.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_descodiva.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_descodiva.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_descodiva, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Descrizione Iva"
        Me.xx_descodiva.Enabled = False
        CType(Me.xx_descodiva, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_descodiva"
        CType(Me.xx_descodiva, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_descodiva, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_descodiva"
        CType(Me.xx_descodiva, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.xx_descodiva, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        Me.xx_descodiva.Visible = True
        CType(Me.xx_descodiva, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 4
        Me.pnIvaTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnIvaTop.Controls.Add(Me.edTm_dtcomiva)
        Me.pnIvaTop.Controls.Add(Me.lbDiffIva)
        Me.pnIvaTop.Controls.Add(Me.lbDtcomiva)
        Me.pnIvaTop.Controls.Add(Me.edTm_diffiva)
        Me.pnIvaTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnIvaTop.Location = New System.Drawing.Point(2, 21)
        Me.pnIvaTop.Name = "pnIvaTop"
        Me.pnIvaTop.Size = New System.Drawing.Size(684, 28)
        Me.edTm_dtcomiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_dtcomiva.Location = New System.Drawing.Point(582, 3)
        Me.edTm_dtcomiva.Name = "edTm_dtcomiva"
        Me.edTm_dtcomiva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_dtcomiva.Properties.MaxLength = 65536
        Me.edTm_dtcomiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_dtcomiva.Size = New System.Drawing.Size(100, 20)
        Me.lbDiffIva.BackColor = System.Drawing.Color.Transparent
        Me.lbDiffIva.Location = New System.Drawing.Point(230, 3)
        Me.lbDiffIva.Name = "lbDiffIva"
        Me.lbDiffIva.NTSBordeStyle = NTSLabel.NTSBorderStyle.Sunken
        Me.lbDiffIva.Size = New System.Drawing.Size(120, 20)
        Me.lbDiffIva.Text = "Differ. convers."
        Me.lbDiffIva.UseMnemonic = False
        Me.lbDtcomiva.BackColor = System.Drawing.Color.Transparent
        Me.lbDtcomiva.Location = New System.Drawing.Point(458, 3)
        Me.lbDtcomiva.Name = "lbDtcomiva"
        Me.lbDtcomiva.NTSBordeStyle = NTSLabel.NTSBorderStyle.Sunken
        Me.lbDtcomiva.Size = New System.Drawing.Size(120, 20)
        Me.lbDtcomiva.Text = "Data compet. IVA"
        Me.lbDtcomiva.UseMnemonic = False
        Me.edTm_diffiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_diffiva.Enabled = False
        Me.edTm_diffiva.Location = New System.Drawing.Point(354, 3)
        Me.edTm_diffiva.Name = "edTm_diffiva"
        Me.edTm_diffiva.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_diffiva.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_diffiva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_diffiva.Properties.MaxLength = 65536
        Me.edTm_diffiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_diffiva.Size = New System.Drawing.Size(100, 20)
        Me.fmControp.AllowDrop = True
        Me.fmControp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmControp.Appearance.Options.UseBackColor = True
        Me.fmControp.Controls.Add(Me.grControp)
        Me.fmControp.Controls.Add(Me.pnContrTop)
        Me.fmControp.Location = New System.Drawing.Point(4, 260)
        Me.fmControp.Margin = New System.Windows.Forms.Padding(4)
        Me.fmControp.Name = "fmControp"
        Me.fmControp.Size = New System.Drawing.Size(688, 248)
        Me.fmControp.Text = "CASTELLETTO CONTROPARTITE"
        Me.fmControp.Tile = True
        Me.fmControp.TileIndex = 1
        Me.grControp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grControp.Location = New System.Drawing.Point(2, 49)
        Me.grControp.MainView = Me.grvControp
        Me.grControp.Name = "grControp"
        Me.grControp.Size = New System.Drawing.Size(684, 197)
        Me.grControp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvControp})
        Me.grvControp.ActiveFilterEnabled = False
        Me.grvControp.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvControp.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvControp.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_id, Me.xx_ccontr, Me.xx_impcont, Me.xx_impcontv, Me.xx_codcovp, Me.xx_descovp, Me.xx_concove, Me.xx_descove})
        Me.grvControp.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvControp.Enabled = True
        Me.grvControp.GridControl = Me.grControp
        Me.grvControp.Name = "grvControp"
        Me.grvControp.OptionsCustomization.AllowRowSizing = True
        Me.grvControp.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvControp.OptionsNavigation.UseTabKey = False
        Me.grvControp.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvControp.OptionsView.ColumnAutoWidth = False
        Me.grvControp.OptionsView.EnableAppearanceEvenRow = True
        Me.grvControp.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvControp.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvControp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvControp.OptionsView.ShowGroupPanel = False
        CType(Me.xx_id.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_id.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_id.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_id, DevExpress.XtraGrid.Columns.GridColumn).Caption = "ID"
        Me.xx_id.Enabled = False
        CType(Me.xx_id, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_id"
        CType(Me.xx_id, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_id, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_id"
        CType(Me.xx_id, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.xx_id, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_id, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        CType(Me.xx_id, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        Me.xx_id.Visible = True
        CType(Me.xx_id, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 0
        CType(Me.xx_ccontr.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_ccontr.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_ccontr.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_ccontr, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Cod. Controp"
        Me.xx_ccontr.Enabled = True
        CType(Me.xx_ccontr, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_ccontr"
        CType(Me.xx_ccontr, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_ccontr, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_ccontr"
        CType(Me.xx_ccontr, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_ccontr, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        Me.xx_ccontr.Visible = True
        CType(Me.xx_ccontr, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 1
        Me.xx_ccontr.Width = 70
        CType(Me.xx_impcont.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_impcont.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_impcont.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_impcont, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Importo"
        Me.xx_impcont.Enabled = True
        CType(Me.xx_impcont, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_impcont"
        CType(Me.xx_impcont, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_impcont, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_impcont"
        CType(Me.xx_impcont, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_impcont, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        Me.xx_impcont.Visible = True
        CType(Me.xx_impcont, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 2
        Me.xx_impcont.Width = 70
        CType(Me.xx_impcontv.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_impcontv.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_impcontv.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_impcontv, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Importo valuta"
        Me.xx_impcontv.Enabled = True
        CType(Me.xx_impcontv, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_impcontv"
        CType(Me.xx_impcontv, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_impcontv, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_impcontv"
        CType(Me.xx_impcontv, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        CType(Me.xx_impcontv, DevExpress.XtraGrid.Columns.GridColumn).OptionsFilter.AllowFilter = False
        Me.xx_impcontv.Width = 70
        CType(Me.xx_codcovp.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_codcovp.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_codcovp.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_codcovp, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Conto PDC"
        Me.xx_codcovp.Enabled = False
        CType(Me.xx_codcovp, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_codcovp"
        CType(Me.xx_codcovp, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_codcovp, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_codcovp"
        CType(Me.xx_codcovp, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.xx_codcovp, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        Me.xx_codcovp.Visible = True
        CType(Me.xx_codcovp, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 3
        CType(Me.xx_descovp.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_descovp.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_descovp.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_descovp, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Descrizione conto PDC"
        Me.xx_descovp.Enabled = False
        CType(Me.xx_descovp, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_descovp"
        CType(Me.xx_descovp, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_descovp, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_descovp"
        CType(Me.xx_descovp, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.xx_descovp, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        Me.xx_descovp.Visible = True
        CType(Me.xx_descovp, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 4
        CType(Me.xx_concove.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_concove.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_concove.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_concove, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Conto ditta"
        Me.xx_concove.Enabled = False
        CType(Me.xx_concove, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_concove"
        CType(Me.xx_concove, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_concove, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_concove"
        CType(Me.xx_concove, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.xx_concove, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        Me.xx_concove.Visible = True
        CType(Me.xx_concove, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 5
        CType(Me.xx_descove.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseBackColor = True
        CType(Me.xx_descove.AppearanceCell.Options, DevExpress.Utils.AppearanceOptions).UseTextOptions = True
        CType(Me.xx_descove.AppearanceCell, DevExpress.Utils.AppearanceObject).TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        CType(Me.xx_descove, DevExpress.XtraGrid.Columns.GridColumn).Caption = "Descrizione conto ditta"
        Me.xx_descove.Enabled = False
        CType(Me.xx_descove, DevExpress.XtraGrid.Columns.GridColumn).FieldName = "xx_descove"
        CType(Me.xx_descove, DevExpress.XtraGrid.Columns.GridColumn).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        CType(Me.xx_descove, DevExpress.XtraGrid.Columns.GridColumn).Name = "xx_descove"
        CType(Me.xx_descove, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.AllowEdit = False
        CType(Me.xx_descove, DevExpress.XtraGrid.Columns.GridColumn).OptionsColumn.ReadOnly = True
        Me.xx_descove.Visible = True
        CType(Me.xx_descove, DevExpress.XtraGrid.Columns.GridColumn).VisibleIndex = 6
        Me.pnContrTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnContrTop.Controls.Add(Me.edTm_diffda)
        Me.pnContrTop.Controls.Add(Me.edDiffrighecorpo)
        Me.pnContrTop.Controls.Add(Me.lbDiffrighecorpo)
        Me.pnContrTop.Controls.Add(Me.lbDiffDA)
        Me.pnContrTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnContrTop.Location = New System.Drawing.Point(2, 21)
        Me.pnContrTop.Name = "pnContrTop"
        Me.pnContrTop.Size = New System.Drawing.Size(684, 28)
        Me.edTm_diffda.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_diffda.Enabled = False
        Me.edTm_diffda.Location = New System.Drawing.Point(582, 3)
        Me.edTm_diffda.Name = "edTm_diffda"
        Me.edTm_diffda.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_diffda.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_diffda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_diffda.Properties.MaxLength = 65536
        Me.edTm_diffda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_diffda.Size = New System.Drawing.Size(100, 20)
        Me.edDiffrighecorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDiffrighecorpo.Enabled = False
        Me.edDiffrighecorpo.Location = New System.Drawing.Point(350, 3)
        Me.edDiffrighecorpo.Name = "edDiffrighecorpo"
        Me.edDiffrighecorpo.Properties.Appearance.Options.UseTextOptions = True
        Me.edDiffrighecorpo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDiffrighecorpo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDiffrighecorpo.Properties.MaxLength = 65536
        Me.edDiffrighecorpo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDiffrighecorpo.Size = New System.Drawing.Size(100, 20)
        Me.lbDiffrighecorpo.BackColor = System.Drawing.Color.Transparent
        Me.lbDiffrighecorpo.Location = New System.Drawing.Point(226, 3)
        Me.lbDiffrighecorpo.Name = "lbDiffrighecorpo"
        Me.lbDiffrighecorpo.NTSBordeStyle = NTSLabel.NTSBorderStyle.Sunken
        Me.lbDiffrighecorpo.Size = New System.Drawing.Size(120, 20)
        Me.lbDiffrighecorpo.Text = "Diff. conv. righe"
        Me.lbDiffrighecorpo.UseMnemonic = False
        Me.lbDiffDA.BackColor = System.Drawing.Color.Transparent
        Me.lbDiffDA.Location = New System.Drawing.Point(454, 3)
        Me.lbDiffDA.Name = "lbDiffDA"
        Me.lbDiffDA.NTSBordeStyle = NTSLabel.NTSBorderStyle.Sunken
        Me.lbDiffDA.Size = New System.Drawing.Size(120, 20)
        Me.lbDiffDA.Text = "Diff. convers. D/A"
        Me.lbDiffDA.UseMnemonic = False
        Me.fmEsito.AllowDrop = True
        Me.fmEsito.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmEsito.Appearance.Options.UseBackColor = True
        Me.fmEsito.Controls.Add(Me.edEsito)
        Me.fmEsito.Location = New System.Drawing.Point(4, 516)
        Me.fmEsito.Margin = New System.Windows.Forms.Padding(4)
        Me.fmEsito.Name = "fmEsito"
        Me.fmEsito.Size = New System.Drawing.Size(224, 248)
        Me.fmEsito.Text = "DIFFERENZE CASTELLETTI"
        Me.fmEsito.Tile = True
        Me.fmEsito.TileIndex = 2
        Me.edEsito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.edEsito.EditValue = ""
        Me.edEsito.Location = New System.Drawing.Point(2, 21)
        Me.edEsito.Name = "edEsito"
        Me.edEsito.Properties.ReadOnly = True
        Me.edEsito.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEsito.Size = New System.Drawing.Size(220, 225)
        Me.edEsito.TabIndex = 0
        Me.fmAltreSpese.AllowDrop = True
        Me.fmAltreSpese.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAltreSpese.Appearance.Options.UseBackColor = True
        Me.fmAltreSpese.Controls.Add(Me.lbInValuta)
        Me.fmAltreSpese.Controls.Add(Me.edTm_totomagv)
        Me.fmAltreSpese.Controls.Add(Me.lbTm_totomagv)
        Me.fmAltreSpese.Controls.Add(Me.edTm_bolliv)
        Me.fmAltreSpese.Controls.Add(Me.lbTm_bolliv)
        Me.fmAltreSpese.Controls.Add(Me.edTm_speincv)
        Me.fmAltreSpese.Controls.Add(Me.lbTm_speincv)
        Me.fmAltreSpese.Controls.Add(Me.edTm_totomag)
        Me.fmAltreSpese.Controls.Add(Me.lbTm_totomag)
        Me.fmAltreSpese.Controls.Add(Me.edTm_bolli)
        Me.fmAltreSpese.Controls.Add(Me.lbTm_bolli)
        Me.fmAltreSpese.Controls.Add(Me.edTm_speinc)
        Me.fmAltreSpese.Controls.Add(Me.lbTm_speinc)
        Me.fmAltreSpese.Location = New System.Drawing.Point(236, 516)
        Me.fmAltreSpese.Margin = New System.Windows.Forms.Padding(4)
        Me.fmAltreSpese.Name = "fmAltreSpese"
        Me.fmAltreSpese.Size = New System.Drawing.Size(224, 248)
        Me.fmAltreSpese.Text = "SPESE"
        Me.fmAltreSpese.Tile = True
        Me.fmAltreSpese.TileIndex = 3
        Me.lbInValuta.BackColor = System.Drawing.Color.Transparent
        Me.lbInValuta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInValuta.Location = New System.Drawing.Point(4, 96)
        Me.lbInValuta.Name = "lbInValuta"
        Me.lbInValuta.NTSBordeStyle = NTSLabel.NTSBorderStyle.Sunken
        Me.lbInValuta.Size = New System.Drawing.Size(216, 20)
        Me.lbInValuta.Text = "In valuta"
        Me.lbInValuta.UseMnemonic = False
        Me.lbInValuta.Visible = False
        Me.edTm_totomagv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_totomagv.Enabled = False
        Me.edTm_totomagv.Location = New System.Drawing.Point(92, 168)
        Me.edTm_totomagv.Name = "edTm_totomagv"
        Me.edTm_totomagv.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_totomagv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_totomagv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_totomagv.Properties.MaxLength = 65536
        Me.edTm_totomagv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_totomagv.Size = New System.Drawing.Size(128, 20)
        Me.edTm_totomagv.Visible = False
        Me.lbTm_totomagv.BackColor = System.Drawing.Color.Transparent
        Me.lbTm_totomagv.Location = New System.Drawing.Point(4, 168)
        Me.lbTm_totomagv.Name = "lbTm_totomagv"
        Me.lbTm_totomagv.NTSBordeStyle = NTSLabel.NTSBorderStyle.Sunken
        Me.lbTm_totomagv.Size = New System.Drawing.Size(84, 20)
        Me.lbTm_totomagv.Text = "Omaggi"
        Me.lbTm_totomagv.UseMnemonic = False
        Me.lbTm_totomagv.Visible = False
        Me.edTm_bolliv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTm_bolliv.Enabled = False
        Me.edTm_bolliv.Location = New System.Drawing.Point(92, 144)
        Me.edTm_bolliv.Name = "edTm_bolliv"
        Me.edTm_bolliv.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_bolliv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    End Sub


End Class

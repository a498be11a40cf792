Partial Class FRMQQFDIN
    Inherits FRM__CHIL

    Private Sub InitializeComponentPart7()
        '
        'pnBusCenter
        '
        Me.pnBusCenter.Name = "pnBusCenter"
        Me.pnBusCenter.Size = New System.Drawing.Size(560, 204)
        '
        'gbBusBottom
        '
        Me.gbBusBottom.AllowDrop = True
        Me.gbBusBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbBusBottom.Appearance.Options.UseBackColor = True
        Me.gbBusBottom.Controls.Add(Me.edBusBottom_TotDoc_DeltaXml)
        Me.gbBusBottom.Controls.Add(Me.lbBusBottom_TotDoc_DeltaXml)
        Me.gbBusBottom.Controls.Add(Me.edBusBottom_TotDoc)
        Me.gbBusBottom.Controls.Add(Me.lbBusBottom_TotDoc)
        Me.gbBusBottom.Controls.Add(Me.edBusBottom_TotIva)
        Me.gbBusBottom.Controls.Add(Me.lbBusBottom_TotIva)
        Me.gbBusBottom.Controls.Add(Me.edBusBottom_TotImpo)
        Me.gbBusBottom.Controls.Add(Me.lbBusBottom_TotImpo)
        Me.gbBusBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gbBusBottom.Location = New System.Drawing.Point(0, 236)
        Me.gbBusBottom.Name = "gbBusBottom"
        Me.gbBusBottom.ShowCaption = False
        Me.gbBusBottom.Size = New System.Drawing.Size(560, 32)
        '
        'edBusBottom_TotDoc_DeltaXml
        '
        Me.edBusBottom_TotDoc_DeltaXml.EditValue = "0"
        Me.edBusBottom_TotDoc_DeltaXml.Location = New System.Drawing.Point(476, 4)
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
        Me.lbBusBottom_TotDoc_DeltaXml.Location = New System.Drawing.Point(424, 4)
        Me.lbBusBottom_TotDoc_DeltaXml.Name = "lbBusBottom_TotDoc_DeltaXml"
        Me.lbBusBottom_TotDoc_DeltaXml.Size = New System.Drawing.Size(56, 20)
        Me.lbBusBottom_TotDoc_DeltaXml.Text = "Diff.Xml"
        Me.lbBusBottom_TotDoc_DeltaXml.UseMnemonic = False
        '
        'edBusBottom_TotDoc
        '
        Me.edBusBottom_TotDoc.EditValue = "0"
        Me.edBusBottom_TotDoc.Location = New System.Drawing.Point(312, 4)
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
        Me.lbBusBottom_TotDoc.Location = New System.Drawing.Point(260, 4)
        Me.lbBusBottom_TotDoc.Name = "lbBusBottom_TotDoc"
        Me.lbBusBottom_TotDoc.Size = New System.Drawing.Size(60, 20)
        Me.lbBusBottom_TotDoc.Text = "Tot.Doc."
        Me.lbBusBottom_TotDoc.UseMnemonic = False
        '
        'edBusBottom_TotIva
        '
        Me.edBusBottom_TotIva.EditValue = "0"
        Me.edBusBottom_TotIva.Location = New System.Drawing.Point(184, 4)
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
        Me.lbBusBottom_TotIva.Location = New System.Drawing.Point(156, 4)
        Me.lbBusBottom_TotIva.Name = "lbBusBottom_TotIva"
        Me.lbBusBottom_TotIva.Size = New System.Drawing.Size(32, 20)
        Me.lbBusBottom_TotIva.Text = "Iva"
        Me.lbBusBottom_TotIva.UseMnemonic = False
        '
        'edBusBottom_TotImpo
        '
        Me.edBusBottom_TotImpo.EditValue = ""
        Me.edBusBottom_TotImpo.Location = New System.Drawing.Point(68, 4)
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
        Me.pnDocumento.Size = New System.Drawing.Size(1105, 200)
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
        Me.gbBusDocRic.Location = New System.Drawing.Point(4, 120)
        Me.gbBusDocRic.Name = "gbBusDocRic"
        Me.gbBusDocRic.ShowCaption = False
        Me.gbBusDocRic.Size = New System.Drawing.Size(1004, 32)
        '
        'lbDocRic_NumPar
        '
        Me.lbDocRic_NumPar.BackColor = System.Drawing.Color.Transparent
        Me.lbDocRic_NumPar.Location = New System.Drawing.Point(444, 4)
        Me.lbDocRic_NumPar.Name = "lbDocRic_NumPar"
        Me.lbDocRic_NumPar.NTSBordeStyle = NTSLabel.NTSBorderStyle.Tag
        Me.lbDocRic_NumPar.Size = New System.Drawing.Size(56, 20)
        Me.lbDocRic_NumPar.Text = "Numero"
        Me.lbDocRic_NumPar.UseMnemonic = False
        '
        'lbBusDocRic
        '
        Me.lbBusDocRic.BackColor = System.Drawing.Color.Transparent
        Me.lbBusDocRic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBusDocRic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.lbBusDocRic.Location = New System.Drawing.Point(4, 4)
        Me.lbBusDocRic.Name = "lbBusDocRic"
        Me.lbBusDocRic.NTSBordeStyle = NTSLabel.NTSBorderStyle.Tag
        Me.lbBusDocRic.Size = New System.Drawing.Size(144, 20)
        Me.lbBusDocRic.Text = "Documento ricevuto :"
        Me.lbBusDocRic.UseMnemonic = False
        '
        'lbDocRic_NumDocExt
        '
        Me.lbDocRic_NumDocExt.BackColor = System.Drawing.Color.Transparent
        Me.lbDocRic_NumDocExt.Location = New System.Drawing.Point(712, 4)
        Me.lbDocRic_NumDocExt.Name = "lbDocRic_NumDocExt"
        Me.lbDocRic_NumDocExt.NTSBordeStyle = NTSLabel.NTSBorderStyle.Tag
        Me.lbDocRic_NumDocExt.Size = New System.Drawing.Size(104, 20)
        Me.lbDocRic_NumDocExt.Text = "Num. doc. esteso"
        Me.lbDocRic_NumDocExt.UseMnemonic = False
        '
        'lbDocRic_SeriePar
        '
        Me.lbDocRic_SeriePar.BackColor = System.Drawing.Color.Transparent
        Me.lbDocRic_SeriePar.Location = New System.Drawing.Point(340, 4)
        Me.lbDocRic_SeriePar.Name = "lbDocRic_SeriePar"
        Me.lbDocRic_SeriePar.NTSBordeStyle = NTSLabel.NTSBorderStyle.Tag
        Me.lbDocRic_SeriePar.Size = New System.Drawing.Size(36, 20)
        Me.lbDocRic_SeriePar.Text = "Serie"
        Me.lbDocRic_SeriePar.UseMnemonic = False
        '
        'edTm_numdocex
        '
        Me.edTm_numdocex.EditValue = " "
        Me.edTm_numdocex.Location = New System.Drawing.Point(824, 4)
        Me.edTm_numdocex.Name = "edTm_numdocex"
        Me.edTm_numdocex.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_numdocex.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_numdocex.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_numdocex.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_numdocex.Properties.AutoHeight = False
        Me.edTm_numdocex.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_numdocex.Properties.MaxLength = 65536
        Me.edTm_numdocex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_numdocex.Size = New System.Drawing.Size(168, 20)
        '
        'lbDocRic_DataPar
        '
        Me.lbDocRic_DataPar.BackColor = System.Drawing.Color.Transparent
        Me.lbDocRic_DataPar.Location = New System.Drawing.Point(156, 4)
        Me.lbDocRic_DataPar.Name = "lbDocRic_DataPar"
        Me.lbDocRic_DataPar.NTSBordeStyle = NTSLabel.NTSBorderStyle.Tag
        Me.lbDocRic_DataPar.Size = New System.Drawing.Size(36, 20)
        Me.lbDocRic_DataPar.Text = "Data"
        Me.lbDocRic_DataPar.UseMnemonic = False
        '
        'edTm_alfpar
        '
        Me.edTm_alfpar.EditValue = " "
        Me.edTm_alfpar.Location = New System.Drawing.Point(384, 4)
        Me.edTm_alfpar.Name = "edTm_alfpar"
        Me.edTm_alfpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_alfpar.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_alfpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_alfpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_alfpar.Properties.AutoHeight = False
        Me.edTm_alfpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_alfpar.Properties.MaxLength = 65536
        Me.edTm_alfpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_alfpar.Size = New System.Drawing.Size(48, 20)
        '
        'edTm_numpar
        '
        Me.edTm_numpar.EditValue = "0"
        Me.edTm_numpar.Location = New System.Drawing.Point(504, 4)
        Me.edTm_numpar.Name = "edTm_numpar"
        Me.edTm_numpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_numpar.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_numpar.Properties.Appearance.Options.UseTextOptions = True
        Me.edTm_numpar.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edTm_numpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_numpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_numpar.Properties.AutoHeight = False
        Me.edTm_numpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_numpar.Properties.MaxLength = 65536
        Me.edTm_numpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_numpar.Size = New System.Drawing.Size(100, 20)
        '
        'edTm_datpar
        '
        Me.edTm_datpar.Location = New System.Drawing.Point(196, 4)
        Me.edTm_datpar.Name = "edTm_datpar"
        Me.edTm_datpar.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edTm_datpar.Properties.Appearance.Options.UseBackColor = True
        Me.edTm_datpar.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edTm_datpar.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edTm_datpar.Properties.AutoHeight = False
        Me.edTm_datpar.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edTm_datpar.Properties.MaxLength = 65536
        Me.edTm_datpar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTm_datpar.Size = New System.Drawing.Size(100, 20)
        '
        'gbXmlDocRic
        '
        Me.gbXmlDocRic.AllowDrop = True
        Me.gbXmlDocRic.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbXmlDocRic.Appearance.Options.UseBackColor = True
        Me.gbXmlDocRic.Controls.Add(Me.edXmlDocRic_DesForn)
        Me.gbXmlDocRic.Controls.Add(Me.edXmlDocRic_TipoDoc)
        Me.gbXmlDocRic.Controls.Add(Me.edXmlDocRic_NomeXml)
        Me.gbXmlDocRic.Controls.Add(Me.lbXmlDocRic_TipoDoc)
        Me.gbXmlDocRic.Controls.Add(Me.lbXmlDocRic)
        Me.gbXmlDocRic.Controls.Add(Me.lbXmlDocRic_DesForn)
        Me.gbXmlDocRic.Location = New System.Drawing.Point(4, 156)
        Me.gbXmlDocRic.Name = "gbXmlDocRic"
        Me.gbXmlDocRic.ShowCaption = False
        Me.gbXmlDocRic.Size = New System.Drawing.Size(1004, 32)
        '
        'FRMQQFDIN
        '
        Me.ClientSize = New System.Drawing.Size(1105, 511)
        Me.Controls.Add(Me.pnMain)
        Me.Controls.Add(Me.pnDocumento)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpContext = ""
        Me.Name = "FRMQQFDIN"
        Me.Text = "CREAZIONE FATTURE DIFFERITE RICEVUTE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDocumento.ResumeLayout(False)
        CType(Me.edDatCompIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_numprot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_alfpro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_nregiva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_codpaga.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckContabilizza.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEscomp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edForn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatreg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXmlDocRic_DesForn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXmlDocRic_TipoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXmlDocRic_NomeXml.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.grDDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvDDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        CType(Me.pnCorpoDDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsFdin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsFdin.ResumeLayout(False)
        Me.tpDDT.ResumeLayout(False)
        CType(Me.pnDDT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDDT.ResumeLayout(False)
        Me.tpCastelletti.ResumeLayout(False)
        CType(Me.pnVarie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnVarie.ResumeLayout(False)
        CType(Me.pnCastelletti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCastelletti.ResumeLayout(False)
        Me.flCastelletti.ResumeLayout(False)
        CType(Me.fmIva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmIva.ResumeLayout(False)
        CType(Me.grIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnIvaTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnIvaTop.ResumeLayout(False)
        CType(Me.edTm_dtcomiva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_diffiva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmControp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmControp.ResumeLayout(False)
        CType(Me.grControp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvControp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnContrTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnContrTop.ResumeLayout(False)
        CType(Me.edTm_diffda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDiffrighecorpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmEsito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmEsito.ResumeLayout(False)
        CType(Me.edEsito.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmAltreSpese, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAltreSpese.ResumeLayout(False)
        CType(Me.edTm_totomagv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_bolliv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_speincv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_totomag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_bolli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_speinc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmScadenze, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmScadenze.ResumeLayout(False)
        CType(Me.pnScadenze, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnScadenze.ResumeLayout(False)
        CType(Me.cbTm_tippaga_8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impsca_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTm_tippaga_7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_datsca_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTm_tippaga_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTm_tippaga_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impscav_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTm_tippaga_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impscav_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impsca_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impscav_1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTm_tippaga_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impscav_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impsca_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTm_tippaga_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impscav_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impsca_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTm_tippaga_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impscav_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impsca_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impscav_7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_datsca_8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impscav_8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impsca_8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_datsca_7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_datsca_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_datsca_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impsca_7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_datsca_3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_datsca_5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_impsca_6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_datsca_4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmTopCastelletti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmTopCastelletti.ResumeLayout(False)
        CType(Me.ckSbloccaScadenze.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckTm_flscdb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMain.ResumeLayout(False)
        CType(Me.pnXML, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXML.ResumeLayout(False)
        CType(Me.pnXmlCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlCenter.ResumeLayout(False)
        CType(Me.tsXml, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsXml.ResumeLayout(False)
        Me.tpXmlTabelle.ResumeLayout(False)
        CType(Me.pnXmlTabelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlTabelle.ResumeLayout(False)
        CType(Me.tsXmlTabelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsXmlTabelle.ResumeLayout(False)
        Me.tpXmlDDT.ResumeLayout(False)
        CType(Me.pnXmlDDT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlDDT.ResumeLayout(False)
        CType(Me.pnXmlDDT_Elenco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlDDT_Elenco.ResumeLayout(False)
        CType(Me.grXmlDDT_Elenco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvXmlDDT_Elenco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnXmlDDT_Singolo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlDDT_Singolo.ResumeLayout(False)
        CType(Me.tsXmlDDT_Singolo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsXmlDDT_Singolo.ResumeLayout(False)
        Me.tpXmlDDT_Righe.ResumeLayout(False)
        CType(Me.pnXmlDDT_Righe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlDDT_Righe.ResumeLayout(False)
        CType(Me.grXmlDDT_Righe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvXmlDDT_Righe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpXmlDDT_Totali.ResumeLayout(False)
        Me.flXmlDDT_Totali.ResumeLayout(False)
        CType(Me.gbXmlDDTT_Iva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbXmlDDTT_Iva.ResumeLayout(False)
        CType(Me.grXmlDDTT_Iva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvXmlDDTT_Iva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbXmlDDTT_Importi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbXmlDDTT_Importi.ResumeLayout(False)
        CType(Me.edXmlDDTT_Imponibile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpXmlRiepFatt.ResumeLayout(False)
        CType(Me.pnXmlRiepFatt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlRiepFatt.ResumeLayout(False)
        Me.flXmlRiepFatt.ResumeLayout(False)
        CType(Me.gbXmlFattCastIva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbXmlFattCastIva.ResumeLayout(False)
        CType(Me.grXmlFattCastIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvXmlFattCastIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnXmlFattCastIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbXmlFattSpese, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbXmlFattSpese.ResumeLayout(False)
        CType(Me.edXmlFattBollo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbXmlFattScaden, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbXmlFattScaden.ResumeLayout(False)
        CType(Me.grXmlFattScaden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvXmlFattScaden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbXmlRiepFatt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpXmlAnteprima.ResumeLayout(False)
        CType(Me.pnXmlAnteShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlAnteShow.ResumeLayout(False)
        CType(Me.pnXmlAnteSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlAnteSelect.ResumeLayout(False)
        CType(Me.chkXmlAnteAutoSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbXmlAnteSel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbXmlBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbXmlBottom.ResumeLayout(False)
        CType(Me.edXmlBottom_TotDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXmlBottom_TotIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXmlBottom_TotImpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbXmlTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbXmlTop.ResumeLayout(False)
        CType(Me.pnBUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBUS.ResumeLayout(False)
        CType(Me.pnBusCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBusCenter.ResumeLayout(False)
        CType(Me.gbBusBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBusBottom.ResumeLayout(False)
        CType(Me.edBusBottom_TotDoc_DeltaXml.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edBusBottom_TotDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edBusBottom_TotIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edBusBottom_TotImpo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbBusTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBusTop.ResumeLayout(False)
        CType(Me.pnDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDocumento.ResumeLayout(False)
        CType(Me.gbBusDocRic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBusDocRic.ResumeLayout(False)
        CType(Me.edTm_numdocex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_alfpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_numpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_datpar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbXmlDocRic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbXmlDocRic.ResumeLayout(False)
        Me.ResumeLayout(False)


    End Sub


End Class

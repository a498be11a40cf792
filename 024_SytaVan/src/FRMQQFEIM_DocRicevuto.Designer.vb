Partial Class FRMQQFEIM
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponentPart9()
        Me.lbBusDocRic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.lbBusDocRic.Location = New System.Drawing.Point(4, 4)
        Me.lbBusDocRic.Name = "lbBusDocRic"
        Me.lbBusDocRic.NTSBordeStyle = NTSLabel.NTSBorderStyle.Triangle
        Me.lbBusDocRic.Size = New System.Drawing.Size(144, 20)
        Me.lbBusDocRic.Text = "Documento ricevuto :"
        Me.lbBusDocRic.UseMnemonic = False
        '
        'lbDocRic_NumDocExt
        '
        Me.lbDocRic_NumDocExt.BackColor = System.Drawing.Color.Transparent
        Me.lbDocRic_NumDocExt.Location = New System.Drawing.Point(712, 4)
        Me.lbDocRic_NumDocExt.Name = "lbDocRic_NumDocExt"
        Me.lbDocRic_NumDocExt.NTSBordeStyle = NTSLabel.NTSBorderStyle.Triangle
        Me.lbDocRic_NumDocExt.Size = New System.Drawing.Size(104, 20)
        Me.lbDocRic_NumDocExt.Text = "Num. doc. esteso"
        Me.lbDocRic_NumDocExt.UseMnemonic = False
        '
        'lbDocRic_SeriePar
        '
        Me.lbDocRic_SeriePar.BackColor = System.Drawing.Color.Transparent
        Me.lbDocRic_SeriePar.Location = New System.Drawing.Point(340, 4)
        Me.lbDocRic_SeriePar.Name = "lbDocRic_SeriePar"
        Me.lbDocRic_SeriePar.NTSBordeStyle = NTSLabel.NTSBorderStyle.Triangle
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
        Me.lbDocRic_DataPar.NTSBordeStyle = NTSLabel.NTSBorderStyle.Triangle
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
        Me.gbXmlDocRic.Location = New System.Drawing.Point(4, 160)
        Me.gbXmlDocRic.Name = "gbXmlDocRic"
        Me.gbXmlDocRic.ShowCaption = False
        Me.gbXmlDocRic.Size = New System.Drawing.Size(1004, 32)
        '
        'FRMQQFEIM
        '
        Me.ClientSize = New System.Drawing.Size(1105, 511)
        Me.Controls.Add(Me.pnMain)
        Me.Controls.Add(Me.pnDocumento)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpContext = ""
        Me.Name = "FRMQQFEIM"
        Me.Text = "CREAZIONE FATTURE IMMEDIATE RICEVUTE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmDocumento.ResumeLayout(False)
        CType(Me.ckApriPrimaNota.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAutPag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSalvAutomatico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatCompIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_numprot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_alfpro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edTm_nregiva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edSerieDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckContabilizza.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEscomp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edForn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatreg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXmlDocRic_DesForn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXmlDocRic_TipoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXmlDocRic_NomeXml.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.tpXmlOrdini.ResumeLayout(False)
        CType(Me.pnXmlDDT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlDDT.ResumeLayout(False)
        CType(Me.pnXmlDDT_Elenco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlDDT_Elenco.ResumeLayout(False)
        CType(Me.grXmlOrdini_Elenco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvXmlOrdini_Elenco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnXmlDDT_Singolo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlDDT_Singolo.ResumeLayout(False)
        CType(Me.tsXmlDDT_Singolo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsXmlDDT_Singolo.ResumeLayout(False)
        Me.tpXmlOrdini_Righe.ResumeLayout(False)
        CType(Me.pnXmlDDT_Righe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnXmlDDT_Righe.ResumeLayout(False)
        CType(Me.grXmlOrdini_Righe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvXmlDDT_Righe, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.NtsTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabControl1.ResumeLayout(False)
        Me.NtsTabPage1.ResumeLayout(False)
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        CType(Me.NtsPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel2.ResumeLayout(False)
        CType(Me.grTesta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvTesta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGridCorpoOrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGridCorpoOrd.ResumeLayout(False)
        CType(Me.NtsTabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsTabControl2.ResumeLayout(False)
        Me.NtsTabPage2.ResumeLayout(False)
        CType(Me.pnCorpoOrdine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpoOrdine.ResumeLayout(False)
        CType(Me.grHlmo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvHlmo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsGridView1, System.ComponentModel.ISupportInitialize).EndInit()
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

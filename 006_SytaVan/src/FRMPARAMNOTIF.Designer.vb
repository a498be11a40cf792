Partial Class FRMPARAMNOTIF
   Inherits FRM__CHIL

#Region " Windows Form Designer generated code "
   Private components As System.ComponentModel.IComponent
   Public WithEvents lbDataFineScarico As SytaVan.NTSLabel
   Public WithEvents edDataFineScarico As SytaVan.NTSTextBoxData
   Public WithEvents lbDataInizioScarico As SytaVan.NTSLabel
   Public WithEvents ckMantieniNotifiche As SytaVan.NTSCheckBox
   Public WithEvents cmdAnnulla As SytaVan.NTSButton
   Public WithEvents cmdLeggiNotifiche As SytaVan.NTSButton
   Public WithEvents edDataInizioScarico As SytaVan.NTSTextBoxData

   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub

   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMPARAMNOTIF))
      Me.lbDataInizioScarico = New SytaVan.NTSLabel()
      Me.ckMantieniNotifiche = New SytaVan.NTSCheckBox()
      Me.cmdAnnulla = New SytaVan.NTSButton()
      Me.cmdLeggiNotifiche = New SytaVan.NTSButton()
      Me.edDataInizioScarico = New SytaVan.NTSTextBoxData()
      Me.lbDataFineScarico = New SytaVan.NTSLabel()
      Me.edDataFineScarico = New SytaVan.NTSTextBoxData()
      CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ckMantieniNotifiche.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edDataInizioScarico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edDataFineScarico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'lbDataInizioScarico
      '
      Me.lbDataInizioScarico.BackColor = System.Drawing.Color.Transparent
      Me.lbDataInizioScarico.Location = New System.Drawing.Point(4, 4)
      Me.lbDataInizioScarico.Name = "lbDataInizioScarico"
      Me.lbDataInizioScarico.Size = New System.Drawing.Size(120, 20)
      Me.lbDataInizioScarico.Text = "Data inizio scarico"
      Me.lbDataInizioScarico.UseMnemonic = False
      '
      'ckMantieniNotifiche
      '
      Me.ckMantieniNotifiche.Location = New System.Drawing.Point(4, 76)
      Me.ckMantieniNotifiche.Name = "ckMantieniNotifiche"
      Me.ckMantieniNotifiche.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckMantieniNotifiche.Properties.Appearance.Options.UseBackColor = True
      Me.ckMantieniNotifiche.Properties.AutoHeight = False
      Me.ckMantieniNotifiche.Properties.Caption = "Mantieni notifiche"
      Me.ckMantieniNotifiche.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
      Me.ckMantieniNotifiche.Properties.PictureChecked = CType(resources.GetObject("ckMantieniNotifiche.Properties.PictureChecked"), System.Drawing.Image)
      Me.ckMantieniNotifiche.Properties.PictureUnchecked = CType(resources.GetObject("ckMantieniNotifiche.Properties.PictureUnchecked"), System.Drawing.Image)
      Me.ckMantieniNotifiche.Size = New System.Drawing.Size(232, 20)
      '
      'cmdAnnulla
      '
      Me.cmdAnnulla.Location = New System.Drawing.Point(132, 124)
      Me.cmdAnnulla.Name = "cmdAnnulla"
      Me.cmdAnnulla.Size = New System.Drawing.Size(120, 26)
      Me.cmdAnnulla.Text = "&Annulla"
      '
      'cmdLeggiNotifiche
      '
      Me.cmdLeggiNotifiche.Location = New System.Drawing.Point(4, 124)
      Me.cmdLeggiNotifiche.Name = "cmdLeggiNotifiche"
      Me.cmdLeggiNotifiche.Size = New System.Drawing.Size(120, 26)
      Me.cmdLeggiNotifiche.Text = "&Leggi notifiche"
      '
      'edDataInizioScarico
      '
      Me.edDataInizioScarico.Location = New System.Drawing.Point(128, 4)
      Me.edDataInizioScarico.Name = "edDataInizioScarico"
      Me.edDataInizioScarico.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edDataInizioScarico.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edDataInizioScarico.Properties.AutoHeight = False
      Me.edDataInizioScarico.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edDataInizioScarico.Properties.MaxLength = 65536
      Me.edDataInizioScarico.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edDataInizioScarico.Size = New System.Drawing.Size(108, 20)
      '
      'lbDataFineScarico
      '
      Me.lbDataFineScarico.BackColor = System.Drawing.Color.Transparent
      Me.lbDataFineScarico.Location = New System.Drawing.Point(4, 28)
      Me.lbDataFineScarico.Name = "lbDataFineScarico"
      Me.lbDataFineScarico.Size = New System.Drawing.Size(120, 20)
      Me.lbDataFineScarico.Text = "Data fine scarico"
      Me.lbDataFineScarico.UseMnemonic = False
      '
      'edDataFineScarico
      '
      Me.edDataFineScarico.Location = New System.Drawing.Point(128, 28)
      Me.edDataFineScarico.Name = "edDataFineScarico"
      Me.edDataFineScarico.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edDataFineScarico.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edDataFineScarico.Properties.AutoHeight = False
      Me.edDataFineScarico.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
      Me.edDataFineScarico.Properties.MaxLength = 65536
      Me.edDataFineScarico.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edDataFineScarico.Size = New System.Drawing.Size(108, 20)
      '
      'FRMPARAMNOTIF
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.ClientSize = New System.Drawing.Size(324, 166)
      Me.Controls.Add(Me.edDataFineScarico)
      Me.Controls.Add(Me.lbDataFineScarico)
      Me.Controls.Add(Me.edDataInizioScarico)
      Me.Controls.Add(Me.cmdLeggiNotifiche)
      Me.Controls.Add(Me.cmdAnnulla)
      Me.Controls.Add(Me.ckMantieniNotifiche)
      Me.Controls.Add(Me.lbDataInizioScarico)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "FRMPARAMNOTIF"
      Me.Text = "PARAMETRI LETTURA NOTIFICHE SDI"
      CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ckMantieniNotifiche.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edDataInizioScarico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edDataFineScarico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

   End Sub

#End Region

End Class

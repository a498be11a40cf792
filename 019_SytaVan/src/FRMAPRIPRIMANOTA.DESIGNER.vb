Partial Class FRMAPRIPRIMANOTA
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IComponent

    Public WithEvents cmdConferma As NTSButton
    Public WithEvents cmdEsci As NTSButton
    Public WithEvents lbCausalelabel As NTSLabel
    Public WithEvents edCausaleRegistrazione As NTSTextBoxNum
    Public WithEvents lbDataRegistrazione As NTSLabel
    Public WithEvents edDataRegistrazione As NTSTextBoxData
    Public WithEvents edEsaltro As NTSTextBoxNum
    Public WithEvents lbEscomp As NTSLabel
    Public WithEvents lbEscomplabel As NTSLabel
    Public WithEvents cbEscomp As NTSComboBox
    Public WithEvents lbCausale As NTSLabel
    Public WithEvents lbDataCompIva As NTSLabel
    Public WithEvents edDataCompIva As NTSTextBoxData

    Public Overridable Sub InitializeComponent()
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdEsci = New SytaVan.NTSButton
        Me.lbCausalelabel = New SytaVan.NTSLabel
        Me.edCausaleRegistrazione = New SytaVan.NTSTextBoxNum
        Me.lbDataRegistrazione = New SytaVan.NTSLabel
        Me.edDataRegistrazione = New SytaVan.NTSTextBoxData
        Me.edEsaltro = New SytaVan.NTSTextBoxNum
        Me.lbEscomp = New SytaVan.NTSLabel
        Me.lbEscomplabel = New SytaVan.NTSLabel
        Me.cbEscomp = New SytaVan.NTSComboBox
        Me.lbCausale = New SytaVan.NTSLabel
        Me.lbDataCompIva = New SytaVan.NTSLabel
        Me.edDataCompIva = New SytaVan.NTSTextBoxData
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCausaleRegistrazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataRegistrazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEsaltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEscomp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataCompIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(212, 172)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(120, 26)
        Me.cmdConferma.Text = "Conferma"
        '
        'cmdEsci
        '
        Me.cmdEsci.Location = New System.Drawing.Point(338, 172)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(120, 26)
        Me.cmdEsci.Text = "Esci"
        '
        'lbCausalelabel
        '
        Me.lbCausalelabel.BackColor = System.Drawing.Color.Transparent
        Me.lbCausalelabel.Location = New System.Drawing.Point(4, 28)
        Me.lbCausalelabel.Name = "lbCausalelabel"
        Me.lbCausalelabel.Size = New System.Drawing.Size(124, 20)
        Me.lbCausalelabel.Text = "Causale registrazione"
        Me.lbCausalelabel.UseMnemonic = False
        '
        'edCausaleRegistrazione
        '
        Me.edCausaleRegistrazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCausaleRegistrazione.EditValue = "0"
        Me.edCausaleRegistrazione.Location = New System.Drawing.Point(140, 28)
        Me.edCausaleRegistrazione.Name = "edCausaleRegistrazione"
        Me.edCausaleRegistrazione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCausaleRegistrazione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCausaleRegistrazione.Properties.AutoHeight = False
        Me.edCausaleRegistrazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCausaleRegistrazione.Properties.MaxLength = 65536
        Me.edCausaleRegistrazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCausaleRegistrazione.Size = New System.Drawing.Size(100, 20)
        '
        'lbDataRegistrazione
        '
        Me.lbDataRegistrazione.BackColor = System.Drawing.Color.Transparent
        Me.lbDataRegistrazione.Location = New System.Drawing.Point(4, 52)
        Me.lbDataRegistrazione.Name = "lbDataRegistrazione"
        Me.lbDataRegistrazione.Size = New System.Drawing.Size(108, 20)
        Me.lbDataRegistrazione.Text = "Data registrazione"
        Me.lbDataRegistrazione.UseMnemonic = False
        '
        'edDataRegistrazione
        '
        Me.edDataRegistrazione.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edDataRegistrazione.EditValue = "01/01/1900"
        Me.edDataRegistrazione.Location = New System.Drawing.Point(140, 52)
        Me.edDataRegistrazione.Name = "edDataRegistrazione"
        Me.edDataRegistrazione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataRegistrazione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataRegistrazione.Properties.AutoHeight = False
        Me.edDataRegistrazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataRegistrazione.Properties.MaxLength = 65536
        Me.edDataRegistrazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataRegistrazione.Size = New System.Drawing.Size(100, 20)
        '
        'edEsaltro
        '
        Me.edEsaltro.EditValue = "0"
        Me.edEsaltro.Location = New System.Drawing.Point(244, 76)
        Me.edEsaltro.Name = "edEsaltro"
        Me.edEsaltro.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEsaltro.Properties.Appearance.Options.UseBackColor = True
        Me.edEsaltro.Properties.Appearance.Options.UseTextOptions = True
        Me.edEsaltro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEsaltro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEsaltro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEsaltro.Properties.AutoHeight = False
        Me.edEsaltro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEsaltro.Properties.MaxLength = 65536
        Me.edEsaltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEsaltro.Size = New System.Drawing.Size(68, 20)
        '
        'lbEscomp
        '
        Me.lbEscomp.BackColor = System.Drawing.Color.Transparent
        Me.lbEscomp.Location = New System.Drawing.Point(316, 76)
        Me.lbEscomp.Name = "lbEscomp"
        Me.lbEscomp.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.NTSStd
        Me.lbEscomp.Size = New System.Drawing.Size(212, 20)
        Me.lbEscomp.Text = "Es. da 01/01/06 al 31/12/06"
        Me.lbEscomp.UseMnemonic = False
        '
        'lbEscomplabel
        '
        Me.lbEscomplabel.BackColor = System.Drawing.Color.Transparent
        Me.lbEscomplabel.Location = New System.Drawing.Point(4, 76)
        Me.lbEscomplabel.Name = "lbEscomplabel"
        Me.lbEscomplabel.Size = New System.Drawing.Size(56, 20)
        Me.lbEscomplabel.Text = "Esercizio"
        Me.lbEscomplabel.UseMnemonic = False
        '
        'cbEscomp
        '
        Me.cbEscomp.Location = New System.Drawing.Point(140, 76)
        Me.cbEscomp.Name = "cbEscomp"
        Me.cbEscomp.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEscomp.Properties.Appearance.Options.UseBackColor = True
        Me.cbEscomp.Properties.AutoHeight = False
        Me.cbEscomp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEscomp.Properties.DropDownRows = 30
        Me.cbEscomp.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEscomp.Size = New System.Drawing.Size(100, 20)
        '
        'lbCausale
        '
        Me.lbCausale.BackColor = System.Drawing.Color.Transparent
        Me.lbCausale.Location = New System.Drawing.Point(244, 28)
        Me.lbCausale.Name = "lbCausale"
        Me.lbCausale.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.NTSStd
        Me.lbCausale.Size = New System.Drawing.Size(284, 20)
        Me.lbCausale.Text = "lbCausale"
        Me.lbCausale.UseMnemonic = False
        '
        'lbDataCompIva
        '
        Me.lbDataCompIva.BackColor = System.Drawing.Color.Transparent
        Me.lbDataCompIva.Location = New System.Drawing.Point(4, 100)
        Me.lbDataCompIva.Name = "lbDataCompIva"
        Me.lbDataCompIva.Size = New System.Drawing.Size(124, 20)
        Me.lbDataCompIva.Text = "Data competenza IVA"
        Me.lbDataCompIva.UseMnemonic = False
        '
        'edDataCompIva
        '
        Me.edDataCompIva.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edDataCompIva.EditValue = "01/01/1900"
        Me.edDataCompIva.Location = New System.Drawing.Point(140, 100)
        Me.edDataCompIva.Name = "edDataCompIva"
        Me.edDataCompIva.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataCompIva.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataCompIva.Properties.AutoHeight = False
        Me.edDataCompIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataCompIva.Properties.MaxLength = 65536
        Me.edDataCompIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataCompIva.Size = New System.Drawing.Size(100, 20)
        '
        'FRMAPRIPRIMANOTA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(547, 226)
        Me.Controls.Add(Me.edDataCompIva)
        Me.Controls.Add(Me.lbDataCompIva)
        Me.Controls.Add(Me.lbCausale)
        Me.Controls.Add(Me.edEsaltro)
        Me.Controls.Add(Me.lbEscomp)
        Me.Controls.Add(Me.lbEscomplabel)
        Me.Controls.Add(Me.cbEscomp)
        Me.Controls.Add(Me.edDataRegistrazione)
        Me.Controls.Add(Me.lbDataRegistrazione)
        Me.Controls.Add(Me.edCausaleRegistrazione)
        Me.Controls.Add(Me.lbCausalelabel)
        Me.Controls.Add(Me.cmdConferma)
        Me.Controls.Add(Me.cmdEsci)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMAPRIPRIMANOTA"
        Me.Text = "DATI CREAZIONE PRIMA NOTA"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCausaleRegistrazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataRegistrazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEsaltro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEscomp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataCompIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class

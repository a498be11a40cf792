Partial Class FRMQQIMPO
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdAnnulla As SOLNONEXButton
    Public WithEvents cmdOk As SOLNONEXButton
    Public WithEvents lbDataFine As SOLNONEXLabel
    Public WithEvents lbDataIni As SOLNONEXLabel
    Public WithEvents edDataIni As SOLNONEXTextBoxData
    Public WithEvents edDataFine As SOLNONEXTextBoxData
    Public WithEvents pnOrdine As SOLNONEXPanel

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.cmdAnnulla = New SytaVan.SOLNONEXButton()
        Me.cmdOk = New SytaVan.SOLNONEXButton()
        Me.lbDataFine = New SytaVan.SOLNONEXLabel()
        Me.lbDataIni = New SytaVan.SOLNONEXLabel()
        Me.pnOrdine = New SytaVan.SOLNONEXPanel()
        Me.edDataIni = New SytaVan.SOLNONEXTextBoxData()
        Me.edDataFine = New SytaVan.SOLNONEXTextBoxData()
        CType(Me.pnOrdine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnOrdine.SuspendLayout()
        CType(Me.edDataIni.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(265, 36)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(104, 23)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.ImageText = ""
        Me.cmdOk.Location = New System.Drawing.Point(265, 7)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(104, 23)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&Conferma"
        '
        'lbDataFine
        '
        Me.lbDataFine.AutoSize = True
        Me.lbDataFine.BackColor = System.Drawing.Color.Transparent
        Me.lbDataFine.Location = New System.Drawing.Point(3, 34)
        Me.lbDataFine.Name = "lbDataFine"
        Me.lbDataFine.SOLNONEXDbField = ""
        Me.lbDataFine.Size = New System.Drawing.Size(39, 13)
        Me.lbDataFine.TabIndex = 5
        Me.lbDataFine.Text = "A data"
        Me.lbDataFine.Tooltip = ""
        Me.lbDataFine.UseMnemonic = False
        '
        'lbDataIni
        '
        Me.lbDataIni.AutoSize = True
        Me.lbDataIni.BackColor = System.Drawing.Color.Transparent
        Me.lbDataIni.Location = New System.Drawing.Point(3, 1)
        Me.lbDataIni.Name = "lbDataIni"
        Me.lbDataIni.SOLNONEXDbField = ""
        Me.lbDataIni.Size = New System.Drawing.Size(45, 13)
        Me.lbDataIni.TabIndex = 6
        Me.lbDataIni.Text = "Da data"
        Me.lbDataIni.Tooltip = ""
        Me.lbDataIni.UseMnemonic = False
        '
        'pnOrdine
        '
        Me.pnOrdine.AllowDrop = True
        Me.pnOrdine.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnOrdine.Appearance.Options.UseBackColor = True
        Me.pnOrdine.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnOrdine.Controls.Add(Me.edDataFine)
        Me.pnOrdine.Controls.Add(Me.edDataIni)
        Me.pnOrdine.Controls.Add(Me.lbDataIni)
        Me.pnOrdine.Controls.Add(Me.lbDataFine)
        Me.pnOrdine.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnOrdine.Location = New System.Drawing.Point(2, 7)
        Me.pnOrdine.Name = "pnOrdine"
        Me.pnOrdine.Size = New System.Drawing.Size(230, 65)
        Me.pnOrdine.TabIndex = 9
        Me.pnOrdine.Text = "SolnonexPanel1"
        '
        'edDataIni
        '
        Me.edDataIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataIni.EditValue = "01/01/1900"
        Me.edDataIni.Location = New System.Drawing.Point(68, 0)
        Me.edDataIni.Name = "edDataIni"
        Me.edDataIni.SOLNONEXDbField = ""
        Me.edDataIni.SOLNONEXForzaVisZoom = False
        Me.edDataIni.SOLNONEXOldValue = "01/01/1900"
        Me.edDataIni.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDataIni.Properties.Appearance.Options.UseBackColor = True
        Me.edDataIni.Properties.Appearance.Options.UseTextOptions = True
        Me.edDataIni.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDataIni.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataIni.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataIni.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataIni.Size = New System.Drawing.Size(101, 20)
        Me.edDataIni.TabIndex = 7
        '
        'edDataFine
        '
        Me.edDataFine.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataFine.EditValue = "31/12/2099"
        Me.edDataFine.Location = New System.Drawing.Point(65, 34)
        Me.edDataFine.Name = "edDataFine"
        Me.edDataFine.SOLNONEXDbField = ""
        Me.edDataFine.SOLNONEXForzaVisZoom = False
        Me.edDataFine.SOLNONEXOldValue = "01/01/1900"
        Me.edDataFine.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDataFine.Properties.Appearance.Options.UseBackColor = True
        Me.edDataFine.Properties.Appearance.Options.UseTextOptions = True
        Me.edDataFine.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDataFine.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataFine.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataFine.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataFine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataFine.Size = New System.Drawing.Size(101, 20)
        Me.edDataFine.TabIndex = 8
        '
        'FRMQQIMPO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(382, 100)
        Me.Controls.Add(Me.pnOrdine)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMQQIMPO"
        Me.Text = "IMPORT CONFIGURAZIONE TIPI DOCUMENTO"
        CType(Me.pnOrdine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnOrdine.ResumeLayout(False)
        Me.pnOrdine.PerformLayout()
        CType(Me.edDataIni.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

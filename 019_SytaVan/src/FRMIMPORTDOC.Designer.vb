Partial Class FRMIMPORTDOC
    Inherits SytaVan.FRM__CHIL

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IComponent

    Public Overridable Sub InitializeComponent()
        Me.cmdConferma = New SytaVan.SOLNONEXButton()
        Me.lbPath = New SytaVan.SOLNONEXLabel()
        Me.lbDataRicezione = New SytaVan.SOLNONEXLabel()
        Me.edDataRicezione = New SytaVan.SOLNONEXTextBoxData()
        Me.edPath = New SytaVan.SOLNONEXMemoBox()
        Me.lbNota = New SytaVan.SOLNONEXLabel()
        Me.cmdSelectPath = New SytaVan.SOLNONEXButton()
        Me.cmdAnnulla = New SytaVan.SOLNONEXButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataRicezione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(451, 174)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(120, 26)
        Me.cmdConferma.Text = "Conferma"
        '
        'lbPath
        '
        Me.lbPath.BackColor = System.Drawing.Color.Transparent
        Me.lbPath.Location = New System.Drawing.Point(12, 38)
        Me.lbPath.Name = "lbPath"
        Me.lbPath.Size = New System.Drawing.Size(66, 13)
        Me.lbPath.Text = "Percorso file"
        Me.lbPath.UseMnemonic = False
        '
        'lbDataRicezione
        '
        Me.lbDataRicezione.BackColor = System.Drawing.Color.Transparent
        Me.lbDataRicezione.Location = New System.Drawing.Point(12, 12)
        Me.lbDataRicezione.Name = "lbDataRicezione"
        Me.lbDataRicezione.Size = New System.Drawing.Size(92, 13)
        Me.lbDataRicezione.Text = "Data ricezione (*)"
        Me.lbDataRicezione.UseMnemonic = False
        '
        'edDataRicezione
        '
        Me.edDataRicezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataRicezione.EditValue = "01/01/1900"
        Me.edDataRicezione.Location = New System.Drawing.Point(110, 9)
        Me.edDataRicezione.Name = "edDataRicezione"
        Me.edDataRicezione.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataRicezione.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataRicezione.Properties.AutoHeight = False
        Me.edDataRicezione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataRicezione.Properties.MaxLength = 65536
        Me.edDataRicezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataRicezione.Size = New System.Drawing.Size(80, 20)
        '
        'edPath
        '
        Me.edPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.edPath.EditValue = " "
        Me.edPath.Enabled = False
        Me.edPath.Location = New System.Drawing.Point(110, 35)
        Me.edPath.Name = "edPath"
        Me.edPath.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPath.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPath.Properties.MaxLength = 65536
        Me.edPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPath.Size = New System.Drawing.Size(430, 120)
        Me.edPath.TabIndex = 63
        '
        'lbNota
        '
        Me.lbNota.BackColor = System.Drawing.Color.Transparent
        Me.lbNota.Font = New System.Drawing.Font("Tahoma", 7.5!)
        Me.lbNota.Location = New System.Drawing.Point(12, 188)
        Me.lbNota.Name = "lbNota"
        Me.lbNota.Size = New System.Drawing.Size(290, 12)
        Me.lbNota.Text = "(*) La data indicata verrà attribuita a tutti i documenti selezionati"
        Me.lbNota.UseMnemonic = False
        '
        'cmdSelectPath
        '
        Me.cmdSelectPath.Location = New System.Drawing.Point(546, 35)
        Me.cmdSelectPath.Name = "cmdSelectPath"
        Me.cmdSelectPath.Size = New System.Drawing.Size(25, 22)
        Me.cmdSelectPath.Text = "..."
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(325, 174)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(120, 26)
        Me.cmdAnnulla.Text = "Annulla"
        '
        'FRMIMPORTDOC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(584, 211)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdSelectPath)
        Me.Controls.Add(Me.lbNota)
        Me.Controls.Add(Me.edPath)
        Me.Controls.Add(Me.edDataRicezione)
        Me.Controls.Add(Me.lbDataRicezione)
        Me.Controls.Add(Me.lbPath)
        Me.Controls.Add(Me.cmdConferma)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMIMPORTDOC"
        Me.Text = "IMPORTAZIONE DOCUMENTI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataRicezione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents cmdConferma As SytaVan.SOLNONEXButton
    Public WithEvents lbPath As SytaVan.SOLNONEXLabel
    Public WithEvents lbDataRicezione As SytaVan.SOLNONEXLabel
    Public WithEvents edDataRicezione As SytaVan.SOLNONEXTextBoxData
    Public WithEvents edPath As SytaVan.SOLNONEXMemoBox
    Public WithEvents lbNota As SytaVan.SOLNONEXLabel
    Public WithEvents cmdSelectPath As SytaVan.SOLNONEXButton
    Public WithEvents fsOpenFile As System.Windows.Forms.OpenFileDialog
    Public WithEvents cmdAnnulla As SytaVan.SOLNONEXButton
End Class

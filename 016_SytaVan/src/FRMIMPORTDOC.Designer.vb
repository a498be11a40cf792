Partial Class FRMIMPORTDOC

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IComponent

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents lbPath As SytaVan.NTSLabel
    Public WithEvents lbDataRicezione As SytaVan.NTSLabel
    Public WithEvents edDataRicezione As SytaVan.NTSTextBoxData
    Public WithEvents edPath As SytaVan.NTSMemoBox
    Public WithEvents lbNota As SytaVan.NTSLabel
    Public WithEvents cmdSelectPath As SytaVan.NTSButton
    Public WithEvents fsOpenFile As System.Windows.Forms.OpenFileDialog
    Public WithEvents cmdAnnulla As SytaVan.NTSButton

    Public Overridable Sub InitializeComponent()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.lbPath = New SytaVan.NTSLabel()
        Me.lbDataRicezione = New SytaVan.NTSLabel()
        Me.edDataRicezione = New SytaVan.NTSTextBoxData()
        Me.edPath = New SytaVan.NTSMemoBox()
        Me.lbNota = New SytaVan.NTSLabel()
        Me.cmdSelectPath = New SytaVan.NTSButton()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataRicezione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdConferma
        '
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(388, 172)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(88, 26)
        Me.cmdConferma.Text = "Conferma"
        '
        'lbPath
        '
        Me.lbPath.BackColor = System.Drawing.Color.Transparent
        Me.lbPath.Location = New System.Drawing.Point(4, 28)
        Me.lbPath.Name = "lbPath"
        Me.lbPath.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lbPath.Size = New System.Drawing.Size(104, 20)
        Me.lbPath.Text = "Percorso file"
        '
        'lbDataRicezione
        '
        Me.lbDataRicezione.BackColor = System.Drawing.Color.Transparent
        Me.lbDataRicezione.Location = New System.Drawing.Point(4, 4)
        Me.lbDataRicezione.Name = "lbDataRicezione"
        Me.lbDataRicezione.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Default
        Me.lbDataRicezione.Size = New System.Drawing.Size(104, 20)
        Me.lbDataRicezione.Text = "Data ricezione (*)"
        '
        'edDataRicezione
        '
        Me.edDataRicezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataRicezione.EditValue = "01/01/1900"
        Me.edDataRicezione.Location = New System.Drawing.Point(112, 4)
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
        Me.edPath.Location = New System.Drawing.Point(112, 28)
        Me.edPath.Name = "edPath"
        Me.edPath.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPath.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPath.Properties.MaxLength = 65536
        Me.edPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPath.Size = New System.Drawing.Size(424, 116)
        Me.edPath.TabIndex = 2
        '
        'lbNota
        '
        Me.lbNota.BackColor = System.Drawing.Color.Transparent
        Me.lbNota.Font = New System.Drawing.Font("Tahoma", 7.5!)
        Me.lbNota.Location = New System.Drawing.Point(4, 172)
        Me.lbNota.Name = "lbNota"
        Me.lbNota.Size = New System.Drawing.Size(320, 12)
        Me.lbNota.Text = "(*) La data indicata verrà attribuita a tutti i documenti selezionati"
        '
        'cmdSelectPath
        '
        Me.cmdSelectPath.ImageText = ""
        Me.cmdSelectPath.Location = New System.Drawing.Point(540, 28)
        Me.cmdSelectPath.Name = "cmdSelectPath"
        Me.cmdSelectPath.Size = New System.Drawing.Size(24, 20)
        Me.cmdSelectPath.Text = "..."
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(484, 172)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(88, 26)
        Me.cmdAnnulla.Text = "Chiudi"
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
        Me.Text = "IMPORTA ORDINI (NSO)"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataRicezione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

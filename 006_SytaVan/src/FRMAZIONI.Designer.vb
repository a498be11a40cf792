Partial Class FRMAZIONI
    Inherits SytaVan.FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IComponent

    Public WithEvents cmbAzione As NTSComboBox
    Public WithEvents cmdEsci As NTSButton
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents lbDocuSelez As NTSLabel
    Public WithEvents lbAzione As NTSLabel
    Public WithEvents edStato As NTSTextBoxStr
    Public WithEvents lbStato As NTSLabel

    '''<summary>
    '''Metodo richiesto per il supporto della finestra di progettazione. Non modificare
    '''il contenuto del metodo con l'editor del codice.
    '''</summary>
    Public Overridable Sub InitializeComponent()
        Me.cmbAzione = New SytaVan.NTSComboBox()
        Me.cmdEsci = New SytaVan.NTSButton()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.lbDocuSelez = New SytaVan.NTSLabel()
        Me.lbAzione = New SytaVan.NTSLabel()
        Me.edStato = New SytaVan.NTSTextBoxStr()
        Me.lbStato = New SytaVan.NTSLabel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAzione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edStato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbAzione
        '
        Me.cmbAzione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAzione.DataSource = Nothing
        Me.cmbAzione.DisplayMember = ""
        Me.cmbAzione.Location = New System.Drawing.Point(127, 55)
        Me.cmbAzione.Name = "cmbAzione"
        Me.cmbAzione.NTSDbField = ""
        Me.cmbAzione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAzione.Properties.DropDownRows = 30
        Me.cmbAzione.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbAzione.SelectedValue = ""
        Me.cmbAzione.Size = New System.Drawing.Size(372, 20)
        Me.cmbAzione.TabIndex = 5
        Me.cmbAzione.ValueMember = ""
        '
        'cmdEsci
        '
        Me.cmdEsci.ImageText = ""
        Me.cmdEsci.Location = New System.Drawing.Point(6, 86)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(107, 27)
        Me.cmdEsci.TabIndex = 11
        Me.cmdEsci.Text = "Annulla"
        '
        'cmdConferma
        '
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(391, 87)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.NTSContextMenu = Nothing
        Me.cmdConferma.Size = New System.Drawing.Size(107, 27)
        Me.cmdConferma.TabIndex = 10
        Me.cmdConferma.Text = "Conferma"
        '
        'lbDocuSelez
        '
        Me.lbDocuSelez.BackColor = System.Drawing.Color.Transparent
        Me.lbDocuSelez.Location = New System.Drawing.Point(6, 8)
        Me.lbDocuSelez.Name = "lbDocuSelez"
        Me.lbDocuSelez.NTSDbField = ""
        Me.lbDocuSelez.Size = New System.Drawing.Size(178, 18)
        Me.lbDocuSelez.TabIndex = 12
        Me.lbDocuSelez.Text = "Documenti Selezionati"
        Me.lbDocuSelez.Tooltip = ""
        Me.lbDocuSelez.UseMnemonic = False
        '
        'lbAzione
        '
        Me.lbAzione.BackColor = System.Drawing.Color.Transparent
        Me.lbAzione.Location = New System.Drawing.Point(6, 58)
        Me.lbAzione.Name = "lbAzione"
        Me.lbAzione.NTSDbField = ""
        Me.lbAzione.Size = New System.Drawing.Size(85, 18)
        Me.lbAzione.TabIndex = 14
        Me.lbAzione.Text = "Azione"
        Me.lbAzione.Tooltip = ""
        Me.lbAzione.UseMnemonic = False
        '
        'edStato
        '
        Me.edStato.Cursor = System.Windows.Forms.Cursors.Default
        Me.edStato.EditValue = " "
        Me.edStato.Enabled = False
        Me.edStato.Location = New System.Drawing.Point(127, 30)
        Me.edStato.Name = "edStato"
        Me.edStato.NTSDbField = ""
        Me.edStato.NTSForzaVisZoom = False
        Me.edStato.NTSOldValue = " "
        Me.edStato.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edStato.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edStato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edStato.Properties.MaxLength = 65536
        Me.edStato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edStato.Size = New System.Drawing.Size(372, 20)
        Me.edStato.TabIndex = 62
        '
        'lbStato
        '
        Me.lbStato.BackColor = System.Drawing.Color.Transparent
        Me.lbStato.Location = New System.Drawing.Point(6, 33)
        Me.lbStato.Name = "lbStato"
        Me.lbStato.NTSDbField = ""
        Me.lbStato.Size = New System.Drawing.Size(79, 18)
        Me.lbStato.TabIndex = 63
        Me.lbStato.Text = "Stato Attuale"
        Me.lbStato.Tooltip = ""
        Me.lbStato.UseMnemonic = False
        '
        'FRMAZIONI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(505, 129)
        Me.Controls.Add(Me.lbStato)
        Me.Controls.Add(Me.edStato)
        Me.Controls.Add(Me.lbAzione)
        Me.Controls.Add(Me.lbDocuSelez)
        Me.Controls.Add(Me.cmdEsci)
        Me.Controls.Add(Me.cmdConferma)
        Me.Controls.Add(Me.cmbAzione)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMAZIONI"
        Me.Text = "AZIONI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAzione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edStato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

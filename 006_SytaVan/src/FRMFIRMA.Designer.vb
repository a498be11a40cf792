Partial Class FRMFIRMA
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    Public WithEvents lbProprietario As NTSLabel
    Public WithEvents lbPin As NTSLabel
    Public WithEvents lbOrganiz As NTSLabel
    Public WithEvents lbNazionalita As NTSLabel
    Public WithEvents lbCodFiscale As NTSLabel
    Public WithEvents edProprietario As NTSTextBoxStr
    Public WithEvents edPin As NTSTextBoxStr
    Public WithEvents edOrganiz As NTSTextBoxStr
    Public WithEvents edNazionalita As NTSTextBoxStr
    Public WithEvents edCodFisc As NTSTextBoxStr
    Public WithEvents cbTimeout As NTSComboBox
    Public WithEvents lbTimeout As NTSLabel
    Public WithEvents cmdFirma As NTSButton
    Public WithEvents cmdAnnulla As NTSButton


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbProprietario = New SytaVan.NTSLabel()
        Me.lbPin = New SytaVan.NTSLabel()
        Me.lbOrganiz = New SytaVan.NTSLabel()
        Me.lbNazionalita = New SytaVan.NTSLabel()
        Me.lbCodFiscale = New SytaVan.NTSLabel()
        Me.edProprietario = New SytaVan.NTSTextBoxStr()
        Me.edPin = New SytaVan.NTSTextBoxStr()
        Me.edOrganiz = New SytaVan.NTSTextBoxStr()
        Me.edNazionalita = New SytaVan.NTSTextBoxStr()
        Me.edCodFisc = New SytaVan.NTSTextBoxStr()
        Me.cbTimeout = New SytaVan.NTSComboBox()
        Me.lbTimeout = New SytaVan.NTSLabel()
        Me.cmdFirma = New SytaVan.NTSButton()
        Me.cmdAnnulla = New SytaVan.NTSButton()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edProprietario.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edPin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOrganiz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNazionalita.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCodFisc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTimeout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbProprietario
        '
        Me.lbProprietario.BackColor = System.Drawing.Color.Transparent
        Me.lbProprietario.Location = New System.Drawing.Point(11, 12)
        Me.lbProprietario.Name = "lbProprietario"
        Me.lbProprietario.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.No_Border
        Me.lbProprietario.Size = New System.Drawing.Size(154, 13)
        Me.lbProprietario.TabIndex = 13
        Me.lbProprietario.Text = "Proprietario dispositivo di firma"
        Me.lbProprietario.Tooltip = ""
        Me.lbProprietario.UseMnemonic = False
        '
        'lbPin
        '
        Me.lbPin.BackColor = System.Drawing.Color.Transparent
        Me.lbPin.Location = New System.Drawing.Point(11, 116)
        Me.lbPin.Name = "lbPin"
        Me.lbPin.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.No_Border
        Me.lbPin.Size = New System.Drawing.Size(24, 13)
        Me.lbPin.TabIndex = 12
        Me.lbPin.Text = "PIN"
        Me.lbPin.Tooltip = ""
        Me.lbPin.UseMnemonic = False
        '
        'lbOrganiz
        '
        Me.lbOrganiz.BackColor = System.Drawing.Color.Transparent
        Me.lbOrganiz.Location = New System.Drawing.Point(11, 90)
        Me.lbOrganiz.Name = "lbOrganiz"
        Me.lbOrganiz.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.No_Border
        Me.lbOrganiz.Size = New System.Drawing.Size(80, 13)
        Me.lbOrganiz.TabIndex = 11
        Me.lbOrganiz.Text = "Organizzazione"
        Me.lbOrganiz.Tooltip = ""
        Me.lbOrganiz.UseMnemonic = False
        '
        'lbNazionalita
        '
        Me.lbNazionalita.BackColor = System.Drawing.Color.Transparent
        Me.lbNazionalita.Location = New System.Drawing.Point(11, 64)
        Me.lbNazionalita.Name = "lbNazionalita"
        Me.lbNazionalita.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.No_Border
        Me.lbNazionalita.Size = New System.Drawing.Size(59, 13)
        Me.lbNazionalita.TabIndex = 10
        Me.lbNazionalita.Text = "Nazionalità"
        Me.lbNazionalita.Tooltip = ""
        Me.lbNazionalita.UseMnemonic = False
        '
        'lbCodFiscale
        '
        Me.lbCodFiscale.BackColor = System.Drawing.Color.Transparent
        Me.lbCodFiscale.Location = New System.Drawing.Point(11, 38)
        Me.lbCodFiscale.Name = "lbCodFiscale"
        Me.lbCodFiscale.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.No_Border
        Me.lbCodFiscale.Size = New System.Drawing.Size(72, 13)
        Me.lbCodFiscale.TabIndex = 9
        Me.lbCodFiscale.Text = "Codice fiscale"
        Me.lbCodFiscale.Tooltip = ""
        Me.lbCodFiscale.UseMnemonic = False
        '
        'edProprietario
        '
        Me.edProprietario.Enabled = False
        Me.edProprietario.Location = New System.Drawing.Point(166, 10)
        Me.edProprietario.Name = "edProprietario"
        Me.edProprietario.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edProprietario.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edProprietario.Properties.AutoHeight = False
        Me.edProprietario.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edProprietario.Properties.MaxLength = 65536
        Me.edProprietario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edProprietario.Size = New System.Drawing.Size(278, 20)
        Me.edProprietario.TabIndex = 8
        '
        'edPin
        '
        Me.edPin.Location = New System.Drawing.Point(166, 114)
        Me.edPin.Name = "edPin"
        Me.edPin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edPin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edPin.Properties.AutoHeight = False
        Me.edPin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edPin.Properties.MaxLength = 65536
        Me.edPin.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.edPin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edPin.Size = New System.Drawing.Size(143, 20)
        Me.edPin.TabIndex = 7
        '
        'edOrganiz
        '
        Me.edOrganiz.Enabled = False
        Me.edOrganiz.Location = New System.Drawing.Point(166, 88)
        Me.edOrganiz.Name = "edOrganiz"
        Me.edOrganiz.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOrganiz.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOrganiz.Properties.AutoHeight = False
        Me.edOrganiz.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOrganiz.Properties.MaxLength = 65536
        Me.edOrganiz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOrganiz.Size = New System.Drawing.Size(278, 20)
        Me.edOrganiz.TabIndex = 6
        '
        'edNazionalita
        '
        Me.edNazionalita.Enabled = False
        Me.edNazionalita.Location = New System.Drawing.Point(166, 62)
        Me.edNazionalita.Name = "edNazionalita"
        Me.edNazionalita.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNazionalita.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNazionalita.Properties.AutoHeight = False
        Me.edNazionalita.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNazionalita.Properties.MaxLength = 65536
        Me.edNazionalita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNazionalita.Size = New System.Drawing.Size(278, 20)
        Me.edNazionalita.TabIndex = 5
        '
        'edCodFisc
        '
        Me.edCodFisc.Enabled = False
        Me.edCodFisc.Location = New System.Drawing.Point(166, 36)
        Me.edCodFisc.Name = "edCodFisc"
        Me.edCodFisc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCodFisc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCodFisc.Properties.AutoHeight = False
        Me.edCodFisc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCodFisc.Properties.MaxLength = 65536
        Me.edCodFisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCodFisc.Size = New System.Drawing.Size(278, 20)
        Me.edCodFisc.TabIndex = 4
        '
        'cbTimeout
        '
        Me.cbTimeout.DataSource = Nothing
        Me.cbTimeout.DisplayMember = ""
        Me.cbTimeout.Location = New System.Drawing.Point(166, 140)
        Me.cbTimeout.Name = "cbTimeout"
        Me.cbTimeout.Properties.AutoHeight = False
        Me.cbTimeout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTimeout.Properties.DropDownRows = 30
        Me.cbTimeout.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTimeout.SelectedValue = ""
        Me.cbTimeout.Size = New System.Drawing.Size(143, 20)
        Me.cbTimeout.TabIndex = 3
        Me.cbTimeout.ValueMember = ""
        '
        'lbTimeout
        '
        Me.lbTimeout.BackColor = System.Drawing.Color.Transparent
        Me.lbTimeout.Location = New System.Drawing.Point(11, 142)
        Me.lbTimeout.Name = "lbTimeout"
        Me.lbTimeout.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.No_Border
        Me.lbTimeout.Size = New System.Drawing.Size(45, 13)
        Me.lbTimeout.TabIndex = 2
        Me.lbTimeout.Text = "Timeout"
        Me.lbTimeout.Tooltip = ""
        Me.lbTimeout.UseMnemonic = False
        '
        'cmdFirma
        '
        Me.cmdFirma.ImageText = ""
        Me.cmdFirma.Location = New System.Drawing.Point(312, 188)
        Me.cmdFirma.Name = "cmdFirma"
        Me.cmdFirma.Size = New System.Drawing.Size(124, 26)
        Me.cmdFirma.TabIndex = 1
        Me.cmdFirma.Text = "Firma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(4, 188)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(124, 26)
        Me.cmdAnnulla.TabIndex = 0
        Me.cmdAnnulla.Text = "Annulla"
        '
        'FRMFIRMA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(450, 226)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdFirma)
        Me.Controls.Add(Me.lbTimeout)
        Me.Controls.Add(Me.cbTimeout)
        Me.Controls.Add(Me.edCodFisc)
        Me.Controls.Add(Me.edNazionalita)
        Me.Controls.Add(Me.edOrganiz)
        Me.Controls.Add(Me.edPin)
        Me.Controls.Add(Me.edProprietario)
        Me.Controls.Add(Me.lbCodFiscale)
        Me.Controls.Add(Me.lbNazionalita)
        Me.Controls.Add(Me.lbOrganiz)
        Me.Controls.Add(Me.lbPin)
        Me.Controls.Add(Me.lbProprietario)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMFIRMA"
        Me.Text = "LOGIN FIRMA DIGITALE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edProprietario.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edPin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOrganiz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNazionalita.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCodFisc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTimeout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class

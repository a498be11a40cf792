Partial Class FRMHHBARCODE
   Inherits FRM__CHIL

   'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

   'Richiesto da Esplora oggetti Windows Form
   Private components As System.ComponentModel.IContainer

   Public Overridable Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMHHBARCODE))
      Me.NtsLabel1 = New NTSLabel
      Me.edBarcode1 = New NTSTextBoxStr
      Me.cmdOk = New NTSButton
      Me.cmdEsci = New NTSButton
      Me.ckMantieniFile = New NTSCheckBox
      Me.edBarcode2 = New NTSTextBoxStr
      Me.edBarcode3 = New NTSTextBoxStr
      Me.edBarcode4 = New NTSTextBoxStr
      Me.NtsLabel2 = New NTSLabel
      Me.NtsLabel3 = New NTSLabel
      Me.NtsLabel4 = New NTSLabel
      CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edBarcode1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ckMantieniFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edBarcode2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edBarcode3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.edBarcode4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'NtsLabel1
      '
      Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
      Me.NtsLabel1.Location = New System.Drawing.Point(4, 4)
      Me.NtsLabel1.Name = "NtsLabel1"
      Me.NtsLabel1.Size = New System.Drawing.Size(112, 20)
      Me.NtsLabel1.Text = "Barcode generico 1"
      '
      'edBarcode1
      '
      Me.edBarcode1.Cursor = System.Windows.Forms.Cursors.Default
      Me.edBarcode1.Location = New System.Drawing.Point(120, 4)
      Me.edBarcode1.Name = "edBarcode1"
      Me.edBarcode1.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edBarcode1.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edBarcode1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
      Me.edBarcode1.Properties.MaxLength = 65536
      Me.edBarcode1.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edBarcode1.Size = New System.Drawing.Size(248, 20)
      '
      'cmdOk
      '
      Me.cmdOk.Location = New System.Drawing.Point(180, 124)
      Me.cmdOk.Name = "cmdOk"
      Me.cmdOk.Size = New System.Drawing.Size(92, 26)
      Me.cmdOk.Text = "&Conferma"
      '
      'cmdEsci
      '
      Me.cmdEsci.Location = New System.Drawing.Point(280, 124)
      Me.cmdEsci.Name = "cmdEsci"
      Me.cmdEsci.Size = New System.Drawing.Size(92, 26)
      Me.cmdEsci.Text = "&Annulla"
      '
      'ckMantieniFile
      '
      Me.ckMantieniFile.Location = New System.Drawing.Point(4, 100)
      Me.ckMantieniFile.Name = "ckMantieniFile"
      Me.ckMantieniFile.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
      Me.ckMantieniFile.Properties.Appearance.Options.UseBackColor = True
      Me.ckMantieniFile.Properties.AutoHeight = False
      Me.ckMantieniFile.Properties.Caption = "Mantieni il file originale"
      Me.ckMantieniFile.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
      Me.ckMantieniFile.Properties.PictureChecked = CType(resources.GetObject("ckMantieniFile.Properties.PictureChecked"), System.Drawing.Image)
      Me.ckMantieniFile.Properties.PictureUnchecked = CType(resources.GetObject("ckMantieniFile.Properties.PictureUnchecked"), System.Drawing.Image)
      Me.ckMantieniFile.Size = New System.Drawing.Size(160, 20)
      '
      'edBarcode2
      '
      Me.edBarcode2.Cursor = System.Windows.Forms.Cursors.Default
      Me.edBarcode2.Location = New System.Drawing.Point(120, 28)
      Me.edBarcode2.Name = "edBarcode2"
      Me.edBarcode2.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edBarcode2.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edBarcode2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
      Me.edBarcode2.Properties.MaxLength = 65536
      Me.edBarcode2.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edBarcode2.Size = New System.Drawing.Size(248, 20)
      '
      'edBarcode3
      '
      Me.edBarcode3.Cursor = System.Windows.Forms.Cursors.Default
      Me.edBarcode3.Location = New System.Drawing.Point(120, 52)
      Me.edBarcode3.Name = "edBarcode3"
      Me.edBarcode3.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edBarcode3.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edBarcode3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
      Me.edBarcode3.Properties.MaxLength = 65536
      Me.edBarcode3.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edBarcode3.Size = New System.Drawing.Size(248, 20)
      '
      'edBarcode4
      '
      Me.edBarcode4.Cursor = System.Windows.Forms.Cursors.Default
      Me.edBarcode4.Location = New System.Drawing.Point(120, 76)
      Me.edBarcode4.Name = "edBarcode4"
      Me.edBarcode4.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
      Me.edBarcode4.Properties.AppearanceDisabled.Options.UseForeColor = True
      Me.edBarcode4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
      Me.edBarcode4.Properties.MaxLength = 65536
      Me.edBarcode4.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.edBarcode4.Size = New System.Drawing.Size(248, 20)
      '
      'NtsLabel2
      '
      Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
      Me.NtsLabel2.Location = New System.Drawing.Point(4, 28)
      Me.NtsLabel2.Name = "NtsLabel2"
      Me.NtsLabel2.Size = New System.Drawing.Size(112, 20)
      Me.NtsLabel2.Text = "Barcode generico 2"
      '
      'NtsLabel3
      '
      Me.NtsLabel3.BackColor = System.Drawing.Color.Transparent
      Me.NtsLabel3.Location = New System.Drawing.Point(4, 52)
      Me.NtsLabel3.Name = "NtsLabel3"
      Me.NtsLabel3.Size = New System.Drawing.Size(112, 20)
      Me.NtsLabel3.Text = "Barcode generico 3"
      '
      'NtsLabel4
      '
      Me.NtsLabel4.BackColor = System.Drawing.Color.Transparent
      Me.NtsLabel4.Location = New System.Drawing.Point(4, 76)
      Me.NtsLabel4.Name = "NtsLabel4"
      Me.NtsLabel4.Size = New System.Drawing.Size(112, 20)
      Me.NtsLabel4.Text = "Barcode generico 4"
      '
      'FRMHHBARCODE
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.ClientSize = New System.Drawing.Size(384, 161)
      Me.Controls.Add(Me.NtsLabel4)
      Me.Controls.Add(Me.NtsLabel3)
      Me.Controls.Add(Me.NtsLabel2)
      Me.Controls.Add(Me.edBarcode4)
      Me.Controls.Add(Me.edBarcode3)
      Me.Controls.Add(Me.edBarcode2)
      Me.Controls.Add(Me.ckMantieniFile)
      Me.Controls.Add(Me.cmdEsci)
      Me.Controls.Add(Me.cmdOk)
      Me.Controls.Add(Me.edBarcode1)
      Me.Controls.Add(Me.NtsLabel1)
      Me.HelpContext = ""
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "FRMHHBARCODE"
      Me.Text = "ASSOCIAZIONE DEI BARCODE"
      CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edBarcode1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ckMantieniFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edBarcode2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edBarcode3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.edBarcode4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

   End Sub

   Public WithEvents NtsLabel1 As NTSLabel
   Public WithEvents edBarcode1 As NTSTextBoxStr
   Public WithEvents cmdOk As NTSButton
   Public WithEvents cmdEsci As NTSButton
   Public WithEvents ckMantieniFile As NTSCheckBox
   Public WithEvents edBarcode2 As NTSTextBoxStr
   Public WithEvents edBarcode3 As NTSTextBoxStr
   Public WithEvents edBarcode4 As NTSTextBoxStr
   Public WithEvents NtsLabel2 As NTSLabel
   Public WithEvents NtsLabel3 As NTSLabel
   Public WithEvents NtsLabel4 As NTSLabel
End Class

Imports BenNetwork
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Partial Class FRMQQZOOM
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
    Public WithEvents pnAction As NTSPanel
    Public WithEvents pnDescr As NTSPanel
    Public WithEvents lbDescr As NTSLabel
    Public WithEvents edDescr As NTSTextBoxStr
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents cmdGestione As NTSButton
    Public WithEvents cmdSeleziona As NTSButton
    Public WithEvents cmdRicerca As NTSButton
    Public WithEvents ckOttimistico As NTSCheckBox
    Public WithEvents grZoom As NTSGrid
    Public WithEvents grvZoom As NTSGridView
    Public WithEvents GridColumn10 As NTSGridColumn
    Public WithEvents GridColumn11 As NTSGridColumn
    Public WithEvents NtsCol1 As NTSGridColumn
    Public WithEvents NtsCol2 As NTSGridColumn
    Public WithEvents NtsCol3 As NTSGridColumn
    Public WithEvents NtsCol4 As NTSGridColumn
    Public WithEvents NtsCol5 As NTSGridColumn
    Public WithEvents NtsCol6 As NTSGridColumn
    Public WithEvents NtsCol7 As NTSGridColumn
    Public WithEvents NtsCol8 As NTSGridColumn
    Public WithEvents NtsCol9 As NTSGridColumn
    Public WithEvents NtsCol10 As NTSGridColumn
    Public WithEvents NtsCol11 As NTSGridColumn
    Public WithEvents NtsCol12 As NTSGridColumn
    Public WithEvents NtsCol13 As NTSGridColumn
    Public WithEvents NtsCol14 As NTSGridColumn
    Public WithEvents NtsCol15 As NTSGridColumn
    Public WithEvents NtsCol16 As NTSGridColumn
    Public WithEvents NtsCol17 As NTSGridColumn
    Public WithEvents NtsCol18 As NTSGridColumn
    Public WithEvents NtsCol19 As NTSGridColumn
    Public WithEvents NtsCol20 As NTSGridColumn
    Public WithEvents NtsCol21 As NTSGridColumn
    Public WithEvents NtsCol22 As NTSGridColumn
    Public WithEvents NtsCol23 As NTSGridColumn
    Public WithEvents NtsCol24 As NTSGridColumn
    Public WithEvents NtsCol25 As NTSGridColumn
    Public WithEvents NtsCol26 As NTSGridColumn
    Public WithEvents NtsCol27 As NTSGridColumn
    Public WithEvents NtsCol28 As NTSGridColumn
    Public WithEvents NtsCol29 As NTSGridColumn
    Public WithEvents NtsCol30 As NTSGridColumn
    Public WithEvents NtsCol31 As NTSGridColumn
    Public WithEvents NtsCol32 As NTSGridColumn
    Public WithEvents NtsCol33 As NTSGridColumn
    Public WithEvents NtsCol34 As NTSGridColumn
    Public WithEvents NtsCol35 As NTSGridColumn
    Public WithEvents NtsCol36 As NTSGridColumn
    Public WithEvents NtsCol37 As NTSGridColumn
    Public WithEvents NtsCol38 As NTSGridColumn
    Public WithEvents NtsCol39 As NTSGridColumn
    Public WithEvents NtsCol40 As NTSGridColumn
    Public WithEvents cmdDeselezTutto As NTSButton
    Public WithEvents cmdSelezTutto As NTSButton
    Public WithEvents ckVisTutte As NTSCheckBox

#Region " Codice generato da Progettazione Windows Form "

    'Richiesto da Progettazione Windows Form
    'Può essere modificato in Progettazione Windows Form.  
    'Non modificarlo nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.pnAction = New NTSPanel()
        Me.ckVisTutte = New NTSCheckBox()
        Me.cmdDeselezTutto = New NTSButton()
        Me.cmdSelezTutto = New NTSButton()
        Me.ckOttimistico = New NTSCheckBox()
        Me.cmdAnnulla = New NTSButton()
        Me.cmdGestione = New NTSButton()
        Me.cmdSeleziona = New NTSButton()
        Me.cmdRicerca = New NTSButton()
        Me.pnDescr = New NTSPanel()
        Me.edDescr = New NTSTextBoxStr()
        Me.lbDescr = New NTSLabel()
        Me.grZoom = New NTSGrid()
        Me.grvZoom = New NTSGridView()
        Me.NtsCol1 = New NTSGridColumn()
        Me.NtsCol2 = New NTSGridColumn()
        Me.NtsCol3 = New NTSGridColumn()
        Me.NtsCol4 = New NTSGridColumn()
        Me.NtsCol5 = New NTSGridColumn()
        Me.NtsCol6 = New NTSGridColumn()
        Me.NtsCol7 = New NTSGridColumn()
        Me.NtsCol8 = New NTSGridColumn()
        Me.NtsCol9 = New NTSGridColumn()
        Me.NtsCol10 = New NTSGridColumn()
        Me.NtsCol11 = New NTSGridColumn()
        Me.NtsCol12 = New NTSGridColumn()
        Me.NtsCol13 = New NTSGridColumn()
        Me.NtsCol14 = New NTSGridColumn()
        Me.NtsCol15 = New NTSGridColumn()
        Me.NtsCol16 = New NTSGridColumn()
        Me.NtsCol17 = New NTSGridColumn()
        Me.NtsCol18 = New NTSGridColumn()
        Me.NtsCol19 = New NTSGridColumn()
        Me.NtsCol20 = New NTSGridColumn()
        Me.NtsCol21 = New NTSGridColumn()
        Me.NtsCol22 = New NTSGridColumn()
        Me.NtsCol23 = New NTSGridColumn()
        Me.NtsCol24 = New NTSGridColumn()
        Me.NtsCol25 = New NTSGridColumn()
        Me.NtsCol26 = New NTSGridColumn()
        Me.NtsCol27 = New NTSGridColumn()
        Me.NtsCol28 = New NTSGridColumn()
        Me.NtsCol29 = New NTSGridColumn()
        Me.NtsCol30 = New NTSGridColumn()
        Me.NtsCol31 = New NTSGridColumn()
        Me.NtsCol32 = New NTSGridColumn()
        Me.NtsCol33 = New NTSGridColumn()
        Me.NtsCol34 = New NTSGridColumn()
        Me.NtsCol35 = New NTSGridColumn()
        Me.NtsCol36 = New NTSGridColumn()
        Me.NtsCol37 = New NTSGridColumn()
        Me.NtsCol38 = New NTSGridColumn()
        Me.NtsCol39 = New NTSGridColumn()
        Me.NtsCol40 = New NTSGridColumn()
        CType(Me.pnAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAction.SuspendLayout()
        CType(Me.ckVisTutte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDescr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDescr.SuspendLayout()
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnAction
        '
        Me.pnAction.AllowDrop = True
        Me.pnAction.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAction.Appearance.Options.UseBackColor = True
        Me.pnAction.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAction.Controls.Add(Me.ckVisTutte)
        Me.pnAction.Controls.Add(Me.cmdDeselezTutto)
        Me.pnAction.Controls.Add(Me.cmdSelezTutto)
        Me.pnAction.Controls.Add(Me.ckOttimistico)
        Me.pnAction.Controls.Add(Me.cmdAnnulla)
        Me.pnAction.Controls.Add(Me.cmdGestione)
        Me.pnAction.Controls.Add(Me.cmdSeleziona)
        Me.pnAction.Controls.Add(Me.cmdRicerca)
        Me.pnAction.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAction.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnAction.Location = New System.Drawing.Point(397, 0)
        Me.pnAction.Name = "pnAction"
        Me.pnAction.Size = New System.Drawing.Size(141, 340)
        Me.pnAction.TabIndex = 2
        '
        'ckVisTutte
        '
        Me.ckVisTutte.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckVisTutte.Location = New System.Drawing.Point(10, 149)
        Me.ckVisTutte.Name = "ckVisTutte"
        Me.ckVisTutte.NTSCheckValue = "S"
        Me.ckVisTutte.NTSUnCheckValue = "N"
        Me.ckVisTutte.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckVisTutte.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckVisTutte.Properties.Appearance.Options.UseBackColor = True
        Me.ckVisTutte.Properties.Appearance.Options.UseFont = True
        Me.ckVisTutte.Properties.Caption = "&Visualizza Tutte"
        Me.ckVisTutte.Size = New System.Drawing.Size(125, 21)
        Me.ckVisTutte.TabIndex = 7
        '
        'cmdDeselezTutto
        '
        Me.cmdDeselezTutto.ImageText = ""
        Me.cmdDeselezTutto.Location = New System.Drawing.Point(10, 214)
        Me.cmdDeselezTutto.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.cmdDeselezTutto.Name = "cmdDeselezTutto"
        Me.cmdDeselezTutto.Size = New System.Drawing.Size(87, 21)
        Me.cmdDeselezTutto.TabIndex = 6
        Me.cmdDeselezTutto.Text = "Deselez. tutto"
        '
        'cmdSelezTutto
        '
        Me.cmdSelezTutto.ImageText = ""
        Me.cmdSelezTutto.Location = New System.Drawing.Point(10, 189)
        Me.cmdSelezTutto.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.cmdSelezTutto.Name = "cmdSelezTutto"
        Me.cmdSelezTutto.Size = New System.Drawing.Size(87, 21)
        Me.cmdSelezTutto.TabIndex = 5
        Me.cmdSelezTutto.Text = "Selez. tutto"
        '
        'ckOttimistico
        '
        Me.ckOttimistico.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOttimistico.Location = New System.Drawing.Point(10, 124)
        Me.ckOttimistico.Name = "ckOttimistico"
        Me.ckOttimistico.NTSCheckValue = "S"
        Me.ckOttimistico.NTSUnCheckValue = "N"
        Me.ckOttimistico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOttimistico.Properties.Appearance.Options.UseBackColor = True
        Me.ckOttimistico.Properties.Caption = "&Ottimistico"
        Me.ckOttimistico.Size = New System.Drawing.Size(97, 19)
        Me.ckOttimistico.TabIndex = 4
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(10, 96)
        Me.cmdAnnulla.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(87, 21)
        Me.cmdAnnulla.TabIndex = 3
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdGestione
        '
        Me.cmdGestione.ImageText = ""
        Me.cmdGestione.Location = New System.Drawing.Point(10, 72)
        Me.cmdGestione.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.cmdGestione.Name = "cmdGestione"
        Me.cmdGestione.Size = New System.Drawing.Size(87, 21)
        Me.cmdGestione.TabIndex = 2
        Me.cmdGestione.Text = "&Gestione"
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.ImageText = ""
        Me.cmdSeleziona.Location = New System.Drawing.Point(10, 47)
        Me.cmdSeleziona.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.Size = New System.Drawing.Size(87, 21)
        Me.cmdSeleziona.TabIndex = 1
        Me.cmdSeleziona.Text = "Conferma"
        '
        'cmdRicerca
        '
        Me.cmdRicerca.ImageText = ""
        Me.cmdRicerca.Location = New System.Drawing.Point(10, 22)
        Me.cmdRicerca.Margin = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(87, 21)
        Me.cmdRicerca.TabIndex = 0
        Me.cmdRicerca.Text = "&Ricerca"
        '
        'pnDescr
        '
        Me.pnDescr.AllowDrop = True
        Me.pnDescr.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDescr.Appearance.Options.UseBackColor = True
        Me.pnDescr.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDescr.Controls.Add(Me.edDescr)
        Me.pnDescr.Controls.Add(Me.lbDescr)
        Me.pnDescr.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDescr.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDescr.Location = New System.Drawing.Point(0, 0)
        Me.pnDescr.Name = "pnDescr"
        Me.pnDescr.Size = New System.Drawing.Size(397, 65)
        Me.pnDescr.TabIndex = 1
        '
        'edDescr
        '
        Me.edDescr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDescr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescr.Location = New System.Drawing.Point(11, 31)
        Me.edDescr.Name = "edDescr"
        Me.edDescr.NTSDbField = ""
        Me.edDescr.NTSForzaVisZoom = False
        Me.edDescr.NTSOldValue = ""
        Me.edDescr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDescr.Properties.MaxLength = 65536
        Me.edDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescr.Size = New System.Drawing.Size(386, 20)
        Me.edDescr.TabIndex = 1
        '
        'lbDescr
        '
        Me.lbDescr.AutoSize = True
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.Location = New System.Drawing.Point(10, 10)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSDbField = ""
        Me.lbDescr.Size = New System.Drawing.Size(61, 13)
        Me.lbDescr.TabIndex = 1
        Me.lbDescr.Text = "Descrizione"
        Me.lbDescr.Tooltip = ""
        Me.lbDescr.UseMnemonic = False
        '
        'grZoom
        '
        Me.grZoom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grZoom.EmbeddedNavigator.Name = ""
        Me.grZoom.Location = New System.Drawing.Point(0, 65)
        Me.grZoom.MainView = Me.grvZoom
        Me.grZoom.Name = "grZoom"
        Me.grZoom.Size = New System.Drawing.Size(397, 275)
        Me.grZoom.TabIndex = 3
        Me.grZoom.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvZoom})
        '
        'grvZoom
        '
        Me.grvZoom.ActiveFilterEnabled = False
        Me.grvZoom.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvZoom.Enabled = True
        Me.grvZoom.GridControl = Me.grZoom
        Me.grvZoom.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali p" &
    "arziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvZoom.Name = "grvZoom"
        Me.grvZoom.NTSAllowDelete = False
        Me.grvZoom.NTSAllowInsert = False
        Me.grvZoom.NTSAllowUpdate = True
        Me.grvZoom.NTSMenuContext = Nothing
        Me.grvZoom.OptionsCustomization.AllowRowSizing = True
        Me.grvZoom.OptionsFilter.AllowFilterEditor = False
        Me.grvZoom.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvZoom.OptionsNavigation.UseTabKey = False
        Me.grvZoom.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvZoom.OptionsView.ColumnAutoWidth = False
        Me.grvZoom.OptionsView.EnableAppearanceEvenRow = True
        Me.grvZoom.OptionsView.ShowGroupPanel = False
        Me.grvZoom.RowHeight = 16
        '
        'NtsCol1
        '
        Me.NtsCol1.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol1.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol1.Enabled = True
        Me.NtsCol1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol1.Name = "NtsCol1"
        Me.NtsCol1.NTSRepositoryComboBox = Nothing
        Me.NtsCol1.NTSRepositoryItemCheck = Nothing
        Me.NtsCol1.NTSRepositoryItemMemo = Nothing
        Me.NtsCol1.NTSRepositoryItemText = Nothing
        '
        'NtsCol2
        '
        Me.NtsCol2.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol2.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol2.Enabled = True
        Me.NtsCol2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol2.Name = "NtsCol2"
        Me.NtsCol2.NTSRepositoryComboBox = Nothing
        Me.NtsCol2.NTSRepositoryItemCheck = Nothing
        Me.NtsCol2.NTSRepositoryItemMemo = Nothing
        Me.NtsCol2.NTSRepositoryItemText = Nothing
        '
        'NtsCol3
        '
        Me.NtsCol3.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol3.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol3.Enabled = True
        Me.NtsCol3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol3.Name = "NtsCol3"
        Me.NtsCol3.NTSRepositoryComboBox = Nothing
        Me.NtsCol3.NTSRepositoryItemCheck = Nothing
        Me.NtsCol3.NTSRepositoryItemMemo = Nothing
        Me.NtsCol3.NTSRepositoryItemText = Nothing
        '
        'NtsCol4
        '
        Me.NtsCol4.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol4.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol4.Enabled = True
        Me.NtsCol4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol4.Name = "NtsCol4"
        Me.NtsCol4.NTSRepositoryComboBox = Nothing
        Me.NtsCol4.NTSRepositoryItemCheck = Nothing
        Me.NtsCol4.NTSRepositoryItemMemo = Nothing
        Me.NtsCol4.NTSRepositoryItemText = Nothing
        '
        'NtsCol5
        '
        Me.NtsCol5.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol5.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol5.Enabled = True
        Me.NtsCol5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol5.Name = "NtsCol5"
        Me.NtsCol5.NTSRepositoryComboBox = Nothing
        Me.NtsCol5.NTSRepositoryItemCheck = Nothing
        Me.NtsCol5.NTSRepositoryItemMemo = Nothing
        Me.NtsCol5.NTSRepositoryItemText = Nothing
        '
        'NtsCol6
        '
        Me.NtsCol6.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol6.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol6.Enabled = True
        Me.NtsCol6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol6.Name = "NtsCol6"
        Me.NtsCol6.NTSRepositoryComboBox = Nothing
        Me.NtsCol6.NTSRepositoryItemCheck = Nothing
        Me.NtsCol6.NTSRepositoryItemMemo = Nothing
        Me.NtsCol6.NTSRepositoryItemText = Nothing
        '
        'NtsCol7
        '
        Me.NtsCol7.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol7.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol7.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol7.Enabled = True
        Me.NtsCol7.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol7.Name = "NtsCol7"
        Me.NtsCol7.NTSRepositoryComboBox = Nothing
        Me.NtsCol7.NTSRepositoryItemCheck = Nothing
        Me.NtsCol7.NTSRepositoryItemMemo = Nothing
        Me.NtsCol7.NTSRepositoryItemText = Nothing
        '
        'NtsCol8
        '
        Me.NtsCol8.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol8.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol8.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol8.Enabled = True
        Me.NtsCol8.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol8.Name = "NtsCol8"
        Me.NtsCol8.NTSRepositoryComboBox = Nothing
        Me.NtsCol8.NTSRepositoryItemCheck = Nothing
        Me.NtsCol8.NTSRepositoryItemMemo = Nothing
        Me.NtsCol8.NTSRepositoryItemText = Nothing
        '
        'NtsCol9
        '
        Me.NtsCol9.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol9.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol9.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol9.Enabled = True
        Me.NtsCol9.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol9.Name = "NtsCol9"
        Me.NtsCol9.NTSRepositoryComboBox = Nothing
        Me.NtsCol9.NTSRepositoryItemCheck = Nothing
        Me.NtsCol9.NTSRepositoryItemMemo = Nothing
        Me.NtsCol9.NTSRepositoryItemText = Nothing
        '
        'NtsCol10
        '
        Me.NtsCol10.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol10.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol10.Enabled = True
        Me.NtsCol10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol10.Name = "NtsCol10"
        Me.NtsCol10.NTSRepositoryComboBox = Nothing
        Me.NtsCol10.NTSRepositoryItemCheck = Nothing
        Me.NtsCol10.NTSRepositoryItemMemo = Nothing
        Me.NtsCol10.NTSRepositoryItemText = Nothing
        '
        'NtsCol11
        '
        Me.NtsCol11.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol11.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol11.Enabled = True
        Me.NtsCol11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol11.Name = "NtsCol11"
        Me.NtsCol11.NTSRepositoryComboBox = Nothing
        Me.NtsCol11.NTSRepositoryItemCheck = Nothing
        Me.NtsCol11.NTSRepositoryItemMemo = Nothing
        Me.NtsCol11.NTSRepositoryItemText = Nothing
        '
        'NtsCol12
        '
        Me.NtsCol12.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol12.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol12.Enabled = True
        Me.NtsCol12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol12.Name = "NtsCol12"
        Me.NtsCol12.NTSRepositoryComboBox = Nothing
        Me.NtsCol12.NTSRepositoryItemCheck = Nothing
        Me.NtsCol12.NTSRepositoryItemMemo = Nothing
        Me.NtsCol12.NTSRepositoryItemText = Nothing
        '
        'NtsCol13
        '
        Me.NtsCol13.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol13.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol13.Enabled = True
        Me.NtsCol13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol13.Name = "NtsCol13"
        Me.NtsCol13.NTSRepositoryComboBox = Nothing
        Me.NtsCol13.NTSRepositoryItemCheck = Nothing
        Me.NtsCol13.NTSRepositoryItemMemo = Nothing
        Me.NtsCol13.NTSRepositoryItemText = Nothing
        '
        'NtsCol14
        '
        Me.NtsCol14.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol14.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol14.Enabled = True
        Me.NtsCol14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol14.Name = "NtsCol14"
        Me.NtsCol14.NTSRepositoryComboBox = Nothing
        Me.NtsCol14.NTSRepositoryItemCheck = Nothing
        Me.NtsCol14.NTSRepositoryItemMemo = Nothing
        Me.NtsCol14.NTSRepositoryItemText = Nothing
        '
        'NtsCol15
        '
        Me.NtsCol15.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol15.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol15.Enabled = True
        Me.NtsCol15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol15.Name = "NtsCol15"
        Me.NtsCol15.NTSRepositoryComboBox = Nothing
        Me.NtsCol15.NTSRepositoryItemCheck = Nothing
        Me.NtsCol15.NTSRepositoryItemMemo = Nothing
        Me.NtsCol15.NTSRepositoryItemText = Nothing
        '
        'NtsCol16
        '
        Me.NtsCol16.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol16.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol16.Enabled = True
        Me.NtsCol16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol16.Name = "NtsCol16"
        Me.NtsCol16.NTSRepositoryComboBox = Nothing
        Me.NtsCol16.NTSRepositoryItemCheck = Nothing
        Me.NtsCol16.NTSRepositoryItemMemo = Nothing
        Me.NtsCol16.NTSRepositoryItemText = Nothing
        '
        'NtsCol17
        '
        Me.NtsCol17.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol17.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol17.Enabled = True
        Me.NtsCol17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol17.Name = "NtsCol17"
        Me.NtsCol17.NTSRepositoryComboBox = Nothing
        Me.NtsCol17.NTSRepositoryItemCheck = Nothing
        Me.NtsCol17.NTSRepositoryItemMemo = Nothing
        Me.NtsCol17.NTSRepositoryItemText = Nothing
        '
        'NtsCol18
        '
        Me.NtsCol18.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol18.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol18.Enabled = True
        Me.NtsCol18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol18.Name = "NtsCol18"
        Me.NtsCol18.NTSRepositoryComboBox = Nothing
        Me.NtsCol18.NTSRepositoryItemCheck = Nothing
        Me.NtsCol18.NTSRepositoryItemMemo = Nothing
        Me.NtsCol18.NTSRepositoryItemText = Nothing
        '
        'NtsCol19
        '
        Me.NtsCol19.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol19.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol19.Enabled = True
        Me.NtsCol19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol19.Name = "NtsCol19"
        Me.NtsCol19.NTSRepositoryComboBox = Nothing
        Me.NtsCol19.NTSRepositoryItemCheck = Nothing
        Me.NtsCol19.NTSRepositoryItemMemo = Nothing
        Me.NtsCol19.NTSRepositoryItemText = Nothing
        '
        'NtsCol20
        '
        Me.NtsCol20.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol20.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol20.Enabled = True
        Me.NtsCol20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol20.Name = "NtsCol20"
        Me.NtsCol20.NTSRepositoryComboBox = Nothing
        Me.NtsCol20.NTSRepositoryItemCheck = Nothing
        Me.NtsCol20.NTSRepositoryItemMemo = Nothing
        Me.NtsCol20.NTSRepositoryItemText = Nothing
        '
        'NtsCol21
        '
        Me.NtsCol21.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol21.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol21.Enabled = True
        Me.NtsCol21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol21.Name = "NtsCol21"
        Me.NtsCol21.NTSRepositoryComboBox = Nothing
        Me.NtsCol21.NTSRepositoryItemCheck = Nothing
        Me.NtsCol21.NTSRepositoryItemMemo = Nothing
        Me.NtsCol21.NTSRepositoryItemText = Nothing
        '
        'NtsCol22
        '
        Me.NtsCol22.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol22.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol22.Enabled = True
        Me.NtsCol22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol22.Name = "NtsCol22"
        Me.NtsCol22.NTSRepositoryComboBox = Nothing
        Me.NtsCol22.NTSRepositoryItemCheck = Nothing
        Me.NtsCol22.NTSRepositoryItemMemo = Nothing
        Me.NtsCol22.NTSRepositoryItemText = Nothing
        '
        'NtsCol23
        '
        Me.NtsCol23.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol23.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol23.Enabled = True
        Me.NtsCol23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol23.Name = "NtsCol23"
        Me.NtsCol23.NTSRepositoryComboBox = Nothing
        Me.NtsCol23.NTSRepositoryItemCheck = Nothing
        Me.NtsCol23.NTSRepositoryItemMemo = Nothing
        Me.NtsCol23.NTSRepositoryItemText = Nothing
        '
        'NtsCol24
        '
        Me.NtsCol24.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol24.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol24.Enabled = True
        Me.NtsCol24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol24.Name = "NtsCol24"
        Me.NtsCol24.NTSRepositoryComboBox = Nothing
        Me.NtsCol24.NTSRepositoryItemCheck = Nothing
        Me.NtsCol24.NTSRepositoryItemMemo = Nothing
        Me.NtsCol24.NTSRepositoryItemText = Nothing
        '
        'NtsCol25
        '
        Me.NtsCol25.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol25.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol25.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol25.Enabled = True
        Me.NtsCol25.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol25.Name = "NtsCol25"
        Me.NtsCol25.NTSRepositoryComboBox = Nothing
        Me.NtsCol25.NTSRepositoryItemCheck = Nothing
        Me.NtsCol25.NTSRepositoryItemMemo = Nothing
        Me.NtsCol25.NTSRepositoryItemText = Nothing
        '
        'NtsCol26
        '
        Me.NtsCol26.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol26.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol26.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol26.Enabled = True
        Me.NtsCol26.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol26.Name = "NtsCol26"
        Me.NtsCol26.NTSRepositoryComboBox = Nothing
        Me.NtsCol26.NTSRepositoryItemCheck = Nothing
        Me.NtsCol26.NTSRepositoryItemMemo = Nothing
        Me.NtsCol26.NTSRepositoryItemText = Nothing
        '
        'NtsCol27
        '
        Me.NtsCol27.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol27.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol27.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol27.Enabled = True
        Me.NtsCol27.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol27.Name = "NtsCol27"
        Me.NtsCol27.NTSRepositoryComboBox = Nothing
        Me.NtsCol27.NTSRepositoryItemCheck = Nothing
        Me.NtsCol27.NTSRepositoryItemMemo = Nothing
        Me.NtsCol27.NTSRepositoryItemText = Nothing
        '
        'NtsCol28
        '
        Me.NtsCol28.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol28.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol28.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol28.Enabled = True
        Me.NtsCol28.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol28.Name = "NtsCol28"
        Me.NtsCol28.NTSRepositoryComboBox = Nothing
        Me.NtsCol28.NTSRepositoryItemCheck = Nothing
        Me.NtsCol28.NTSRepositoryItemMemo = Nothing
        Me.NtsCol28.NTSRepositoryItemText = Nothing
        '
        'NtsCol29
        '
        Me.NtsCol29.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol29.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol29.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol29.Enabled = True
        Me.NtsCol29.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol29.Name = "NtsCol29"
        Me.NtsCol29.NTSRepositoryComboBox = Nothing
        Me.NtsCol29.NTSRepositoryItemCheck = Nothing
        Me.NtsCol29.NTSRepositoryItemMemo = Nothing
        Me.NtsCol29.NTSRepositoryItemText = Nothing
        '
        'NtsCol30
        '
        Me.NtsCol30.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol30.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol30.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol30.Enabled = True
        Me.NtsCol30.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol30.Name = "NtsCol30"
        Me.NtsCol30.NTSRepositoryComboBox = Nothing
        Me.NtsCol30.NTSRepositoryItemCheck = Nothing
        Me.NtsCol30.NTSRepositoryItemMemo = Nothing
        Me.NtsCol30.NTSRepositoryItemText = Nothing
        '
        'NtsCol31
        '
        Me.NtsCol31.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol31.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol31.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol31.Enabled = True
        Me.NtsCol31.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol31.Name = "NtsCol31"
        Me.NtsCol31.NTSRepositoryComboBox = Nothing
        Me.NtsCol31.NTSRepositoryItemCheck = Nothing
        Me.NtsCol31.NTSRepositoryItemMemo = Nothing
        Me.NtsCol31.NTSRepositoryItemText = Nothing
        '
        'NtsCol32
        '
        Me.NtsCol32.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol32.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol32.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol32.Enabled = True
        Me.NtsCol32.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol32.Name = "NtsCol32"
        Me.NtsCol32.NTSRepositoryComboBox = Nothing
        Me.NtsCol32.NTSRepositoryItemCheck = Nothing
        Me.NtsCol32.NTSRepositoryItemMemo = Nothing
        Me.NtsCol32.NTSRepositoryItemText = Nothing
        '
        'NtsCol33
        '
        Me.NtsCol33.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol33.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol33.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol33.Enabled = True
        Me.NtsCol33.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol33.Name = "NtsCol33"
        Me.NtsCol33.NTSRepositoryComboBox = Nothing
        Me.NtsCol33.NTSRepositoryItemCheck = Nothing
        Me.NtsCol33.NTSRepositoryItemMemo = Nothing
        Me.NtsCol33.NTSRepositoryItemText = Nothing
        '
        'NtsCol34
        '
        Me.NtsCol34.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol34.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol34.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol34.Enabled = True
        Me.NtsCol34.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol34.Name = "NtsCol34"
        Me.NtsCol34.NTSRepositoryComboBox = Nothing
        Me.NtsCol34.NTSRepositoryItemCheck = Nothing
        Me.NtsCol34.NTSRepositoryItemMemo = Nothing
        Me.NtsCol34.NTSRepositoryItemText = Nothing
        '
        'NtsCol35
        '
        Me.NtsCol35.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol35.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol35.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol35.Enabled = True
        Me.NtsCol35.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol35.Name = "NtsCol35"
        Me.NtsCol35.NTSRepositoryComboBox = Nothing
        Me.NtsCol35.NTSRepositoryItemCheck = Nothing
        Me.NtsCol35.NTSRepositoryItemMemo = Nothing
        Me.NtsCol35.NTSRepositoryItemText = Nothing
        '
        'NtsCol36
        '
        Me.NtsCol36.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol36.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol36.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol36.Enabled = True
        Me.NtsCol36.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol36.Name = "NtsCol36"
        Me.NtsCol36.NTSRepositoryComboBox = Nothing
        Me.NtsCol36.NTSRepositoryItemCheck = Nothing
        Me.NtsCol36.NTSRepositoryItemMemo = Nothing
        Me.NtsCol36.NTSRepositoryItemText = Nothing
        '
        'NtsCol37
        '
        Me.NtsCol37.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol37.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol37.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol37.Enabled = True
        Me.NtsCol37.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol37.Name = "NtsCol37"
        Me.NtsCol37.NTSRepositoryComboBox = Nothing
        Me.NtsCol37.NTSRepositoryItemCheck = Nothing
        Me.NtsCol37.NTSRepositoryItemMemo = Nothing
        Me.NtsCol37.NTSRepositoryItemText = Nothing
        '
        'NtsCol38
        '
        Me.NtsCol38.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol38.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol38.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol38.Enabled = True
        Me.NtsCol38.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol38.Name = "NtsCol38"
        Me.NtsCol38.NTSRepositoryComboBox = Nothing
        Me.NtsCol38.NTSRepositoryItemCheck = Nothing
        Me.NtsCol38.NTSRepositoryItemMemo = Nothing
        Me.NtsCol38.NTSRepositoryItemText = Nothing
        '
        'NtsCol39
        '
        Me.NtsCol39.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol39.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol39.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol39.Enabled = True
        Me.NtsCol39.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol39.Name = "NtsCol39"
        Me.NtsCol39.NTSRepositoryComboBox = Nothing
        Me.NtsCol39.NTSRepositoryItemCheck = Nothing
        Me.NtsCol39.NTSRepositoryItemMemo = Nothing
        Me.NtsCol39.NTSRepositoryItemText = Nothing
        '
        'NtsCol40
        '
        Me.NtsCol40.AppearanceCell.Options.UseBackColor = True
        Me.NtsCol40.AppearanceCell.Options.UseTextOptions = True
        Me.NtsCol40.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.NtsCol40.Enabled = True
        Me.NtsCol40.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.NtsCol40.Name = "NtsCol40"
        Me.NtsCol40.NTSRepositoryComboBox = Nothing
        Me.NtsCol40.NTSRepositoryItemCheck = Nothing
        Me.NtsCol40.NTSRepositoryItemMemo = Nothing
        Me.NtsCol40.NTSRepositoryItemText = Nothing
        '
        'FRMQQZOOM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.cmdAnnulla
        Me.ClientSize = New System.Drawing.Size(538, 340)
        Me.Controls.Add(Me.grZoom)
        Me.Controls.Add(Me.pnDescr)
        Me.Controls.Add(Me.pnAction)
        Me.Name = "FRMQQZOOM"
        Me.NTSLastControlFocussed = Me.grZoom
        CType(Me.pnAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAction.ResumeLayout(False)
        Me.pnAction.PerformLayout()
        CType(Me.ckVisTutte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDescr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDescr.ResumeLayout(False)
        Me.pnDescr.PerformLayout()
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

Partial Public Class FRMQQFEIM
    Inherits FRM__CHIL


    '''<summary>
    '''InitializeComponentPart5
    '''</summary>
    Private Sub InitializeComponentPart5()
        '
        'xx_magaz
        '
        Me.xx_magaz.Name = "xx_magaz"
        Me.xx_magaz.OptionsColumn.AllowEdit = False
        Me.xx_magaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_magaz.OptionsColumn.ReadOnly = True
        Me.xx_magaz.OptionsFilter.AllowFilter = False
        Me.xx_magaz.Visible = True
        Me.xx_magaz.VisibleIndex = 8
        '
        'mo_magaz2
        '
        Me.mo_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.mo_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.mo_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_magaz2.Caption = "Magazzino 2"
        Me.mo_magaz2.Enabled = False
        Me.mo_magaz2.FieldName = "mo_magaz2"
        Me.mo_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_magaz2.Name = "mo_magaz2"
        Me.mo_magaz2.OptionsColumn.AllowEdit = False
        Me.mo_magaz2.OptionsColumn.ReadOnly = True
        Me.mo_magaz2.Visible = True
        Me.mo_magaz2.VisibleIndex = 9
        '
        'xx_magaz2
        '
        Me.xx_magaz2.AppearanceCell.Options.UseBackColor = True
        Me.xx_magaz2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_magaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_magaz2.Caption = "Descr. magazzino 2"
        Me.xx_magaz2.Enabled = True
        Me.xx_magaz2.FieldName = "xx_magaz2"
        Me.xx_magaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_magaz2.Name = "xx_magaz2"
        Me.xx_magaz2.Visible = True
        Me.xx_magaz2.VisibleIndex = 10
        '
        'mo_fase
        '
        Me.mo_fase.AppearanceCell.Options.UseBackColor = True
        Me.mo_fase.AppearanceCell.Options.UseTextOptions = True
        Me.mo_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_fase.Caption = "Fase"
        Me.mo_fase.Enabled = False
        Me.mo_fase.FieldName = "mo_fase"
        Me.mo_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_fase.Name = "mo_fase"
        Me.mo_fase.OptionsColumn.AllowEdit = False
        Me.mo_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_fase.OptionsColumn.ReadOnly = True
        Me.mo_fase.OptionsFilter.AllowFilter = False
        Me.mo_fase.Visible = True
        Me.mo_fase.VisibleIndex = 11
        '
        'mo_tipork
        '
        Me.mo_tipork.AppearanceCell.Options.UseBackColor = True
        Me.mo_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.mo_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_tipork.Caption = "tipo ord."
        Me.mo_tipork.Enabled = False
        Me.mo_tipork.FieldName = "mo_tipork"
        Me.mo_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_tipork.Name = "mo_tipork"
        Me.mo_tipork.OptionsColumn.AllowEdit = False
        Me.mo_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_tipork.OptionsColumn.ReadOnly = True
        Me.mo_tipork.OptionsFilter.AllowFilter = False
        Me.mo_tipork.Visible = True
        Me.mo_tipork.VisibleIndex = 12
        '
        'mo_anno
        '
        Me.mo_anno.AppearanceCell.Options.UseBackColor = True
        Me.mo_anno.AppearanceCell.Options.UseTextOptions = True
        Me.mo_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_anno.Caption = "Anno ord."
        Me.mo_anno.Enabled = False
        Me.mo_anno.FieldName = "mo_anno"
        Me.mo_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_anno.Name = "mo_anno"
        Me.mo_anno.OptionsColumn.AllowEdit = False
        Me.mo_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_anno.OptionsColumn.ReadOnly = True
        Me.mo_anno.OptionsFilter.AllowFilter = False
        Me.mo_anno.Visible = True
        Me.mo_anno.VisibleIndex = 13
        '
        'mo_serie
        '
        Me.mo_serie.AppearanceCell.Options.UseBackColor = True
        Me.mo_serie.AppearanceCell.Options.UseTextOptions = True
        Me.mo_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_serie.Caption = "Serie ord."
        Me.mo_serie.Enabled = False
        Me.mo_serie.FieldName = "mo_serie"
        Me.mo_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_serie.Name = "mo_serie"
        Me.mo_serie.OptionsColumn.AllowEdit = False
        Me.mo_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_serie.OptionsColumn.ReadOnly = True
        Me.mo_serie.OptionsFilter.AllowFilter = False
        Me.mo_serie.Visible = True
        Me.mo_serie.VisibleIndex = 14
        '
        'mo_numord
        '
        Me.mo_numord.AppearanceCell.Options.UseBackColor = True
        Me.mo_numord.AppearanceCell.Options.UseTextOptions = True
        Me.mo_numord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_numord.Caption = "Num. ord."
        Me.mo_numord.Enabled = False
        Me.mo_numord.FieldName = "mo_numord"
        Me.mo_numord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_numord.Name = "mo_numord"
        Me.mo_numord.OptionsColumn.AllowEdit = False
        Me.mo_numord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_numord.OptionsColumn.ReadOnly = True
        Me.mo_numord.OptionsFilter.AllowFilter = False
        Me.mo_numord.Visible = True
        Me.mo_numord.VisibleIndex = 15
        '
        'mo_riga
        '
        Me.mo_riga.AppearanceCell.Options.UseBackColor = True
        Me.mo_riga.AppearanceCell.Options.UseTextOptions = True
        Me.mo_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_riga.Caption = "Riga ord."
        Me.mo_riga.Enabled = False
        Me.mo_riga.FieldName = "mo_riga"
        Me.mo_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_riga.Name = "mo_riga"
        Me.mo_riga.OptionsColumn.AllowEdit = False
        Me.mo_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_riga.OptionsColumn.ReadOnly = True
        Me.mo_riga.OptionsFilter.AllowFilter = False
        Me.mo_riga.Visible = True
        Me.mo_riga.VisibleIndex = 16
        '
        'xx_datord
        '
        Me.xx_datord.AppearanceCell.Options.UseBackColor = True
        Me.xx_datord.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_datord.Caption = "Data ord."
        Me.xx_datord.Enabled = False
        Me.xx_datord.FieldName = "xx_datord"
        Me.xx_datord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datord.Name = "xx_datord"
        Me.xx_datord.OptionsColumn.AllowEdit = False
        Me.xx_datord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_datord.OptionsColumn.ReadOnly = True
        Me.xx_datord.OptionsFilter.AllowFilter = False
        Me.xx_datord.Visible = True
        Me.xx_datord.VisibleIndex = 17
        '
        'mo_datcons
        '
        Me.mo_datcons.AppearanceCell.Options.UseBackColor = True
        Me.mo_datcons.AppearanceCell.Options.UseTextOptions = True
        Me.mo_datcons.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_datcons.Caption = "Data cons."
        Me.mo_datcons.Enabled = False
        Me.mo_datcons.FieldName = "mo_datcons"
        Me.mo_datcons.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_datcons.Name = "mo_datcons"
        Me.mo_datcons.OptionsColumn.AllowEdit = False
        Me.mo_datcons.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_datcons.OptionsColumn.ReadOnly = True
        Me.mo_datcons.OptionsFilter.AllowFilter = False
        Me.mo_datcons.Visible = True
        Me.mo_datcons.VisibleIndex = 18
        '
        'mo_quant
        '
        Me.mo_quant.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_quant.Caption = "Qta ordin."
        Me.mo_quant.Enabled = False
        Me.mo_quant.FieldName = "mo_quant"
        Me.mo_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant.Name = "mo_quant"
        Me.mo_quant.OptionsColumn.AllowEdit = False
        Me.mo_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quant.OptionsColumn.ReadOnly = True
        Me.mo_quant.OptionsFilter.AllowFilter = False
        Me.mo_quant.Visible = True
        Me.mo_quant.VisibleIndex = 19
        '
        'mo_quapre
        '
        Me.mo_quapre.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_quapre.Caption = "Qta pren."
        Me.mo_quapre.Enabled = False
        Me.mo_quapre.FieldName = "mo_quapre"
        Me.mo_quapre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre.Name = "mo_quapre"
        Me.mo_quapre.OptionsColumn.AllowEdit = False
        Me.mo_quapre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre.OptionsColumn.ReadOnly = True
        Me.mo_quapre.OptionsFilter.AllowFilter = False
        Me.mo_quapre.Visible = True
        Me.mo_quapre.VisibleIndex = 20
        '
        'mo_quaeva
        '
        Me.mo_quaeva.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_quaeva.Caption = "Qta evasa"
        Me.mo_quaeva.Enabled = False
        Me.mo_quaeva.FieldName = "mo_quaeva"
        Me.mo_quaeva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva.Name = "mo_quaeva"
        Me.mo_quaeva.OptionsColumn.AllowEdit = False
        Me.mo_quaeva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quaeva.OptionsColumn.ReadOnly = True
        Me.mo_quaeva.OptionsFilter.AllowFilter = False
        Me.mo_quaeva.Visible = True
        Me.mo_quaeva.VisibleIndex = 21
        '
        'xx_qtares
        '
        Me.xx_qtares.AppearanceCell.Options.UseBackColor = True
        Me.xx_qtares.AppearanceCell.Options.UseTextOptions = True
        Me.xx_qtares.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_qtares.Caption = "Qta resid."
        Me.xx_qtares.Enabled = False
        Me.xx_qtares.FieldName = "xx_qtares"
        Me.xx_qtares.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_qtares.Name = "xx_qtares"
        Me.xx_qtares.OptionsColumn.AllowEdit = False
        Me.xx_qtares.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_qtares.OptionsColumn.ReadOnly = True
        Me.xx_qtares.OptionsFilter.AllowFilter = False
        Me.xx_qtares.Visible = True
        Me.xx_qtares.VisibleIndex = 22
        '
        'mo_valore
        '
        Me.mo_valore.AppearanceCell.Options.UseBackColor = True
        Me.mo_valore.AppearanceCell.Options.UseTextOptions = True
        Me.mo_valore.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_valore.Caption = "Valore resid."
        Me.mo_valore.Enabled = False
        Me.mo_valore.FieldName = "mo_valore"
        Me.mo_valore.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_valore.Name = "mo_valore"
        Me.mo_valore.OptionsColumn.AllowEdit = False
        Me.mo_valore.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_valore.OptionsColumn.ReadOnly = True
        Me.mo_valore.OptionsFilter.AllowFilter = False
        Me.mo_valore.Visible = True
        Me.mo_valore.VisibleIndex = 23
        '
        'xx_annpar
        '
        Me.xx_annpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_annpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_annpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_annpar.Caption = "Anno P."
        Me.xx_annpar.Enabled = False
        Me.xx_annpar.FieldName = "xx_annpar"
        Me.xx_annpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_annpar.Name = "xx_annpar"
        Me.xx_annpar.OptionsColumn.AllowEdit = False
        Me.xx_annpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_annpar.OptionsColumn.ReadOnly = True
        Me.xx_annpar.OptionsFilter.AllowFilter = False
        Me.xx_annpar.Visible = True
        Me.xx_annpar.VisibleIndex = 24
        '
        'xx_alfpar
        '
        Me.xx_alfpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_alfpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_alfpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_alfpar.Caption = "Serie P."
        Me.xx_alfpar.Enabled = False
        Me.xx_alfpar.FieldName = "xx_alfpar"
        Me.xx_alfpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_alfpar.Name = "xx_alfpar"
        Me.xx_alfpar.OptionsColumn.AllowEdit = False
        Me.xx_alfpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_alfpar.OptionsColumn.ReadOnly = True
        Me.xx_alfpar.OptionsFilter.AllowFilter = False
        Me.xx_alfpar.Visible = True
        Me.xx_alfpar.VisibleIndex = 25
        '
        'xx_numpar
        '
        Me.xx_numpar.AppearanceCell.Options.UseBackColor = True
        Me.xx_numpar.AppearanceCell.Options.UseTextOptions = True
        Me.xx_numpar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_numpar.Caption = "Num. P."
        Me.xx_numpar.Enabled = False
        Me.xx_numpar.FieldName = "xx_numpar"
        Me.xx_numpar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_numpar.Name = "xx_numpar"
        Me.xx_numpar.OptionsColumn.AllowEdit = False
        Me.xx_numpar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_numpar.OptionsColumn.ReadOnly = True
        Me.xx_numpar.OptionsFilter.AllowFilter = False
        Me.xx_numpar.Visible = True
        Me.xx_numpar.VisibleIndex = 26
        '
        'xx_riferim
        '
        Me.xx_riferim.AppearanceCell.Options.UseBackColor = True
        Me.xx_riferim.AppearanceCell.Options.UseTextOptions = True
        Me.xx_riferim.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_riferim.Caption = "Riferimenti"
        Me.xx_riferim.Enabled = False
        Me.xx_riferim.FieldName = "xx_riferim"
        Me.xx_riferim.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_riferim.Name = "xx_riferim"
        Me.xx_riferim.OptionsColumn.AllowEdit = False
        Me.xx_riferim.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_riferim.OptionsColumn.ReadOnly = True
        Me.xx_riferim.OptionsFilter.AllowFilter = False
        Me.xx_riferim.Visible = True
        Me.xx_riferim.VisibleIndex = 27
        '
        'mo_note
        '
        Me.mo_note.AppearanceCell.Options.UseBackColor = True
        Me.mo_note.AppearanceCell.Options.UseTextOptions = True
        Me.mo_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_note.Caption = "Note riga"
        Me.mo_note.Enabled = False
        Me.mo_note.FieldName = "mo_note"
        Me.mo_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_note.Name = "mo_note"
        Me.mo_note.OptionsColumn.AllowEdit = False
        Me.mo_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_note.OptionsColumn.ReadOnly = True
        Me.mo_note.OptionsFilter.AllowFilter = False
        Me.mo_note.Visible = True
        Me.mo_note.VisibleIndex = 28
        '
        'mo_prezzo
        '
        Me.mo_prezzo.AppearanceCell.Options.UseBackColor = True
        Me.mo_prezzo.AppearanceCell.Options.UseTextOptions = True
        Me.mo_prezzo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_prezzo.Caption = "Prezzo unitario"
        Me.mo_prezzo.Enabled = True
        Me.mo_prezzo.FieldName = "mo_prezzo"
        Me.mo_prezzo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_prezzo.Name = "mo_prezzo"
        Me.mo_prezzo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_prezzo.OptionsFilter.AllowFilter = False
        Me.mo_prezzo.Visible = True
        Me.mo_prezzo.VisibleIndex = 29
        '
        'mo_scont1
        '
        Me.mo_scont1.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont1.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont1.Caption = "Sc. 1"
        Me.mo_scont1.Enabled = True
        Me.mo_scont1.FieldName = "mo_scont1"
        Me.mo_scont1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont1.Name = "mo_scont1"
        Me.mo_scont1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont1.OptionsFilter.AllowFilter = False
        Me.mo_scont1.Visible = True
        Me.mo_scont1.VisibleIndex = 30
        '
        'mo_scont2
        '
        Me.mo_scont2.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont2.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont2.Caption = "Sc. 2"
        Me.mo_scont2.Enabled = True
        Me.mo_scont2.FieldName = "mo_scont2"
        Me.mo_scont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont2.Name = "mo_scont2"
        Me.mo_scont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont2.OptionsFilter.AllowFilter = False
        Me.mo_scont2.Visible = True
        Me.mo_scont2.VisibleIndex = 31
        '
        'mo_scont3
        '
        Me.mo_scont3.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont3.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont3.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont3.Caption = "Sc. 3"
        Me.mo_scont3.Enabled = True
        Me.mo_scont3.FieldName = "mo_scont3"
        Me.mo_scont3.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont3.Name = "mo_scont3"
        Me.mo_scont3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont3.OptionsFilter.AllowFilter = False
        Me.mo_scont3.Visible = True
        Me.mo_scont3.VisibleIndex = 32
        '
        'mo_scont4
        '
        Me.mo_scont4.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont4.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont4.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont4.Caption = "Sc. 4"
        Me.mo_scont4.Enabled = True
        Me.mo_scont4.FieldName = "mo_scont4"
        Me.mo_scont4.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont4.Name = "mo_scont4"
        Me.mo_scont4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont4.OptionsFilter.AllowFilter = False
        Me.mo_scont4.Visible = True
        Me.mo_scont4.VisibleIndex = 33
        '
        'mo_scont5
        '
        Me.mo_scont5.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont5.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont5.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont5.Caption = "Sc. 5"
        Me.mo_scont5.Enabled = True
        Me.mo_scont5.FieldName = "mo_scont5"
        Me.mo_scont5.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont5.Name = "mo_scont5"
        Me.mo_scont5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont5.OptionsFilter.AllowFilter = False
        Me.mo_scont5.Visible = True
        Me.mo_scont5.VisibleIndex = 34
        '
        'mo_scont6
        '
        Me.mo_scont6.AppearanceCell.Options.UseBackColor = True
        Me.mo_scont6.AppearanceCell.Options.UseTextOptions = True
        Me.mo_scont6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_scont6.Caption = "Sc. 6"
        Me.mo_scont6.Enabled = True
        Me.mo_scont6.FieldName = "mo_scont6"
        Me.mo_scont6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_scont6.Name = "mo_scont6"
        Me.mo_scont6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_scont6.OptionsFilter.AllowFilter = False
        Me.mo_scont6.Visible = True
        Me.mo_scont6.VisibleIndex = 35
        '
        'xx_prezzonetto
        '
        Me.xx_prezzonetto.AppearanceCell.Options.UseBackColor = True
        Me.xx_prezzonetto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_prezzonetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_prezzonetto.Caption = "Prezzo netto"
        Me.xx_prezzonetto.Enabled = False
        Me.xx_prezzonetto.FieldName = "xx_prezzonetto"
        Me.xx_prezzonetto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_prezzonetto.Name = "xx_prezzonetto"
        Me.xx_prezzonetto.OptionsColumn.AllowEdit = False
        Me.xx_prezzonetto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_prezzonetto.OptionsColumn.ReadOnly = True
        Me.xx_prezzonetto.OptionsFilter.AllowFilter = False
        Me.xx_prezzonetto.Visible = True
        Me.xx_prezzonetto.VisibleIndex = 36
        '
        'mo_commeca
        '
        Me.mo_commeca.AppearanceCell.Options.UseBackColor = True
        Me.mo_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.mo_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_commeca.Caption = "Commessa"
        Me.mo_commeca.Enabled = True
        Me.mo_commeca.FieldName = "mo_commeca"
        Me.mo_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_commeca.Name = "mo_commeca"
        Me.mo_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_commeca.OptionsFilter.AllowFilter = False
        Me.mo_commeca.Visible = True
        Me.mo_commeca.VisibleIndex = 37
        '
        'mo_subcommeca
        '
        Me.mo_subcommeca.AppearanceCell.Options.UseBackColor = True
        Me.mo_subcommeca.AppearanceCell.Options.UseTextOptions = True
        Me.mo_subcommeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_subcommeca.Caption = "S. comm."
        Me.mo_subcommeca.Enabled = False
        Me.mo_subcommeca.FieldName = "mo_subcommeca"
        Me.mo_subcommeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_subcommeca.Name = "mo_subcommeca"
        Me.mo_subcommeca.OptionsColumn.AllowEdit = False
        Me.mo_subcommeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_subcommeca.OptionsColumn.ReadOnly = True
        Me.mo_subcommeca.OptionsFilter.AllowFilter = False
        Me.mo_subcommeca.Visible = True
        Me.mo_subcommeca.VisibleIndex = 38
        '
        'xx_commeca
        '
        Me.xx_commeca.AppearanceCell.Options.UseBackColor = True
        Me.xx_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.xx_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_commeca.Caption = "Descr. commessa"
        Me.xx_commeca.Enabled = False
        Me.xx_commeca.FieldName = "xx_commeca"
        Me.xx_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_commeca.Name = "xx_commeca"
        Me.xx_commeca.OptionsColumn.AllowEdit = False
        Me.xx_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_commeca.OptionsColumn.ReadOnly = True
        Me.xx_commeca.OptionsFilter.AllowFilter = False
        Me.xx_commeca.Visible = True
        Me.xx_commeca.VisibleIndex = 39
        '
        'xx_articopadre
        '
        Me.xx_articopadre.AppearanceCell.Options.UseBackColor = True
        Me.xx_articopadre.AppearanceCell.Options.UseTextOptions = True
        Me.xx_articopadre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_articopadre.Caption = "Articolo padre"
        Me.xx_articopadre.Enabled = False
        Me.xx_articopadre.FieldName = "xx_articopadre"
        Me.xx_articopadre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_articopadre.Name = "xx_articopadre"
        Me.xx_articopadre.OptionsColumn.AllowEdit = False
        Me.xx_articopadre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_articopadre.OptionsColumn.ReadOnly = True
        Me.xx_articopadre.OptionsFilter.AllowFilter = False
        Me.xx_articopadre.Visible = True
        Me.xx_articopadre.VisibleIndex = 40
        '
        'xx_desarticopadre
        '
        Me.xx_desarticopadre.AppearanceCell.Options.UseBackColor = True
        Me.xx_desarticopadre.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desarticopadre.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desarticopadre.Caption = "Descr. articolo padre"
        Me.xx_desarticopadre.Enabled = False
        Me.xx_desarticopadre.FieldName = "xx_desarticopadre"
        Me.xx_desarticopadre.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desarticopadre.Name = "xx_desarticopadre"
        Me.xx_desarticopadre.OptionsColumn.AllowEdit = False
        Me.xx_desarticopadre.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desarticopadre.OptionsColumn.ReadOnly = True
        Me.xx_desarticopadre.OptionsFilter.AllowFilter = False
        Me.xx_desarticopadre.Visible = True
        Me.xx_desarticopadre.VisibleIndex = 41
        '
        'xx_agente
        '
        Me.xx_agente.AppearanceCell.Options.UseBackColor = True
        Me.xx_agente.AppearanceCell.Options.UseTextOptions = True
        Me.xx_agente.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_agente.Caption = "Agente"
        Me.xx_agente.Enabled = False
        Me.xx_agente.FieldName = "xx_agente"
        Me.xx_agente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_agente.Name = "xx_agente"
        Me.xx_agente.OptionsColumn.AllowEdit = False
        Me.xx_agente.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_agente.OptionsColumn.ReadOnly = True
        Me.xx_agente.OptionsFilter.AllowFilter = False
        Me.xx_agente.Visible = True
        Me.xx_agente.VisibleIndex = 42
        '
        'xx_desagente
        '
        Me.xx_desagente.AppearanceCell.Options.UseBackColor = True
        Me.xx_desagente.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desagente.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desagente.Caption = "Descr. agente"
        Me.xx_desagente.Enabled = False
        Me.xx_desagente.FieldName = "xx_desagente"
        Me.xx_desagente.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desagente.Name = "xx_desagente"
        Me.xx_desagente.OptionsColumn.AllowEdit = False
        Me.xx_desagente.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desagente.OptionsColumn.ReadOnly = True
        Me.xx_desagente.OptionsFilter.AllowFilter = False
        Me.xx_desagente.Visible = True
        Me.xx_desagente.VisibleIndex = 43
        '
        'xx_codappr
        '
        Me.xx_codappr.AppearanceCell.Options.UseBackColor = True
        Me.xx_codappr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codappr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codappr.Caption = "Approvvig."
        Me.xx_codappr.Enabled = False
        Me.xx_codappr.FieldName = "xx_codappr"
        Me.xx_codappr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codappr.Name = "xx_codappr"
        Me.xx_codappr.OptionsColumn.AllowEdit = False
        Me.xx_codappr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codappr.OptionsColumn.ReadOnly = True
        Me.xx_codappr.OptionsFilter.AllowFilter = False
        Me.xx_codappr.Visible = True
        Me.xx_codappr.VisibleIndex = 44
        '
        'xx_desappr
        '
        Me.xx_desappr.AppearanceCell.Options.UseBackColor = True
        Me.xx_desappr.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desappr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desappr.Caption = "Descr. approvvig."
        Me.xx_desappr.Enabled = False
        Me.xx_desappr.FieldName = "xx_desappr"
        Me.xx_desappr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desappr.Name = "xx_desappr"
        Me.xx_desappr.OptionsColumn.AllowEdit = False
        Me.xx_desappr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desappr.OptionsColumn.ReadOnly = True
        Me.xx_desappr.OptionsFilter.AllowFilter = False
        Me.xx_desappr.Visible = True
        Me.xx_desappr.VisibleIndex = 45
        '
        'mo_desint
        '
        Me.mo_desint.AppearanceCell.Options.UseBackColor = True
        Me.mo_desint.AppearanceCell.Options.UseTextOptions = True
        Me.mo_desint.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.mo_desint.Caption = "Descr. interna art"
        Me.mo_desint.Enabled = False
        Me.mo_desint.FieldName = "mo_desint"
        Me.mo_desint.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_desint.Name = "mo_desint"
        Me.mo_desint.OptionsColumn.AllowEdit = False
        Me.mo_desint.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_desint.OptionsColumn.ReadOnly = True
        Me.mo_desint.OptionsFilter.AllowFilter = False
        Me.mo_desint.Visible = True
        Me.mo_desint.VisibleIndex = 46
        '
        'xx_codalt
        '
        Me.xx_codalt.AppearanceCell.Options.UseBackColor = True
        Me.xx_codalt.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codalt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codalt.Caption = "Cod. alternativo articolo"
        Me.xx_codalt.Enabled = False
        Me.xx_codalt.FieldName = "xx_codalt"
        Me.xx_codalt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codalt.Name = "xx_codalt"
        Me.xx_codalt.OptionsColumn.AllowEdit = False
        Me.xx_codalt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codalt.OptionsColumn.ReadOnly = True
        Me.xx_codalt.OptionsFilter.AllowFilter = False
        Me.xx_codalt.Visible = True
        Me.xx_codalt.VisibleIndex = 47
        '
        'mo_quant01
        '
        Me.mo_quant01.AppearanceCell.Options.UseBackColor = True
    End Sub
End Class

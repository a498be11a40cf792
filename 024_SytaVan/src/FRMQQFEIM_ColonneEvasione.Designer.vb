Partial Class FRMQQFEIM
    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentPart7()
        '
        'mo_quaeva18
        '
        Me.mo_quaeva18.Enabled = False
        Me.mo_quaeva18.FieldName = "mo_quaeva18"
        Me.mo_quaeva18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva18.Name = "mo_quaeva18"
        Me.mo_quaeva18.OptionsColumn.AllowEdit = False
        Me.mo_quaeva18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quaeva18.OptionsColumn.ReadOnly = True
        Me.mo_quaeva18.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva19
        '
        Me.mo_quaeva19.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva19.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva19.Caption = "Q.E.19"
        Me.mo_quaeva19.Enabled = False
        Me.mo_quaeva19.FieldName = "mo_quaeva19"
        Me.mo_quaeva19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva19.Name = "mo_quaeva19"
        Me.mo_quaeva19.OptionsColumn.AllowEdit = False
        Me.mo_quaeva19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quaeva19.OptionsColumn.ReadOnly = True
        Me.mo_quaeva19.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva20
        '
        Me.mo_quaeva20.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva20.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva20.Caption = "Q.E.20"
        Me.mo_quaeva20.Enabled = False
        Me.mo_quaeva20.FieldName = "mo_quaeva20"
        Me.mo_quaeva20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva20.Name = "mo_quaeva20"
        Me.mo_quaeva20.OptionsColumn.AllowEdit = False
        Me.mo_quaeva20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quaeva20.OptionsColumn.ReadOnly = True
        Me.mo_quaeva20.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva21
        '
        Me.mo_quaeva21.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva21.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva21.Caption = "Q.E.21"
        Me.mo_quaeva21.Enabled = False
        Me.mo_quaeva21.FieldName = "mo_quaeva21"
        Me.mo_quaeva21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva21.Name = "mo_quaeva21"
        Me.mo_quaeva21.OptionsColumn.AllowEdit = False
        Me.mo_quaeva21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quaeva21.OptionsColumn.ReadOnly = True
        Me.mo_quaeva21.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva22
        '
        Me.mo_quaeva22.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva22.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva22.Caption = "Q.E.22"
        Me.mo_quaeva22.Enabled = False
        Me.mo_quaeva22.FieldName = "mo_quaeva22"
        Me.mo_quaeva22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva22.Name = "mo_quaeva22"
        Me.mo_quaeva22.OptionsColumn.AllowEdit = False
        Me.mo_quaeva22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quaeva22.OptionsColumn.ReadOnly = True
        Me.mo_quaeva22.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva23
        '
        Me.mo_quaeva23.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva23.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva23.Caption = "Q.E.23"
        Me.mo_quaeva23.Enabled = False
        Me.mo_quaeva23.FieldName = "mo_quaeva23"
        Me.mo_quaeva23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva23.Name = "mo_quaeva23"
        Me.mo_quaeva23.OptionsColumn.AllowEdit = False
        Me.mo_quaeva23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quaeva23.OptionsColumn.ReadOnly = True
        Me.mo_quaeva23.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva24
        '
        Me.mo_quaeva24.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva24.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva24.Caption = "Q.E.24"
        Me.mo_quaeva24.Enabled = False
        Me.mo_quaeva24.FieldName = "mo_quaeva24"
        Me.mo_quaeva24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva24.Name = "mo_quaeva24"
        Me.mo_quaeva24.OptionsColumn.AllowEdit = False
        Me.mo_quaeva24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quaeva24.OptionsColumn.ReadOnly = True
        Me.mo_quaeva24.OptionsFilter.AllowFilter = False
        '
        'mo_quapre01
        '
        Me.mo_quapre01.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre01.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre01.Caption = "Q.P.01"
        Me.mo_quapre01.Enabled = False
        Me.mo_quapre01.FieldName = "mo_quapre01"
        Me.mo_quapre01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre01.Name = "mo_quapre01"
        Me.mo_quapre01.OptionsColumn.AllowEdit = False
        Me.mo_quapre01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre01.OptionsColumn.ReadOnly = True
        Me.mo_quapre01.OptionsFilter.AllowFilter = False
        '
        'mo_quapre02
        '
        Me.mo_quapre02.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre02.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre02.Caption = "Q.P.02"
        Me.mo_quapre02.Enabled = False
        Me.mo_quapre02.FieldName = "mo_quapre02"
        Me.mo_quapre02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre02.Name = "mo_quapre02"
        Me.mo_quapre02.OptionsColumn.AllowEdit = False
        Me.mo_quapre02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre02.OptionsColumn.ReadOnly = True
        Me.mo_quapre02.OptionsFilter.AllowFilter = False
        '
        'mo_quapre03
        '
        Me.mo_quapre03.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre03.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre03.Caption = "Q.P.03"
        Me.mo_quapre03.Enabled = False
        Me.mo_quapre03.FieldName = "mo_quapre03"
        Me.mo_quapre03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre03.Name = "mo_quapre03"
        Me.mo_quapre03.OptionsColumn.AllowEdit = False
        Me.mo_quapre03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre03.OptionsColumn.ReadOnly = True
        Me.mo_quapre03.OptionsFilter.AllowFilter = False
        '
        'mo_quapre04
        '
        Me.mo_quapre04.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre04.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre04.Caption = "Q.P.04"
        Me.mo_quapre04.Enabled = False
        Me.mo_quapre04.FieldName = "mo_quapre04"
        Me.mo_quapre04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre04.Name = "mo_quapre04"
        Me.mo_quapre04.OptionsColumn.AllowEdit = False
        Me.mo_quapre04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre04.OptionsColumn.ReadOnly = True
        Me.mo_quapre04.OptionsFilter.AllowFilter = False
        '
        'mo_quapre05
        '
        Me.mo_quapre05.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre05.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre05.Caption = "Q.P.05"
        Me.mo_quapre05.Enabled = False
        Me.mo_quapre05.FieldName = "mo_quapre05"
        Me.mo_quapre05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre05.Name = "mo_quapre05"
        Me.mo_quapre05.OptionsColumn.AllowEdit = False
        Me.mo_quapre05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre05.OptionsColumn.ReadOnly = True
        Me.mo_quapre05.OptionsFilter.AllowFilter = False
        '
        'mo_quapre06
        '
        Me.mo_quapre06.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre06.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre06.Caption = "Q.P.06"
        Me.mo_quapre06.Enabled = False
        Me.mo_quapre06.FieldName = "mo_quapre06"
        Me.mo_quapre06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre06.Name = "mo_quapre06"
        Me.mo_quapre06.OptionsColumn.AllowEdit = False
        Me.mo_quapre06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre06.OptionsColumn.ReadOnly = True
        Me.mo_quapre06.OptionsFilter.AllowFilter = False
        '
        'mo_quapre07
        '
        Me.mo_quapre07.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre07.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre07.Caption = "Q.P.07"
        Me.mo_quapre07.Enabled = False
        Me.mo_quapre07.FieldName = "mo_quapre07"
        Me.mo_quapre07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre07.Name = "mo_quapre07"
        Me.mo_quapre07.OptionsColumn.AllowEdit = False
        Me.mo_quapre07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre07.OptionsColumn.ReadOnly = True
        Me.mo_quapre07.OptionsFilter.AllowFilter = False
        '
        'mo_quapre08
        '
        Me.mo_quapre08.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre08.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre08.Caption = "Q.P.08"
        Me.mo_quapre08.Enabled = False
        Me.mo_quapre08.FieldName = "mo_quapre08"
        Me.mo_quapre08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre08.Name = "mo_quapre08"
        Me.mo_quapre08.OptionsColumn.AllowEdit = False
        Me.mo_quapre08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre08.OptionsColumn.ReadOnly = True
        Me.mo_quapre08.OptionsFilter.AllowFilter = False
        '
        'mo_quapre09
        '
        Me.mo_quapre09.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre09.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre09.Caption = "Q.P.09"
        Me.mo_quapre09.Enabled = False
        Me.mo_quapre09.FieldName = "mo_quapre09"
        Me.mo_quapre09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre09.Name = "mo_quapre09"
        Me.mo_quapre09.OptionsColumn.AllowEdit = False
        Me.mo_quapre09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre09.OptionsColumn.ReadOnly = True
        Me.mo_quapre09.OptionsFilter.AllowFilter = False
        '
        'mo_quapre10
        '
        Me.mo_quapre10.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre10.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre10.Caption = "Q.P.10"
        Me.mo_quapre10.Enabled = False
        Me.mo_quapre10.FieldName = "mo_quapre10"
        Me.mo_quapre10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre10.Name = "mo_quapre10"
        Me.mo_quapre10.OptionsColumn.AllowEdit = False
        Me.mo_quapre10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre10.OptionsColumn.ReadOnly = True
        Me.mo_quapre10.OptionsFilter.AllowFilter = False
        '
        'mo_quapre11
        '
        Me.mo_quapre11.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre11.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre11.Caption = "Q.P.11"
        Me.mo_quapre11.Enabled = False
        Me.mo_quapre11.FieldName = "mo_quapre11"
        Me.mo_quapre11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre11.Name = "mo_quapre11"
        Me.mo_quapre11.OptionsColumn.AllowEdit = False
        Me.mo_quapre11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre11.OptionsColumn.ReadOnly = True
        Me.mo_quapre11.OptionsFilter.AllowFilter = False
        '
        'mo_quapre12
        '
        Me.mo_quapre12.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre12.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre12.Caption = "Q.P.12"
        Me.mo_quapre12.Enabled = False
        Me.mo_quapre12.FieldName = "mo_quapre12"
        Me.mo_quapre12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre12.Name = "mo_quapre12"
        Me.mo_quapre12.OptionsColumn.AllowEdit = False
        Me.mo_quapre12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre12.OptionsColumn.ReadOnly = True
        Me.mo_quapre12.OptionsFilter.AllowFilter = False
        '
        'mo_quapre13
        '
        Me.mo_quapre13.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre13.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre13.Caption = "Q.P.13"
        Me.mo_quapre13.Enabled = False
        Me.mo_quapre13.FieldName = "mo_quapre13"
        Me.mo_quapre13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre13.Name = "mo_quapre13"
        Me.mo_quapre13.OptionsColumn.AllowEdit = False
        Me.mo_quapre13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre13.OptionsColumn.ReadOnly = True
        Me.mo_quapre13.OptionsFilter.AllowFilter = False
        '
        'mo_quapre14
        '
        Me.mo_quapre14.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre14.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre14.Caption = "Q.P.14"
        Me.mo_quapre14.Enabled = False
        Me.mo_quapre14.FieldName = "mo_quapre14"
        Me.mo_quapre14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre14.Name = "mo_quapre14"
        Me.mo_quapre14.OptionsColumn.AllowEdit = False
        Me.mo_quapre14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre14.OptionsColumn.ReadOnly = True
        Me.mo_quapre14.OptionsFilter.AllowFilter = False
        '
        'mo_quapre15
        '
        Me.mo_quapre15.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre15.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre15.Caption = "Q.P.15"
        Me.mo_quapre15.Enabled = False
        Me.mo_quapre15.FieldName = "mo_quapre15"
        Me.mo_quapre15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre15.Name = "mo_quapre15"
        Me.mo_quapre15.OptionsColumn.AllowEdit = False
        Me.mo_quapre15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre15.OptionsColumn.ReadOnly = True
        Me.mo_quapre15.OptionsFilter.AllowFilter = False
        '
        'mo_quapre16
        '
        Me.mo_quapre16.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre16.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre16.Caption = "Q.P.16"
        Me.mo_quapre16.Enabled = False
        Me.mo_quapre16.FieldName = "mo_quapre16"
        Me.mo_quapre16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre16.Name = "mo_quapre16"
        Me.mo_quapre16.OptionsColumn.AllowEdit = False
        Me.mo_quapre16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre16.OptionsColumn.ReadOnly = True
        Me.mo_quapre16.OptionsFilter.AllowFilter = False
        '
        'mo_quapre17
        '
        Me.mo_quapre17.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre17.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre17.Caption = "Q.P.17"
        Me.mo_quapre17.Enabled = False
        Me.mo_quapre17.FieldName = "mo_quapre17"
        Me.mo_quapre17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre17.Name = "mo_quapre17"
        Me.mo_quapre17.OptionsColumn.AllowEdit = False
        Me.mo_quapre17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre17.OptionsColumn.ReadOnly = True
        Me.mo_quapre17.OptionsFilter.AllowFilter = False
        '
        'mo_quapre18
        '
        Me.mo_quapre18.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre18.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre18.Caption = "Q.P.18"
        Me.mo_quapre18.Enabled = False
        Me.mo_quapre18.FieldName = "mo_quapre18"
        Me.mo_quapre18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre18.Name = "mo_quapre18"
        Me.mo_quapre18.OptionsColumn.AllowEdit = False
        Me.mo_quapre18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre18.OptionsColumn.ReadOnly = True
        Me.mo_quapre18.OptionsFilter.AllowFilter = False
        '
        'mo_quapre19
        '
        Me.mo_quapre19.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre19.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre19.Caption = "Q.P.19"
        Me.mo_quapre19.Enabled = False
        Me.mo_quapre19.FieldName = "mo_quapre19"
        Me.mo_quapre19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre19.Name = "mo_quapre19"
        Me.mo_quapre19.OptionsColumn.AllowEdit = False
        Me.mo_quapre19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre19.OptionsColumn.ReadOnly = True
        Me.mo_quapre19.OptionsFilter.AllowFilter = False
        '
        'mo_quapre20
        '
        Me.mo_quapre20.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre20.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre20.Caption = "Q.P.20"
        Me.mo_quapre20.Enabled = False
        Me.mo_quapre20.FieldName = "mo_quapre20"
        Me.mo_quapre20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre20.Name = "mo_quapre20"
        Me.mo_quapre20.OptionsColumn.AllowEdit = False
        Me.mo_quapre20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre20.OptionsColumn.ReadOnly = True
        Me.mo_quapre20.OptionsFilter.AllowFilter = False
        '
        'mo_quapre21
        '
        Me.mo_quapre21.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre21.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre21.Caption = "Q.P.21"
        Me.mo_quapre21.Enabled = False
        Me.mo_quapre21.FieldName = "mo_quapre21"
        Me.mo_quapre21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre21.Name = "mo_quapre21"
        Me.mo_quapre21.OptionsColumn.AllowEdit = False
        Me.mo_quapre21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre21.OptionsColumn.ReadOnly = True
        Me.mo_quapre21.OptionsFilter.AllowFilter = False
        '
        'mo_quapre22
        '
        Me.mo_quapre22.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre22.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre22.Caption = "Q.P.22"
        Me.mo_quapre22.Enabled = False
        Me.mo_quapre22.FieldName = "mo_quapre22"
        Me.mo_quapre22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre22.Name = "mo_quapre22"
        Me.mo_quapre22.OptionsColumn.AllowEdit = False
        Me.mo_quapre22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre22.OptionsColumn.ReadOnly = True
        Me.mo_quapre22.OptionsFilter.AllowFilter = False
        '
        'mo_quapre23
        '
        Me.mo_quapre23.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre23.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre23.Caption = "Q.P.23"
        Me.mo_quapre23.Enabled = False
        Me.mo_quapre23.FieldName = "mo_quapre23"
        Me.mo_quapre23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre23.Name = "mo_quapre23"
        Me.mo_quapre23.OptionsColumn.AllowEdit = False
        Me.mo_quapre23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre23.OptionsColumn.ReadOnly = True
        Me.mo_quapre23.OptionsFilter.AllowFilter = False
        '
        'mo_quapre24
        '
        Me.mo_quapre24.AppearanceCell.Options.UseBackColor = True
        Me.mo_quapre24.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quapre24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quapre24.Caption = "Q.P.24"
        Me.mo_quapre24.Enabled = False
        Me.mo_quapre24.FieldName = "mo_quapre24"
        Me.mo_quapre24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quapre24.Name = "mo_quapre24"
        Me.mo_quapre24.OptionsColumn.AllowEdit = False
        Me.mo_quapre24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mo_quapre24.OptionsColumn.ReadOnly = True
        Me.mo_quapre24.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva01
        '
        Me.xx_quadaeva01.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva01.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva01.Caption = "Q.D.01"
        Me.xx_quadaeva01.Enabled = False
        Me.xx_quadaeva01.FieldName = "xx_quadaeva01"
        Me.xx_quadaeva01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva01.Name = "xx_quadaeva01"
        Me.xx_quadaeva01.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva01.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva01.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva02
        '
        Me.xx_quadaeva02.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva02.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva02.Caption = "Q.D.02"
        Me.xx_quadaeva02.Enabled = False
        Me.xx_quadaeva02.FieldName = "xx_quadaeva02"
        Me.xx_quadaeva02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva02.Name = "xx_quadaeva02"
        Me.xx_quadaeva02.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva02.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva02.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva03
        '
        Me.xx_quadaeva03.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva03.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva03.Caption = "Q.D.03"
        Me.xx_quadaeva03.Enabled = False
        Me.xx_quadaeva03.FieldName = "xx_quadaeva03"
        Me.xx_quadaeva03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva03.Name = "xx_quadaeva03"
        Me.xx_quadaeva03.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva03.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva03.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva04
        '
        Me.xx_quadaeva04.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva04.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva04.Caption = "Q.D.04"
        Me.xx_quadaeva04.Enabled = False
        Me.xx_quadaeva04.FieldName = "xx_quadaeva04"
        Me.xx_quadaeva04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva04.Name = "xx_quadaeva04"
        Me.xx_quadaeva04.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva04.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva04.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva05
        '
        Me.xx_quadaeva05.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva05.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva05.Caption = "Q.D.05"
        Me.xx_quadaeva05.Enabled = False
        Me.xx_quadaeva05.FieldName = "xx_quadaeva05"
        Me.xx_quadaeva05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva05.Name = "xx_quadaeva05"
        Me.xx_quadaeva05.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva05.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva05.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva06
        '
        Me.xx_quadaeva06.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva06.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva06.Caption = "Q.D.06"
        Me.xx_quadaeva06.Enabled = False
        Me.xx_quadaeva06.FieldName = "xx_quadaeva06"
        Me.xx_quadaeva06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva06.Name = "xx_quadaeva06"
        Me.xx_quadaeva06.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva06.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva06.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva07
        '
        Me.xx_quadaeva07.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva07.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva07.Caption = "Q.D.07"
        Me.xx_quadaeva07.Enabled = False
        Me.xx_quadaeva07.FieldName = "xx_quadaeva07"
        Me.xx_quadaeva07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva07.Name = "xx_quadaeva07"
        Me.xx_quadaeva07.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva07.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva07.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva08
        '
        Me.xx_quadaeva08.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva08.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva08.Caption = "Q.D.08"
        Me.xx_quadaeva08.Enabled = False
        Me.xx_quadaeva08.FieldName = "xx_quadaeva08"
        Me.xx_quadaeva08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva08.Name = "xx_quadaeva08"
        Me.xx_quadaeva08.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva08.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva08.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva09
        '
        Me.xx_quadaeva09.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva09.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva09.Caption = "Q.D.09"
        Me.xx_quadaeva09.Enabled = False
        Me.xx_quadaeva09.FieldName = "xx_quadaeva09"
        Me.xx_quadaeva09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva09.Name = "xx_quadaeva09"
        Me.xx_quadaeva09.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva09.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva09.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva10
        '
        Me.xx_quadaeva10.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva10.AppearanceCell.Options.UseTextOptions = True
        Me.xx_quadaeva10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_quadaeva10.Caption = "Q.D.10"
        Me.xx_quadaeva10.Enabled = False
        Me.xx_quadaeva10.FieldName = "xx_quadaeva10"
        Me.xx_quadaeva10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_quadaeva10.Name = "xx_quadaeva10"
        Me.xx_quadaeva10.OptionsColumn.AllowEdit = False
        Me.xx_quadaeva10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_quadaeva10.OptionsColumn.ReadOnly = True
        Me.xx_quadaeva10.OptionsFilter.AllowFilter = False
        '
        'xx_quadaeva11
        '
        Me.xx_quadaeva11.AppearanceCell.Options.UseBackColor = True
        Me.xx_quadaeva11.AppearanceCell.Options.UseTextOptions = True
    End Sub


End Class

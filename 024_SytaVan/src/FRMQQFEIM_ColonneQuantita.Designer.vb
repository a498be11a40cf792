Partial Public Class FRMQQFEIM
    Inherits FRM__CHIL

#Region " Uso Campi "
    Private Sub InitializeComponentPart6()
        '
        'mo_quant01
        '
        Me.mo_quant01.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant01.Caption = "Q.O.01"
        Me.mo_quant01.Enabled = False
        Me.mo_quant01.FieldName = "mo_quant01"
        Me.mo_quant01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant01.Name = "mo_quant01"
        Me.mo_quant01.OptionsColumn.AllowEdit = False
        Me.mo_quant01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant01.OptionsColumn.ReadOnly = True
        Me.mo_quant01.OptionsFilter.AllowFilter = False
        '
        'mo_quant02
        '
        Me.mo_quant02.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant02.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant02.Caption = "Q.O.02"
        Me.mo_quant02.Enabled = False
        Me.mo_quant02.FieldName = "mo_quant02"
        Me.mo_quant02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant02.Name = "mo_quant02"
        Me.mo_quant02.OptionsColumn.AllowEdit = False
        Me.mo_quant02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant02.OptionsColumn.ReadOnly = True
        Me.mo_quant02.OptionsFilter.AllowFilter = False
        '
        'mo_quant03
        '
        Me.mo_quant03.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant03.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant03.Caption = "Q.O.03"
        Me.mo_quant03.Enabled = False
        Me.mo_quant03.FieldName = "mo_quant03"
        Me.mo_quant03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant03.Name = "mo_quant03"
        Me.mo_quant03.OptionsColumn.AllowEdit = False
        Me.mo_quant03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant03.OptionsColumn.ReadOnly = True
        Me.mo_quant03.OptionsFilter.AllowFilter = False
        '
        'mo_quant04
        '
        Me.mo_quant04.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant04.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant04.Caption = "Q.O.04"
        Me.mo_quant04.Enabled = False
        Me.mo_quant04.FieldName = "mo_quant04"
        Me.mo_quant04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant04.Name = "mo_quant04"
        Me.mo_quant04.OptionsColumn.AllowEdit = False
        Me.mo_quant04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant04.OptionsColumn.ReadOnly = True
        Me.mo_quant04.OptionsFilter.AllowFilter = False
        '
        'mo_quant05
        '
        Me.mo_quant05.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant05.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant05.Caption = "Q.O.05"
        Me.mo_quant05.Enabled = False
        Me.mo_quant05.FieldName = "mo_quant05"
        Me.mo_quant05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant05.Name = "mo_quant05"
        Me.mo_quant05.OptionsColumn.AllowEdit = False
        Me.mo_quant05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant05.OptionsColumn.ReadOnly = True
        Me.mo_quant05.OptionsFilter.AllowFilter = False
        '
        'mo_quant06
        '
        Me.mo_quant06.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant06.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant06.Caption = "Q.O.06"
        Me.mo_quant06.Enabled = False
        Me.mo_quant06.FieldName = "mo_quant06"
        Me.mo_quant06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant06.Name = "mo_quant06"
        Me.mo_quant06.OptionsColumn.AllowEdit = False
        Me.mo_quant06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant06.OptionsColumn.ReadOnly = True
        Me.mo_quant06.OptionsFilter.AllowFilter = False
        '
        'mo_quant07
        '
        Me.mo_quant07.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant07.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant07.Caption = "Q.O.07"
        Me.mo_quant07.Enabled = False
        Me.mo_quant07.FieldName = "mo_quant07"
        Me.mo_quant07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant07.Name = "mo_quant07"
        Me.mo_quant07.OptionsColumn.AllowEdit = False
        Me.mo_quant07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant07.OptionsColumn.ReadOnly = True
        Me.mo_quant07.OptionsFilter.AllowFilter = False
        '
        'mo_quant08
        '
        Me.mo_quant08.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant08.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant08.Caption = "Q.O.08"
        Me.mo_quant08.Enabled = False
        Me.mo_quant08.FieldName = "mo_quant08"
        Me.mo_quant08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant08.Name = "mo_quant08"
        Me.mo_quant08.OptionsColumn.AllowEdit = False
        Me.mo_quant08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant08.OptionsColumn.ReadOnly = True
        Me.mo_quant08.OptionsFilter.AllowFilter = False
        '
        'mo_quant09
        '
        Me.mo_quant09.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant09.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant09.Caption = "Q.O.09"
        Me.mo_quant09.Enabled = False
        Me.mo_quant09.FieldName = "mo_quant09"
        Me.mo_quant09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant09.Name = "mo_quant09"
        Me.mo_quant09.OptionsColumn.AllowEdit = False
        Me.mo_quant09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant09.OptionsColumn.ReadOnly = True
        Me.mo_quant09.OptionsFilter.AllowFilter = False
        '
        'mo_quant10
        '
        Me.mo_quant10.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant10.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant10.Caption = "Q.O.10"
        Me.mo_quant10.Enabled = False
        Me.mo_quant10.FieldName = "mo_quant10"
        Me.mo_quant10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant10.Name = "mo_quant10"
        Me.mo_quant10.OptionsColumn.AllowEdit = False
        Me.mo_quant10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant10.OptionsColumn.ReadOnly = True
        Me.mo_quant10.OptionsFilter.AllowFilter = False
        '
        'mo_quant11
        '
        Me.mo_quant11.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant11.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant11.Caption = "Q.O.11"
        Me.mo_quant11.Enabled = False
        Me.mo_quant11.FieldName = "mo_quant11"
        Me.mo_quant11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant11.Name = "mo_quant11"
        Me.mo_quant11.OptionsColumn.AllowEdit = False
        Me.mo_quant11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant11.OptionsColumn.ReadOnly = True
        Me.mo_quant11.OptionsFilter.AllowFilter = False
        '
        'mo_quant12
        '
        Me.mo_quant12.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant12.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant12.Caption = "Q.O.12"
        Me.mo_quant12.Enabled = False
        Me.mo_quant12.FieldName = "mo_quant12"
        Me.mo_quant12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant12.Name = "mo_quant12"
        Me.mo_quant12.OptionsColumn.AllowEdit = False
        Me.mo_quant12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant12.OptionsColumn.ReadOnly = True
        Me.mo_quant12.OptionsFilter.AllowFilter = False
        '
        'mo_quant13
        '
        Me.mo_quant13.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant13.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant13.Caption = "Q.O.13"
        Me.mo_quant13.Enabled = False
        Me.mo_quant13.FieldName = "mo_quant13"
        Me.mo_quant13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant13.Name = "mo_quant13"
        Me.mo_quant13.OptionsColumn.AllowEdit = False
        Me.mo_quant13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant13.OptionsColumn.ReadOnly = True
        Me.mo_quant13.OptionsFilter.AllowFilter = False
        '
        'mo_quant14
        '
        Me.mo_quant14.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant14.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant14.Caption = "Q.O.14"
        Me.mo_quant14.Enabled = False
        Me.mo_quant14.FieldName = "mo_quant14"
        Me.mo_quant14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant14.Name = "mo_quant14"
        Me.mo_quant14.OptionsColumn.AllowEdit = False
        Me.mo_quant14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant14.OptionsColumn.ReadOnly = True
        Me.mo_quant14.OptionsFilter.AllowFilter = False
        '
        'mo_quant15
        '
        Me.mo_quant15.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant15.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant15.Caption = "Q.O.15"
        Me.mo_quant15.Enabled = False
        Me.mo_quant15.FieldName = "mo_quant15"
        Me.mo_quant15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant15.Name = "mo_quant15"
        Me.mo_quant15.OptionsColumn.AllowEdit = False
        Me.mo_quant15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant15.OptionsColumn.ReadOnly = True
        Me.mo_quant15.OptionsFilter.AllowFilter = False
        '
        'mo_quant16
        '
        Me.mo_quant16.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant16.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant16.Caption = "Q.O.16"
        Me.mo_quant16.Enabled = False
        Me.mo_quant16.FieldName = "mo_quant16"
        Me.mo_quant16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant16.Name = "mo_quant16"
        Me.mo_quant16.OptionsColumn.AllowEdit = False
        Me.mo_quant16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant16.OptionsColumn.ReadOnly = True
        Me.mo_quant16.OptionsFilter.AllowFilter = False
        '
        'mo_quant17
        '
        Me.mo_quant17.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant17.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant17.Caption = "Q.O.17"
        Me.mo_quant17.Enabled = False
        Me.mo_quant17.FieldName = "mo_quant17"
        Me.mo_quant17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant17.Name = "mo_quant17"
        Me.mo_quant17.OptionsColumn.AllowEdit = False
        Me.mo_quant17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant17.OptionsColumn.ReadOnly = True
        Me.mo_quant17.OptionsFilter.AllowFilter = False
        '
        'mo_quant18
        '
        Me.mo_quant18.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant18.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant18.Caption = "Q.O.18"
        Me.mo_quant18.Enabled = False
        Me.mo_quant18.FieldName = "mo_quant18"
        Me.mo_quant18.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant18.Name = "mo_quant18"
        Me.mo_quant18.OptionsColumn.AllowEdit = False
        Me.mo_quant18.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant18.OptionsColumn.ReadOnly = True
        Me.mo_quant18.OptionsFilter.AllowFilter = False
        '
        'mo_quant19
        '
        Me.mo_quant19.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant19.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant19.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant19.Caption = "Q.O.19"
        Me.mo_quant19.Enabled = False
        Me.mo_quant19.FieldName = "mo_quant19"
        Me.mo_quant19.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant19.Name = "mo_quant19"
        Me.mo_quant19.OptionsColumn.AllowEdit = False
        Me.mo_quant19.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant19.OptionsColumn.ReadOnly = True
        Me.mo_quant19.OptionsFilter.AllowFilter = False
        '
        'mo_quant20
        '
        Me.mo_quant20.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant20.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant20.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant20.Caption = "Q.O.20"
        Me.mo_quant20.Enabled = False
        Me.mo_quant20.FieldName = "mo_quant20"
        Me.mo_quant20.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant20.Name = "mo_quant20"
        Me.mo_quant20.OptionsColumn.AllowEdit = False
        Me.mo_quant20.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant20.OptionsColumn.ReadOnly = True
        Me.mo_quant20.OptionsFilter.AllowFilter = False
        '
        'mo_quant21
        '
        Me.mo_quant21.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant21.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant21.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant21.Caption = "Q.O.21"
        Me.mo_quant21.Enabled = False
        Me.mo_quant21.FieldName = "mo_quant21"
        Me.mo_quant21.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant21.Name = "mo_quant21"
        Me.mo_quant21.OptionsColumn.AllowEdit = False
        Me.mo_quant21.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant21.OptionsColumn.ReadOnly = True
        Me.mo_quant21.OptionsFilter.AllowFilter = False
        '
        'mo_quant22
        '
        Me.mo_quant22.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant22.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant22.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant22.Caption = "Q.O.22"
        Me.mo_quant22.Enabled = False
        Me.mo_quant22.FieldName = "mo_quant22"
        Me.mo_quant22.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant22.Name = "mo_quant22"
        Me.mo_quant22.OptionsColumn.AllowEdit = False
        Me.mo_quant22.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant22.OptionsColumn.ReadOnly = True
        Me.mo_quant22.OptionsFilter.AllowFilter = False
        '
        'mo_quant23
        '
        Me.mo_quant23.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant23.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant23.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant23.Caption = "Q.O.23"
        Me.mo_quant23.Enabled = False
        Me.mo_quant23.FieldName = "mo_quant23"
        Me.mo_quant23.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant23.Name = "mo_quant23"
        Me.mo_quant23.OptionsColumn.AllowEdit = False
        Me.mo_quant23.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant23.OptionsColumn.ReadOnly = True
        Me.mo_quant23.OptionsFilter.AllowFilter = False
        '
        'mo_quant24
        '
        Me.mo_quant24.AppearanceCell.Options.UseBackColor = True
        Me.mo_quant24.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quant24.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quant24.Caption = "Q.O.24"
        Me.mo_quant24.Enabled = False
        Me.mo_quant24.FieldName = "mo_quant24"
        Me.mo_quant24.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quant24.Name = "mo_quant24"
        Me.mo_quant24.OptionsColumn.AllowEdit = False
        Me.mo_quant24.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quant24.OptionsColumn.ReadOnly = True
        Me.mo_quant24.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva01
        '
        Me.mo_quaeva01.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva01.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva01.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva01.Caption = "Q.E.01"
        Me.mo_quaeva01.Enabled = False
        Me.mo_quaeva01.FieldName = "mo_quaeva01"
        Me.mo_quaeva01.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva01.Name = "mo_quaeva01"
        Me.mo_quaeva01.OptionsColumn.AllowEdit = False
        Me.mo_quaeva01.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva01.OptionsColumn.ReadOnly = True
        Me.mo_quaeva01.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva02
        '
        Me.mo_quaeva02.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva02.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva02.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva02.Caption = "Q.E.02"
        Me.mo_quaeva02.Enabled = False
        Me.mo_quaeva02.FieldName = "mo_quaeva02"
        Me.mo_quaeva02.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva02.Name = "mo_quaeva02"
        Me.mo_quaeva02.OptionsColumn.AllowEdit = False
        Me.mo_quaeva02.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva02.OptionsColumn.ReadOnly = True
        Me.mo_quaeva02.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva03
        '
        Me.mo_quaeva03.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva03.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva03.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva03.Caption = "Q.E.03"
        Me.mo_quaeva03.Enabled = False
        Me.mo_quaeva03.FieldName = "mo_quaeva03"
        Me.mo_quaeva03.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva03.Name = "mo_quaeva03"
        Me.mo_quaeva03.OptionsColumn.AllowEdit = False
        Me.mo_quaeva03.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva03.OptionsColumn.ReadOnly = True
        Me.mo_quaeva03.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva04
        '
        Me.mo_quaeva04.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva04.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva04.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva04.Caption = "Q.E.04"
        Me.mo_quaeva04.Enabled = False
        Me.mo_quaeva04.FieldName = "mo_quaeva04"
        Me.mo_quaeva04.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva04.Name = "mo_quaeva04"
        Me.mo_quaeva04.OptionsColumn.AllowEdit = False
        Me.mo_quaeva04.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva04.OptionsColumn.ReadOnly = True
        Me.mo_quaeva04.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva05
        '
        Me.mo_quaeva05.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva05.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva05.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva05.Caption = "Q.E.05"
        Me.mo_quaeva05.Enabled = False
        Me.mo_quaeva05.FieldName = "mo_quaeva05"
        Me.mo_quaeva05.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva05.Name = "mo_quaeva05"
        Me.mo_quaeva05.OptionsColumn.AllowEdit = False
        Me.mo_quaeva05.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva05.OptionsColumn.ReadOnly = True
        Me.mo_quaeva05.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva06
        '
        Me.mo_quaeva06.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva06.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva06.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva06.Caption = "Q.E.06"
        Me.mo_quaeva06.Enabled = False
        Me.mo_quaeva06.FieldName = "mo_quaeva06"
        Me.mo_quaeva06.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva06.Name = "mo_quaeva06"
        Me.mo_quaeva06.OptionsColumn.AllowEdit = False
        Me.mo_quaeva06.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva06.OptionsColumn.ReadOnly = True
        Me.mo_quaeva06.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva07
        '
        Me.mo_quaeva07.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva07.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva07.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva07.Caption = "Q.E.07"
        Me.mo_quaeva07.Enabled = False
        Me.mo_quaeva07.FieldName = "mo_quaeva07"
        Me.mo_quaeva07.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva07.Name = "mo_quaeva07"
        Me.mo_quaeva07.OptionsColumn.AllowEdit = False
        Me.mo_quaeva07.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva07.OptionsColumn.ReadOnly = True
        Me.mo_quaeva07.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva08
        '
        Me.mo_quaeva08.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva08.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva08.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva08.Caption = "Q.E.08"
        Me.mo_quaeva08.Enabled = False
        Me.mo_quaeva08.FieldName = "mo_quaeva08"
        Me.mo_quaeva08.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva08.Name = "mo_quaeva08"
        Me.mo_quaeva08.OptionsColumn.AllowEdit = False
        Me.mo_quaeva08.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva08.OptionsColumn.ReadOnly = True
        Me.mo_quaeva08.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva09
        '
        Me.mo_quaeva09.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva09.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva09.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva09.Caption = "Q.E.09"
        Me.mo_quaeva09.Enabled = False
        Me.mo_quaeva09.FieldName = "mo_quaeva09"
        Me.mo_quaeva09.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva09.Name = "mo_quaeva09"
        Me.mo_quaeva09.OptionsColumn.AllowEdit = False
        Me.mo_quaeva09.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva09.OptionsColumn.ReadOnly = True
        Me.mo_quaeva09.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva10
        '
        Me.mo_quaeva10.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva10.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva10.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva10.Caption = "Q.E.10"
        Me.mo_quaeva10.Enabled = False
        Me.mo_quaeva10.FieldName = "mo_quaeva10"
        Me.mo_quaeva10.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva10.Name = "mo_quaeva10"
        Me.mo_quaeva10.OptionsColumn.AllowEdit = False
        Me.mo_quaeva10.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva10.OptionsColumn.ReadOnly = True
        Me.mo_quaeva10.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva11
        '
        Me.mo_quaeva11.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva11.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva11.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva11.Caption = "Q.E.11"
        Me.mo_quaeva11.Enabled = False
        Me.mo_quaeva11.FieldName = "mo_quaeva11"
        Me.mo_quaeva11.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva11.Name = "mo_quaeva11"
        Me.mo_quaeva11.OptionsColumn.AllowEdit = False
        Me.mo_quaeva11.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva11.OptionsColumn.ReadOnly = True
        Me.mo_quaeva11.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva12
        '
        Me.mo_quaeva12.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva12.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva12.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva12.Caption = "Q.E.12"
        Me.mo_quaeva12.Enabled = False
        Me.mo_quaeva12.FieldName = "mo_quaeva12"
        Me.mo_quaeva12.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva12.Name = "mo_quaeva12"
        Me.mo_quaeva12.OptionsColumn.AllowEdit = False
        Me.mo_quaeva12.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva12.OptionsColumn.ReadOnly = True
        Me.mo_quaeva12.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva13
        '
        Me.mo_quaeva13.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva13.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva13.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva13.Caption = "Q.E.13"
        Me.mo_quaeva13.Enabled = False
        Me.mo_quaeva13.FieldName = "mo_quaeva13"
        Me.mo_quaeva13.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva13.Name = "mo_quaeva13"
        Me.mo_quaeva13.OptionsColumn.AllowEdit = False
        Me.mo_quaeva13.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva13.OptionsColumn.ReadOnly = True
        Me.mo_quaeva13.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva14
        '
        Me.mo_quaeva14.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva14.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva14.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva14.Caption = "Q.E.14"
        Me.mo_quaeva14.Enabled = False
        Me.mo_quaeva14.FieldName = "mo_quaeva14"
        Me.mo_quaeva14.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva14.Name = "mo_quaeva14"
        Me.mo_quaeva14.OptionsColumn.AllowEdit = False
        Me.mo_quaeva14.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva14.OptionsColumn.ReadOnly = True
        Me.mo_quaeva14.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva15
        '
        Me.mo_quaeva15.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva15.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva15.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva15.Caption = "Q.E.15"
        Me.mo_quaeva15.Enabled = False
        Me.mo_quaeva15.FieldName = "mo_quaeva15"
        Me.mo_quaeva15.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva15.Name = "mo_quaeva15"
        Me.mo_quaeva15.OptionsColumn.AllowEdit = False
        Me.mo_quaeva15.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva15.OptionsColumn.ReadOnly = True
        Me.mo_quaeva15.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva16
        '
        Me.mo_quaeva16.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva16.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva16.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva16.Caption = "Q.E.16"
        Me.mo_quaeva16.Enabled = False
        Me.mo_quaeva16.FieldName = "mo_quaeva16"
        Me.mo_quaeva16.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva16.Name = "mo_quaeva16"
        Me.mo_quaeva16.OptionsColumn.AllowEdit = False
        Me.mo_quaeva16.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva16.OptionsColumn.ReadOnly = True
        Me.mo_quaeva16.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva17
        '
        Me.mo_quaeva17.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva17.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva17.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva17.Caption = "Q.E.17"
        Me.mo_quaeva17.Enabled = False
        Me.mo_quaeva17.FieldName = "mo_quaeva17"
        Me.mo_quaeva17.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mo_quaeva17.Name = "mo_quaeva17"
        Me.mo_quaeva17.OptionsColumn.AllowEdit = False
        Me.mo_quaeva17.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.mo_quaeva17.OptionsColumn.ReadOnly = True
        Me.mo_quaeva17.OptionsFilter.AllowFilter = False
        '
        'mo_quaeva18
        '
        Me.mo_quaeva18.AppearanceCell.Options.UseBackColor = True
        Me.mo_quaeva18.AppearanceCell.Options.UseTextOptions = True
        Me.mo_quaeva18.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mo_quaeva18.Caption = "Q.E.18"

    End Sub

#End Region
End Class

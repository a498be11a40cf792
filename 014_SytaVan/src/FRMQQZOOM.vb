' Runs a lookup ("zoom") dialog: Init loads the query entity, then on first activation the form
' restores the saved "optimistic" search choice and runs the first search. cmdRicerca_Click passes
' the search text and filters to the entity's Apri, which fills dsHltb. It then binds the first
' result table to the grid, using one prepared designer column per result column. Selecting a row,
' with a double click, Enter or the select button, writes the result into oParam.strOut, or into
' oParam.oParam when multi-selection is on, and then closes the form. The state shared between the
' caller and the form is oParam plus the public configuration fields, which must be set before the
' form loads.
Imports BenNetwork
Imports BenNetwork.NTSCore
Imports BenNetwork.NTSCore.NTSException
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class FRMQQZOOM
    Inherits FRM__CHIL

    Public oParam As CLE__CLDP
    Public oCleHltb As CLEQQZOOM
    Public dsHltb As New DataSet
    Public dtcHltb As New BindingSource
    Public strNomeZoom As String
    Public strZoom As String
    ''' <summary>
    ''' Pool of prepared grid columns filled by cmdRicerca_Click, where slot i receives result
    ''' column i; slots 0 to 39 are assigned, so each result column needs a slot within that range.
    ''' </summary>
    Private ArrCol(40) As NTSGridColumn
    Public strNomeCampoCod As String = "codiceNts"
    Public strNomeCampoDescr As String = "descrizioneNts"
    Public strColonnaCodice As String
    Public strColonnaDescrizione As String
    Public strWhereSql As String
    Public strGroupBy As String = ""
    Public strOrderBy As String
    Public strCampoDescrDB As String
    Public dtrowP As DataRow
    Public bInArcproc As Boolean = False
    Public b_MultiSelezione As Boolean = False
    Public dtMultiSelez As DataTable = Nothing
    Public arrColonneNonVisibili() As String
    ''' <summary>
    ''' Each entry has the form "columnname|caption"; AggiungiColonna matches the name without
    ''' regard to case and uses the caption for that column.
    ''' </summary>
    Public arrDescrizioniColonnePersonalizzate() As String
    Public b_visDescrizione As Boolean = True
    Public b_defaultOttimistico As Boolean = False
    Public strWhereCondizione As String = ""
    Public b_ValoreCheckVisTutte As Boolean = False
    Public b_MostraCheck As Boolean = False
    Public valCheck As String = ""


    Private strNomeDLL As String = ""
    Public Property NomeDLL As String
        Get
            Return strNomeDLL
        End Get
        Set(ByVal value As String)
            strNomeDLL = value
        End Set
    End Property

    Public bSelectIfOneRow As Boolean = False

    ''' <summary>
    ''' Stores the query, filters and captions and picks the working company (Ditta when given, else
    ''' the application's), then builds the form and creates the query entity. It returns False
    ''' after showing an error when the entity cannot be created, so callers must check the result
    ''' before showing the form.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, ByVal NomeZoom As String, ByRef Param As CLE__CLDP, ByVal StringaQuery As String, Optional ByVal StringaWhere As String = "", Optional ByVal CodiceCol As String = "", Optional ByVal DescrCol As String = "", Optional ByVal CampoDescrizioneDB As String = "", Optional ByVal IntestazioneZoom As String = "ZOOM", Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing, Optional ByVal bInArcproc As Boolean = False) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        strZoom = StringaQuery
        Dim strMsg As String = ""

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        strColonnaCodice = CodiceCol
        strColonnaDescrizione = DescrCol
        strWhereSql = StringaWhere
        strCampoDescrDB = CampoDescrizioneDB
        Me.bInArcproc = bInArcproc
        strNomeZoom = NomeZoom

        If Ditta <> "" Then
            DittaCorrente = Ditta
        End If

        oParam = Param

        InitializeComponent()

        MinimumSize = Size
        Me.MinimizeBox = False

        Dim ErrStr As String = ""
        Dim oChild As Object = Nothing

        ' The entity is created at run time by name; oCleHltb and its RemoteEvent handler exist
        ' only when this succeeds.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQZOOM", "BEQQZOOM", oChild, ErrStr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222144843750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & ErrStr & "|"))
            Return False
        End If

        oCleHltb = oChild
        oCleHltb.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "")
        AddHandler oCleHltb.RemoteEvent, AddressOf GestisciEventiEntity

        Me.Text = IntestazioneZoom

        Return True

    End Function

    ''' <summary>
    ''' Sets captions and parameters of the search box, optimistic checkbox and grid; the grid is
    ''' read-only, with insert, update and delete disabled.
    ''' </summary>
    Public Overridable Sub InitControls()
        Try

            edDescr.NTSSetParam(oMenu, oApp.Tr(Me, 128230023468515236, "Descrizione"), 255)
            ckOttimistico.NTSSetParam(oMenu, oApp.Tr(Me, 128230023468671409, "Ottimistico"), "S", "N")
            grvZoom.NTSSetParam(oMenu, oApp.Tr(Me, 128230023468827582, "Griglia Zoom"))
            grvZoom.NTSAllowDelete = False
            grvZoom.NTSAllowUpdate = False
            grvZoom.NTSAllowInsert = False

            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch oExc As Exception
            CLN__STD.GestErr(oExc, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the single-row flag and the initial search text from oParam. The management button is
    ''' hidden when no management program is registered for this zoom, but an explicit NomeDLL
    ''' always makes it visible again.
    ''' </summary>
    Public Overridable Sub FRM__HLTB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            InitControls()

            bSelectIfOneRow = oParam.bFlag1

            edDescr.Text = oParam.strDescr
            GctlSetRoules()
            Me.GctlApplicaDefaultValue(False)

            If Me.NTSZOOM.GetNomeProgForGest(strNomeZoom).Trim = "" Then
                cmdGestione.Visible = False
            End If

            If NomeDLL.Trim <> "" Then
                cmdGestione.Visible = True
            End If


        Catch oExc As Exception
            CLN__STD.GestErr(oExc, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the visibility options, which must therefore be set before the form is shown, then
    ''' restores the optimistic flag and runs the first search.
    ''' </summary>
    Public Overridable Sub FRM__HLTB_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        ckVisTutte.Visible = b_MostraCheck
        ckVisTutte.Enabled = b_MostraCheck


        If Not b_visDescrizione Then
            pnDescr.Visible = False
            ckOttimistico.Visible = False
            cmdRicerca.Visible = False
        End If

        If b_MultiSelezione Then
            cmdSelezTutto.Visible = True
            cmdDeselezTutto.Visible = True
        Else
            cmdSelezTutto.Visible = False
            cmdDeselezTutto.Visible = False
        End If

        ' ottimistico
        Dim Settaggio As String = oMenu.GetSettingBus("BN__HLTB", "RECENT", ".", "Ottimistico_" & strNomeZoom, "", " ", "")

        If Settaggio.Trim = "" Then
            ckOttimistico.Checked = b_defaultOttimistico
        Else
            ckOttimistico.Checked = CBool(Settaggio)
        End If


        cmdRicerca_Click(Me, Nothing)

    End Sub



    ''' <summary>
    ''' Enter on a grid with rows selects the focused row, and Enter in the search box runs the
    ''' search. Other keys with codes from 41 to 126, typed while the grid has focus, move focus to
    ''' the search box and start a new search text there.
    ''' </summary>
    Public Overridable Sub FRM__HLTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Enter Then
            If grvZoom.Focused And grvZoom.RowCount > 0 Then
                e.Handled = True
                cmdSeleziona_Click(Me, Nothing)
            End If

            If edDescr.Focused Then
                cmdRicerca_Click(Me, Nothing)
                NTSKeyDownEnterNotEmulateTabNow()
            End If
        Else

            If e.KeyValue > 40 And e.KeyValue < 127 And grvZoom.Focused Then
                edDescr.Focus()
                edDescr.SelectAll()
                ' Key names are turned into text: "NumPad7" becomes "7" by dropping its first six
                ' characters, "D7" becomes "7" by dropping its first character, and letters keep
                ' their name, so "A" stays "A".
                If e.KeyValue >= Keys.NumPad0 And e.KeyValue <= Keys.NumPad9 Then
                    edDescr.Text = e.KeyCode.ToString.Substring(6)
                ElseIf e.KeyValue >= Keys.D0 And e.KeyValue <= Keys.D9 Then
                    edDescr.Text = e.KeyCode.ToString.Substring(1)
                Else
                    edDescr.Text = e.KeyCode.ToString

                End If
                ' Places the caret after the inserted character so that typing continues the text.
                edDescr.SelectionStart = edDescr.Text.Length
                e.Handled = True
            End If

        End If

    End Sub


    ''' <summary>
    ''' Stores the optimistic flag per zoom name so that the next opening of the same zoom restores
    ''' it in ActivatedFirst.
    ''' </summary>
    Public Overridable Sub FRM__HLTB_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'salvataggio ottimistico
        If ckOttimistico.Checked Then
            oMenu.SaveSettingBus("BN__HLTB", "RECENT", ".", "Ottimistico_" & strNomeZoom, "-1", " ", True, True, False)
        Else
            oMenu.SaveSettingBus("BN__HLTB", "RECENT", ".", "Ottimistico_" & strNomeZoom, "0", " ", True, True, False)
        End If

    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

        Me.Close()

    End Sub


    ''' <summary>
    ''' Opens the management program for this zoom, creating a new record when the grid is empty or
    ''' opening the focused one otherwise, and searches again afterwards so that changes show up.
    ''' </summary>
    Public Overridable Sub cmdGestione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGestione.Click
        Dim strNomeChild As String = ""
        Dim strNomeClass As String = ""
        Dim strNomeProg As String = ""
        Dim strParam As String = ""
        Try
            strNomeProg = Me.NTSZOOM.GetNomeProgForGest(strNomeZoom)

            If strNomeProg = "" And NomeDLL.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222145156250, "Funzione GESTIONE non abilitata per il programma '|" & strNomeZoom & "|'"))
                Exit Sub
            End If

            If NomeDLL.Trim <> "" Then
                strNomeProg = NomeDLL
            End If

            Select Case strNomeZoom
                Case "ZOOMANAGPC"
                    If grvZoom.RowCount = 0 Then
                        ' Accounts use the code padded to 12 characters plus a nine-digit number;
                        ' for example, tb_codice 42 gives "APRI;" plus the padded code plus
                        ' ";000000042".
                        strParam = "NUOV;" & oParam.strCodPdc.PadRight(12) & "0"
                    Else
                        strParam = "APRI;" & oParam.strCodPdc.PadRight(12) & ";" & CLN__STD.NTSCInt(grvZoom.GetFocusedRowCellDisplayText("tb_codice")).ToString("000000000")
                    End If
                Case Else
                    If grvZoom.RowCount = 0 Then
                        strParam = "NUOV;0"
                    Else
                        strParam = "APRI;" & grvZoom.GetFocusedRowCellDisplayText("codicents")
                    End If
            End Select

            ' The program name needs at least three characters. Names without the "CLS" prefix
            ' keep the full name as class and replace the first two characters with "FRM", so
            ' "XXABCD" opens "FRMABCD"; names with the prefix get a child name with "CLS" replaced
            ' by "BS".
            If strNomeProg.Substring(0, 3).ToUpper <> "CLS" Then
                strNomeClass = strNomeProg
                strNomeProg = "FRM" & strNomeProg.Substring(2)
                strNomeChild = "SytaVan"
                oMenu.RunChild(strNomeChild, strNomeProg, "", DittaCorrente, "", strNomeClass, Nothing, strParam, True, True)
            Else
                strNomeChild = strNomeProg.Replace("CLS", "BS")
                oMenu.RunChild(strNomeChild, strNomeProg, "", DittaCorrente, "", "", Nothing, strParam, True, True)
            End If

            ' Searches again only when there is a text or earlier rows, so an empty dialog stays
            ' empty.
            If edDescr.Text.Trim <> "" Or grvZoom.RowCount > 0 Then cmdRicerca_Click(cmdRicerca, Nothing)

        Catch oExc As Exception
            CLN__STD.GestErr(oExc, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the selection into oParam and closes the form; when no row is current, the form just
    ''' closes and oParam.strOut keeps its earlier value.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Dim strResult As String = ""
        Dim m As Integer

        If Not grvZoom.NTSGetCurrentDataRow() Is Nothing Then

            If b_MultiSelezione Then
                ' Every column is copied as text; ImportRow matches columns by name, so their
                ' reverse order here does not matter.
                dtMultiSelez = New DataTable
                For m = dsHltb.Tables(0).Columns.Count - 1 To 0 Step -1
                    dtMultiSelez.Columns.Add(dsHltb.Tables(0).Columns(m).ColumnName, GetType(String))
                Next
                grvZoom.NTSMoveNextColunn()
                ' When nothing is marked, the focused row counts as the selection, so the caller
                ' gets at least one row from a non-empty grid.
                If dsHltb.Tables(0).Select("selezionants = 'S'").Length = 0 And dsHltb.Tables(0).Rows.Count <> 0 Then
                    grvZoom.NTSGetCurrentDataRow().Item("selezionants") = "S"
                End If
                dsHltb.AcceptChanges()
                Dim dtrowselez() As DataRow = dsHltb.Tables(0).Select("selezionants = 'S'")
                For m = 0 To dtrowselez.Length - 1
                    dtMultiSelez.ImportRow(dtrowselez(m))
                Next
                dtMultiSelez.AcceptChanges()
                ' "*" in strOut tells the caller that the selected rows are in oParam.oParam as a
                ' table.
                oParam.strOut = "*"
                oParam.oParam = dtMultiSelez
            Else
                If grvZoom.Columns("codicents") Is Nothing Then
                    Throw New NTSException("La tabella deve evere la colonna codice chiamata ""codicents""")
                End If
                ' This code value is replaced just below; the check above still requires a
                ' "codicents" column in single-selection mode.
                oParam.strOut = grvZoom.GetFocusedRowCellDisplayText("codicents")
                dtrowP = grvZoom.NTSGetCurrentDataRow()
                For m = 0 To dtrowP.Table.Columns.Count - 1
                    strResult &= "|" & CLN__STD.NTSCStr(dtrowP.ItemArray(m))
                Next
                ' Joins all column values of the focused row with "|", dropping the leading
                ' separator; for example, "A01" and "Rossi" give "A01|Rossi".
                strResult = Mid(strResult, 2, Len(strResult))
                oParam.strOut = strResult
            End If

        End If

        Me.Close()

    End Sub


    ''' <summary>
    ''' Runs the query and rebuilds the grid columns from the returned table. Any error is reported
    ''' through GestErr instead of being raised to the caller.
    ''' </summary>
    Public Overridable Sub cmdRicerca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Dim i As Integer
        Dim larghezzaAltreColonne As Integer = 0
        Try
            dsHltb.Clear()
            ' In optimistic mode the text is wrapped in "*" unless single-row selection is on, so
            ' "ros" becomes "*ros*". An empty text gives "**", which is cleared, and a doubled
            ' "**" is collapsed, so "*ab" becomes "*ab*".
            If ckOttimistico.Checked And Not bSelectIfOneRow Then
                edDescr.Text = "*" & edDescr.Text & "*"
            End If
            If edDescr.Text = "**" Then
                edDescr.Text = ""
            End If
            edDescr.Text = edDescr.Text.Replace("**", "*")

            ' The extra condition is added only while "show all" is unchecked, and it is stripped
            ' again after the query so that repeated searches do not pile it up.
            If Not b_ValoreCheckVisTutte Then
                strWhereSql = strWhereSql & strWhereCondizione
            End If

            ' "?" and "*" are turned into the SQL LIKE wildcards "_" and "%", so "*ros*" is sent
            ' as "%ros%".
            oCleHltb.Apri(strNomeZoom, dsHltb, DittaCorrente, edDescr.Text.Replace("?", "_").Replace("*", "%"), oParam.strCodPdc, oParam.nAnno,
                          oParam.nEscomp, oParam.lContoCF, oParam.lCommessa, oParam.strTipo, strZoom, strWhereSql, strCampoDescrDB, bInArcproc, strOrderBy, strGroupBy)
            If strWhereCondizione <> "" Then
                strWhereSql = strWhereSql.Replace(strWhereCondizione, "")

            End If
            ' The binding uses the table named after the zoom, while the columns are built from
            ' table 0, so both are expected to be the same table.
            dtcHltb.DataSource = dsHltb.Tables(strNomeZoom)
            ArrCol(0) = NtsCol1
            ArrCol(1) = NtsCol2
            ArrCol(2) = NtsCol3
            ArrCol(3) = NtsCol4
            ArrCol(4) = NtsCol5
            ArrCol(5) = NtsCol6
            ArrCol(6) = NtsCol7
            ArrCol(7) = NtsCol8
            ArrCol(8) = NtsCol9
            ArrCol(9) = NtsCol10
            ArrCol(10) = NtsCol11
            ArrCol(11) = NtsCol12
            ArrCol(12) = NtsCol13
            ArrCol(13) = NtsCol14
            ArrCol(14) = NtsCol15
            ArrCol(15) = NtsCol16
            ArrCol(16) = NtsCol17
            ArrCol(17) = NtsCol18
            ArrCol(18) = NtsCol19
            ArrCol(19) = NtsCol20
            ArrCol(20) = NtsCol21
            ArrCol(21) = NtsCol22
            ArrCol(22) = NtsCol23
            ArrCol(23) = NtsCol24
            ArrCol(24) = NtsCol25
            ArrCol(25) = NtsCol26
            ArrCol(26) = NtsCol27
            ArrCol(27) = NtsCol28
            ArrCol(28) = NtsCol29
            ArrCol(29) = NtsCol30
            ArrCol(30) = NtsCol31
            ArrCol(31) = NtsCol32
            ArrCol(32) = NtsCol33
            ArrCol(33) = NtsCol34
            ArrCol(34) = NtsCol35
            ArrCol(35) = NtsCol36
            ArrCol(36) = NtsCol37
            ArrCol(37) = NtsCol38
            ArrCol(38) = NtsCol39
            ArrCol(39) = NtsCol40

            ' Columns are added from last to first, each at visible position 0, so they end up in
            ' source order. Column 0 gets the leftover width: with a 800-pixel grid and 4 columns
            ' of 200, it gets 800 - 600 - 40 = 160.
            For i = dsHltb.Tables(0).Columns.Count - 1 To 0 Step -1
                AggiungiColonna(dsHltb.Tables(0).Columns(i).ColumnName, i, dsHltb.Tables(0).Columns.Count)
                If i <> 0 Then
                    larghezzaAltreColonne = larghezzaAltreColonne + ArrCol(i).Width
                Else
                    ArrCol(i).Width = grZoom.Width - larghezzaAltreColonne - 40
                End If
            Next i
            If b_MultiSelezione Then
                ' Only the "selezionants" column is made editable, as a checkbox storing "S" or
                ' "N".
                DirectCast(grvZoom.Columns("selezionants"), NTSGridColumn).NTSSetParamCHK(oMenu, oApp.Tr(Me, 128601700975468750, "Seleziona"), "S", "N")
                DirectCast(grvZoom.Columns("selezionants"), NTSGridColumn).Enabled = True
            End If
            grvZoom.NTSAllowInsert = False
            dsHltb.AcceptChanges()
            grZoom.DataSource = dtcHltb
            If grvZoom.RowCount > 0 Then
                ' Moves focus back one control when rows were found.
                SendKeys.Send("+{TAB}")
            End If
            ' imposta la WidthColumn
            grvZoom.BestFitColumns()
        Catch oExc As Exception
            CLN__STD.GestErr(oExc, Me, "")
        End Try
    End Sub

    Public Overridable Sub grZoom_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grZoom.MouseDoubleClick
        cmdSeleziona_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Adds designer column i to the grid, bound to NameCol, with filtering and sorting turned off.
    ''' </summary>
    Public Overridable Sub AggiungiColonna(ByVal NameCol As String, ByVal i As Integer, ByVal numCol As Integer)
        grvZoom.ActiveFilterEnabled = False
        grvZoom.Columns.AddRange(New GridColumn() {ArrCol(i)})
        grvZoom.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)

        grvZoom.Enabled = True
        grvZoom.GridControl = grZoom
        grvZoom.Name = "grvZoom"
        grvZoom.NTSAllowDelete = False
        grvZoom.NTSAllowInsert = False
        grvZoom.NTSAllowUpdate = False
        grvZoom.NTSMenuContext = Nothing
        grvZoom.OptionsCustomization.AllowRowSizing = True
        grvZoom.OptionsNavigation.EnterMoveNextColumn = True
        grvZoom.OptionsNavigation.UseTabKey = False
        grvZoom.OptionsSelection.EnableAppearanceFocusedRow = False
        grvZoom.OptionsView.ColumnAutoWidth = False
        grvZoom.OptionsView.NewItemRowPosition = NewItemRowPosition.Bottom
        grvZoom.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never
        grvZoom.OptionsView.ShowGroupPanel = False
        grvZoom.RowHeight = 18
        ArrCol(i).AppearanceCell.Options.UseBackColor = True
        ArrCol(i).AppearanceCell.Options.UseTextOptions = True
        ArrCol(i).AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
        ArrCol(i).Enabled = False
        ArrCol(i).FieldName = NameCol
        ArrCol(i).FilterMode = ColumnFilterMode.DisplayText
        ArrCol(i).Name = NameCol
        ArrCol(i).OptionsColumn.AllowSort = DefaultBoolean.False
        ArrCol(i).OptionsFilter.AllowFilter = False
        ArrCol(i).Visible = True
        ArrCol(i).VisibleIndex = 0
        ' The code, description and selection columns take fixed captions; other columns use the
        ' last matching custom caption, or their own name when none matches.
        If NameCol.ToLower = "codicents" Then
            ArrCol(i).Caption = strColonnaCodice
        ElseIf NameCol.ToLower = "descrizionents" Then
            ArrCol(i).Caption = strColonnaDescrizione
        ElseIf NameCol.ToLower = "selezionants" Then
            ArrCol(i).Caption = "Seleziona"
        Else
            ArrCol(i).Caption = NameCol
            If Not arrDescrizioniColonnePersonalizzate Is Nothing Then
                Dim dati() As String
                For j As Integer = 0 To arrDescrizioniColonnePersonalizzate.Length - 1
                    dati = Split(arrDescrizioniColonnePersonalizzate(j), "|")
                    If NameCol.ToLower = dati(0).ToLower Then
                        ArrCol(i).Caption = dati(1)
                    End If
                Next
            End If


        End If

        If Not arrColonneNonVisibili Is Nothing Then
            For m As Integer = 0 To arrColonneNonVisibili.Length - 1
                ' Hidden columns are matched with case, unlike the caption lookup; VisibleIndex -1
                ' keeps them bound but not shown.
                If NameCol = arrColonneNonVisibili(m) Then
                    ArrCol(i).VisibleIndex = -1
                End If
            Next
        End If

        ' Gives each column an equal share of the grid width, for example 800 / 4 = 200;
        ' cmdRicerca_Click later resizes column 0.
        ArrCol(i).Width = CLN__STD.NTSCInt(CLN__STD.NTSCDec(grZoom.Width) / numCol)

        If NameCol <> "selezionants" Then ArrCol(i).Enabled = False

    End Sub

    ''' <summary>
    ''' Sets the selection flag of every result row to "S" or "N" and accepts each change, so the
    ''' rows do not stay marked as modified.
    ''' </summary>
    Public Overridable Sub SelDeselTutto(ByVal bSeleziona As Boolean)
        Dim dtrow As DataRow = Nothing
        Try

            For Each dtrow In dsHltb.Tables(0).Rows
                If bSeleziona Then
                    dtrow.Item("selezionants") = "S"
                Else
                    dtrow.Item("selezionants") = "N"
                End If
                dtrow.AcceptChanges()
            Next dtrow

        Catch oExc As Exception
            CLN__STD.GestErr(oExc, Me, "")
        End Try

    End Sub

    Private Sub cmdSelezTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelezTutto.Click
        SelDeselTutto(True)
    End Sub

    Private Sub cmdDeselezTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeselezTutto.Click
        SelDeselTutto(False)
    End Sub


    ''' <summary>
    ''' Checking "show all" drops strWhereCondizione from the query, and the search runs again at
    ''' once.
    ''' </summary>
    Private Sub ckVisTutte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckVisTutte.CheckedChanged
        Try
            b_ValoreCheckVisTutte = ckVisTutte.Checked
            cmdRicerca_Click(Me, Nothing)
        Catch oExc As Exception
            CLN__STD.GestErr(oExc, Me, "")
        End Try
    End Sub

End Class

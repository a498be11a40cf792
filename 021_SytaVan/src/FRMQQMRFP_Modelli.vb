' Runs the registration-template screen. A list of header rows (dcModelli over the dsMrfp
' templates table) sits beside three detail grids for VAT, counter-accounts and suppliers, and all
' of them are loaded and saved through oCleMrfp. CaricaModelli fills the list and rebinds the
' editors, and CaricaGriglie reloads the three grids for whichever header row is current, so it is
' called again after each load, restore or new template. New codes come from the "MF" counter via
' LegNuma and AggNuma; NuovoModello adds a row and, when bDuplica is set, copies a source header
' and its grids before saving. Pending work is tracked both by oCleMrfp.bHasChanges and by
' scanning the four tables for added, modified or deleted rows, and SetStato moves oCleMrfp.nStato
' between 0 and 1, which SalvaRiga reads.
Imports SytaVan.CLN__STD
Imports BenericoCOM
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList

Partial Public Class FRMQQMRFP
    Inherits FRM__CHIL


#Region "Overrides, Funzioni/Procedure custom"

    ''' <summary>
    ''' Copies the template whose code is in edtb_codmodello to a new code taken straight from the
    ''' "MF" counter: LegNuma reads the counter, AggNuma stores it, and the value AggNuma returns is
    ''' the new code. Unlike NuovoNumeroModello, nothing here checks whether a template with that
    ''' code already exists. After a successful copy the list is reloaded and repositioned on the
    ''' copy. No statement sets the result, so the function yields False.
    ''' </summary>
    Overridable Function DuplicaModello() As Boolean
        Try
            'aggiorno il contatore
            Dim nNumaModello As Integer = 0
            nNumaModello = oCleMrfp.ocldBase.LegNuma(DittaCorrente.ToString, "MF", " ", 0, True)
            nNumaModello = oCleMrfp.ocldBase.AggNuma(DittaCorrente, "MF", " ", 0, nNumaModello, True, True, "", Nothing)
            If oCleMrfp.DuplicaModello(NTSCInt(edtb_codmodello.Text), nNumaModello) Then
                CaricaModelli()
                ' Find gives the list index of the row whose tb_codmodello equals the new code, or
                ' -1 when that row is not in the list; the same variable now holds that index, not
                ' the code.
                nNumaModello = dcModelli.Find("tb_codmodello", nNumaModello)
                If nNumaModello >= 0 Then
                    dcModelli.Position = nNumaModello
                End If
            End If
        Catch ex As Exception
            ' Errors are reported through GestErr and the function then returns its default False.
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Starts a new template row and, when bDuplica is set and pCodModelloOrigine is positive,
    ''' turns it into a copy of that source template. The copy path saves immediately through
    ''' Salva(True), which skips the confirmation prompt, and then copies the three grids through
    ''' oCleMrfp.DuplicaModello. It returns False if the templates table is empty, the source row is
    ''' missing, or either save fails, and in those cases it skips the rebinding and grid reload at
    ''' the end. Without duplication the new row stays unsaved for the user to fill.
    ''' </summary>
    Overridable Function NuovoModello(ByVal pCodModelloOrigine As Integer) As Boolean
        Try
            Dim sColName As String = ""
            Dim dvTmp As DataRow()
            bNew = True
            oCleMrfp.NuovoModello()
            ' Later writes go through dcModelli.Current, so the search is cleared (its filter would
            ' keep the new row out of the list) and the position is moved to the last row, where
            ' the new template is expected.
            edLista.Text = ""
            dcModelli.Filter = ""
            dcModelli.MoveLast()
            ' Writes the next free code into dcModelli.Current, so it has to follow MoveLast to
            ' land on the new row.
            NuovoNumeroModello()
            SetStato(1)
            pnModelliReg.Visible = True
            GctlApplicaDefaultValue(False)
            If bDuplica And pCodModelloOrigine > 0 Then
                If dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count > 0 Then
                    ' The expression carries the numeric code, e.g. "tb_codmodello = 12"; dvTmp(0)
                    ' is the source row copied below.
                    dvTmp = dsMrfp.Tables(oCleMrfp.strTabModelli).Select("tb_codmodello = " & pCodModelloOrigine)
                    If dvTmp.Length = 0 Then Return False
                    ' Code, operator and timestamp are written here and then excluded from the
                    ' column copy, so the copy keeps its own code and audit values; tb_regauto is
                    ' excluded from the copy as well.
                    CType(dcModelli.Current, DataRowView).Row.Item("tb_codmodello") = NTSCInt(edtb_codmodello.Text)
                    CType(dcModelli.Current, DataRowView).Row.Item("tb_operat") = oApp.User.Nome
                    CType(dcModelli.Current, DataRowView).Row.Item("tb_ultagg") = Now.ToString
                    For nC As Integer = 0 To dsMrfp.Tables(oCleMrfp.strTabModelli).Columns.Count - 1
                        sColName = dsMrfp.Tables(oCleMrfp.strTabModelli).Columns(nC).ColumnName.ToUpper
                        ' Names are compared in upper case, so the exclusion list matches however
                        ' the table spells its columns.
                        If Not (sColName = "tb_codmodello".ToUpper Or sColName = "tb_regauto".ToUpper Or sColName = "tb_operat".ToUpper Or sColName = "tb_ultagg".ToUpper) Then
                            CType(dcModelli.Current, DataRowView).Row.Item(sColName) = dvTmp(0).Item(sColName)
                        End If
                    Next
                    ' The grids are duplicated only after the header save succeeds, so a failed
                    ' header save leaves no copied grid rows.
                    If Not Salva(True) Then
                        oApp.MsgBoxErr("Errore nella duplicazione testata")
                        Return False
                    End If
                    If Not oCleMrfp.DuplicaModello(pCodModelloOrigine, NTSCInt(edtb_codmodello.Text)) Then
                        oApp.MsgBoxErr("Errore nella duplicazione griglie")
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
            Bindcontrols()
            CaricaGriglie()
            edtb_codmodello.Enabled = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Discards unsaved changes to the current template after confirmation. It returns True at once
    ''' when neither bHasChanges nor any pending row in the four tables shows a change. When
    ''' bDaSalva is set the prompt is skipped and the answer is taken as Yes. It returns False when
    ''' the user answers No or on error, and True otherwise; the Finally block clears bDaSalva on
    ''' every exit.
    ''' </summary>
    Overridable Function Ripristina() As Boolean
        Dim bNewRow As Boolean = False
        Try
            Dim nResult As DialogResult
            Me.ValidaLastControl()
            If Not oCleMrfp.bHasChanges And Not CheckModificheModelli() Then Return True
            If bDaSalva = False Then
                nResult = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128491173732187300, "Ripristinare le modifiche apportate?"))
            Else
                nResult = Windows.Forms.DialogResult.Yes
            End If
            Select Case nResult
                Case Windows.Forms.DialogResult.Yes
                    ' A lone Added row means the table holds only an unsaved new template.
                    ' Bindings are dropped around oCleMrfp.Ripristina, then a new template is
                    ' started again through the toolbar handler and the bindings re-added.
                    If dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count = 1 And dsMrfp.Tables(oCleMrfp.strTabModelli).Rows(0).RowState = DataRowState.Added Then
                        bNewRow = True
                        Me.NTSFormClearDataBinding(Me)
                    End If
                    'eseguo ripristino
                    oCleMrfp.Ripristina(dcModelli.Position, dcModelli.Filter)
                    If bNewRow Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        Me.NTSFormAddDataBinding(dcModelli, Me)
                        bNewRow = False
                    End If
                    ' The grids follow whatever header row is current once the restore has
                    ' finished.
                    CaricaGriglie()
                    Return True
                Case Windows.Forms.DialogResult.No
                    Return False
                Case Else
                    Return True
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            bDaSalva = False
        End Try
    End Function

    ''' <summary>
    ''' Undoes the current row of whichever detail grid has focus; if none of the three has focus
    ''' nothing happens and True is returned. NTSRipristinaRigaCorrenteBefore can veto by returning
    ''' False. With pDomanda set, the row is found in oCleMrfp.dsShared by applying the binding
    ''' source's filter and indexing the result by the binding position, and RejectChanges restores
    ''' its original values. The Finally block clears bHasChanges and bDaSalva even when the undo is
    ''' vetoed.
    ''' </summary>
    Overridable Function RipristinaGriglie(ByVal pDomanda As Boolean) As Boolean
        Try
            If grIva.IsFocused Then
                If Not grvIva.NTSRipristinaRigaCorrenteBefore(dcIva, pDomanda) Then Return False
                If pDomanda Then oCleMrfp.dsShared.Tables("LANBERIA_FEPA_MODELLI_IVA").Select(dcIva.Filter)(dcIva.Position).RejectChanges()
                If grvIva.NTSGetCurrentDataRow() IsNot Nothing Then grvIva.NTSRipristinaRigaCorrenteAfter()
            ElseIf grContro.IsFocused Then
                If Not grvContro.NTSRipristinaRigaCorrenteBefore(dcControp, pDomanda) Then Return False
                If pDomanda Then oCleMrfp.dsShared.Tables("LANBERIA_FEPA_MODELLI_CONTROP").Select(dcControp.Filter)(dcControp.Position).RejectChanges()
                If grvContro.NTSGetCurrentDataRow() IsNot Nothing Then grvContro.NTSRipristinaRigaCorrenteAfter()
            ElseIf grFornitori.IsFocused Then
                If Not grvFornitori.NTSRipristinaRigaCorrenteBefore(dcFornitori, pDomanda) Then Return False
                If pDomanda Then oCleMrfp.dsShared.Tables("LANBERIA_FEPA_ModelliFornitori").Select(dcFornitori.Filter)(dcFornitori.Position).RejectChanges()
                If grvFornitori.NTSGetCurrentDataRow() IsNot Nothing Then grvFornitori.NTSRipristinaRigaCorrenteAfter()
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            oCleMrfp.bHasChanges = False
            bDaSalva = False
        End Try
    End Function

    ''' <summary>
    ''' Saves the header through oCleMrfp.SalvaModello, then the three grids. It returns True when
    ''' nothing had changed or when every grid saved. pDuplica skips the confirmation, which the
    ''' copy path in NuovoModello relies on. A failed header save stops at once with False. A failed
    ''' grid save does not stop the other grids; the result is False, yet bNew and bDuplica are
    ''' reset and SetStato(2) still runs. intApriNuovoModello is set from the code box before any
    ''' check, even when nothing gets saved.
    ''' </summary>
    Overridable Function Salva(ByVal pDuplica As Boolean) As Boolean
        Dim nRes As DialogResult
        Dim bGriglieOK As Boolean = True
        Try
            Me.ValidaLastControl()
            oCleMrfp.intApriNuovoModello = NTSCInt(edtb_codmodello.Text)
            If oCleMrfp.RecordIsChanged Then
                ' GctlControllaOutNotEqual and, after the prompt, TestPreSalva can each cancel the
                ' save before anything is written.
                If Not Me.GctlControllaOutNotEqual() Then Return False
                If pDuplica = False Then
                    nRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128491173732343160, "Confermi il salvataggio?"))
                Else
                    nRes = Windows.Forms.DialogResult.Yes
                End If
                If nRes = Windows.Forms.DialogResult.No Then
                    Return False
                End If
                If Not TestPreSalva() Then Return False
                'aggiorna campi standard
                CType(dcModelli.Current, DataRowView).Row.Item("tb_operat") = oApp.User.Nome
                CType(dcModelli.Current, DataRowView).Row.Item("tb_ultagg") = Now.ToString
                If nRes = Windows.Forms.DialogResult.Yes Then
                    If Not oCleMrfp.SalvaModello(False) Then Return False
                    If Not SalvaIva() Then bGriglieOK = False
                    If Not SalvaContropartite() Then bGriglieOK = False
                    If Not SalvaFornitori() Then bGriglieOK = False
                    bDuplica = False
                    bNew = False
                    ' Accepting changes on all four tables leaves no Added, Modified or Deleted
                    ' rows, so CheckModificheModelli reports the template as clean. A grid whose
                    ' save failed keeps its pending rows and the change flag, and the save fails.
                    dsMrfp.Tables(oCleMrfp.strTabModelli).AcceptChanges()
                    If bGriglieOK Then
                        dsMrfp.Tables(oCleMrfp.strTabIva).AcceptChanges()
                        dsMrfp.Tables(oCleMrfp.strTabContropartite).AcceptChanges()
                        dsMrfp.Tables(oCleMrfp.strTabFornitori).AcceptChanges()
                    Else
                        oCleMrfp.bHasChanges = True
                    End If
                    SetStato(2)
                    edtb_codmodello.Enabled = False
                End If
            End If
            Return bGriglieOK
        Catch ex As Exception
            GestErr(ex, Me, "")
            ' On error the code box is locked as after a normal save, and the function returns its
            ' default False.
            edtb_codmodello.Enabled = False
        End Try
    End Function

    ''' <summary>
    ''' Saves only the detail grid that has focus. It does nothing and returns True when
    ''' oCleMrfp.nStato is 0 or RecordIsChanged is False. Called from the toolbar, it asks first:
    ''' Cancel returns False, No undoes the row through tlbRecRipristina_ItemClick and returns True,
    ''' and Yes saves. Called any other way, it saves without asking. The Finally block clears
    ''' bHasChanges whenever bRitornoUpd is still True, which covers the no-change and No paths as
    ''' well as a successful save.
    ''' </summary>
    Overridable Function SalvaRiga(ByVal bDaToolbar As Boolean) As Boolean
        Dim nRes As DialogResult
        Dim bRitornoUpd As Boolean = True
        Try
            If oCleMrfp.nStato = 0 Then Return True
            ValidaLastControl()
            If oCleMrfp.RecordIsChanged Then
                If Not GctlControllaOutNotEqual() Then Return False
                nRes = Windows.Forms.DialogResult.Yes
                If bDaToolbar Then
                    nRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129633173135512914, "Confermi il salvataggio della riga?"))
                    If nRes = Windows.Forms.DialogResult.Cancel Then Return False
                    If nRes = Windows.Forms.DialogResult.No Then tlbRecRipristina_ItemClick(Nothing, Nothing)
                End If
                If nRes = Windows.Forms.DialogResult.Yes Then
                    If grIva.IsFocused Then
                        bRitornoUpd = SalvaIva()
                    ElseIf grContro.IsFocused Then
                        bRitornoUpd = SalvaContropartite()
                    ElseIf grFornitori.IsFocused Then
                        bRitornoUpd = SalvaFornitori()
                    End If
                End If
            End If
            Return bRitornoUpd
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            If bRitornoUpd Then
                oCleMrfp.bHasChanges = False
            End If
        End Try
    End Function


    ''' <summary>
    ''' Reloads all templates into dsMrfp and points both the binding source and the list grid at
    ''' that table. Bindcontrols runs after the data source is replaced so the editors bind to the
    ''' reloaded rows, and CaricaGriglie then loads the grids for the row the binding source lands
    ''' on.
    ''' </summary>
    Overridable Function CaricaModelli() As Boolean
        Try
            oCleMrfp.ApriModelli(False, dsMrfp)
            dcModelli.DataSource = dsMrfp.Tables(oCleMrfp.strTabModelli)
            grLista.DataSource = dcModelli
            Bindcontrols()
            CaricaGriglie()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Overridable Function CaricaGriglie() As Boolean
        Try
            ' With an empty list, or a filter that hides every row, there is no current template,
            ' and the grids keep what they showed before.
            If grvLista.NTSGetCurrentDataRow() Is Nothing Then Return True
            ' Grids are fetched for the current header's code and causal; tb_causale goes through
            ' ToString first, so a DBNull reaches NTSCInt as an empty string.
            oCleMrfp.ApriGriglie(dsMrfp, NTSCInt(CType(dcModelli.Current, DataRowView).Row("tb_codmodello")), NTSCInt(CType(dcModelli.Current, DataRowView).Row("tb_causale").ToString))
            dcIva.DataSource = dsMrfp.Tables(oCleMrfp.strTabIva)
            dcFornitori.DataSource = dsMrfp.Tables(oCleMrfp.strTabFornitori)
            dcControp.DataSource = dsMrfp.Tables(oCleMrfp.strTabContropartite)
            grContro.DataSource = dcControp
            grIva.DataSource = dcIva
            grFornitori.DataSource = dcFornitori
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Points each editor at its column as "table.column" and then attaches all of them to
    ''' dcModelli in one call. Bindings are cleared first because this runs again after every reload
    ''' and new template.
    ''' </summary>
    Overridable Sub Bindcontrols()
        Try
            NTSFormClearDataBinding(Me)
            edtb_codmodello.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_codmodello"
            edtb_descrmodello.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_descrmodello"
            edtb_nota.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_nota"
            edtb_causale.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_causale"
            ' The label shows xx_causale, which has no editor of its own;
            ' edtb_causale_ValidatedAndChanged also writes this label.
            lbtb_causale.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.xx_causale"
            edtb_tipodocbus.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_tipodocumento"
            edtb_dtinival.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_dtinival"
            edtb_dtfinval.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_dtfinval"
            edtb_ultagg.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_ultagg"
            edtb_operat.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_operat"
            edtb_regauto.NTSText.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_regauto"
            edtb_tipocontrop.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_tipocontrop"
            edtb_periodocomp.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_periodocomp"
            edtb_periodocomp_default.NTSDbField = "LANBERIA_FEPA_ModelliRegistrazione.tb_periodocomp_default_xml"

            NTSFormAddDataBinding(dcModelli, Me)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Picks the code for a new template. Starting from the "MF" counter, it steps up until
    ''' CheckPresenzaModello finds no template with that number; for example, counter 5 with
    ''' templates 5 and 6 present gives 7. AggNuma then records it, and its return value is what
    ''' goes into the code box and the current row, along with today's date in tb_ultagg.
    ''' bHasChanges is set so the new row counts as pending.
    ''' </summary>
    Overridable Function NuovoNumeroModello() As Boolean
        Try
            Dim nNumaModello As Integer = 0
            Dim bTrovato As Boolean = False

            nNumaModello = oCleMrfp.ocldBase.LegNuma(DittaCorrente.ToString, "MF", " ", 0, True)
            bTrovato = Not oCleMrfp.CheckPresenzaModello(nNumaModello)
            Do Until bTrovato
                nNumaModello = nNumaModello + 1
                bTrovato = Not oCleMrfp.CheckPresenzaModello(nNumaModello)
            Loop
            If Not nNumaModello = CInt(CType(edtb_codmodello, NTSTextBox).Text) Then
                CType(edtb_codmodello, NTSTextBox).Text = nNumaModello.ToString
            End If
            nNumaModello = oCleMrfp.ocldBase.AggNuma(DittaCorrente, "MF", " ", 0, nNumaModello, True, True, "", Nothing)
            CType(edtb_codmodello, NTSTextBox).Text = nNumaModello.ToString
            CType(dcModelli.Current, DataRowView).Row.Item("tb_codmodello") = CType(edtb_codmodello, NTSTextBox).Text
            CType(dcModelli.Current, DataRowView).Row.Item("tb_ultagg") = Now.ToShortDateString
            oCleMrfp.bHasChanges = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Releases the dataset, gives each of the five binding-source fields a new empty BindingSource
    ''' and then clears the form's data bindings.
    ''' </summary>
    Overridable Sub ChiudiDataTables()
        Try
            dsMrfp = Nothing
            dcModelli = New BindingSource
            dcAnalitica = New BindingSource
            dcControp = New BindingSource
            dcFornitori = New BindingSource
            dcIva = New BindingSource
            Me.NTSFormClearDataBinding(Me)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets oCleMrfp.nStato and the toolbar. State 0 disables the toolbar buttons. State 1 passes
    ''' each button and the grid tab strip to GctlSetVisEnab with False. State 2 only sets nStato to
    ''' 1 and leaves the toolbar alone. Whatever the state, the two lines after the Select leave
    ''' pnModelliReg and tsGriglie visible, so hiding the panel inside a case has no lasting effect;
    ''' any other value changes only those two.
    ''' </summary>
    Overridable Sub SetStato(ByVal nStato As Integer)
        Try
            Select Case nStato
                Case 0
                    oCleMrfp.nStato = 0
                    tlbSalva.Enabled = False
                    tlbRipristina.Enabled = False
                    tlbCancella.Enabled = False
                    tlbZoom.Enabled = False
                    tlbRecAggiorna.Enabled = False
                    tlbRecRipristina.Enabled = False
                    tlbPrimo.Enabled = False
                    tlbPrecedente.Enabled = False
                    tlbSuccessivo.Enabled = False
                    tlbUltimo.Enabled = False
                    tlbDuplica.Enabled = False
                    tlbCancellaRiga.Enabled = False
                    pnModelliReg.Visible = False
                Case 1
                    oCleMrfp.nStato = 1
                    GctlSetVisEnab(tlbSalva, False)
                    GctlSetVisEnab(tlbRipristina, False)
                    GctlSetVisEnab(tlbCancella, False)
                    GctlSetVisEnab(tlbZoom, False)
                    GctlSetVisEnab(tlbRecAggiorna, False)
                    GctlSetVisEnab(tlbRecRipristina, False)
                    GctlSetVisEnab(tlbPrimo, False)
                    GctlSetVisEnab(tlbPrecedente, False)
                    GctlSetVisEnab(tlbSuccessivo, False)
                    GctlSetVisEnab(tlbUltimo, False)
                    GctlSetVisEnab(tlbDuplica, False)
                    GctlSetVisEnab(tlbCancellaRiga, False)
                    GctlSetVisEnab(tsGriglie, False)
                    pnModelliReg.Visible = False
                Case 2
                    oCleMrfp.nStato = 1
            End Select
            pnModelliReg.Visible = True
            tsGriglie.Visible = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Overridable Sub edLista_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edLista.ValidatedAndChanged
        Try
            FiltraModelli()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Filters the list in two steps. First the search text and the validity dates are combined
    ''' into a DataTable.Select expression; then the matching rows become a filter by code. Example:
    ''' text "iva" with Solo validi checked selects rows whose tb_descrmodello is like *iva* and
    ''' whose dates enclose today; if codes 3 and 7 match, the filter becomes tb_codmodello IN
    ''' (3,7). When nothing matches, the user is told and the filter is cleared, so the full list
    ''' shows again.
    ''' </summary>
    Overridable Sub FiltraModelli()
        Dim strFilter As String = ""
        Dim dvTmp As DataRow() = Nothing
        Dim nCont As Integer = 0
        Dim strColName As String = "tb_codmodello"
        Dim strColDescrName As String = "tb_descrmodello"
        Dim strFind As String = ""

        Try
            If edLista.Text <> "" Then
                strFind = strColDescrName & " like " & CStrSQL("*" & edLista.Text & "*")
            End If
            If edSoloValidi.Checked Then
                If strFind <> "" Then
                    strFind = strFind & " AND "
                End If
                ' A template counts as valid when today lies between tb_dtinival and tb_dtfinval,
                ' both ends included; both dates go through CDataSQL.
                strFind = strFind & " tb_dtinival<=" & CDataSQL(Now.ToShortDateString) & "  and tb_dtfinval >=" & CDataSQL(Now.ToShortDateString)
            End If


            If strFind = "" Then
                dcModelli.Filter = ""
                Return
            End If
            dvTmp = dsMrfp.Tables(oCleMrfp.strTabModelli).Select(strFind)
            If dvTmp.Length = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 131218720457904857, "La ricerca non ha restituito nessun risultato"))
                dcModelli.Filter = ""
            Else
                strFilter = strColName & " IN ("
                For nCont = 0 To dvTmp.Length - 1
                    ' Codes are quoted only when the list grid's column type is "S"; otherwise
                    ' they are written bare, as numbers.
                    If (CType(Me.grvLista.Columns(strColName), NTSGridColumn)).NTSTipoColonna = "S" Then
                        strFilter = strFilter & CStrSQL(dvTmp(nCont).Item(strColName)) & ","
                    Else
                        strFilter = strFilter & NTSCStr(dvTmp(nCont).Item(strColName)) & ","
                    End If
                Next
                ' Removes the trailing comma the loop leaves; dvTmp has at least one row here, so
                ' there is always one to remove.
                strFilter = strFilter.Substring(0, strFilter.Length - 1) & ")"
                dcModelli.Filter = strFilter
                grvLista.NTSMoveFirstRowColunn()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Overridable Sub edSoloValidi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSoloValidi.CheckedChanged
        Try
            FiltraModelli()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Empty; since it is Overridable, a derived form can add handling for code changes.
    ''' </summary>
    Overridable Sub edtb_codmodello_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtb_codmodello.ValidatedAndChanged
    End Sub

    ''' <summary>
    ''' Fills the causal description label from the first row of oCleMrfp.dttCauc and leaves it
    ''' empty when that table is missing or has no rows. The handler does no lookup of its own; it
    ''' reads whatever dttCauc already holds.
    ''' </summary>
    Overridable Sub edtb_causale_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtb_causale.ValidatedAndChanged
        Try
            lbtb_causale.Text = ""
            If oCleMrfp.dttCauc Is Nothing Then Exit Sub
            If oCleMrfp.dttCauc.Rows.Count = 0 Then Exit Sub
            lbtb_causale.Text = NTSCStr(oCleMrfp.dttCauc.Rows(0).Item("tb_descauc"))
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reports pending edits by checking the header, VAT, counter-account and supplier tables in
    ''' that order and stopping at the first one with changes. When none has any, the function ends
    ''' without a Return and so gives False, as it also does after an error.
    ''' </summary>
    Overridable Function CheckModificheModelli() As Boolean
        Try
            If CheckModifiche(dsMrfp.Tables(oCleMrfp.strTabModelli), oCleMrfp.strTabModelli) Then
                Return True
            End If
            If CheckModifiche(dsMrfp.Tables(oCleMrfp.strTabIva), oCleMrfp.strTabIva) Then
                Return True
            End If
            If CheckModifiche(dsMrfp.Tables(oCleMrfp.strTabContropartite), oCleMrfp.strTabContropartite) Then
                Return True
            End If
            If CheckModifiche(dsMrfp.Tables(oCleMrfp.strTabFornitori), oCleMrfp.strTabFornitori) Then
                Return True
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' A table counts as changed when it holds any Added, Modified or Deleted row. Each check uses
    ''' Select with an empty filter and a DataViewRowState, the only way Select reaches Deleted
    ''' rows, since the default state skips them.
    ''' </summary>
    Overridable Function CheckModifiche(ByVal dttTemp As DataTable, ByVal pNomeTab As String) As Boolean
        Dim dttUltimoSalvato As New DataTable
        Try
            If dttTemp.Select("", "", DataViewRowState.Added).Length > 0 Then Return True
            If dttTemp.Select("", "", DataViewRowState.ModifiedCurrent).Length > 0 Then Return True
            If dttTemp.Select("", "", DataViewRowState.Deleted).Length > 0 Then Return True
            Return False

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dttUltimoSalvato.Clear()
            dttUltimoSalvato.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The default competence period can be edited only while the period combo's selected value is
    ''' a single space; any other choice disables it.
    ''' </summary>
    Overridable Sub edtb_periodocomp_SelectedIndexChanged(ByVal lbperiodocompetenza As Object, ByVal e As System.EventArgs) Handles edtb_periodocomp.SelectedIndexChanged
        edtb_periodocomp_default.Enabled = False
        If CType(lbperiodocompetenza, NTSComboBox).SelectedValue = " " Then
            edtb_periodocomp_default.Enabled = True
        End If
    End Sub

#End Region
End Class

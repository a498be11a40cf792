' Drives the NSO order screen: it routes entity events, runs the start-up checks and imports,
' resets the search filters, handles the zoom key and serves the toolbar commands. Orders come in
' three ways. A manual file selection goes through the FRMIMPORTDOC dialog, while PEC, folders and
' DocEasy are read directly, and in batch mode the schedule type picks one of these with no user
' input. Commands on a single order always act on the grid's current row (grvNso) and call the
' oCleCnso entity or its ocleBusf object. Linked commitments open in the FRMORGSOR child form.
' After most imports and after a delete, the grid is reloaded with LeggiOrdiniNSO.
#Region "Imports"

Imports System.IO
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

#End Region

Partial Public Class FRMQQCNSO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Sorts entity events by TipoEvento: "hhntsp_apri_file_sbc" passes the message to
    ''' IS_ShowFileOnSbc, "AGGLBLS" shows the message on the status bar, and any other type goes to
    ''' the base form. Exceptions are reported through GestErr and are not rethrown to the entity.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)
                Case "AGGLBLS"
                    AggiornaBarraStato(NTSCStr(e.Message))
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' DoEvents lets the label repaint at once while long work runs on the UI thread. Without it
    ''' the text would only appear once the work has finished.
    ''' </summary>
    Public Overridable Sub AggiornaBarraStato(messaggio As String)
        Try
            lblStato.Text = messaggio
            Application.DoEvents()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#Region "Eventi maschera"

    ''' <summary>
    ''' The order matters: controls and grid rules are set up first, then each check runs in turn.
    ''' The first check that fails closes the form and skips every later step, including the filter
    ''' reset. The Finally block still restores the cursor on those early exits.
    ''' </summary>
    Private Sub FRMQQCNSO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.Cursor = Cursors.WaitCursor

            InitControls()
            GctlSetRoules()

            ' The license check for the NSO module runs only when the form was opened without call
            ' parameters (oCallParams is Nothing).
            If oCallParams Is Nothing AndAlso Not oCleCnso.ocleBusf.IsModuloNsoAbilitato Then
                oApp.MsgBoxErr("Modulo integrazione con Business o Ordini (NSO) non abilitati o numero licenze insufficienti in Business File")
                Me.Close()
                Exit Sub
            End If

            If Not oCleCnso.Init_BusinessFile() Then
                Me.Close()
                Exit Sub
            End If

            If Not VerificaComponentiBf() Then
                Me.Close()
                Exit Sub
            End If

            'DN10689
            If Not oCleCnso.Init_ModuliLicenza() Then
                Me.Close()
                Exit Sub
            End If

            ' Filters are reset only after every check has passed, so the combos are loaded only
            ' for a form that stays open.
            ResetAllControls()

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Runs once, on first activation. Only in batch mode with non-blank start parameters does it
    ''' do anything: GetTipoSchedulazione selects the import (0 PEC, 1 folders, 2 DocEasy), and any
    ''' other value closes the form.
    ''' </summary>
    Private Sub FRMQQCNSO_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst

        Dim intModo As Integer = 0

        Try

            If oApp.Batch And oApp.AvvioProgrammaParametri.Trim <> "" Then

                ' The form is also moved far off-screen, so it cannot be seen even if it is shown
                ' again during the batch run.
                Me.Visible = False
                Me.Top = -10000
                Me.Left = -10000

                intModo = GetTipoSchedulazione()

                Select Case intModo
                    Case 0
                        ImportaNsoPec()
                    Case 1
                        ImportaNsoCartelle()
                    Case 2
                        ImportaNsoDocEasy()
                    Case Else
                        Me.Close()
                        Exit Sub
                End Select

                '***  maschera chiusa direttamente dalla subroutine di batch (vedi batch di Business File)

            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

#End Region

#Region "DataBinding"

    ''' <summary>
    ''' Existing bindings are cleared before the bindings to dcNso are added, so calling this again
    ''' rebinds the controls rather than adding to what was there.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Try
            NTSFormClearDataBinding(Me)
            NTSFormAddDataBinding(dcNso, Me)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#End Region

#Region "Funzioni di reset maschere"

    ''' <summary>
    ''' Sets every filter to its widest default and reloads the combos. The filter-cancel toolbar
    ''' item calls it as well.
    ''' </summary>
    Private Sub ResetAllControls()

        ResetTextBox()
        ResetCliente()
        ResetDate()
        ResetAnno()
        CaricaCombo()

    End Sub
    ''' <summary>
    ''' A range of 0 to 999999999 covers every numeric client code, so the default filter excludes
    ''' no client.
    ''' </summary>
    Private Sub ResetCliente()

        ed_clienteDa.Text = "0"
        ed_ClienteFinoA.Text = "999999999"
        ed_clienteEmittenteDa.Text = "0"
        ed_ClienteEmittenteFinoA.Text = "999999999"

    End Sub
    Private Sub ResetAnno()

        ' The year filter starts at the current year, taken from the system clock.
        edAnno1.Text = Now.Year.ToString

    End Sub
    ''' <summary>
    ''' The date filters are text in day/month/year form, from 01/01/1900 to 31/12/2099, so by
    ''' default no document, assignment or receipt date is filtered out.
    ''' </summary>
    Private Sub ResetDate()

        edDaDataDoc.Text = "01/01/1900"
        edADataDoc.Text = "31/12/2099"
        edDaDataAssegnazione.Text = "01/01/1900"
        edADataAssegnazione.Text = "31/12/2099"
        edDaDataRicezione.Text = "01/01/1900"
        edADataRicezione.Text = "31/12/2099"

    End Sub
    Private Sub ResetTextBox()

        edCodiceCig.Text = ""
        edIdOrdine.Text = ""
        edIdEmitente.Text = ""

    End Sub

#End Region

#Region "Aggiorna Database Bf e licenze"
    ''' <summary>
    ''' First updates the Business database and licenses, then checks the assembly's name and
    ''' version against the Business File DLLs. The load sequence closes the form when this returns
    ''' False.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim ok As Boolean
        Dim ris As Boolean
        Dim intDaVers As Int32 = 0
        Dim intAVers As Int32 = 0
        Dim strNomeAssembly As String = GetType(FRMQQCNSO).Assembly.GetName().Name
        Dim strVersioneAssembly As String = GetType(FRMQQCNSO).Assembly.GetName().Version.ToString
        Dim strMsg As String = ""

        'Aggiorna DB e licenze
        oCleCnso.AggiornaDatabaseBusiness(intDaVers, intAVers)

        'Verifica versioni dll BF
        ok = oCleCnso.VerificaVersioneDll(strNomeAssembly, strVersioneAssembly, strMsg, ris)
        ' Returns False only when the version check itself succeeded (ok) and it reported ris
        ' True. If ok is False, the result is True whatever ris holds.
        If ok AndAlso ris Then
            VerificaComponentiBf = False
            Exit Function
        End If

        VerificaComponentiBf = True
    End Function
#End Region

#Region "Textbox Changed"

    ''' <summary>
    ''' Clears the description label only when the code box is empty. Any other text leaves the
    ''' label as it is.
    ''' </summary>
    Private Sub TextBoxStrChange(ByVal txt As NTSTextBoxStr, ByVal lbl As NTSLabel)
        ''se il contenuto della casella è vuoto, pulisco la relativa descrizione (Label)
        If txt.Text = "" Then
            lbl.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A numeric box counts as empty when it shows "0". A Nothing label is allowed and is then left
    ''' alone.
    ''' </summary>
    Private Sub TextBoxNumChange(ByVal txt As NTSTextBoxNum, ByVal lbl As NTSLabel)
        ''se il contenuto della casella è vuoto pulisco
        If txt.Text = "0" And lbl IsNot Nothing Then
            lbl.Text = ""
        End If
    End Sub

#End Region

#Region "Textbox Validated"

    ''' <summary>
    ''' Looks up the typed code in ANAGRA for the current company, then reads an_tipo from the first
    ''' row returned.
    ''' </summary>
    Private Sub ed_clienteDa_ValidatedAndChanged(sender As Object, e As EventArgs) Handles ed_clienteDa.ValidatedAndChanged
        Dim dtRead As New DataTable
        Dim strTipoRitorno As String
        Dim strSegno As String = ""

        If oMenu.ValCodiceDb(ed_clienteDa.Text, DittaCorrente, "ANAGRA", "N", strSegno, dtRead) Then
            If dtRead.Rows.Count > 0 Then
                strTipoRitorno = dtRead.Rows(0).Item("an_tipo").ToString
                If strTipoRitorno <> "C" Then
                End If
            End If
        End If

    End Sub

#End Region

#Region "Zoom"

    ''' <summary>
    ''' With a grid focused, the edited value primes the fast zoom first. Three columns then open
    ''' their own zoom, and any other column or control falls through to the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim ctlFocus As Control = Nothing
        Dim oParPass As CLE__CLDP = New CLE__CLDP
        Dim oFrmZoom As FRMQQZOOM = New FRMQQZOOM
        Dim oFrmZoom1 As FRMQQZOOM = New FRMQQZOOM
        Dim oparret As CLE__CLDP = New CLE__CLDP
        Dim dt As DataTable = New DataTable
        Dim strCod As String

        Try

            ctlFocus = NTSFindControlForZoom()

            If ctlFocus Is Nothing Then Exit Sub

            ' The match is on the control's type name: any type whose full name contains "NTSGrid"
            ' takes the grid path.
            If ctlFocus.GetType.ToString.IndexOf("NTSGrid") > -1 Then

                strCod = NTSCStr(grvNso.EditingValue)
                SetFastZoom(strCod, oParPass)

                ' The two client columns share the ZOOMANAGRAC zoom with the same parameters. The
                ' user column further down uses ZOOMOPERAT.
                If grvNso.FocusedColumn.Equals(or_conto_bus_cliente) Then

                    '**** chiamo lo zoom cliente per il codice lavorazione
                    NTSZOOM.strIn = NTSCStr(grvNso.EditingValue)

                    oParPass.bVisGriglia = True
                    oParPass.bTipoProposto = True
                    oParPass.strTipo = "F"

                    NTSZOOM.ZoomStrIn("ZOOMANAGRAC", DittaCorrente, oParPass)

                    ' The cell is written only when the zoom returned a code different from the
                    ' one being edited.
                    If NTSZOOM.strIn <> NTSCStr(grvNso.EditingValue) Then
                        grvNso.SetFocusedValue(NTSZOOM.strIn)
                    End If

                    ' Exiting here stops the standard zoom below from opening after the specific
                    ' one.
                    Exit Sub

                ElseIf grvNso.FocusedColumn.Equals(or_conto_bus_Intestatario_fattura) Then

                    '**** chiamo lo zoom cliente per il Intestatario_fattura
                    NTSZOOM.strIn = NTSCStr(grvNso.EditingValue)

                    oParPass.bVisGriglia = True
                    oParPass.bTipoProposto = True
                    oParPass.strTipo = "F"

                    NTSZOOM.ZoomStrIn("ZOOMANAGRAC", DittaCorrente, oParPass)

                    If NTSZOOM.strIn <> NTSCStr(grvNso.EditingValue) Then
                        grvNso.SetFocusedValue(NTSZOOM.strIn)
                    End If

                    Exit Sub

                ElseIf grvNso.FocusedColumn.Equals(or_utente_assegnazione) Then

                    '**** chiamo lo zoom cliente per il utente assegnazione
                    NTSZOOM.strIn = NTSCStr(grvNso.EditingValue)

                    oParPass.bVisGriglia = True
                    oParPass.bTipoProposto = True
                    oParPass.strTipo = "F"

                    NTSZOOM.ZoomStrIn("ZOOMOPERAT", DittaCorrente, oParPass)

                    If NTSZOOM.strIn <> NTSCStr(grvNso.EditingValue) Then
                        grvNso.SetFocusedValue(NTSZOOM.strIn)
                    End If

                    Exit Sub

                End If
            End If

            ' Used for non-grid controls and for grid columns other than the three handled above.
            NTSCallStandardZoom()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

#End Region

#Region "Tool bar"

    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        ' Help is shown by sending an F1 keypress, so the same help handling as the keyboard key
        ' runs.
        SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Me.Close()

    End Sub

    ''' <summary>
    ''' Manual import for two toolbar items. The dialog gets bPar1 = False on the way in and must
    ''' hand back bPar1 = True with a file list in ctlPar2. Otherwise the import counts as
    ''' cancelled. ctlPar1 carries the receipt date.
    ''' </summary>
    Public Overridable Sub tlbImportaNSOFs_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaNSOFs.ItemClick, tlbImport.ItemClick


        Me.Cursor = Cursors.WaitCursor

        Try

            Dim listaFlie() As String = Nothing
            Dim strEsitoUltimo As String = ""
            Dim strErrDesUltimo As String = ""
            Dim boolCancella As Boolean = False

            ' Object di passaggio parametri alla funzione che effettua la lettura e la registrazione dei file
            Dim oParDoc As New CLE__CLDP
            Dim dtmDataRicezione As Date = Nothing

            ' While the entity is already processing, the handler exits at once. The Finally block
            ' still clears the label and restores the cursor.
            If oCleCnso.bInElaborazione Then Exit Sub

            Dim uc As New FRMIMPORTDOC
            ' bPar1 is both the mode sent to the dialog (False here, True in the sibling FS-path
            ' handler) and the confirmation it returns.
            oParDoc.bPar1 = False
            uc.Init(oMenu, oParDoc, DittaCorrente, Nothing)
            uc.InitEntity(oCleCnso)
            uc.ShowDialog()

            If oParDoc.ctlPar2 IsNot Nothing AndAlso oParDoc.bPar1 Then

                listaFlie = oParDoc.ctlPar2

            Else
                Exit Sub
            End If

            ' (DN-20171027) 15869 - I file selezionati erano 0 mi diceva che erano selezionati nx file e non dava errore
            If listaFlie.Length = 0 Then
                Exit Sub
            End If

            ' CDate raises an error if ctlPar1 cannot be turned into a date. GestErr then reports
            ' it and no file is processed.
            dtmDataRicezione = CDate(oParDoc.ctlPar1)

            Me.Cursor = Cursors.WaitCursor

            ' The prompt defaults to No. For example, with 3 files chosen it reads "Sono stati
            ' selezionati 3 file da importare. Procedere?"
            If oApp.MsgBoxInfoYesNo_DefNo("Sono stati selezionati " & listaFlie.Length.ToString & " file da importare. Procedere?") = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ElaborazioneFileManuale(listaFlie, strEsitoUltimo, strErrDesUltimo, boolCancella, dtmDataRicezione)

        Catch ex As Exception
            GestErr(ex, Me)

        Finally

            ' The status label is cleared on every exit path, including cancellations and errors.
            lblStato.Text = ""
            Application.DoEvents()

            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Imports from DocEasy, then reloads the grid so new orders show up. An error skips the
    ''' reload.
    ''' </summary>
    Public Overridable Sub tlbImpostaNsoDocEasy_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaNsoDocEasy.ItemClick

        Me.Cursor = Cursors.WaitCursor

        Try

            ImportaNsoDocEasy()
            LeggiOrdiniNSO()

        Catch ex As Exception
            GestErr(ex, Me)

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub
    ''' <summary>
    ''' Same flow as the DocEasy import, but it reads the NSO orders from PEC.
    ''' </summary>
    Public Overridable Sub tlbImportaNsoPec_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaNsoPec.ItemClick

        Me.Cursor = Cursors.WaitCursor

        Try

            ImportaNsoPec()
            LeggiOrdiniNSO()

        Catch ex As Exception
            GestErr(ex, Me)

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub
    Public Overridable Sub tlbCreaImpegno_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCreaImpegno.ItemClick
        CreaImpegno()
    End Sub

    Public Overridable Sub tlbViewCreaImpegno_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewCreaImpegno.ItemClick
        CreaImpegno()
    End Sub

    ''' <summary>
    ''' Checks in order: there is a current row, a save succeeds, the invoice holder is set, and the
    ''' state is not 3 or 4. Only then is the order read and FRMORGSOR opened with strPar3
    ''' "NUOV-NSO", strPar4 "R" and the order row in ctlPar5.
    ''' </summary>
    Private Sub CreaImpegno()

        Dim frm As CLE__CLDP = Nothing
        Dim dr As DataRow = Nothing

        Try

            If grvNso.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            ' salva prima di crea impegno
            If Not Salva() Then Exit Sub

            frm = New CLE__CLDP

            ' The current row is checked again after Salva. A save that leaves no current row
            ' therefore stops here instead of failing on Item.
            If grvNso.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            ' An invoice holder code of 0 counts as not set.
            If (NTSCInt(grvNso.NTSGetCurrentDataRow().Item("or_conto_bus_intestatario_fattura")) = 0) Then

                oApp.MsgBoxErr("Cliente intestatario fatturazione non impostato.")

                Exit Sub
            End If

            ' States 3 and 4 are the ones the message calls Evaso and Chiuso a Saldo.
            If (NTSCInt(grvNso.NTSGetCurrentDataRow().Item("or_id_stato")) = 3 _
                Or NTSCInt(grvNso.NTSGetCurrentDataRow().Item("or_id_stato")) = 4) Then

                oApp.MsgBoxErr("Impossibile creare un impegno da un ordine NSO Evaso o Chiuso a Saldo.")
                Exit Sub
            End If

            oCleCnso.GetInfoOrdineNSO(NTSCInt(grvNso.NTSGetCurrentDataRow().Item("or_id_nso")),
                                      NTSCInt(grvNso.NTSGetCurrentDataRow().Item("or_id_sbd")),
                                      dr)

            ' If GetInfoOrdineNSO returns no row, nothing is opened and no message is shown.
            If dr IsNot Nothing Then

                frm.ctlPar5 = dr
                frm.strPar4 = "R"
                frm.strPar3 = "NUOV-NSO" ' Nuova + Nso

                oMenu.RunChild("SytaVan", "FRMORGSOR", "", DittaCorrente, "", "BNORGSOR", frm, "", False, True)

            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    Public Overridable Sub tlbApriImpegniCollegati_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriImpegniCollegati.ItemClick
        ApriImpegno()
    End Sub

    ''' <summary>
    ''' Reads the orders of type "R" linked to the current NSO order. If there are any, it opens
    ''' FRMORGSOR in "APRI-NSO" mode with that table, and otherwise it warns the user. With no
    ''' current row it does nothing.
    ''' </summary>
    Private Sub ApriImpegno()

        Dim frm As CLE__CLDP = Nothing
        Dim dr As DataRow = Nothing
        Dim dtImpegni As DataTable = Nothing

        Try

            frm = New CLE__CLDP
            dr = grvNso.NTSGetCurrentDataRow()

            If dr IsNot Nothing Then

                oCleCnso.ocleBusf.GetOrdiniNSOCollegati(DittaCorrente,
                                                        NTSCInt(dr.Item("or_id_nso")),
                                                        NTSCInt(dr.Item("or_id_sbd")),
                                                        "R",
                                                        dtImpegni)

                If dtImpegni.Rows.Count > 0 Then

                    frm.ctlPar5 = dtImpegni
                    frm.strPar3 = "APRI-NSO"

                    oMenu.RunChild("SytaVan", "FRMORGSOR", "", DittaCorrente, "", "BNORGSOR", frm, "", False, True)

                Else
                    oApp.MsgBoxExclamation("Nessun impegno collegato a questo ordine NSO")
                End If

            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the manual import above, except the dialog is opened with bPar1 = True. Here
    ''' the wait cursor is set only after the dialog closes.
    ''' </summary>
    Public Overridable Sub tlbImportaNSOdaFsPath_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaNSOdaFsPath.ItemClick

        Try

            Dim listaFlie() As String
            Dim strEsitoUltimo As String = ""
            Dim strErrDesUltimo As String = ""
            Dim boolCancella As Boolean = False

            ' Object di passaggio parametri alla funzione che effettua la lettura e la registrazione dei file
            Dim oParDoc As New CLE__CLDP

            Dim dtmDataRicezione As Date = Nothing

            If oCleCnso.bInElaborazione Then Exit Sub

            Dim uc As New FRMIMPORTDOC
            oParDoc.bPar1 = True
            uc.Init(oMenu, oParDoc, DittaCorrente, Nothing)
            uc.InitEntity(oCleCnso)
            uc.ShowDialog()

            If oParDoc.ctlPar2 IsNot Nothing AndAlso oParDoc.bPar1 Then
                listaFlie = oParDoc.ctlPar2

            Else
                Exit Sub
            End If

            ' (DN-20171027) 15869 - I file selezionati erano 0 mi diceva che erano selezionati nx file e non dava errore
            If listaFlie.Length = 0 Then
                Exit Sub
            End If

            dtmDataRicezione = CDate(oParDoc.ctlPar1)

            Me.Cursor = Cursors.WaitCursor

            If oApp.MsgBoxInfoYesNo_DefNo("Sono stati selezionati " & listaFlie.Length.ToString & " file da importare. Procedere?") = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ElaborazioneFileManuale(listaFlie, strEsitoUltimo, strErrDesUltimo, boolCancella, dtmDataRicezione)

        Catch ex As Exception
            GestErr(ex, Me)

        Finally

            lblStato.Text = ""
            Application.DoEvents()

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' The status text is set before the row check, but the Finally block clears it on every exit.
    ''' The grid is reloaded after a confirmed delete whether it succeeded or not. A refusal shows
    ''' the message that CancellazioneNSO_NonCollegato returned.
    ''' </summary>
    Public Overridable Sub tlbEliminaNso_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEliminaNso.ItemClick, tlbElimina.ItemClick

        Dim messageErrore As String = ""

        Try

            Me.Cursor = Cursors.WaitCursor
            AggiornaBarraStato("Eliminazione del documento selezionato in corso ...")

            If grvNso.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            Dim idNso As Integer = NTSCInt(grvNso.NTSGetCurrentDataRow().Item("or_id_nso"))
            Dim idSbd As Integer = NTSCInt(grvNso.NTSGetCurrentDataRow().Item("or_id_sbd"))

            ' conferma utente
            If oApp.MsgBoxInfoYesNo_DefNo("Si vuole cancellare l'ordine selezionato?") = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            If Not oCleCnso.CancellazioneNSO_NonCollegato(idNso, idSbd, messageErrore) Then
                oApp.MsgBoxErr(messageErrore)
            End If

            LeggiOrdiniNSO()

        Catch ex As Exception
            GestErr(ex, Me)

        Finally
            AggiornaBarraStato("")
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Sends the current row's order id, issue date and buyer endpoint id, together with the
    ''' current company, to the Business File viewer.
    ''' </summary>
    Public Overridable Sub tlbVisualizza_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisualizza.ItemClick

        Try

            If grvNso.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            oCleCnso.ocleBusf.NSO_VisualizzazioneDaToolbar(oCleCnso.strDittaCorrente,
                                                            NTSCStr(grvNso.NTSGetCurrentDataRow().Item("or_id")),
                                                            NTSCDate(grvNso.NTSGetCurrentDataRow().Item("or_issue_date")),
                                                            NTSCStr(grvNso.NTSGetCurrentDataRow().Item("or_buyer_customer_party_endpoint_id")))
        Catch ex As Exception
            GestErr(ex, Me)

        Finally

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Takes the same three keys from the current row as the view command, plus two zero arguments,
    ''' and passes them to the Business File archiving call.
    ''' </summary>
    Public Overridable Sub tlbArchivia_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbArchivia.ItemClick

        Try

            If grvNso.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            oCleCnso.ocleBusf.NSO_ArchiviazioneDaToolbar(oCleCnso.strDittaCorrente,
                                                                         NTSCStr(grvNso.NTSGetCurrentDataRow().Item("or_id")),
                                                                         NTSCDate(grvNso.NTSGetCurrentDataRow().Item("or_issue_date")),
                                                                         NTSCStr(grvNso.NTSGetCurrentDataRow().Item("or_buyer_customer_party_endpoint_id")),
                                                                         0, 0)
        Catch ex As Exception
            GestErr(ex, Me)

        Finally

            Me.Cursor = Cursors.Default

        End Try


    End Sub

    ''' <summary>
    ''' Runs on every change of the checked state, so both checking and unchecking the item reset
    ''' all filters.
    ''' </summary>
    Public Overridable Sub tlbAnnullaFiltri_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAnnullaFiltri.CheckedChanged

        ResetAllControls()

    End Sub

    ''' <summary>
    ''' Imports from the configured folders, then reloads the grid. An error skips the reload.
    ''' </summary>
    Public Overridable Sub tlbImportaDaCartelle_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaNsoDaCartelle.ItemClick

        Me.Cursor = Cursors.WaitCursor

        Try
            ImportaNsoCartelle()
            LeggiOrdiniNSO()

        Catch ex As Exception
            GestErr(ex, Me)

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub

#End Region

#Region "Ricerca dati"
    ''' <summary>
    ''' The grid is reloaded only when Salva returns True.
    ''' </summary>
    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, e As System.EventArgs) Handles cmdRicerca.Click

        If Salva() Then
            LeggiOrdiniNSO()
        End If

    End Sub
#End Region

#Region "Gestione file schedulazioni \ batch"

    ''' <summary>
    ''' Writes to the default log file SchedBF.txt.
    ''' </summary>
    Public Overridable Sub ScriviFileSchedulazioni(ByVal text As String)
        ScriviFileSchedulazioni(text, "SchedBF.txt")
    End Sub

    ''' <summary>
    ''' Writes to AscDir. It appends when the file exists and has at most MAX_LINEE_FILE_SCHED
    ''' lines, and otherwise replaces the file with this message alone. For example, with a limit of
    ''' 100, a 100-line file grows to 101 lines, and the next call then rewrites it to a single
    ''' line. Any I/O error is swallowed.
    ''' </summary>
    Public Overridable Sub ScriviFileSchedulazioni(ByVal text As String, NomeFile As String)

        Dim pathName As String = ""
        Dim scriviAccodando As Boolean = True

        Try

            pathName = Path.Combine(oApp.AscDir, NomeFile)

            ' Se il file ha al massimo MAX_LINEE_FILE_SCHED righe accoda il messaggio su una nuova riga,
            ' altrimenti riscrive il file con il solo messaggio.
            If File.Exists(pathName) Then
                If File.ReadAllLines(pathName).Length > MAX_LINEE_FILE_SCHED Then
                    scriviAccodando = False
                End If
            Else
                scriviAccodando = False
            End If

            If scriviAccodando Then
                ' The line break is written before the text, so each message sits on its own line
                ' and the file never ends with an empty line.
                File.AppendAllText(pathName, vbCrLf & text)
            Else
                File.WriteAllText(pathName, text)
            End If

        Catch ex As Exception
            ' non scrive nulla
        End Try

    End Sub

#End Region

End Class

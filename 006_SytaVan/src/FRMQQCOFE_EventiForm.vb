' Drives a document console form: it loads the TESTA table of dsCofe into the grvCofa grid and
' hands queries, checks, imports and deletions to the entity oCleCofe. Load runs a chain of gate
' checks and closes the form at the first one that fails, then prepares controls, filters and row
' colouring. ApriConsole is the central refresh: it validates filters, asks oCleCofe to fill
' dsCofe, and rebinds the grid through CaricaGriglia, which then updates the row count and toolbar
' state through SetStato. When opened with call parameters, the form runs an automatic
' simplified-invoicing flow on first activation: reload, delete the removable generated invoices,
' import, reload. Child dialogs share oCleCofe as their entity and report results back through a
' CLE__CLDP object.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DATE
Imports DevExpress.XtraEditors
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP

Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports SytaVan.CLE__ENTITY

Partial Public Class FRMQQCOFE
    Inherits FRM__CHIL

    ' Nota:  per creare un gestore di eventi di questo file, avviare BNModificaEventArgs.exe dalla cartella \BIN.


    '********************************************************************
    Public Overrides Sub GestisciEventiEntity(sender As System.Object, ByRef e As NTSEventArgs)
        '********************************************************************
        '** GESTIONE PERSONALIZZATA DEGLI EVENTI DELL'ENTITA E DEL NOTIFIER **

        Try

            ' Events of this type are consumed here: the message goes to IS_ShowFileOnSbc and the
            ' base handler is skipped. Every other event type falls through to
            ' MyBase.GestisciEventiEntity.
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then '< TIPOEVENTO
                IS_ShowFileOnSbc(e.Message)
                Exit Sub
            End If '> TIPOEVENTO

            MyBase.GestisciEventiEntity(sender, e)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Each gate below closes the form and exits at the first failure, so the later initialisation
    ''' never runs on a form that is closing. Of the failing gates, only the opening check shows its
    ''' message from here.
    ''' </summary>
    Public Overridable Sub FRMQQCOFE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strMessaggio As String = Nothing
            ' strMessaggio is filled by the entity and then shown to the user before the form
            ' closes.
            If Not oCleCofe.VerificheAperturaMaschera(strMessaggio) Then
                oApp.MsgBoxErr(strMessaggio)
                Me.Close()
                Exit Sub
            End If
            If Not oCleCofe.Init_BusinessFile() Then
                Me.Close()
                Exit Sub
            End If

            ' Verifica componenti BusinessFile
            If Not VerificaComponentiBf() Then Me.Close() : Exit Sub

            If Not oCleCofe.Init_ModuliLicenza() Then
                Me.Close()
                Exit Sub
            End If
            ' Verifica se c'è qualche fase attiva (sono collegato ad almeno un clifor abilitato)
            Dim bFaseAttiv As Boolean
            ' A failed active-phase check only informs the user; loading continues either way.
            If Not oCleCofe.VerificaFEAttive(bFaseAttiv, strMessaggio) Then
                oApp.MsgBoxInfo(strMessaggio)
            End If

            ' Controls and tab order are set before the rules, and PulisciFiltri fills the default
            ' filter values before SetStato decides toolbar and column visibility. No search has
            ' run yet at this point.
            Call InitControls()
            Call NTSCorreggiTabIndex(Me)
            Call GctlSetRoules()
            Call PulisciFiltri()
            Call SetStato()
            Call CheckTabellaBolli()
            Call ColoraRighe()
            ' The second protocol control is shown only when the entity reports that it exists.
            hh_di_prot_tel2.Visible = oCleCofe.IsExistProt2()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row-level conditional style: a grid row whose xx_chek_primanota value equals "N" gets
    ''' a light goldenrod background. HighPriority lets this colour win over other appearances.
    ''' Returns True on success; on an exception the error goes to GestError and the function
    ''' returns its default, False.
    ''' </summary>
    Public Overridable Function ColoraRighe() As Boolean
        Try
            ' Formattazione condizionale delle righe della grid che non sono state confermate
            Dim oFormattazione As New DevExpress.XtraGrid.StyleFormatCondition
            ' colore celle 
            With oFormattazione.Appearance
                .BackColor = Color.LightGoldenrodYellow
                .BackColor2 = Color.LightGoldenrodYellow
            End With

            oFormattazione.Appearance.Options.UseBackColor = True
            oFormattazione.ApplyToRow = True
            With oFormattazione.Appearance.Options
                .HighPriority = True
                .UseBackColor = True
                .UseForeColor = True
            End With

            ' The condition tests only this column's value, but ApplyToRow paints the whole row.
            oFormattazione.Column = grvCofa.Columns("xx_chek_primanota")

            oFormattazione.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal

            oFormattazione.Value1 = "N"

            grvCofa.FormatConditions.AddRange(New DevExpress.XtraGrid.StyleFormatCondition() {oFormattazione})
            grvCofa.FormatConditions.Add(oFormattazione)

            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ' Verifica la compatibilità delle versioni dei componenti di fatturazione elettronica rispetto a quelli di businessfile
    Public Overridable Function VerificaComponentiBf() As Boolean
        ' Compares this form's own assembly name and version with the check in
        ' oCleCofe.VerificaVersioneDll. The form is rejected only when that call returns True and
        ' also sets bVersioneNonValida. If the call itself returns False, the function still
        ' returns True.
        Dim iDBAgg As Integer = 0
        Dim iDBDaAgg As Integer = 0
        Dim strLibraryToCheck As String = GetType(FRMQQCOFE).Assembly.GetName().Name
        Dim strVersionToCheck As String = GetType(FRMQQCOFE).Assembly.GetName().Version.ToString

        Dim strMessaggio As String = ""
        ' The database update and the FE parameter refresh run before the version check, each time
        ' the form loads.
        oCleCofe.AggiornaDatabaseBusiness(iDBAgg, iDBDaAgg)

        ' Verifica compatibilità versione .exe con versione dei DLL

        oCleCofe.AggiornaParametriFe()

        Dim bVersioneNonValida As Boolean
        If oCleCofe.VerificaVersioneDll(strLibraryToCheck, strVersionToCheck, strMessaggio, bVersioneNonValida) AndAlso bVersioneNonValida Then Return False

        Return True
    End Function

    ''' <summary>
    ''' lblTabellaBolli starts hidden and becomes visible only when the entity check succeeds and
    ''' reports bVis = False. A failed check leaves the label hidden.
    ''' </summary>
    Public Overridable Function CheckTabellaBolli() As Boolean
        Try
            Dim bVis As Boolean = True
            lblTabellaBolli.Visible = False
            If oCleCofe.CheckTabellaBolli(bVis) Then
                If bVis = False Then
                    lblTabellaBolli.Visible = True
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Runs on first activation, when modal dialogs can be shown. Automatic mode starts only when
    ''' oCallParams.ctlPar1 is set. That value must be a Dictionary(Of Integer, String()); any other
    ''' type makes CType throw, and GestErr reports the error.
    ''' </summary>
    Public Overridable Sub FRMQQCOFE_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            ' UTILIZZATO PER EVENTUALI LANCI DI DIALOGHI MODALI O MESSAGGI CHE OTTENGONO IL CONTROLLO (ES: FRMXMSG) E LANCIATI IN NEW

            Me.Cursor = Cursors.WaitCursor


            ' Verifica se è in corso la fatturazione semplificata lanciato automaticamente da Fatture/Note di credito
            '       Se in corso procedi con la fatturazione semplificata automatica
            ' Richiama la main maschera di importazione per creare le fatture (DocCorr() e DocRig())

            If Not oCallParams Is Nothing AndAlso Not oCallParams.ctlPar1 Is Nothing Then

                oCleCofe.docContabDaProceduraAut = CType(oCallParams.ctlPar1, Dictionary(Of Integer, String()))

                If Not oCallParams.ctlPar2 Is Nothing Then
                    ' The optional year from ctlPar2 overwrites the current year that
                    ' PulisciFiltri placed in edAnno, so the later ApriConsole searches that year.
                    edAnno.Text = NTSCStr(oCallParams.ctlPar2)
                End If

                GestioneFatturazioneSemplificata()

                ' When bPar1 is set, the form closes after the automatic flow whatever that flow
                ' returned.
                If oCallParams.bPar1 Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Closing is cancelled when the pending-data validation fails or throws, so the form stays
    ''' open.
    ''' </summary>
    Public Overridable Sub FRMQQCOFE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not ValidazioniPreAzioni() Then
                e.Cancel = True
            End If
        Catch ex As Exception
            e.Cancel = True
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Releases the license modules acquired by Init_ModuliLicenza during Load.
    ''' </summary>
    Public Overridable Sub FRMQQCOFE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.Cursor = Cursors.WaitCursor
            oCleCofe.Release_ModuliLicenza()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Gestione fattura Semplificata"

    ''' <summary>
    ''' Verifica se è in corso la fatturazione semplificata lanciato automaticamente da Fatture/Note di credito.
    '''     Se in corso procedi con la fatturazione semplificata automatica:
    ''' 1) Richiama la main maschera di importazione per creare le fatture (DocCorr() e DocRig())
    ''' 2) Express verifica la compatibilità degli articoli presenti sulla fattura elettronica e su Express (nello stesso modo di quando si crea una fattura cliente manuale) e mostra gli articoli non compatibili 
    ''' 3) Apre console in stato imp (da importare)
    ''' 4) Apre in automatico la Maschera di import
    '''    - Onde far sì che la creazione della fattura elettronica sia trasparente all'utente, la posizione a cursore sulla riga della fatture da generare sarà automatica
    '''    - Premo "importa" e parte l'importazione
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GestioneFatturazioneSemplificata() As Boolean
        ' Does nothing and returns True when docContabDaProceduraAut is empty or Nothing. Setting
        ' bFatturazioneSemplificata first makes ApriConsole apply the extra filters and select
        ' every loaded row. It also makes SetStato hide the top panel and the import buttons.
        Dim oFrm As FRMIMPORT = Nothing
        Dim ocldp As New CLE__CLDP

        Try
            If Not oCleCofe.docContabDaProceduraAut Is Nothing AndAlso oCleCofe.docContabDaProceduraAut.Count > 0 Then
                oCleCofe.bFatturazioneSemplificata = True
                ' The first load fills dsCofe, so the deletion step works on the documents that
                ' currently match the filters.
                If Not ApriConsole() Then Return False
                ' Elimino eventuali fatture presenti in DOC_COFE per i documenti fatturati automaticamente
                If Not CancellazioneDaFatturazioneSemplificata() Then Return False

                ' ShowDialog is not called here. The import form gets the shared entity and is
                ' driven directly through ImportDaFatturazioneSemplificata.
                oFrm = CType(NTSNewFormModal("FRMIMPORT"), FRMIMPORT)
                oFrm.InitEntity(oCleCofe)
                oFrm.Init(oMenu, ocldp, DittaCorrente, Nothing)
                oFrm.ImportDaFatturazioneSemplificata()

                ' The second load refreshes the grid with the result of the import.
                If Not ApriConsole() Then Return False
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Runs on every exit path, including the early Return False calls; when oFrm is still
            ' Nothing, DisposeFormSecondaria does nothing.
            Call DisposeFormSecondaria(oFrm)
        End Try
    End Function

    ''' <summary>
    ''' Si effettua la cancellazione delle fatture non importate nell'area di contabilità e generate automaticamente 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CancellazioneDaFatturazioneSemplificata() As Boolean
        Dim strFilter As String = ""
        Dim adrDaCancellare() As DataRow = Nothing
        Dim strMsgCancellazioneRiuscita As String = ""
        Dim strMsgErroreCancellazione As String = ""
        Dim strErrMsgCancellazione As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Salva tutto i dati pendenti
            ValidazioniPreAzioni()

            ' A missing or empty TESTA table counts as success, with nothing to delete.
            If dsCofe Is Nothing OrElse dsCofe.Tables(TESTA) Is Nothing OrElse dsCofe.Tables(TESTA).Rows.Count = 0 Then Return True

            ' Eseguo la cancellazione per i soli righe
            ' - non importate (xx_stato <> 'IMP') 

            strFilter = "(xx_stato <> " & CStrSQL("IMP") & " AND xx_stato <> " & CStrSQL("ARC") & " AND xx_stato <> " & CStrSQL("FIR") & ") "

            ' - con stato in DocEasy diverso dagli stati per la cancellazione
            strFilter &= " OR (xx_stato_doceasy <> '' "
            ' strFilter matches the rows that must be kept. These are rows whose xx_stato is none
            ' of IMP, ARC or FIR, and rows whose DocEasy state is not empty and falls outside
            ' StatiDocEasyCancellabili. That list is inserted as it is into NOT IN, so it must
            ' already be a SQL-ready value list. With an empty list, every row with any DocEasy
            ' state is kept. Example: xx_stato IMP with an empty DocEasy state fails both parts,
            ' so the row is deleted.
            If oCleCofe.StatiDocEasyCancellabili().Trim() <> "" Then
                strFilter &= " AND xx_stato_doceasy NOT IN (" & oCleCofe.StatiDocEasyCancellabili().Trim() & ")"
            End If
            strFilter &= ")"

            ' Kept rows are not deleted. Each one only adds a log entry with type, number, series
            ' and year, plus a reason that depends on whether it has a DocEasy state.
            adrDaCancellare = dsCofe.Tables(TESTA).Select(strFilter)

            ' Each kept row adds its identification line and one of two explanations, followed by
            ' a blank separator.
            For Each adrFatt As System.Data.DataRow In adrDaCancellare
                strMsgErroreCancellazione &= vbNewLine & NTSCStr(adrFatt("xx_tipork")) & " numero:  " & NTSCInt(adrFatt("hh_numdoc")) & " - serie: '" & NTSCStr(adrFatt("hh_serie")) & "' - anno: " & NTSCInt(adrFatt("hh_anno"))
                If NTSCStr(adrFatt("xx_stato_doceasy")).Trim() <> "" Then
                    strMsgErroreCancellazione &= vbNewLine & "È archiviato in DocEasy, è necessario rimuoverlo da DocEasy, rileggere lo stato e quindi cancellare e ri-generare la fattura"
                Else
                    strMsgErroreCancellazione &= vbNewLine & "È in uno stato per il quale non è possibile eseguire la cancellazione, provare a ri-elaborare la fattura"
                End If
                strMsgErroreCancellazione &= vbNewLine & vbNewLine
            Next

            ' Eseguo la cancellazione per tutte le altre fatture generate automaticamente
            adrDaCancellare = dsCofe.Tables(TESTA).Select("NOT (" & strFilter & ")")
            ' The complement of the filter goes to the entity for the actual deletion. A False
            ' return stops the flow. Error text returned alongside a True result is only appended
            ' to the log.
            If Not oCleCofe.CancellazioneDocumentiFattSemplificata(adrDaCancellare, strErrMsgCancellazione) Then Return False

            If strErrMsgCancellazione.Trim() <> "" Then
                strMsgErroreCancellazione &= vbNewLine & vbNewLine & "ERRORI CANCELLAZIONE ALTRE FATTURE:" & vbNewLine & strErrMsgCancellazione
            End If

            ' The log is written only when some row was kept or the deletion reported errors.
            If strMsgErroreCancellazione.Trim() <> "" Then
                oCleCofe.ScriviLog("BNQQCOFE_CancFattSempl", "FATTURAZIONE SEMPLIFICATA - CANCELLAZIONE", strMsgErroreCancellazione)
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region

    ''' <summary>
    ''' A manual search clears the id list, sets the back-colour mode to OK, and then reloads
    ''' through ApriConsole.
    ''' </summary>
    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            oCleCofe.l_idDatiGenerali = New List(Of Integer)
            strGrvCofaBackColorType = "OK"
            ApriConsole()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the filter validation, the extra simplified-invoicing filters or the
    ''' entity query fails. AndOrClienti stays empty unless the extra filters fill it.
    ''' </summary>
    Public Overridable Function ApriConsole() As Boolean
        Dim AndOrClienti As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            If Not ValidazioniPreAzioniFiltra() Then Return False

            If oCleCofe.bFatturazioneSemplificata AndAlso Not oCleCofe.FiltriAggiuntiviRicercaFatturazioneSemplificata(False, AndOrClienti) Then Return False

            ' Text fields are converted with NTSCInt and NTSCDate before the query. The combos
            ' pass their SelectedValue, and dsCofe goes to the entity so that CaricaGriglia can
            ' read the TESTA table afterwards.
            If Not oCleCofe.ApriConsole(NTSCInt(edAnno.Text), cmbTipoDoc.SelectedValue, edDaSerie.Text, edASerie.Text, NTSCInt(edDaNumero.Text), NTSCInt(edANumero.Text), NTSCInt(edDaConto.Text), NTSCInt(edAConto.Text), NTSCDate(edDaData.Text), NTSCDate(edAData.Text), cmbStato.SelectedValue, cmbStatoInvioDocEasy.SelectedValue, cmbStatoInvioPEC.SelectedValue, AndOrClienti, cbTipoCliente.SelectedValue, dsCofe) Then Return False

            CaricaGriglia()

            If oCleCofe.bFatturazioneSemplificata Then
                ' In simplified mode every visible row is marked xx_selezionato = S right after
                ' loading.
                SelezionaRighe(True)
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The grid is unbound before AcceptChanges and rebound afterwards, so the reset row states are
    ''' in place before the grid sees the table. AcceptChanges marks every loaded row as unchanged.
    ''' </summary>
    Public Overridable Sub CaricaGriglia()
        Try
            If dsCofe Is Nothing OrElse dsCofe.Tables.IndexOf(Me.TESTA) < 0 Then Exit Sub

            dcCofe.DataSource = Nothing
            dsCofe.Tables(TESTA).AcceptChanges()
            dcCofe.DataSource = dsCofe.Tables(TESTA)
            grCofa.DataSource = dcCofe

            ' The focus moves to the first row only when there is one.
            If dsCofe.Tables(TESTA).Rows.Count > 0 Then
                grvCofa.NTSMoveFirstRowColunn()
                grCofa.Focus()
            End If

            ' The count and the toolbar state are refreshed after each rebind, so they always
            ' match the loaded table.
            SetNumRigheTrovate()
            SetStato()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub SetNumRigheTrovate()
        Try
            If dsCofe.Tables.Contains(TESTA) Then
                ' The label shows all loaded rows, not only the selected ones.
                lblStatoAzione.Text = $"Documenti trovati: {dsCofe.Tables(TESTA).Rows.Count}"
            Else
                lblStatoAzione.Text = ""
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub cmdCheck_Click(sender As Object, e As EventArgs) Handles cmdCheck.Click
        Try
            Dim bProseguiDopoCheck As Boolean = False
            ' Manual checks use CHK mode. The dialog then receives an empty table, and the
            ' go-ahead flag is not used here.
            CheckDocumenti("CHK", bProseguiDopoCheck)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' In INV mode, only rows with xx_selezionato = 'S' are copied into dtDaCheck, which has the
    ''' TESTA schema through Clone. If there are none, the method returns early with
    ''' bProseguiDopoCheck False. Other modes pass an empty DataTable. After the dialog closes, INV
    ''' mode reads the go-ahead flag and the id list from ocldp.
    ''' </summary>
    Public Overridable Sub CheckDocumenti(strChekType As String, ByRef bProseguiDopoCheck As Boolean)
        Dim oFrm As FRMCHECKFE = Nothing
        Dim ocldp As New CLE__CLDP
        Dim dtDaCheck As New DataTable
        Try
            If strChekType = "INV" Then
                bProseguiDopoCheck = False
                If dsCofe Is Nothing OrElse dsCofe.Tables(TESTA) Is Nothing Then Exit Sub
                If dsCofe.Tables(TESTA).Rows.Count = 0 Then Exit Sub

                dtDaCheck = dsCofe.Tables(TESTA).Clone
                'Carica solo le righe selezionate
                Dim dr() As DataRow = dsCofe.Tables(TESTA).Copy.Select("xx_selezionato='S'")
                For Each r As DataRow In dr
                    dtDaCheck.ImportRow(r)
                Next
                If dtDaCheck.Rows.Count = 0 Then Exit Sub
            End If

            oFrm = CType(NTSNewFormModal("FRMCHECKFE"), FRMCHECKFE)
            oFrm.InitEntity(oCleCofe)
            ocldp.ctlPar1 = dtDaCheck
            ocldp.strPar1 = strChekType
            oFrm.Init(oMenu, ocldp, DittaCorrente, Nothing)

            ' The dialog receives the filters as displayed text, not the SelectedValue values that
            ' ApriConsole uses.
            With oFrm.FiltroCorrente
                .TipoDoc = cmbTipoDoc.Text
                .DaSerie = edDaSerie.Text
                .ASerie = edASerie.Text
                .SerieMaxLen = oCleCofe.SerieMaxLen
                .DaConto = edDaConto.Text
                .AConto = edAConto.Text
                .Stato = cmbStato.Text
                .StatoDocEasy = cmbStatoInvioDocEasy.Text
                .Anno = edAnno.Text
                .DaNumero = edDaNumero.Text
                .ANumero = edANumero.Text
                .DaData = edDaData.Text
                .AData = edAData.Text
                .TipoCliente = cbTipoCliente.Text
            End With
            ' Neither mode starts the check on load. Only INV clears the id list and sets the
            ' back-colour mode to KO before the dialog opens.
            If strChekType = "CHK" Then
                oFrm.bStartCheckOnLoad = False
            Else
                oCleCofe.l_idDatiGenerali = New List(Of Integer)
                strGrvCofaBackColorType = "KO"
                oFrm.bStartCheckOnLoad = False
            End If
            oFrm.ShowDialog()
            ocldp.ctlPar1 = Nothing
            ocldp.strPar1 = ""

            ' When the dialog sets bPar1 in INV mode, ctlPar2 must hold a List(Of Integer), which
            ' replaces l_idDatiGenerali.
            If strChekType = "INV" And ocldp.bPar1 Then
                bProseguiDopoCheck = ocldp.bPar1
                oCleCofe.l_idDatiGenerali = CType(ocldp.ctlPar2, List(Of Integer))
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Call DisposeFormSecondaria(oFrm)
        End Try
    End Sub

    ''' <summary>
    ''' The defaults cover the widest ranges: numbers and accounts from 0 to 999999999, dates from
    ''' 01/01/1900 to 31/12/2099, and the current year. The series bounds and the maximum series
    ''' length come from the entity.
    ''' </summary>
    Public Overridable Sub PulisciFiltri()
        Try
            cmbTipoDoc.SelectedIndex = 0
            edAnno.Text = Now.Year.ToString()

            'Imposta max len della serie e gli intervalli da serie a serie di default
            edDaSerie.nMaxLen = oCleCofe.SerieMaxLen
            edASerie.nMaxLen = oCleCofe.SerieMaxLen

            edDaSerie.Text = oCleCofe.SerieValDaSerie()
            edASerie.Text = oCleCofe.SerieValASerie()

            edDaNumero.Text = "0"
            edANumero.Text = "999999999"
            edDaConto.Text = "0"
            edAConto.Text = "999999999"
            edDaData.Text = "01/01/1900"
            edAData.Text = "31/12/2099"
            ' The status, DocEasy status and customer-type combos are reset to fixed values rather
            ' than to an index.
            cmbStato.SelectedValue = "$$$"
            cmbStatoInvioDocEasy.SelectedValue = ""
            cbTipoCliente.SelectedValue = "%%%%"
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub grCofa_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grCofa.DoubleClick
        Try
            ' A double-click on the grid hands over to ApriDatiOrdine.
            ApriDatiOrdine()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub ImportaDocumenti()
        Dim oFrm As FRMIMPORT = Nothing
        Dim ocldp As New CLE__CLDP

        Try
            oFrm = CType(NTSNewFormModal("FRMIMPORT"), FRMIMPORT)
            oFrm.InitEntity(oCleCofe)
            oFrm.Init(oMenu, ocldp, DittaCorrente, Nothing)
            oFrm.ShowDialog()

            ' The console reloads only when the import dialog sets bPar1 in the shared ocldp.
            If ocldp.bPar1 Then
                ApriConsole()
                SetStato()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Call DisposeFormSecondaria(oFrm)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts Nothing. Dispose errors are reported through GestErr and do not propagate.
    ''' </summary>
    Public Overridable Sub DisposeFormSecondaria(ByVal form As FRM__CHIL)
        Try
            If Not form Is Nothing Then
                form.Dispose()
                form = Nothing
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub SelezionaRighe(bSeleziona As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Writes S or N by visible row index through the grid view, so rows hidden by grid
            ' filtering keep their value. AcceptChanges then marks these edits as unchanged.
            For row As Integer = 0 To grvCofa.RowCount - 1
                grvCofa.SetRowCellValue(row, "xx_selezionato", IIf(bSeleziona, "S", "N").ToString())
            Next
            dsCofe.Tables(TESTA).AcceptChanges()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub SetStato()
        Try
            ' When rows are loaded, the select and deselect buttons go through GctlSetVisEnab;
            ' with no rows they are plainly disabled.
            If Not dsCofe Is Nothing AndAlso dsCofe.Tables(TESTA).Rows.Count > 0 Then
                GctlSetVisEnab(tlbSelezTutto, False)
                GctlSetVisEnab(tlbDeselezTutto, False)
            Else
                tlbSelezTutto.Enabled = False
                tlbDeselezTutto.Enabled = False
            End If

            SetStatoRiga()

            ' Simplified mode hides the filter panel, import and notification download.
            If oCleCofe.bFatturazioneSemplificata Then
                pnTop.Visible = False
                tlbImporta.Visible = False
                tlbScaricoNotifiche.Visible = False
            End If

            ' Colonne e tasti per DOCEASY non enabler
            If Not oCleCofe.GestioneDocEasy() Or oCleCofe.bGestioneSdiDocEasyCongiunta Then
                GctlSetVisEnab(tlbScaricoNotifiche, True)
                GctlSetVisEnab(tlbViewNotifiche, True)
                GctlSetVisEnab(xx_stato_sdi, True)
                GctlSetVisEnab(xx_stato_pa, True)
                GctlSetVisEnab(xx_id_sdi, True)
                GctlSetVisEnab(xx_data_invio_sdi, True)
                GctlSetVisEnab(xx_data_presa_carico_pa, True)
                GctlSetVisEnab(xx_u_msg_id_pec, True)
            Else
                tlbScaricoNotifiche.Visible = False
                tlbViewNotifiche.Visible = False
                xx_stato_sdi.Visible = False
                xx_stato_pa.Visible = False
                xx_id_sdi.Visible = False
                xx_data_invio_sdi.Visible = False
                xx_data_presa_carico_pa.Visible = False
                xx_u_msg_id_pec.Visible = False
            End If

            If oCleCofe.GestioneDocEasy() Or oCleCofe.bGestioneSdiDocEasyCongiunta Then
                GctlSetVisEnab(xx_stato_doceasy, True)
                GctlSetVisEnab(tlbAggiornaStatoDocEasy, True)
                GctlSetVisEnab(tlbArchiviaFatturaDocEasy, True)
                GctlSetVisEnab(tlbModificaMassStatiDocEasy, True)
            Else
                xx_stato_doceasy.Visible = False
                tlbAggiornaStatoDocEasy.Visible = False
                tlbArchiviaFatturaDocEasy.Visible = False
                tlbModificaMassStatiDocEasy.Visible = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
'>FRMQQCOFE

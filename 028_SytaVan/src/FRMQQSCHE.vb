' Maintains the rows of the LANBERIA_FEPA_SchemiFattureDifferite table, with a grid on the left
' listing the schemes and bound editors for the current one. Init must run before the form loads.
' It picks the company, creates the entity through NTSIstanziaDll and initialises it on that
' table. Load then fills the combo, sets up the controls, opens the dataset through oCleSche.Apri
' and binds both the grid and the editors to the single BindingSource dcSche. New, closing, grid
' row updates and entering the filter box all call Salva first, and its False result stops the
' action. SetStato keeps nEditMode and the lock on the code editor in step.
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLN__STD
Public Class FRMQQSCHE

#Region " Dichiarazioni "

    ''' <summary>
    ''' Load reads strParam from this object. A value starting with NUOV; asks for a new scheme, and
    ''' any other value's text from the sixth character on is a scheme code to select. It may be
    ''' Nothing, which Load checks.
    ''' </summary>
    Public oCallParams As CLE__CLDP        'CLasse Parameters della window

    ''' <summary>
    ''' Typed reference to the entity created in Init. Opening, new rows, pre-save checks, saving
    ''' and restoring all go through it.
    ''' </summary>
    Public oCleSche As CLEQQSCHE     'Creazione entity specifica cliente/form
    ''' <summary>
    ''' Filled by oCleSche.Apri in Load and disposed in FormClosed. Every lookup uses the table name
    ''' that Init passes to the entity.
    ''' </summary>
    Public dsSche As DataSet
    ''' <summary>
    ''' A single source shared by the grid and the editors, so the grid's current row is the record
    ''' the editors show. Its Filter is set by edLista_ValidatedAndChanged.
    ''' </summary>
    Public dcSche As New BindingSource

    ''' <summary>
    ''' Holds the last value given to SetStato: 1 when an existing record is open with its code
    ''' locked, 2 for a new record.
    ''' </summary>
    Public nEditMode As Int32                               'Indicateore Stato di inserimento

#End Region


#Region " Init "

    ''' <summary>
    ''' Returns False if the entity cannot be created or its Init fails, and then the form must not
    ''' be shown, since Load uses oCleSche straight away. An empty Ditta falls back to the
    ''' application's current company.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'Assegnazione variabili private
        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = "" ' v9 QQSCHE" se doc imposto il tipo documento altrimenti lascio senza parametro

        'Inizializzazione form 
        Call InitializeComponent()
        ' Set after InitializeComponent so the designer size becomes the smallest size the user
        ' can shrink the form to.
        Me.MinimumSize = Me.Size

        Dim sErrMsg As String = ""
        Dim cleTmpEnt As Object = Nothing

        'Istanziazione entity da cliententity
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQSCHE", "BEQQSCHE", cleTmpEnt, sErrMsg, False) Then
            ' The loader's error text is shown between vertical bars inside the translated
            ' message.
            oApp.MsgBoxErr(oApp.Tr(Me, 128049428564715938, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErrMsg & "|"))
            Return False
        End If
        ' The Object filled by NTSIstanziaDll is converted to CLEQQSCHE here. The RemoteEvent
        ' handler is then attached before the entity's own Init, so events raised during that call
        ' already reach GestisciEventiEntity.
        Me.oCleSche = cleTmpEnt
        '
        AddHandler oCleSche.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)
        '
        'inizializzazione Entity e assegnazione a finestra
        If Not Me.oCleSche.Init(oApp, NTSScript, oMenu.oCleComm, "LANBERIA_FEPA_SchemiFattureDifferite") Then
            Return False
        End If
        Return True
    End Function


#End Region


#Region "Init Controls"
    Public Overridable Sub InitControls()
        ' The begin/end calls wrap all of the setup. The inner Try lets a missing image skip the
        ' remaining glyphs without stopping the parameter setup below it.
        InitControlsBeginEndInit(Me, False)
        Try
            Try
                tlbPanelLeft.GlyphPath = oApp.ChildImageDir & "\PnLeftOpen.png"
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.png"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.png"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.png"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.png"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.png"

            Catch ex As Exception
                'Gestione errori
            End Try

            tlbMain.NTSSetToolTip()

            flSchema.NTSSetParam(oMenu, oApp.Tr(Me, 130996735590627457, "Flow schemi di magazzino"))

            grvLista.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775345165, "Elenco voci"))
            ' The scheme code is set up as a number with format "0" and bounds 0 and 9999.
            tb_codschema.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130984639852359332, "Codice"), "0", 4, 0, 9999)
            tb_desschema.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132467141775365146, "Descrizione"), 100, True)
            edTb_note.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775605430, "Note schema"), 200, True)
            ' These check editors are given S and N as their two stored values.
            edtb_codicecommessa.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775675427, "Filtro cod commessa "), "S", "N")
            cbTb_numeroXml.NTSSetParam(oApp.Tr(Me, 132467141775565426, "numero decodifica da xml"))
            edtb_aliquota_iva.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775535579, "Filtro aliquota iva"), "S", "N")
            edtb_periodo_di_competenza.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775545430, "Filtro periodo di competenza"), "S", "N")
            edtb_contabilizzazione_automatica.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775525429, "contabilizzazione automatica"), "S", "N")
            edLista.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775735438, "Filtra elenco voci"), 0, True)
            edtb_ultagg.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775615437, "ultimo aggiornamento"), 100, True)
            edtb_operat.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775635438, "operatore"), 100, True)
            edLista.NTSDbField = "tabella.lista"

            optdaticodartnostro.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775465437, "Filtro altri dati articolo nostro"), "S")
            optdaticodartfornitore.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775475431, "Filtro  altri dati  articolo fornitore"), "S")
            optdaticodartbarcode.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775485576, "Filtro  altri dati articolo barcode"), "S")
            optcodarrnostro.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775495578, "Filtro articolo nostro"), "S")
            optcodartfornitore.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775505580, "Filtro articolo fornitore"), "S")
            optartbarcode.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775515433, "Filtro articolo barcode"), "S")
            optFiltroprezzocalcolato.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775515433, "Filtro prezzo calcolato"), "S")
            optprezzounitario.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775525429, "Filtro prezzo unitario"), "S")

            edtb_articolo_codice_tipo.NTSSetParam(oMenu, oApp.Tr(Me, 132467141775605430, "Articolo Tipo"), 50, True)

            ' Direct row insertion in the grid stays off. tlbNuovo turns it on only around
            ' oCleSche.Nuovo, and grvLista_NTSBeforeRowUpdate skips Salva while it is on.
            grvLista.NTSAllowInsert = False
            grvLista.NTSHideMenuSx()

            '==NTSScriptExec: richiamo qui le procedure di script perché la form è aperta in 
            'modifica e non eseguo NTSScritpExec("BeforeInputRecord")
            NTSScriptExec("InitControls", Me)
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
#End Region


#Region " Gestione Eventi Form "

    Public Overridable Sub FRMQQSCHE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The combo is filled before InitControls and Bindcontrols, so cbTb_numeroXml already
            ' has its data source when its binding is set.
            CaricaCombo()
            InitControls()
            '
            If oCleSche.Apri(DittaCorrente, dsSche) Then
                dcSche.DataSource = dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite")
                ' Freshly loaded rows are marked unchanged, so the first RecordIsChanged check
                ' does not treat the load as an edit.
                dsSche.AcceptChanges()
                '
                If dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite").Rows.Count > 0 Then
                    SetStato(1)
                Else
                    ' An empty table opens straight into a new record.
                    tlbNuovo_ItemClick(Nothing, Nothing)
                End If
                '
                Bindcontrols()

                grLista.DataSource = dcSche

                ' Restores the list width saved in FormClosing. It is applied only if it is
                ' positive and leaves at least 100 pixels of the form. For example, on a 900-pixel
                ' form a saved 700 is used, but 850 is ignored because 850 is not at most 800.
                Dim nOldWidth As Integer = NTSCInt(oMenu.GetSettingBus("BSQQSCHE", "Recent", ".", "spSplitter", "0", " ", "0"))
                If nOldWidth <= Me.Width - 100 AndAlso nOldWidth > 0 Then
                    fmLista.Width = nOldWidth
                End If

                GctlSetRoules()
                If Not oCallParams Is Nothing Then
                    ' When NUOV; is requested, a second new row is not added if the table already
                    ' holds just one added row. That is the state left when the table was empty
                    ' and Load already called tlbNuovo.
                    If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
                        '
                        If Not (dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite").Rows.Count = 1 And dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite").Rows(0).RowState = DataRowState.Added) Then
                            tlbNuovo_ItemClick(Me, Nothing)
                        End If
                    ElseIf Mid(oCallParams.strParam, 6) <> "" Then
                        Dim nCpt As Integer
                        For nCpt = 0 To dcSche.List.Count - 1
                            If CType(dcSche.Item(nCpt), DataRowView)("tb_codschema").ToString() = Mid(oCallParams.strParam, 6) Then
                                dcSche.Position = nCpt
                                Exit For
                            End If
                        Next
                    End If
                End If
            Else
                ' If the entity cannot open the data, the form closes without being used.
                Me.Close()
            End If
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub FRMQQSCHE_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not Salva() Then
                ' Closing is cancelled when the user cancels the save prompt or the save fails.
                ' The splitter width is still stored in either case.
                e.Cancel = True
            End If

            oMenu.SaveSettingBus("BSQQSCHE", "Recent", ".", "spSplitter", fmLista.Width.ToString(), " ", True)
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub


    Public Overridable Sub FRMQQSCHE_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Errors while disposing are ignored so closing always completes.
            dcSche.Dispose()
            If Not dsSche Is Nothing Then
                dsSche.Dispose()
            End If
        Catch
        End Try
    End Sub

    Public Overridable Sub tlbPanelLeft_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPanelLeft.ItemClick
        Try
            ' The toolbar button's pressed state drives both the list panel's visibility and the
            ' splitter.
            If tlbPanelLeft.Down Then
                spSplitter.Enabled = True
                fmLista.Visible = True
            Else
                spSplitter.Enabled = False
                fmLista.Visible = False
            End If
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' Pending changes must be settled first. A cancelled prompt or a failed save leaves
            ' the current record as it was.
            If Not Salva() Then Exit Sub

            ' Sorting and the text filter are cleared so the row added by Nuovo is the last item
            ' of dcSche and MoveLast lands on it.
            grvLista.ClearSorting()

            edLista.Text = ""
            edLista_ValidatedAndChanged(Me.edLista, Nothing)

            grvLista.NTSAllowInsert = True
            oCleSche.Nuovo()
            dcSche.MoveLast()
            grvLista.NTSAllowInsert = False
            SetStato(2)


            ' The changed flag is reset straight after the row is created and before the defaults
            ' are applied.
            oCleSche.bHasChanges = False
            GctlApplicaDefaultValue()

        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            ' Deletion does not go through Salva. It asks only for confirmation.
            If Me.NTSChiediCancella() = DialogResult.No Then Exit Sub

            ' When the last remaining row is removed, the bindings are cleared first so the
            ' editors are not left bound to a row that no longer exists.
            If dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite").Rows.Count = 1 Then
                Me.NTSFormClearDataBinding(Me)
            End If
            dcSche.RemoveAt(dcSche.Position)

            ' Salva(True) writes the removal. If that leaves the table empty, a new record is
            ' started. On failure, ResetItem refreshes the current item in the bound controls.
            If oCleSche.Salva(True) Then
                If dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite").Rows.Count > 0 Then
                    SetStato(1)
                Else
                    tlbNuovo_ItemClick(Nothing, Nothing)
                    SetStato(2)
                End If
            Else
                dcSche.ResetItem(dcSche.Position)
            End If
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            Dim nAns As DialogResult
            ' A Nothing sender means an internal call, such as from Salva after the user chose No,
            ' and it restores without asking.
            If sender Is Nothing Then nAns = DialogResult.Yes Else nAns = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128165218583109093, "Ripristinare le modifiche apportate allo schema corrente?"))
            ' A lone added row is unbound before restoring, since the restore can remove it and
            ' leave the table empty, which then starts a new record.
            If DialogResult.Yes = nAns Then
                '
                If dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite").Rows.Count = 1 AndAlso _
                    dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite").Rows(0).RowState = DataRowState.Added Then
                    Me.NTSFormClearDataBinding(Me)
                End If
                ' The entity gets both the current position and the active filter, so the restore
                ' works on the row the user is looking at.
                oCleSche.Ripristina(dcSche.Position, dcSche.Filter)
                If dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite").Rows.Count > 0 Then
                    SetStato(1)
                Else
                    tlbNuovo_ItemClick(Nothing, Nothing)
                    SetStato(2)
                End If
            End If
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub


    Public Overridable Sub tlbGuida_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Help is reached by sending F1 to the application's own key handling.
            SendKeys.SendWait("{F1}")
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub grvLista_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvLista.NTSBeforeRowUpdate
        Try
            ' While tlbNuovo is adding a row the update goes through without a save prompt.
            ' Otherwise, leaving a row that cannot be saved keeps the grid on it.
            If Me.grvLista.NTSAllowInsert Then Exit Sub
            If Not Salva() Then e.Allow = False
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub
#End Region


#Region "    Procedure varie "
    Public Overridable Sub CaricaCombo()
        Try
            Dim dtDisp As New DataTable()
            ' The entity fills the table. Its cod column is the value stored in tb_numerodocumento
            ' and des is the text shown.
            oCleSche.GetDtDecodNumserie(dtDisp)
            dtDisp.AcceptChanges()
            cbTb_numeroXml.DataSource = dtDisp
            cbTb_numeroXml.ValueMember = "cod"
            cbTb_numeroXml.DisplayMember = "des"

        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    Public Overridable Sub Bindcontrols()
        Try
            ' Existing bindings are removed first so that calling this again does not bind a
            ' control twice.
            Me.NTSFormClearDataBinding(Me)

            'Popolo controlli - uso la Get(nlInfoEntity)
            '==NTSDbField: metto corrispondenza col relativo campo database dell'edit per binding automatico
            edTb_codschema.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_codschema"
            edTb_desschema.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_desschema"
            edTb_note.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_note"
            edtb_ultagg.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_ultagg"
            edtb_operat.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_operat"
            ' The check and option editors bind through their inner NTSText control, not through
            ' the editor itself.
            edtb_codicecommessa.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_codicecommessa"
            edtb_contabilizzazione_automatica.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_contabilizzazione_automatica"
            optprezzounitario.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_prezzounitario"
            optFiltroprezzocalcolato.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_prezzocalcolato"
            edtb_periodo_di_competenza.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_periodo_di_competenza"
            edtb_aliquota_iva.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_aliquota_iva"
            optartbarcode.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_codice_articolo_barcode"
            optcodartfornitore.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_codice_articolo_fornitore"
            optcodarrnostro.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_codice_articolo_nostro"
            optdaticodartbarcode.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_altridati_codart_barcode"
            optdaticodartfornitore.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_altridati_codart_fornitore"
            optdaticodartnostro.NTSText.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_altridati_codart_nostro"

            edtb_articolo_codice_tipo.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_articolo_codice_tipo"
            cbTb_numeroXml.NTSDbField = "LANBERIA_FEPA_SchemiFattureDifferite.tb_numerodocumento"

            'Associazione BindingSource-controlli
            Me.NTSFormAddDataBinding(dcSche, Me)


        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when nothing blocks the caller: the user saved successfully, chose No and had
    ''' the changes restored, or the prompt returned another answer. Failed pre-save checks, a
    ''' failed save or Cancel return False. An exception also gives False, the function's default
    ''' value, after GestErr.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            ' The value still being typed is pushed into the row first, so the checks and
            ' RecordIsChanged see it.
            Me.ValidaLastControl()

            'Preliminari a salvataggio:
            If Not oCleSche.ControlliPreSalva Then
                Return False
            End If

            'rimetto in struttura eventuali record duplicati dopo ripristino a schermo nuovo
            NTSRipristinaNuovoSenzaModifiche(oCleSche.RecordIsChanged, dcSche)

            Select Case Me.NTSChiediSalva(, oCleSche.RecordIsChanged)   'gestisce DialogResult
                Case DialogResult.Yes

                    If Not oCleSche.Salva Then  'Salvataggio componenti testata 
                        Return False
                    End If
                    SetStato(1)

                Case DialogResult.No
                    ' Choosing No throws the edits away through the restore path with no second
                    ' question.
                    tlbRipristina_ItemClick(Nothing, Nothing)
                Case DialogResult.Cancel
                    Return False
            End Select

            Return True

        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Function

    Public Overridable Sub SetStato(ByVal nSetStato As Integer)
        Try
            nEditMode = nSetStato
            ' In edit mode the code is locked and the zoom is forced visible. In any other mode
            ' the code is editable, because a new record needs its key typed in.
            If nSetStato = 1 Then 'GCTL__EDIT

                edTb_codschema.Enabled = False
                edTb_codschema.NTSForzaVisZoom = True
                edTb_codschema.Focus()
            Else

                edTb_codschema.Enabled = True
                edTb_codschema.Focus()
                edTb_codschema.NTSForzaVisZoom = False 'elimino il TAB quando sono in inserimento.

            End If
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub
    Public Overridable Sub edLista_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles edLista.Enter
        Try
            ' The handler does nothing before the form's first activation. After that, if Salva
            ' refuses, focus goes back to the grid so filtering cannot start over unsettled
            ' changes.
            If Not NTSActiveFirstOccured Then Exit Sub 'Occurs dopo ActivateControls()
            If Not Salva() Then grLista.Focus()

        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Only tb_desschema is searched, with a contains match. The matching codes then become an IN
    ''' filter on tb_codschema, so a text matching codes 3 and 7 gives tb_codschema IN (3,7). The
    ''' codes are quoted when the grid column's type is S. Empty text or no match clears the filter.
    ''' </summary>
    Public Overridable Sub edLista_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edLista.ValidatedAndChanged
        Dim strFiltro As String = ""
        Dim rws() As DataRow = Nothing
        Dim i As Integer = 0
        Dim strCampoId As String = "tb_codschema"
        Dim strCampo As String = "tb_desschema"
        Try
            'costruisco il filtro per la ricerca (cerco solo sul primo campo)
            If Me.edLista.Text.Trim() = "" Then
                Me.dcSche.Filter = "" : Exit Sub
            End If
            rws = dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite").Select(strCampo & " like " + CStrSQL("*" + Me.edLista.Text + "*"))

            If rws.Length = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 131218720457904857, "La ricerca non ha restituito nessun risultato"))
                Me.dcSche.Filter = "" : Exit Sub
            End If
            strFiltro = strCampoId + " IN ("

            For i = 0 To rws.Length - 1
                If CType(Me.grvLista.Columns(strCampoId), NTSGridColumn).NTSTipoColonna = "S" Then
                    strFiltro = strFiltro + CStrSQL(rws(i)(strCampoId)) + ","
                Else
                    strFiltro = strFiltro + NTSCStr(rws(i)(strCampoId)) + ","
                End If

            Next
            ' Drops the trailing comma left by the loop and closes the list.
            strFiltro = strFiltro.Substring(0, strFiltro.Length - 1) + ")"
            'imposto la ricerca
            Me.dcSche.Filter = strFiltro
            ' Moves the grid to its first row after the filter is set.
            grvLista.NTSMoveFirstRowColunn()
        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub


    Private Sub edTb_desschema_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles edTb_desschema.EditValueChanged

    End Sub

    Private Sub edTb_note_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles edTb_note.EditValueChanged

    End Sub

#End Region

End Class

' A child form for viewing and editing the linked-invoice rows that the entity holds in one
' dataset table, shown in a grid bound through a BindingSource. The caller must call Init and then
' InitEntity before the form loads, because Load asks the entity to open the data and binds to its
' dataset without checking it. Toolbar buttons and grid row updates pass saving, deleting and
' restoring to the entity. When the entity sets bFatturaFSM10, the form switches to rectification
' layout and blocks new rows once one exists. Closing saves first and then writes the row count,
' plus the date of a single rectification row, into the caller's parameter object.
Partial Public Class FRMDATFTCL
    Inherits FRM__CHIL

    ''' <summary>
    ''' Stays Nothing until InitEntity runs, and Load and Salva dereference it directly.
    ''' </summary>
    Public oCleCofe As CLEQQCOFE
    Public oCallParams As CLE__CLDP 'Per il passaggio dei parametri al chiamante
    ''' <summary>
    ''' Sits between grid and table; its Position and Filter are what the restore button hands to
    ''' the entity.
    ''' </summary>
    Public dcFeCollegate As New BindingSource
    ''' <summary>
    ''' Every lookup in dsDatiFattureCollegate goes through this name, so it must match the table
    ''' the entity fills.
    ''' </summary>
    Public Const TABELLA_DATI_FATTURE_COLLEGATE As String = "LANBERIA_FE_DatiFattureColl"

#Region " Inizializzazioni "

    ''' <summary>
    ''' Returns True only if every step completes; on an exception the error is reported and the
    ''' unassigned result stays False. Controls exist only after InitializeComponent here, so Init
    ''' must precede InitControls and Load.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'Inizializza la Finestra                           
        Try
            oMenu = Menu
            oApp = oMenu.App
            ' An empty Ditta falls back to the application's current company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            InitializeComponent()
            ' Set after InitializeComponent so the designer size becomes the smallest size the
            ' user can shrink to.
            Me.MinimumSize = Me.Size
            oCallParams = Param
            Init = True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    Public Overridable Sub InitEntity(ByRef oCleCofe As CLEQQCOFE)
        'Inizializza l'Entity                           
        Me.oCleCofe = oCleCofe
        ' Removed again in the FormClosed handler, so entity events stop reaching the form once it
        ' is closed.
        AddHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Private Sub FRMDATFTCL_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.oCleCofe IsNot Nothing Then RemoveHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Try
            'Alcuni tastini..

            Try
                tlbNuovo.Glyph = Image.FromFile(oApp.ChildImageDir + "\new.png")
                tlbSalva.Glyph = Image.FromFile(oApp.ChildImageDir + "\save.png")
                tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir + "\delete.png")
                tlbRipristina.Glyph = Image.FromFile(oApp.ChildImageDir + "\restore.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir + "\exit.png")
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            'Controlli NTSGrid
            grvRighe.NTSSetParam(oMenu, "Dettaglio CIG")
            ' Both numeric ids take up to 9 digits with no decimals, from 0 to 999999999.
            id_datigenerali.NTSSetParamNUM(oMenu, "Dati generali", "0", 9, 0D, 999999999D) '“LANBERIA_FE_DatiFattureColl”
            id_datifatturecollegate.NTSSetParamNUM(oMenu, "Id", "0", 9, 0D, 999999999D) '“LANBERIA_FE_DatiFattureColl”
            iddocumento.NTSSetParamSTR(oMenu, "Nr.Ordine", 20)
            codicecig.NTSSetParamSTR(oMenu, "Codice Cig", 15)
            codicecup.NTSSetParamSTR(oMenu, "Codice Cig", 15)
            data.NTSSetParamDATA(oMenu, "Data documento", True)
            codicecommessaconvenzione.NTSSetParamSTR(oMenu, "Cod. commessa/convanzione", 100, True)
            ElementiRettificati.NTSSetParamSTR(oMenu, "Elementi Rettificati", 1000, True)
            numitem.NTSSetParamSTR(oMenu, "Num. item", 20, True)

            'Lancio lo script InitControls per le personalizzazioni
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                ' This event type opens the file named in the event message; every other type goes
                ' to the base handler.
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMDATFTCL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Controls are configured before the data is opened and bound.
            InitControls()
            GctlSetRoules()

            Me.Text = "DETTAGLIO FATTURE COLLEGATE "

            ' If opening fails the form closes at once; Close still raises FormClosing, which
            ' calls Salva.
            If oCleCofe.DatiFattureCollegate_Apri() = False Then
                Me.Close()
                Exit Sub
            End If
            dcFeCollegate.DataSource = oCleCofe.dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE)
            grRighe.DataSource = dcFeCollegate

            ' Default layout for an ordinary invoice; the rectification branch below reverses each
            ' of these.
            ElementiRettificati.Visible = False
            codicecig.Visible = True
            codicecommessaconvenzione.Visible = True
            codicecup.Visible = True
            numitem.Visible = True

            If oCleCofe.bFatturaFSM10 Then
                Me.Text = "DETTAGLIO FATTURE RETTIFICA "
                ElementiRettificati.Visible = True
                codicecig.Visible = False
                codicecommessaconvenzione.Visible = False
                codicecup.Visible = False
                numitem.Visible = False
                ' Insert is allowed only while the table is empty. For example, one loaded row
                ' gives NTSAllowInsert False, so New shows a message instead of adding a second
                ' row. Salva and delete reapply the same rule.
                If oCleCofe.dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Rows.Count > 0 Then
                    grvRighe.NTSAllowInsert = False
                Else
                    grvRighe.NTSAllowInsert = True
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMDATFTCL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' A failed save cancels the close, so the user stays on the form with the unsaved
            ' rows.
            If Salva() = False Then
                e.Cancel = True
                Exit Sub
            End If

            ' strPar1 carries the row count as text, e.g. "3". strPar2 stays empty unless this is
            ' a rectification invoice with exactly one row, in which case it carries that row's
            ' Data value as text.
            oCallParams.strPar1 = oCleCofe.dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Rows.Count.ToString
            oCallParams.strPar2 = ""

            If oCleCofe.bFatturaFSM10 Then
                If oCleCofe.dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Rows.Count = 1 Then
                    oCallParams.strPar2 = oCleCofe.dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Rows(0).Item("Data").ToString
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region " ToolBar "

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' The message appears only in rectification mode; otherwise a new row is always
            ' started.
            If grvRighe.NTSAllowInsert = False AndAlso oCleCofe.bFatturaFSM10 Then
                oApp.MsgBoxInfo("Non è possibile inserire più di una fattura di rettifica collegata.")
            Else
                grvRighe.NTSNuovo("")
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim oDRC As DataRow = Nothing
        Try
            ' Stops when no row is focused, and again at any step whose check or deletion fails.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If oCleCofe.DatiFattureCollegate_TestPreCancella(grvRighe.NTSGetCurrentDataRow) = False Then Exit Sub
            ' oDRC receives the removed row so the entity can delete the matching record.
            If grvRighe.NTSDeleteRigaCorrente(dcFeCollegate, True, oDRC) = False Then Exit Sub
            If oCleCofe.DatiFeCollegate_RecordCancella(oDRC) = False Then Exit Sub
            ' Rows marked Deleted still count in Rows.Count until changes are accepted, so this
            ' must come before the count below.
            oCleCofe.dsDatiFattureCollegate.AcceptChanges()
            If oCleCofe.bFatturaFSM10 Then
                If oCleCofe.dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Rows.Count > 0 Then
                    grvRighe.NTSAllowInsert = False
                Else
                    grvRighe.NTSAllowInsert = True
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' The Before and After grid calls bracket the entity's restore of the row at the
            ' binding source's position under its current filter.
            If grvRighe.NTSRipristinaRigaCorrenteBefore(dcFeCollegate, True) = False Then Exit Sub
            oCleCofe.DatiFeCollegate_Ripristina(dcFeCollegate.Position, dcFeCollegate.Filter)
            grvRighe.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region " Eventi standard dei controlli "

    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
        Try
            ' The Finally block restores the cursor even when saving throws.
            Cursor = Cursors.WaitCursor
            ' Rejecting the update keeps the user on the row when the entity refuses to save it.
            If Salva() = False Then
                e.Allow = False
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub grvRighe_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
        Try
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If
            ' A non-zero id means a stored row, so the id field is locked. A zero id goes to
            ' GctlSetVisEnab instead.
            If CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(id_datifatturecollegate).ToString.Trim) <> 0 Then
                id_datifatturecollegate.Enabled = False
            Else
                GctlSetVisEnab(id_datifatturecollegate, False)
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region " Funzioni principali "

    ''' <summary>
    ''' Returns True only after the entity saves; a refusal or an exception leaves the result False,
    ''' which makes the close and row-update handlers cancel.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            ' Pushes the value still being edited in the last control into the data before the
            ' entity saves it.
            ValidaLastControl()
            If oCleCofe.DatiFattureCollegate_RecordSalva = False Then
                Salva = False
                Exit Function
            End If

            If oCleCofe.bFatturaFSM10 Then
                If oCleCofe.dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Rows.Count > 0 Then
                    grvRighe.NTSAllowInsert = False
                Else
                    grvRighe.NTSAllowInsert = True
                End If
            End If

            Salva = True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

#End Region

End Class

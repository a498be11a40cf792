' Shows a filter panel for the documents of one folder, runs the search through the oCleVibf
' entity, and hands the chosen row back to the caller. Init loads and initialises the entity. The
' first activation reads the folder id and filter lists from oCallParams, builds one row of filter
' controls per visible field, refills them from the caller's filters and runs the first search.
' Each search reads the filters back from those controls, asks the entity for a DataTable and
' rebuilds the grid columns. All dynamic controls are looked up by names from
' oCleVibf.GetNomeFiltro with prefixes such as "cmb", "txtA" or "dt", so creation and lookup must
' use the same prefix.
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.BusinessObject.GestoreFramework
Partial Public Class FRMQQFIDN
    Inherits FRM__CHIL
    ''' <summary>
    ''' Entity created in Init; every search, operator list and dynamic control name goes through
    ''' it, so it must be set before any other method here runs.
    ''' </summary>
    Public oCleVibf As CLEQQVIBF
    ''' <summary>
    ''' Shared with the caller: input arrives in dPar1 and ctlPar1 to ctlPar4, and the result is
    ''' written to dPar5 and ctlPar5 before the form closes.
    ''' </summary>
    Public oCallParams As CLE__CLDP

    Public dcDocumenti As New BindingSource()                       'Oggetto BindingSource dell'anteprima
    ''' <summary>
    ''' Set to -1 and then to the folder id from dPar1 on first activation; every search passes it
    ''' to the entity.
    ''' </summary>
    Public iIDCategoriaCorrente As Integer                          'Cartella corrente
    Public iIDCodTabellaBase As Integer                             'ID Codtabella associato a IDCartella
    Public enumZoomProvenienza As ClsStrutture.enumProvenienzaZoom   'Enumerativo che indica da che campo
    ''' <summary>
    ''' Filters received in ctlPar2, used only to prefill the dynamic controls on first activation.
    ''' </summary>
    Public lstFiltriDocCorrente As New List(Of ClsFiltroGenerico)  'List Tipizzata dei filtri utilizzabili dal doc. corrente
    ''' <summary>
    ''' Filters received in ctlPar3, passed unchanged to every search in addition to the ones the
    ''' user sets.
    ''' </summary>
    Public lstFiltriBase As New List(Of ClsFiltroGenerico)      'List Tipizzata dei filtri con codtabella = iidcodtabellabase
    Public oFiltriAggiuntivo As New ClsFiltroGenerico           'Valore del filtro aggiuntivo da dettaglio -> anteprima 
    ''' <summary>
    ''' Rebuilt by VisualizzaFiltri with one "[Nome] as [Descrizione]" entry per visible field, e.g.
    ''' Nome "Cliente" and Descrizione "Ragione sociale" give "[Cliente] as [Ragione sociale]";
    ''' passed to the entity as the column list of the search.
    ''' </summary>
    Public lstElencoCampi As New List(Of String)                    'List Tipizzata conenete l'elenco dei campi da visualizzare
    ''' <summary>
    ''' Nothing until VisualizzaFiltri stores the folder's fields; every loop that finds the dynamic
    ''' controls walks this list, and GetFiltriImpostati and ResetCampi skip their field loop while
    ''' it is Nothing.
    ''' </summary>
    Public lstValoriCorpoDocumento As List(Of ValoriCorpoDocumento) = Nothing
    ''' <summary>
    ''' Rebuilt from the controls by GetFiltriImpostati at each search and returned to the caller in
    ''' ctlPar5 when a row is chosen.
    ''' </summary>
    Public lstFiltriImpostati As List(Of ClsFiltroGenerico) = Nothing

    ''' <summary>
    ''' Y of the next filter row; VisualizzaFiltri adds iDistanzaYFactor after each visible field,
    ''' so rows sit at 15, 40, 65 and so on. It is not reset anywhere in this form.
    ''' </summary>
    Public iDistanzaY As Integer = 15 'Distanza verticale dei controlli degli anteprima
    Public iDistanzaYFactor As Integer = 25 'Distanza tra le righe

    ''' <summary>
    ''' Returns False when the entity cannot be created or its Init fails; the form is not usable
    ''' then. oMenu and oApp are set first because the entity load reads oApp.ServerDir and
    ''' oApp.NetDir.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        GctlTipoDoc = ""

        Me.InitializeComponent() 'importantissimo. inizializza tutti i controlli.

        'Risolve il problema che la finestra risulta sempre minimizzata
        Me.MinimumSize = Me.Size

        ' Filled with the error text by NTSIstanziaDll when the load fails, then shown in the
        ' message.
        Dim strErrori As String = ""
        Dim objCom As Object = Nothing
        'Carica la dll e la istanzia per la gestione della griglia
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQFIDN", "BEQQVIBF", objCom, strErrori) Then
            ' The error text is shown between pipe characters and Init stops with False, so no
            ' event handler is attached.
            Call oApp.MsgBoxErr(oApp.Tr(Me, 128265803653608595, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrori & "|"))
            Return False
        End If

        ' From here on the loaded object is used through the CLEQQVIBF type.
        oCleVibf = CType(objCom, CLEQQVIBF)

        'Per avere la gestione degli eventi
        AddHandler oCleVibf.RemoteEvent, AddressOf GestisciEventiEntity

        'si occupa di istanziare tutte le entity che verranno poi richiamate via via.
        If Not oCleVibf.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then Return False

        ' The entity is ready and its RemoteEvent is routed to GestisciEventiEntity.
        Return True
    End Function

    ''' <summary>
    ''' All setup sits between the two InitControlsBeginEndInit calls; the closing call is outside
    ''' the Try, so it runs even when setup throws.
    ''' </summary>
    Public Overridable Sub InitControls()
        Call InitControlsBeginEndInit(Me, False)
        Try
            ' Glyph errors are swallowed so a missing image file does not stop the rest of the
            ' setup.
            Try
                tlbEseguiFiltro.GlyphPath = oApp.ChildImageDir & "\Filter.png"
                tlbCancellaFiltro.GlyphPath = oApp.ChildImageDir & "\Del_filter_nb.png"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\Exit.png"
            Catch ex As Exception
                'niente
            End Try

            tlbMain.NTSSetToolTip()

            grdvDocumenti.NTSSetParam(oMenu, "Griglia documenti filtrati")

            ' AggiornaRicerca parses this text as the row limit passed to the search.
            edFiltroRecordVisualizzati.NTSSetParam(oMenu, "Filtro numero record", "0", 9, 0, 999999999)
            ckFiltroRevisioniAutomatiche.NTSSetParam(oMenu, "Filtro revisioni automatiche", "S", "N")
            ckFiltroFileFirmati.NTSSetParam(oMenu, "Filtro file firmati", "S", "N")
            ckFiltroFileNonFirmati.NTSSetParam(oMenu, "Filtro file non firmati", "S", "N")

            ' Runs after the standard setup, so a script sees the controls already configured.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Call InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' In release builds the body is wrapped in Try/Finally so the wait cursor is restored and
    ''' errors are logged; in DEBUG builds there is no Try and exceptions reach the caller.
    ''' </summary>
    Public Overridable Sub FRMQQFIDN_Load(sender As Object, e As EventArgs) Handles Me.Load
#If Not DEBUG Then
            Try
#End If
        Me.Cursor = Cursors.WaitCursor
        InitControls()

        ' Lets the dynamic filter rows, added later one under the other, scroll when they exceed
        ' the panel height.
        pnTop.AutoScroll = True

        'Se ci sono delle regole da settare le esegue
        Me.GctlSetRoules()
        Exit Sub
#If Not DEBUG Then
            Catch ex As Exception

                GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

            Finally
                Me.Cursor = Cursors.Default
            End Try
#End If
    End Sub


    ''' <summary>
    ''' Runs once, and only when dPar1 is non-zero and ctlPar1 to ctlPar4 are all set; otherwise the
    ''' form stays empty. The order is: reset, load the document, build controls, refill them,
    ''' search.
    ''' </summary>
    Public Overridable Sub FRMQQFIDN_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
        Dim iIDCartellaCorrente As Integer = 0
#If Not DEBUG Then
        Try
#End If
        Me.Cursor = Cursors.WaitCursor

        ' The caller signals a folder by a non-zero dPar1; its value becomes the folder id via
        ' CInt.
        If Not oCallParams Is Nothing AndAlso oCallParams.dPar1 <> 0 Then
            If Not oCallParams.ctlPar1 Is Nothing AndAlso Not oCallParams.ctlPar2 Is Nothing AndAlso Not oCallParams.ctlPar3 Is Nothing AndAlso Not oCallParams.ctlPar4 Is Nothing Then
                iIDCartellaCorrente = CInt(oCallParams.dPar1)
                enumZoomProvenienza = CType(oCallParams.ctlPar1, ClsStrutture.enumProvenienzaZoom)
                lstFiltriDocCorrente = CType(oCallParams.ctlPar2, List(Of ClsFiltroGenerico))
                lstFiltriBase = CType(oCallParams.ctlPar3, List(Of ClsFiltroGenerico))
                oFiltriAggiuntivo = CType(oCallParams.ctlPar4, ClsFiltroGenerico)

                ' At this point lstValoriCorpoDocumento is usually still Nothing, so the field
                ' loops do nothing and the call mainly clears the checkboxes and sets the record
                ' limit and count label through ResetCampiFiltro.
                ResetFiltri()

                ' Forces the check below to pass for any folder id except -1; a dPar1 of -1 would
                ' match and nothing would load.
                iIDCategoriaCorrente = -1
                iIDCodTabellaBase = -1

                ' Only the Griglia origin loads the document and searches; any other origin leaves
                ' the panel and grid empty.
                If enumZoomProvenienza = ClsStrutture.enumProvenienzaZoom.Griglia Then
                    If iIDCategoriaCorrente <> iIDCartellaCorrente Then
                        ' The record limit starts from the entity's default before the first
                        ' search.
                        edFiltroRecordVisualizzati.Text = oCleVibf.GetTopGriglia.ToString
                        iIDCategoriaCorrente = iIDCartellaCorrente
                        ' Must come before VisualizzaFiltri, which reads the fields from
                        ' oDocCorrente.ValoriCorpo filled here.
                        oCleVibf.CaricaDocumento(iIDCartellaCorrente) 'carico doc

                        ' Controls must exist before SetFiltriImpostati can find them by name, and
                        ' both must run before AggiornaRicerca reads the values back.
                        VisualizzaFiltri(oCleVibf.oDocCorrente.ValoriCorpo, iIDCartellaCorrente)
                        SetFiltriImpostati(lstFiltriDocCorrente)

                        AggiornaRicerca()
                    End If
                End If
            End If
        End If
        Exit Sub
#If Not DEBUG Then
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
#End If
    End Sub

    ''' <summary>
    ''' Does nothing in this form; an inheriting form can override it.
    ''' </summary>
    Public Overridable Sub FRMQQVIBF_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Shared by every operator combo built in CreaNtsCombo. Companion names keep what follows the
    ''' first three characters of the combo name, e.g. "cmbCliente" gives "Cliente", hence
    ''' "cmbACliente", "txtACliente", "dtACliente" and "btn2Cliente". Layout columns: plain or date
    ''' box at x 275, second combo at 400, second box at 505, second button at 591.
    ''' </summary>
    Public Overridable Sub NtsComboBox_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            Dim sNomeCombo As String = CType(sender, NTSComboBox).Name
            Dim sNomeDa As String = "cmbA" & sNomeCombo.Substring(3)
            Dim sNomeA As String = "txtA" & sNomeCombo.Substring(3)
            Dim sNomeDtA As String = "dtA" & sNomeCombo.Substring(3)
            Dim sBtn2 As String = "btn2" & sNomeCombo.Substring(3)
            ' Operator "da" (any case) opens a range: the second combo and the "to" box are shown
            ' on the combo's row, the date "to" box when the field has one, otherwise the text
            ' one.
            If CType(sender, NTSComboBox).SelectedValue IsNot Nothing AndAlso CType(sender, NTSComboBox).Text.ToLower = "da" Then
                If Me.pnTop.Controls(sNomeDa) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeDa).Visible = True
                    Me.pnTop.Controls(sNomeDa).Location = New Point(400, Me.pnTop.Controls(sNomeCombo).Location.Y)
                End If
                If Me.pnTop.Controls(sNomeDtA) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeDtA).Visible = True
                    Me.pnTop.Controls(sNomeDtA).Location = New Point(505, Me.pnTop.Controls(sNomeCombo).Location.Y)
                Else
                    If Me.pnTop.Controls(sNomeA) IsNot Nothing Then
                        Me.pnTop.Controls(sNomeA).Visible = True
                        Me.pnTop.Controls(sNomeA).Location = New Point(505, Me.pnTop.Controls(sNomeCombo).Location.Y)
                    End If

                End If
                If Me.pnTop.Controls(sBtn2) IsNot Nothing Then
                    Me.pnTop.Controls(sBtn2).Visible = True
                    ' The button keeps its own Y, only its X is set.
                    Me.pnTop.Controls(sBtn2).Location = New Point(591, Me.pnTop.Controls(sBtn2).Location.Y)
                End If
            End If

            ' Any other operator, including an empty one, hides all range controls.
            If CType(sender, NTSComboBox).SelectedValue IsNot Nothing AndAlso CType(sender, NTSComboBox).Text.ToLower <> "da" Then
                If Me.pnTop.Controls(sNomeDa) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeDa).Visible = False
                End If
                If Me.pnTop.Controls(sNomeA) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeA).Visible = False
                End If
                If Me.pnTop.Controls(sNomeDtA) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeDtA).Visible = False
                End If
                If Me.pnTop.Controls(sBtn2) IsNot Nothing Then
                    Me.pnTop.Controls(sBtn2).Visible = False
                End If
            End If

            ' Any non-empty operator swaps the text box for the date box; only date fields have a
            ' "dt" control, so other fields are unaffected. Example: a date field set to "da" ends
            ' with the date box at 275 and the date "to" box at 505.
            If CType(sender, NTSComboBox).SelectedValue IsNot Nothing AndAlso CType(sender, NTSComboBox).Text.ToLower <> "" Then
                Dim sNomeDt As String = "dt" & sNomeCombo.Substring(3)
                If Me.pnTop.Controls(sNomeDt) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeDt).Visible = True
                    Me.pnTop.Controls(sNomeDt).Location = New Point(275, Me.pnTop.Controls(sNomeCombo).Location.Y)
                    Dim sNomeTxt As String = "txt" & sNomeCombo.Substring(3)
                    If Me.pnTop.Controls(sNomeTxt) IsNot Nothing Then
                        Me.pnTop.Controls(sNomeTxt).Visible = False
                    End If

                End If
            End If

            ' An empty operator shows the cleared text box and hides the "to" box and both date
            ' boxes, so a date row falls back to a plain empty text box.
            If CType(sender, NTSComboBox).SelectedValue IsNot Nothing AndAlso CType(sender, NTSComboBox).Text.ToLower = "" Then
                Dim sNomeTxt As String = "txt" & sNomeCombo.Substring(3)
                If Me.pnTop.Controls(sNomeTxt) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeTxt).Text = ""
                    Me.pnTop.Controls(sNomeTxt).Visible = True

                End If

                If Me.pnTop.Controls(sNomeA) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeA).Text = ""
                    Me.pnTop.Controls(sNomeA).Visible = False

                End If


                Dim sNomeDt As String = "dt" & sNomeCombo.Substring(3)
                If Me.pnTop.Controls(sNomeDt) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeDt).Visible = False

                End If

                If Me.pnTop.Controls(sNomeDtA) IsNot Nothing Then
                    Me.pnTop.Controls(sNomeDtA).Visible = False
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Every toggle of this checkbox reruns the search.
    ''' </summary>
    Public Sub ckFiltroRevisioniAutomatiche_CheckedChanged(sender As Object, e As EventArgs) Handles ckFiltroRevisioniAutomatiche.CheckedChanged
        Try
            Call AggiornaRicerca()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The two signature checkboxes exclude each other: any change here clears the other one with
    ''' its handler detached, so only one search runs per click.
    ''' </summary>
    Public Sub ckFiltroFileFirmati_CheckedChanged(sender As Object, e As EventArgs) Handles ckFiltroFileFirmati.CheckedChanged
        Try
            'qui non devono essere scatenati eventi ricorsivi
            RemoveHandler ckFiltroFileNonFirmati.CheckedChanged, AddressOf ckFiltroFileNonFirmati_CheckedChanged
            ckFiltroFileNonFirmati.Checked = False
            AddHandler ckFiltroFileNonFirmati.CheckedChanged, AddressOf ckFiltroFileNonFirmati_CheckedChanged

            Call AggiornaRicerca()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the handler above, with the roles of the two checkboxes swapped.
    ''' </summary>
    Public Sub ckFiltroFileNonFirmati_CheckedChanged(sender As Object, e As EventArgs) Handles ckFiltroFileNonFirmati.CheckedChanged
        Try
            'qui non devono essere scatenati eventi ricorsivi
            RemoveHandler ckFiltroFileFirmati.CheckedChanged, AddressOf ckFiltroFileFirmati_CheckedChanged
            ckFiltroFileFirmati.Checked = False
            AddHandler ckFiltroFileFirmati.CheckedChanged, AddressOf ckFiltroFileFirmati_CheckedChanged

            Call AggiornaRicerca()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' A double click behaves like the select button.
    ''' </summary>
    Public Overridable Sub grdDocumenti_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles grdDocumenti.MouseDoubleClick
        Try
            cmdSeleziona_Click(Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing without a focused row. The grid must have a column named "idcampo" after the
    ''' lowercase renaming in CreaNtsGridColums; a non-numeric value makes Convert.ToDecimal throw,
    ''' the error is logged and the form stays open.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(sender As Object, e As EventArgs) Handles cmdSeleziona.Click
        Try
            If grdvDocumenti.NTSGetCurrentDataRow() IsNot Nothing Then
                'leggo l'id selezionato
                oCallParams.ctlPar5 = lstFiltriImpostati
                ' The caller reads the chosen id from dPar5 and the filters used from ctlPar5.
                oCallParams.dPar5 = Convert.ToDecimal(grdvDocumenti.GetFocusedRowCellDisplayText("idcampo"))
                'chiudo la form
                Me.Close()
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reruns the search with whatever is now in the filter controls.
    ''' </summary>
    Public Overridable Sub tlbAggiornaFiltro_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEseguiFiltro.ItemClick
        Try
            'applico filtri e aggiorno 
            Call AggiornaRicerca()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Defaults are restored before the search, so it runs with no user filters, the default record
    ''' limit and all checkboxes cleared.
    ''' </summary>
    Public Overridable Sub tlbAnnullaFiltro_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancellaFiltro.ItemClick
        Try
            ResetFiltri()
            'applico filtri e aggiorno 
            Call AggiornaRicerca()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears both outputs so the caller sees no selection; for a numeric field, Nothing assigns
    ''' its default zero.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            'qui non devono aver selezionato nulla
            Me.oCallParams.ctlPar5 = Nothing
            ' With dPar5 at zero the caller cannot confuse closing with a chosen row.
            Me.oCallParams.dPar5 = Nothing
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the field list for later lookups and, for each field not hidden from the user and
    ''' visible, adds its projection entry and builds one row: label at x 12, operator combo at 170,
    ''' text and date boxes at 275, range controls from 400. A Nothing list throws and is logged.
    ''' </summary>
    Public Overridable Sub VisualizzaFiltri(lstCampi As List(Of ValoriCorpoDocumento), iIDCategoria As Integer)
        Try
            lstValoriCorpoDocumento = lstCampi
            lstElencoCampi = New List(Of String)

            If lstCampi.Count > 0 Then
                For Each v As ValoriCorpoDocumento In lstCampi
                    If Not v.CorpoCat.NascondiAdUtente Then
                        If v.CorpoCat.Visibile Then
                            lstElencoCampi.Add("[" & v.CorpoCat.Nome.Trim & "] as [" & v.CorpoCat.Descrizione.Trim & "]")

                            'creo label
                            Call Me.CreaNtsLabel(v)
                            'creo combo 1
                            Call Me.CreaNtsCombo(v)
                            'creo textbox string
                            Call Me.CreaNtsTextBoxStr(v)
                            'creo textbox data
                            Call Me.CreaNtsTextBoxData(v)
                            ' Advances to the next row only for fields that got controls, so
                            ' hidden fields leave no gaps.
                            iDistanzaY = iDistanzaY + iDistanzaYFactor
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' The field is replaced with a new empty list; passing it to SetFiltriImpostati touches no
    ''' control, and ResetCampi then restores each row's defaults.
    ''' </summary>
    Public Overridable Sub ResetFiltri()
        Try
            'Imposto lstFiltri e Refresh
            lstFiltriImpostati = New List(Of ClsFiltroGenerico)
            SetFiltriImpostati(lstFiltriImpostati)

            ResetCampi()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The parameter hides the field of the same name. For each filter the first visible field with
    ''' the same Nome gets its combo, then its boxes; every Exit For only leaves the field loop, so
    ''' the next filter is still processed. Filters naming no visible field are ignored.
    ''' </summary>
    Public Overridable Sub SetFiltriImpostati(lstFiltriImpostati As List(Of ClsFiltroGenerico))
        Try
            For Each filtro As ClsFiltroGenerico In lstFiltriImpostati
                For Each Cpo As ValoriCorpoDocumento In lstValoriCorpoDocumento
                    If Not Cpo.CorpoCat.NascondiAdUtente AndAlso filtro.NomeFiltro = Cpo.CorpoCat.Nome AndAlso Cpo.CorpoCat.Visibile Then
                        'Recupero tutti i controlli
                        Dim cmb As New NTSComboBox
                        ' A throwaway combo is used only to carry the name; the real one is taken
                        ' from pnTop when it exists.
                        cmb.Name = oCleVibf.GetNomeFiltro("cmb", Cpo.CorpoCat)
                        If Me.pnTop.Controls(cmb.Name) IsNot Nothing Then
                            cmb = CType(Me.pnTop.Controls(cmb.Name), NTSComboBox)
                            ' An "IN" operator, in any case or spacing, has no combo entry and is
                            ' shown as the empty operator.
                            If filtro.Operatore.Trim.ToUpper = "IN" Then
                                cmb.SelectedValue = ""
                            Else
                                ' When the selection changes, the combo's handler from
                                ' CreaNtsCombo shows or hides the range controls to match, e.g.
                                ' "da" reveals the "to" box.
                                cmb.SelectedValue = filtro.Operatore
                            End If

                        End If

                        ' Date rows are read back from the date boxes, so their values go there.
                        If Cpo.CorpoCat.Tipo.Trim.ToUpper = "D" Then
                            ' Date rows stop here and never touch the text boxes.
                            Dim sDt As String = oCleVibf.GetNomeFiltro("dt", Cpo.CorpoCat)
                            If Me.pnTop.Controls(sDt) IsNot Nothing AndAlso filtro.Valore IsNot Nothing Then Me.pnTop.Controls(sDt).Text = filtro.Valore
                            Dim sDtA As String = oCleVibf.GetNomeFiltro("dtA", Cpo.CorpoCat)
                            If Me.pnTop.Controls(sDtA) IsNot Nothing AndAlso filtro.Valore2 IsNot Nothing Then Me.pnTop.Controls(sDtA).Text = filtro.Valore2
                            Exit For
                        End If

                        Dim txt As New NTSTextBoxStr
                        txt.Name = oCleVibf.GetNomeFiltro("txt", Cpo.CorpoCat)
                        ' Without the text box the "to" box is not filled either.
                        If Me.pnTop.Controls(txt.Name) Is Nothing Then Exit For
                        txt = CType(Me.pnTop.Controls(txt.Name), NTSTextBoxStr)
                        ' Wildcards are stripped for display, e.g. "%rossi%" becomes "rossi".
                        If filtro.Valore IsNot Nothing Then txt.Text = filtro.Valore.Replace("%", "")

                        Dim txtA As New NTSTextBoxStr
                        txtA.Name = oCleVibf.GetNomeFiltro("txtA", Cpo.CorpoCat)
                        If Me.pnTop.Controls(txtA.Name) Is Nothing Then Exit For
                        txtA = CType(Me.pnTop.Controls(txtA.Name), NTSTextBoxStr)
                        ' A filter without a second value leaves the "to" box as it is.
                        If filtro.Valore2 Is Nothing Then Exit For
                        txtA.Text = filtro.Valore2.Replace("%", "")

                        Exit For    'sono sulla stessa riga. inutile ricaricare sempre tutto 

                    End If
                Next
            Next
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lstFiltriImpostati from the controls. A field gives a filter only when its combo
    ''' shows a non-blank operator and at least one value is not Nothing. The operator is the
    ''' combo's displayed text, while SetFiltriImpostati writes it back as the selected value, so
    ''' the two match only where a row's cod equals its val.
    ''' </summary>
    Public Overridable Sub GetFiltriImpostati()
        lstFiltriImpostati = New List(Of ClsFiltroGenerico)
        Try
            ' Before VisualizzaFiltri there are no fields, so only the checkbox filters below can
            ' be added.
            For Each v As ValoriCorpoDocumento In If(lstValoriCorpoDocumento, New List(Of ValoriCorpoDocumento))
                If Not v.CorpoCat.NascondiAdUtente Then
                    If v.CorpoCat.Visibile Then
                        Dim cmb As New NTSComboBox
                        cmb.Name = oCleVibf.GetNomeFiltro("cmb", v.CorpoCat)
                        If Me.pnTop.Controls(cmb.Name) IsNot Nothing Then
                            cmb = CType(Me.pnTop.Controls(cmb.Name), NTSComboBox)
                            ' A blank operator means no filter on that field; date fields start
                            ' with a blank operator, so they filter only after the user picks one.
                            If cmb.Text.Trim <> String.Empty Then
                                Dim oFiltro As New ClsFiltroGenerico

                                oFiltro.NomeFiltro = v.CorpoCat.Nome
                                oFiltro.Operatore = cmb.Text.Trim
                                oFiltro.Tipo = Tipo.GetTipoGenericByLettera(v.CorpoCat.Tipo)
                                ' Example: operator "contiene" and text "ros" give Valore "ros"
                                ' and Valore2 Nothing, and the filter is added.
                                If v.CorpoCat.Tipo <> "D" Then
                                    Dim txt As New NTSTextBoxStr
                                    txt.Name = oCleVibf.GetNomeFiltro("txt", v.CorpoCat)
                                    If Me.pnTop.Controls(txt.Name) IsNot Nothing Then
                                        txt = CType(Me.pnTop.Controls(txt.Name), NTSTextBoxStr)
                                        ' The check is on the untrimmed text, so a lone space
                                        ' still becomes a value.
                                        If txt.Text <> String.Empty Then
                                            oFiltro.Valore = txt.Text
                                        End If

                                        Dim txtA As New NTSTextBoxStr
                                        txtA.Name = oCleVibf.GetNomeFiltro("txtA", v.CorpoCat)
                                        If Me.pnTop.Controls(txtA.Name) IsNot Nothing Then
                                            txtA = CType(Me.pnTop.Controls(txtA.Name), NTSTextBoxStr)
                                            ' The "to" value counts only while its box is shown,
                                            ' so a range left over after switching away from "da"
                                            ' is ignored.
                                            If txtA.Visible And txtA.Text.Trim <> String.Empty Then
                                                oFiltro.Valore2 = txtA.Text
                                            End If
                                        End If

                                        If oFiltro.Valore IsNot Nothing Or oFiltro.Valore2 IsNot Nothing Then lstFiltriImpostati.Add(oFiltro)

                                    End If
                                Else
                                    ' Date values are taken as they are, visible or not; an empty
                                    ' string is not Nothing, so the filter is added whenever a
                                    ' date box exists.
                                    Dim dt As New NTSTextBoxData
                                    dt.Name = oCleVibf.GetNomeFiltro("dt", v.CorpoCat)
                                    If Me.pnTop.Controls(dt.Name) IsNot Nothing Then
                                        dt = CType(Me.pnTop.Controls(dt.Name), NTSTextBoxData)
                                        oFiltro.Valore = dt.Text
                                    End If

                                    Dim dtA As New NTSTextBoxData
                                    dtA.Name = oCleVibf.GetNomeFiltro("dtA", v.CorpoCat)
                                    If Me.pnTop.Controls(dtA.Name) IsNot Nothing Then
                                        dtA = CType(Me.pnTop.Controls(dtA.Name), NTSTextBoxData)
                                        oFiltro.Valore2 = dtA.Text
                                    End If
                                    If oFiltro.Valore IsNot Nothing Or oFiltro.Valore2 IsNot Nothing Then lstFiltriImpostati.Add(oFiltro)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' With automatic revisions checked, user filters on the "Ultima Revisione" field are
            ' dropped; the checkbox state also goes to the search as its own flag.
            If ckFiltroRevisioniAutomatiche.CheckState = CheckState.Checked Then
                lstFiltriImpostati.RemoveAll(Function(c) c.NomeFiltro = Me.oCleVibf.oCategoria.CorpoCAT.Find(Function(x) x.Nome = "Ultima Revisione").Nome)
            End If
            ' Any user filter named "FirmaDigitale" is replaced by the one derived from the
            ' checkboxes; as they clear each other, only one of the two filters below is added in
            ' use.
            lstFiltriImpostati.RemoveAll(Function(c) c.NomeFiltro = "FirmaDigitale")
            If Me.ckFiltroFileFirmati.CheckState = CheckState.Checked Then
                Dim oFiltro As New ClsFiltroGenerico
                oFiltro.NomeFiltro = "FirmaDigitale"
                oFiltro.Operatore = "="
                oFiltro.Valore = "S"
                ' Built as a text filter on the "S" or "N" flag.
                oFiltro.Tipo = Tipo.GetTipoGenericByLettera("A")
                lstFiltriImpostati.Add(oFiltro)
            End If
            If Me.ckFiltroFileNonFirmati.CheckState = CheckState.Checked Then
                Dim oFiltro As New ClsFiltroGenerico
                oFiltro.NomeFiltro = "FirmaDigitale"
                oFiltro.Operatore = "="
                oFiltro.Valore = "N"
                oFiltro.Tipo = Tipo.GetTipoGenericByLettera("A")
                lstFiltriImpostati.Add(oFiltro)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Restores each visible field's row: the operator list is reloaded, the default operator set
    ''' ("contiene" for type "A", empty for "D", "=" otherwise), range controls hidden, texts
    ''' cleared and every control enabled. The checkbox reset runs even with no fields.
    ''' </summary>
    Public Overridable Sub ResetCampi()
        Try
            If lstValoriCorpoDocumento IsNot Nothing Then


                For Each v As ValoriCorpoDocumento In lstValoriCorpoDocumento
                    If Not v.CorpoCat.NascondiAdUtente Then
                        If v.CorpoCat.Visibile Then
                            'Recupero tutti i controlli
                            Dim sDs As String = oCleVibf.GetNomeFiltro("cmb", v.CorpoCat)
                            If Me.pnTop.Controls(sDs) IsNot Nothing Then
                                Dim cmb As New NTSComboBox
                                cmb = CType(Me.pnTop.Controls(sDs), NTSComboBox)
                                ' Rebinding reloads the operator list from the entity on every
                                ' reset.
                                cmb.DataSource = CaricaCombo(v.CorpoCat.Tipo)
                                cmb.ValueMember = "cod"
                                cmb.DisplayMember = "val"
                                If v.CorpoCat.Tipo.Trim.ToUpper = "A" Then
                                    cmb.SelectedValue = "contiene"
                                ElseIf v.CorpoCat.Tipo.Trim.ToUpper = "D" Then
                                    cmb.SelectedValue = ""
                                Else
                                    cmb.SelectedValue = "="
                                End If

                                cmb.Enabled = True
                            End If

                            sDs = oCleVibf.GetNomeFiltro("cmbA", v.CorpoCat)
                            If Me.pnTop.Controls(sDs) IsNot Nothing Then
                                Me.pnTop.Controls(sDs).Visible = False
                                Me.pnTop.Controls(sDs).Enabled = True
                            End If

                            sDs = oCleVibf.GetNomeFiltro("txt", v.CorpoCat)
                            If Me.pnTop.Controls(sDs) IsNot Nothing Then
                                Me.pnTop.Controls(sDs).Text = ""
                                Me.pnTop.Controls(sDs).Enabled = True
                            End If

                            sDs = oCleVibf.GetNomeFiltro("txtA", v.CorpoCat)
                            If Me.pnTop.Controls(sDs) IsNot Nothing Then
                                Me.pnTop.Controls(sDs).Text = ""
                                Me.pnTop.Controls(sDs).Visible = False
                                Me.pnTop.Controls(sDs).Enabled = True
                            End If

                            If v.CorpoCat.Tipo.Trim.ToUpper = "D" Then
                                sDs = oCleVibf.GetNomeFiltro("dt", v.CorpoCat)
                                If Me.pnTop.Controls(sDs) IsNot Nothing Then
                                    Me.pnTop.Controls(sDs).Visible = False
                                    Me.pnTop.Controls(sDs).Enabled = True
                                End If
                                sDs = oCleVibf.GetNomeFiltro("dtA", v.CorpoCat)
                                If Me.pnTop.Controls(sDs) IsNot Nothing Then
                                    Me.pnTop.Controls(sDs).Visible = False
                                    Me.pnTop.Controls(sDs).Enabled = True
                                End If
                            End If

                            ' Buttons exist only if CreaNtsButton ran for the field; the lookup
                            ' tolerates their absence.
                            sDs = oCleVibf.GetNomeFiltro("btn", v.CorpoCat)
                            If Me.pnTop.Controls(sDs) IsNot Nothing Then
                                Me.pnTop.Controls(sDs).Enabled = True
                            End If

                        End If

                    End If
                Next

            End If

            Call ResetCampiFiltro()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The three checkbox handlers each rerun the search, so they are detached while the boxes are
    ''' cleared and attached again afterwards; without this a reset would trigger up to three
    ''' searches.
    ''' </summary>
    Public Overridable Sub ResetCampiFiltro()
        Try
            RemoveHandler ckFiltroRevisioniAutomatiche.CheckedChanged, AddressOf ckFiltroRevisioniAutomatiche_CheckedChanged
            RemoveHandler ckFiltroFileFirmati.CheckedChanged, AddressOf ckFiltroFileFirmati_CheckedChanged
            RemoveHandler ckFiltroFileNonFirmati.CheckedChanged, AddressOf ckFiltroFileNonFirmati_CheckedChanged

            ' Found-count label goes back to " di 0" until the next search.
            lbNumMassDoc.Text = String.Format(" di {0}", 0)
            edFiltroRecordVisualizzati.Text = oCleVibf.GetTopGriglia.ToString
            ckFiltroRevisioniAutomatiche.CheckState = CheckState.Unchecked
            ckFiltroFileFirmati.CheckState = CheckState.Unchecked
            ckFiltroFileNonFirmati.CheckState = CheckState.Unchecked

            AddHandler ckFiltroRevisioniAutomatiche.CheckedChanged, AddressOf ckFiltroRevisioniAutomatiche_CheckedChanged
            AddHandler ckFiltroFileFirmati.CheckedChanged, AddressOf ckFiltroFileFirmati_CheckedChanged
            AddHandler ckFiltroFileNonFirmati.CheckedChanged, AddressOf ckFiltroFileNonFirmati_CheckedChanged
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid, rebuilds the filters from the controls, runs the entity search and binds
    ''' the returned table with freshly built columns. The wait cursor is restored in Finally
    ''' whatever happens.
    ''' </summary>
    Public Overridable Sub AggiornaRicerca()

        Me.Cursor = Cursors.WaitCursor
        Dim tbGriglia As DataTable = Nothing

        Try
            'Svuoto l'anteprima
            dcDocumenti.DataSource = Nothing
            GetFiltriImpostati()

            Dim iTopRecord As Integer = 0
            ' Non-numeric text leaves the limit at 0.
            Integer.TryParse(Me.edFiltroRecordVisualizzati.Text, iTopRecord)

            ' tbGriglia starts as Nothing and is read after this call; if it is still Nothing,
            ' CreaNtsGridColums returns Nothing and the grid stays empty.
            oCleVibf.AggiornaRicerca(iIDCategoriaCorrente, lstFiltriImpostati, lstFiltriBase, lstElencoCampi, Me.ckFiltroRevisioniAutomatiche.Checked, Me.ckFiltroFileFirmati.Checked, Me.ckFiltroFileNonFirmati.Checked, iTopRecord, tbGriglia)

            ' Columns are renamed and grid columns rebuilt before the source is bound to the grid.
            dcDocumenti.DataSource = CreaNtsGridColums(tbGriglia)
            grdDocumenti.DataSource = dcDocumenti

            ' Shows the total found next to the limit field, e.g. a limit of 100 with 350 matches
            ' reads 100 " di 350".
            lbNumMassDoc.Text = String.Format(" di {0}", oCleVibf.iFiltroNumeroRecordTrovati)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Operator list for one field type letter, with columns "cod" and "val" used as value and
    ''' display members; returns Nothing after logging when the entity call fails.
    ''' </summary>
    Public Overridable Function CaricaCombo(strTipo As String) As DataTable
        Dim tbFiltro As DataTable = Nothing
        Try
            tbFiltro = oCleVibf.CaricaComboFiltri(strTipo)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return tbFiltro
    End Function

    ''' <summary>
    ''' One shared list for every range combo, whatever the field type.
    ''' </summary>
    Public Overridable Function CaricaComboA() As DataTable
        Dim tbFiltro As DataTable = Nothing

        Try
            tbFiltro = oCleVibf.CaricaComboFiltriA() 'Solo per un filtro ma trattato in maniera diversa
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return tbFiltro
    End Function

    ''' <summary>
    ''' Created once per name at x 12 on the current row, showing the description followed by a
    ''' colon.
    ''' </summary>
    Public Overridable Sub CreaNtsLabel(v As ValoriCorpoDocumento)
        Try
            Dim sDs As String = oCleVibf.GetNomeFiltro("lbl", v.CorpoCat)
            Dim iLunghezza As Integer

            iLunghezza = oCleVibf.GetLunghezzaLabel(v.CorpoCat.Descrizione, 0)
            If Me.pnTop.Controls(sDs) Is Nothing Then
                Dim lb As New NTSLabel
                lb.Parent = pnTop
                lb.Font = NtsLabel1.Font
                lb.AutoSize = True
                lb.Text = v.CorpoCat.Descrizione & ":"
                lb.Name = sDs
                lb.Location = New Point(12, iDistanzaY)
                lb.Width = iLunghezza
                Me.pnTop.Controls.Add(lb)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the operator combo at x 170 and the hidden range combo at x 400 on the current row,
    ''' each only if not already present. The handler is attached after the default is set, so
    ''' setting the default does not run the show/hide logic; removing a handler that is not
    ''' attached has no effect.
    ''' </summary>
    Public Overridable Sub CreaNtsCombo(v As ValoriCorpoDocumento)
        Try
            Dim sDs As String = oCleVibf.GetNomeFiltro("cmb", v.CorpoCat)
            If Me.pnTop.Controls(sDs) Is Nothing Then
                Dim cmb As New NTSComboBox
                cmb.Parent = pnTop
                cmb.AutoSize = True
                cmb.Location = New Point(170, iDistanzaY)
                cmb.Width = 100
                'nome logico
                cmb.Name = sDs
                cmb.NTSSetParam(sDs)
                cmb.DataSource = CaricaCombo(v.CorpoCat.Tipo)
                cmb.ValueMember = "cod"
                cmb.DisplayMember = "val"
                RemoveHandler cmb.SelectedIndexChanged, AddressOf NtsComboBox_SelectedIndexChanged
                If v.CorpoCat.Tipo.Trim.ToUpper = "A" Then
                    cmb.SelectedValue = "contiene"
                ElseIf v.CorpoCat.Tipo.Trim.ToUpper = "D" Then
                    cmb.SelectedValue = ""
                Else
                    cmb.SelectedValue = "="
                End If
                AddHandler cmb.SelectedIndexChanged, AddressOf NtsComboBox_SelectedIndexChanged

                Me.pnTop.Controls.Add(cmb)
            End If
            'nome logico
            sDs = oCleVibf.GetNomeFiltro("cmbA", v.CorpoCat)
            If Me.pnTop.Controls(sDs) Is Nothing Then
                Dim cmb As New NTSComboBox
                cmb.Parent = pnTop
                cmb.Font = Me.edFiltroRecordVisualizzati.Font
                cmb.Location = New Point(400, iDistanzaY)
                cmb.Width = 100
                'nome logico
                cmb.Name = sDs
                cmb.NTSSetParam(sDs)
                cmb.DataSource = CaricaComboA()
                cmb.ValueMember = "cod"
                cmb.DisplayMember = "val"
                cmb.Visible = False
                Me.pnTop.Controls.Add(cmb)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the "..." button at x 350 and a hidden second one at x 591, each holding the whole
    ''' field in Tag; Y is 2 pixels above the row so the 23-pixel button lines up with the boxes.
    ''' </summary>
    Public Overridable Sub CreaNtsButton(v As ValoriCorpoDocumento)
        Try
            Dim sDs As String = oCleVibf.GetNomeFiltro("btn", v.CorpoCat)
            If Me.pnTop.Controls(sDs) Is Nothing Then
                Dim btn As New NTSButton
                btn.Parent = pnTop
                btn.Font = cmdSeleziona.Font
                btn.AutoSize = True
                btn.Location = New Point(350, iDistanzaY - 2)
                btn.Size = New Size(23, 23)
                'nome logico
                btn.Name = sDs
                btn.Text = "..."
                btn.Tag = v 'salvo tutto il CorpoCat
                Me.pnTop.Controls.Add(btn)
            End If

            sDs = oCleVibf.GetNomeFiltro("btn2", v.CorpoCat)
            If Me.pnTop.Controls(sDs) Is Nothing Then
                Dim btn As New NTSButton
                btn.Parent = pnTop
                btn.Font = cmdSeleziona.Font
                btn.AutoSize = True
                btn.Location = New Point(591, iDistanzaY - 2)
                btn.Size = New Size(23, 23)
                'nome logico
                btn.Name = sDs
                btn.Text = "..."
                btn.Tag = v 'salvo tutto il CorpoCat
                btn.Visible = False
                Me.pnTop.Controls.Add(btn)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Every visible field, date fields included, gets a text box at x 275 and a hidden "to" text
    ''' box at x 505; for date fields the combo handler switches between these and the date boxes.
    ''' </summary>
    Public Overridable Sub CreaNtsTextBoxStr(v As ValoriCorpoDocumento)
        Try
            Dim sDs As String = oCleVibf.GetNomeFiltro("txt", v.CorpoCat)
            If Me.pnTop.Controls(sDs) Is Nothing Then
                Dim txt As New NTSTextBoxStr
                txt.NTSDbField = ""
                txt.NTSForzaVisZoom = False
                txt.NTSOldValue = ""
                txt.Properties.Appearance.Options.UseTextOptions = True
                ' Disabled text stays black instead of greyed out.
                txt.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
                txt.Properties.AppearanceDisabled.Options.UseForeColor = True
                txt.Properties.AutoHeight = False
                txt.Font = Me.edFiltroRecordVisualizzati.Font
                txt.AutoSize = True
                txt.Location = New Point(275, iDistanzaY)
                txt.Parent = pnTop
                'nome logico
                txt.Name = sDs
                txt.NTSSetParam(oMenu, sDs, 300, True)
                Me.pnTop.Controls.Add(txt)
            End If

            sDs = oCleVibf.GetNomeFiltro("txtA", v.CorpoCat)
            If Me.pnTop.Controls(sDs) Is Nothing Then
                Dim txtA As New NTSTextBoxStr
                txtA.NTSDbField = ""
                txtA.NTSForzaVisZoom = False
                txtA.NTSOldValue = ""
                txtA.Properties.Appearance.Options.UseTextOptions = True
                txtA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
                txtA.Properties.AppearanceDisabled.Options.UseForeColor = True
                txtA.Properties.AutoHeight = False
                txtA.Font = Me.edFiltroRecordVisualizzati.Font
                txtA.AutoSize = True
                txtA.Location = New Point(505, iDistanzaY)
                txtA.Parent = pnTop
                'nome logico
                txtA.Name = sDs
                txtA.Visible = False
                txtA.NTSSetParam(oMenu, sDs, 300, True)
                Me.pnTop.Controls.Add(txtA)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only fields of type "D" get the two date boxes, both hidden at the same X as the text boxes;
    ''' the operator combo's handler decides which of the two are shown.
    ''' </summary>
    Public Overridable Sub CreaNtsTextBoxData(v As ValoriCorpoDocumento)
        If v.CorpoCat.Tipo.Trim.ToUpper = "D" Then
            Try
                Dim sDs As String = oCleVibf.GetNomeFiltro("dt", v.CorpoCat)
                If Me.pnTop.Controls(sDs) Is Nothing Then
                    Dim txt As New NTSTextBoxData

                    txt.Visible = False
                    txt.AutoSize = True
                    txt.Font = Me.edFiltroRecordVisualizzati.Font
                    txt.Location = New Point(275, iDistanzaY)
                    txt.Parent = pnTop
                    'nome logico
                    txt.Name = sDs
                    txt.NTSSetParam(oMenu, sDs, True)
                    Me.pnTop.Controls.Add(txt)
                End If

                sDs = oCleVibf.GetNomeFiltro("dtA", v.CorpoCat)
                If Me.pnTop.Controls(sDs) Is Nothing Then
                    Dim txtA As New NTSTextBoxData

                    txtA.Visible = False
                    txtA.AutoSize = True
                    txtA.Font = Me.edFiltroRecordVisualizzati.Font
                    txtA.Location = New Point(505, iDistanzaY)
                    txtA.Parent = pnTop
                    'nome logico
                    txtA.Name = sDs
                    txtA.NTSSetParam(oMenu, sDs, True)
                    Me.pnTop.Controls.Add(txtA)
                End If
            Catch ex As Exception
                GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the grid columns from the table and renames the table's columns in place to
    ''' lowercase with underscores, e.g. "Data Documento" becomes "data_documento" with caption
    ''' "Data Documento". Returns the same table, or Nothing when given Nothing.
    ''' </summary>
    Public Overridable Function CreaNtsGridColums(dt As DataTable) As DataTable
        Dim tbGrid As DataTable = Nothing
        Try
            If dt IsNot Nothing Then
                tbGrid = dt
                ' Clears the previous search's columns so columns from another folder do not
                ' remain.
                grdvDocumenti.Columns.Clear()

                For i As Integer = 0 To tbGrid.Columns.Count - 1

                    Dim grdColumn As New NTSGridColumn
                    Dim sTipoColonna As String = tbGrid.Columns(i).DataType.ToString
                    ' For text columns the width comes from the length of the column name, e.g.
                    ' "Cliente" gives 7.
                    Dim iLunghezzaColonna As Integer = tbGrid.Columns(i).ColumnName.Length
                    Dim sNomeColonna As String = tbGrid.Columns(i).ColumnName
                    Dim sAlias As String = (sNomeColonna).Replace(" ", "_").ToLower

                    ' The grid column gets the same alias as its name, so each one refers to its
                    ' renamed table column.
                    tbGrid.Columns(i).ColumnName = (sAlias)

                    grdvDocumenti.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {grdColumn})

                    grdColumn.Visible = True
                    grdColumn.Enabled = False
                    grdColumn.Name = sAlias
                    grdColumn.Caption = sNomeColonna
                    ' Int32 becomes a 9-digit number, String a text of the name's length, DateTime
                    ' a date; any other type is shown as text of 50.
                    Select Case sTipoColonna
                        Case "System.Int32"
                            'colonna numerica
                            grdColumn.NTSSetParamNUM(oMenu, grdColumn.Caption, "0", 9)
                        Case "System.String"
                            'colonna stringa
                            grdColumn.NTSSetParamSTR(oMenu, grdColumn.Caption, iLunghezzaColonna)
                        Case "System.DateTime"
                            'colonna data
                            grdColumn.NTSSetParamDATA(oMenu, grdColumn.Caption, True)
                        Case Else
                            'altro
                            grdColumn.NTSSetParamSTR(oMenu, grdColumn.Caption, 50)
                    End Select
                Next
                ' Marks all rows unchanged before the table is bound.
                tbGrid.AcceptChanges()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return tbGrid
    End Function
End Class

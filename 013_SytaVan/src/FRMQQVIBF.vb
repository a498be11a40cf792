' Lets the user browse stored documents through the CLEQQVIBF entity: the user picks a category,
' the entity loads the matching documents, and the form shows a preview image, the document's
' attribute values as generated labels, and status icons. Init must run first to create the entity
' and hook its events. Load then checks module enablement, components and licences, and the first
' activation reads the call parameters and runs LoadSdk. The navigation buttons move the entity's
' current document and call AggiornaVisualizzatore, which redraws the preview, attributes,
' counters and icons in that order. The page buttons re-render the preview at the page kept in
' iPaginaPdf, and the filter button opens FRMQQFIDN and reloads through ImpostaRicerca.
Imports System.Drawing.Drawing2D
Imports Lanveren.BusinessObject.GestoreFramework
Imports Lanveren.BusinessObject.Utilities.Utility
Imports SytaVan.CLN__STD
Imports Lanveren.BusinessObject.Utilities

Partial Public Class FRMQQVIBF
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Entity created in Init through NTSIstanziaDll. It holds the current document, the loaded
    ''' list and the counters that every other method reads, so it must exist before Load runs.
    ''' </summary>
    Public oCleVibf As CLEQQVIBF
    ''' <summary>
    ''' Parameters passed to Init. ActivatedFirst reads the SDK document map (ctlPar1), the SDK flag
    ''' (ctlPar2) and the flags bPar3 to bPar5 from them. VisualizzaFiltroDocumenti declares a local
    ''' with the same name, so its changes do not touch this field.
    ''' </summary>
    Public oCallParams As CLE__CLDP

#Region "Variabili"
    ''' <summary>
    ''' ControlloGrandezzaFile compares this with StreamFile.Length / 1000 and asks for
    ''' confirmation above it. A 15,000,000-byte stream gives 15000, so the user is asked.
    ''' </summary>
    Public C_MAXFILESIZEKB As Integer = 1000 ' 1 MB
    ''' <summary>
    ''' Gate for CaricaDocumenti. CaricaComboCategoria sets it False before binding the combo, so a
    ''' SelectedIndexChanged raised while binding loads nothing. LoadSdk sets it True afterwards and
    ''' loads once, and it stays True so later combo changes reload.
    ''' </summary>
    Public bRefreshCombo As Boolean = True
    ''' <summary>
    ''' Blocks edNumeroDoc_EditValueChanged while VisualizzaValoriToolbar writes the current number,
    ''' so showing the position does not navigate again.
    ''' </summary>
    Public bRefreshEd As Boolean = True
    Public bSdk As Boolean = False
    ''' <summary>
    ''' Filters of the current category, rebuilt by CaricaDocumenti and handed to the filter form as
    ''' ctlPar2.
    ''' </summary>
    Public lstFiltriDocCorrente As New List(Of ClsFiltroGenerico)
    Public nimgW, nimgH As Integer, dProp As Decimal
    ''' <summary>
    ''' Category whose attribute labels are currently on pnAttributes. The value 0 means none has
    ''' been shown yet, so the first VisualizzaDati does not clear the panel.
    ''' </summary>
    Public iIDCategoriaCorrente As Integer = 0
    ''' <summary>
    ''' Filled by reference through GetNomeControllo in VisualizzaDati and read by
    ''' CreaNtsLabelValue, so that call must come first for each attribute.
    ''' </summary>
    Protected strNomeControllo As String = ""
    ''' <summary>
    ''' Y position of the next attribute row. It starts at 15, grows by 25 per visible attribute and
    ''' is reset to 15 by RimuoviTuttiControlli, so the third row of a fresh panel lands at 65.
    ''' </summary>
    Protected iDistanzaY As Integer = 15
    ''' <summary>
    ''' Page count returned by GeneraThumbnail for a PDF and 0 otherwise. The page buttons and
    ''' VisualizzaValoriToolbarPdf are bounded by it.
    ''' </summary>
    Protected iTotPaginePdf As Integer = 0
    ''' <summary>
    ''' Zero-based page currently rendered. The toolbar label adds 1 to it.
    ''' </summary>
    Protected iPaginaPdf As Int16 = 0
    ''' <summary>
    ''' Stream behind the image in picAnteprima. Image.FromStream needs its stream open for the
    ''' image's lifetime, so it is kept here and disposed only when a different stream replaces it.
    ''' </summary>
    Private oStreamAnteprima As IO.Stream = Nothing
    ''' <summary>
    ''' Original tooltip of the lot icon, captured the first time AzzeraIconeToolbarDocumento runs.
    ''' Each document restores it before appending its lot code, so codes do not pile up.
    ''' </summary>
    Private strTooltipLotto As String = Nothing
#End Region

#Region "Inizializzazione Form"
    ''' <summary>
    ''' Must be called before the form is shown. It stores the menu, app and parameters, takes the
    ''' company from Ditta or else from the app, builds the controls, and creates and initialises
    ''' the entity. It returns False if creating the entity or its Init fails.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        ' Inizializzazione form
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        ' The designed size becomes the minimum, so the form cannot shrink below its layout.
        Me.MinimumSize = Me.Size


        Dim strErr As String = ""
        Dim oResult As Object = Nothing
        ' Creo un'istanza di: CLEQQVIBF
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQVIBF", "BEQQVIBF", oResult, strErr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128265803653608595, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            Return False
        End If

        oCleVibf = oResult
        ' The handler is attached before oCleVibf.Init, so any RemoteEvent raised during Init
        ' already reaches GestisciEventiEntity.
        AddHandler oCleVibf.RemoteEvent, AddressOf GestisciEventiEntity

        If Not oCleVibf.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then Return False
        ' Gives the business-file layer a reference back to this form.
        oCleVibf.oCleBusF.FormChiamante = Me

        Return True
    End Function

    ''' <summary>
    ''' The setup is wrapped in InitControlsBeginEndInit False/True. edNumeroDoc accepts whole
    ''' numbers from 0 to 999999999, with 9 digits and 0 decimals. The script hook runs after the
    ''' built-in settings.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            ' Glyph loading has its own empty Catch, so a missing image file leaves the button
            ' without an icon and does not skip the rest of the setup.
            Try
                Me.tlbScaricaFile.GlyphPath = oApp.ChildImageDir & "\NTSP_ViewText.png"
                Me.tlbFiltro.GlyphPath = oApp.ChildImageDir & "\Add_filter.png"
                Me.tlbFiltroAnnulla.GlyphPath = oApp.ChildImageDir & "\Del_filter.png"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\Exit.png"
            Catch ex As Exception
            End Try

            Me.tlbMain.NTSSetToolTip()
            Me.cbCategoria.NTSSetParam("Categoria")
            Me.edNumeroDoc.NTSSetParam(oMenu, "Da numero pagina", "0", 9, 0, 999999999)
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMQQVIBF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            InitControls()

            lbNumMassDoc.ForeColor = Color.Black
            lbPagPdfVisualizzata.ForeColor = Color.Black

            pnlToolbarPdf.Visible = False

            pnAttributes.AutoScroll = True
            pnThumbnail.AutoScroll = True

            ' The rights are applied before the entity checks, so they are set even if the form
            ' closes right after.
            GctlSetRoules()

            ' Three gates run in order (module enablement in the company, component versions,
            ' licences), and each one closes the form when it fails.
            If Not oCleVibf.Init_BusinessFile() Then 'gestione abilitazione del modulo in azienda
                Me.Close()
                Return
            End If

            If Not VerificaComponentiBf() Then
                Me.Close()
                Return
            End If

            If Not oCleVibf.Init_ModuliLicenza() Then Me.Close()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Verifica che le dll del BusinessFile con cui è compilato il bnqqvibf siano allineate a quelle aggiornate lato server.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim iOrdAggEseguiti As Integer = 0
        Dim iOrdAggDaEseguire As Integer = 0

        Dim strNomeDll As String = GetType(FRMQQVIBF).Assembly.GetName.Name
        Dim strVersioneDll As String = GetType(FRMQQVIBF).Assembly.GetName.Version.ToString
        Dim strMessaggioErrore As String = ""

        ' Pending database updates run before the version check. The two counts come back by
        ' reference.
        oCleVibf.AggiornaDatabaseBusiness(iOrdAggEseguiti, iOrdAggDaEseguire)

        Dim bDllAggiornata As Boolean
        ' Returns False only when the check itself succeeds and reports bDllAggiornata True. A
        ' failed check or a False flag returns True, and the form keeps loading.
        If oCleVibf.VerificaVersioneDll(strNomeDll, strVersioneDll, strMessaggioErrore, bDllAggiornata) Then
            If bDllAggiornata Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs once, on first activation, after Load. ctlPar2 is read only when ctlPar1 carries the
    ''' map of category id to document ids. The values are pushed into the entity before LoadSdk
    ''' because CaricaComboCategoria reads the map.
    ''' </summary>
    Public Overridable Sub FRMQQVIBF_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst

        Dim dicListaDocumentiSDK As Dictionary(Of Integer, List(Of Integer)) = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor


            If oCallParams IsNot Nothing Then
                If oCallParams.ctlPar1 IsNot Nothing Then
                    dicListaDocumentiSDK = CType(oCallParams.ctlPar1, Dictionary(Of Integer, List(Of Integer)))
                    bSdk = CBool(oCallParams.ctlPar2)
                End If
                oCleVibf.bNascondiTastoScaricaDocumento = oCallParams.bPar3
                oCleVibf.bAggiornaDocSenzaRicaricareDll = oCallParams.bPar4
                oCleVibf.bConsentiScaricoFileAncheNoSbc = oCallParams.bPar5
            End If

            ' With no call parameters, the entity gets the form's current bSdk and a Nothing map.
            oCleVibf.bSdk = bSdk
            oCleVibf.dicListaDocumentiSDK = dicListaDocumentiSDK

            LoadSdk()

            If oCleVibf.bNascondiTastoScaricaDocumento Then
                tlbScaricaFile.Visible = False
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Releases the licences taken in Load and notifies the business layer. This also runs when
    ''' Load closed the form after a failed check.
    ''' </summary>
    Public Overridable Sub FRMQQVIBF_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            oCleVibf.Release_ModuliLicenza()
            oCleVibf.oCleBusF.ChiusuraForm()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' GeneraThumbnail renders at the picture box size, so the same page is rendered again to fit
    ''' the new size. With no current document the box is simply cleared.
    ''' </summary>
    Private Sub FRMQQVIBF_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
        Try
            'se sono stati caricati documenti allora carica immagine anteprima
            CaricaAnteprima(iPaginaPdf)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Commands sent by the host. CARICA_VISUALIZZATORE parses strParams as rows split by ';', each
    ''' in the form "category|id@id@...": for example "5|10@11;7|20" gives {5:[10,11], 7:[20]} with
    ''' iNumDoc 3. A repeated category or a row without '|' throws inside the loop, and GestErr
    ''' reports it with the map partly filled. The function always returns Nothing.
    ''' </summary>
    Public Overrides Function ChiediAChild(ByVal strAsk As String, ByVal strParams As String) As String
        Try
            Select Case strAsk.ToUpper
                Case "CARICA_VISUALIZZATORE"
                    Dim iNumDoc As Integer = 0
                    oCleVibf.dicListaDocumentiSDK = New Dictionary(Of Integer, List(Of Integer))
                    oCleVibf.bSdk = True
                    If strParams.Trim <> "" Then
                        Dim strArrRighe() As String = strParams.Split(";"c)

                        For Each strRiga As String In strArrRighe
                            Dim strCampi() As String = strRiga.Split("|"c)
                            Dim lstValori As New List(Of Integer)
                            Dim strArrIdDocumenti() As String = strCampi(1).Split("@"c)
                            For Each strIdDocumento As String In strArrIdDocumenti
                                lstValori.Add(NTSCInt(strIdDocumento))
                                iNumDoc = iNumDoc + 1
                            Next
                            oCleVibf.dicListaDocumentiSDK.Add(NTSCInt(strCampi(0)), lstValori)
                        Next
                    End If

                    ' The document navigation bar appears only when more than one id is passed
                    ' across all categories.
                    If iNumDoc > 1 Then
                        GctlSetVisible(pnToolbarAnteprima)
                    Else
                        pnToolbarAnteprima.Visible = False
                    End If

                    LoadSdk()

                Case "SCARICA_FILE"
                    ' Runs the same path as the toolbar button, with no event arguments.
                    tlbScaricaFile_ItemClick(Nothing, Nothing)
            End Select

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Each navigation button lets the entity move its current document, then redraws everything
    ''' from the first preview page.
    ''' </summary>
    Public Overridable Sub cmdPrimoDoc_Click(sender As Object, e As EventArgs) Handles cmdPrimoDoc.Click
        oCleVibf.VisualizzaPrimoDoc()
        AggiornaVisualizzatore()
    End Sub

    Public Overridable Sub cmdPrecDoc_Click(sender As Object, e As EventArgs) Handles cmdPrecDoc.Click
        oCleVibf.VisualizzaDocPrecedente()
        AggiornaVisualizzatore()
    End Sub

    Public Overridable Sub cmdSuccDoc_Click(sender As Object, e As EventArgs) Handles cmdSuccDoc.Click
        Try
            oCleVibf.VisualizzaDocSuccessivo()
            AggiornaVisualizzatore()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdUltimoDoc_Click(sender As Object, e As EventArgs) Handles cmdUltimoDoc.Click
        oCleVibf.VisualizzaUltimoDoc()
        AggiornaVisualizzatore()
    End Sub

    ''' <summary>
    ''' The typed number is passed as text to the entity. The flag is set back to True afterwards,
    ''' so only one programmatic change is ever skipped.
    ''' </summary>
    Public Overridable Sub edNumeroDoc_EditValueChanged(sender As Object, e As EventArgs) Handles edNumeroDoc.EditValueChanged
        Try
            If oCleVibf IsNot Nothing AndAlso bRefreshEd Then
                oCleVibf.VisualizzaDocDaText(Me.edNumeroDoc.Text)
                AggiornaVisualizzatore()
            End If
            bRefreshEd = True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdPrimaPag_Click(sender As Object, e As EventArgs) Handles cmdPrimaPag.Click
        CaricaAnteprima(0)
    End Sub

    Public Overridable Sub cmdPaginaPrec_Click(sender As Object, e As EventArgs) Handles cmdPaginaPrec.Click
        ' Stays put on page 0.
        If iPaginaPdf - 1 >= 0 Then
            CaricaAnteprima(iPaginaPdf - 1)
        End If
    End Sub

    Public Overridable Sub cmdPaginaSucc_Click(sender As Object, e As EventArgs) Handles cmdPaginaSucc.Click
        ' Upper bound: with 5 pages and page index 4, 5 is not below 5, so nothing happens.
        If iPaginaPdf + 1 < iTotPaginePdf Then
            CaricaAnteprima(iPaginaPdf + 1)
        End If
    End Sub

    Public Overridable Sub cmdUltimaPag_Click(sender As Object, e As EventArgs) Handles cmdUltimaPag.Click
        ' Jumps only when there are at least two pages. With one page or none, the last index is
        ' not above 0, so the current render stays.
        If CShort(iTotPaginePdf - 1) > 0 Then
            CaricaAnteprima(CShort(iTotPaginePdf - 1))
        End If
    End Sub

    ''' <summary>
    ''' Reloads for the new category. This does nothing while bRefreshCombo is False.
    ''' </summary>
    Public Overridable Sub cbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCategoria.SelectedIndexChanged
        Try
            CaricaDocumenti()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Private Sub tlbFiltro_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbFiltro.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Try
            VisualizzaFiltroDocumenti()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clears the filter by reloading the selected category with its default filters, which drops
    ''' any result of the filter form.
    ''' </summary>
    Private Sub tlbFiltroAnnulla_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbFiltroAnnulla.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Try
            CaricaDocumenti()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tlbScaricaFile_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScaricaFile.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Try
            ' A download needs a current document and, for large files, the user's confirmation.
            ' The file is opened inside an Impersonator scope.
            If oCleVibf.oDocCorrente IsNot Nothing AndAlso ControlloGrandezzaFile() Then
                Using oImpersonator As New Impersonator
                    ' Inside BIS the file is shown through IS_ShowFileOnSbc. Elsewhere it is
                    ' downloaded and opened only when bConsentiScaricoFileAncheNoSbc allows it;
                    ' otherwise the user gets a message.
                    If CLN__STD.IsBis() Then
                        IS_ShowFileOnSbc(oCleVibf.oDocCorrente.PathCompletoFile, False, False, True, True)
                    Else
                        If oCleVibf.bConsentiScaricoFileAncheNoSbc Then
                            oCleVibf.ScaricaEApriFile()
                        Else
                            oApp.MsgBoxInfo("Non è possibile aprire il documento. La modifica del file è abilitata solo da Business File")
                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the categories while bRefreshCombo is False, then re-enables it and loads the first
    ''' document of the selected category. When bAggiornaDocSenzaRicaricareDll is set, finding no
    ''' document hides the preview and attributes, disables the filters and strips the combo down to
    ''' the Codice -1 row. Otherwise it shows and enables them all.
    ''' </summary>
    Public Overridable Sub LoadSdk()
        Try
            CaricaComboCategoria()
            bRefreshCombo = True
            CaricaDocumenti()

            If oCleVibf.bAggiornaDocSenzaRicaricareDll Then
                If oCleVibf.oDocCorrente Is Nothing Then
                    picAnteprima.Visible = False
                    pnAttributes.Visible = False
                    tlbFiltro.Enabled = False
                    tlbFiltroAnnulla.Enabled = False

                    ' DataTable.Select returns an array, so removing rows inside the loop does not
                    ' disturb the enumeration. AcceptChanges then commits the removals.
                    For Each oRow As DataRow In cbCategoria.DataSource.Select("Codice<>-1")
                        cbCategoria.DataSource.Rows.Remove(oRow)
                    Next oRow
                    cbCategoria.DataSource.AcceptChanges()
                Else
                    GctlSetVisible(picAnteprima)
                    GctlSetVisible(pnAttributes)
                    GctlSetEnable(tlbFiltro)
                    GctlSetEnable(tlbFiltroAnnulla)
                End If
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Works only while bRefreshCombo is True. It clears the current document, then loads only when
    ''' a category is selected and its Codice is not -1. The first document in the list becomes the
    ''' current one. AggiornaVisualizzatore runs in every case, so an empty selection shows an empty
    ''' viewer.
    ''' </summary>
    Public Overridable Sub CaricaDocumenti()
        Me.Cursor = Cursors.WaitCursor
        If bRefreshCombo Then
            Try
                Dim iIDCategoria As Integer = 0
                Dim iIndCategoria As Int16 = -1


                lstFiltriDocCorrente = New List(Of ClsFiltroGenerico)
                oCleVibf.ScaricaDocumento()

                If cbCategoria.SelectedValue IsNot Nothing Then iIDCategoria = Convert.ToInt32(cbCategoria.SelectedValue)
                If cbCategoria.SelectedIndex <> -1 Then iIndCategoria = Convert.ToInt16(cbCategoria.SelectedIndex)


                If iIDCategoria <> -1 AndAlso iIndCategoria <> -1 Then
                    ' The entity fills lstFiltriDocCorrente with the category's filters, which
                    ' then drive the document query.
                    oCleVibf.ImpostaFiltroDocumenti(iIDCategoria, lstFiltriDocCorrente)
                    oCleVibf.CaricaDocumenti(lstFiltriDocCorrente, Nothing)
                    If oCleVibf.lstListaDocumenti.Count > 0 Then
                        oCleVibf.CaricaDocumento(oCleVibf.lstListaDocumenti(0).idCategoria, oCleVibf.lstListaDocumenti(0).idDocumento, 0)
                    End If
                End If

                AggiornaVisualizzatore()

            Catch ex As Exception
                GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Finally
                Me.Cursor = Cursors.Default
            End Try


        End If
    End Sub

    ''' <summary>
    ''' Every new document starts from page 1 because AggiornaVisualizzatore calls this overload.
    ''' </summary>
    Public Overridable Sub CaricaAnteprima()
        CaricaAnteprima(0)
    End Sub

    ''' <summary>
    ''' Renders page iPagina of the current document. A PDF goes through GeneraThumbnail at the box
    ''' size, which also returns the page count. Other files go through GeneraAnteprimaDocumento and
    ''' leave the count at 0. When there is no stream or it is empty, oImg stays Nothing and the box
    ''' is cleared.
    ''' </summary>
    Public Overridable Sub CaricaAnteprima(ByVal iPagina As Int16)
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim oImg As Image = Nothing
            Dim oStream As IO.Stream = Nothing

            picAnteprima.Dock = DockStyle.Fill
            picAnteprima.BackColor = Color.White
            picAnteprima.ToolTip = String.Empty

            If oCleVibf.oDocCorrente IsNot Nothing AndAlso oCleVibf.oDocCorrente.StreamFile IsNot Nothing AndAlso oCleVibf.oDocCorrente.StreamFile.Length > 0 Then
                Dim strExtensionFile As String = oCleVibf.oDocCorrente.getExtensionFile

                ' Reset before rendering, so a non-PDF file does not keep the previous PDF's page
                ' count.
                iTotPaginePdf = 0
                iPaginaPdf = iPagina
                picAnteprima.ToolTip = String.Format("Nome file: {0}" & vbCrLf & "{1}", oCleVibf.oDocCorrente.getNomeFile, oCleVibf.oDocCorrente.getInfoFile(False))
                ' A PDF is rendered at the requested page, which also gives its page count.
                If strExtensionFile.ToLower = ".pdf" Then
                    oStream = oCleVibf.GeneraThumbnail(oCleVibf.oDocCorrente.StreamFile, strExtensionFile, iPagina, picAnteprima.Width, picAnteprima.Height, iTotPaginePdf)
                Else
                    oStream = oCleVibf.GeneraAnteprimaDocumento(oCleVibf.oDocCorrente.StreamFile, strExtensionFile)
                End If

                If oStream IsNot Nothing AndAlso oStream.Length > 0 Then
                    oImg = Image.FromStream(oStream)
                    VisualizzaValoriToolbarPdf()
                    ' Outside SBC the image fills the panel and is squeezed to fit. In SBC the box
                    ' takes the image's own size.
                    If CLEHHBUSF.IsSBC() = False Then
                        picAnteprima.Dock = DockStyle.Fill
                        picAnteprima.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
                    Else
                        picAnteprima.Dock = DockStyle.None
                        picAnteprima.Size = New Size(oImg.Width, oImg.Height)

                    End If

                Else
                    ' An empty rendered stream falls back to a placeholder thumbnail for a file
                    ' type that cannot be displayed.
                    oStream = oCleVibf.GeneraThumbDocNonVisualizzabile(strExtensionFile, Me.picAnteprima.Width, Me.picAnteprima.Height)
                    oImg = Image.FromStream(oStream)

                End If
            End If

            ' The new image is assigned before the old one is disposed, so the control never holds
            ' a disposed image. The old stream is disposed only when it is a different object from
            ' the one now backing the image.
            Dim oImgPrec As Image = picAnteprima.Image
            picAnteprima.Image = oImg
            If oImgPrec IsNot Nothing Then oImgPrec.Dispose()
            If oStreamAnteprima IsNot Nothing AndAlso oStreamAnteprima IsNot oStream Then oStreamAnteprima.Dispose()
            oStreamAnteprima = oStream

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Applies the filter form's result: it clears the current document, reloads the list with
    ''' lstFiltro and lets the entity position on idDocumentoCorrente before redrawing.
    ''' </summary>
    Public Overridable Sub ImpostaRicerca(ByVal idDocumentoCorrente As Integer, ByVal lstFiltro As List(Of ClsFiltroGenerico), ByVal bFiltroRevisione As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim oFiltro As New ClsFiltroGenerico
            oCleVibf.ScaricaDocumento()
            oCleVibf.CaricaDocumenti(lstFiltro, Nothing)
            oCleVibf.VisualizzaDocFiltrato(idDocumentoCorrente)
            AggiornaVisualizzatore()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The PDF toolbar is hidden first, and CaricaAnteprima shows it again only for a multi-page
    ''' PDF. The order is preview, then attributes, then counters, then icons.
    ''' </summary>
    Public Overridable Sub AggiornaVisualizzatore()
        Try
            pnlToolbarPdf.Visible = False

            CaricaAnteprima()
            VisualizzaDati()
            VisualizzaValoriToolbar()
            VisualizzaIconeToolbarDocumento()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region "Metodi per visualizzare tutti i dati del documento"

    ''' <summary>
    ''' bRefreshCombo goes False before the DataSource is set. When an SDK map exists, its keys are
    ''' passed to the entity, which fills dtCategorie by reference.
    ''' </summary>
    Public Overridable Sub CaricaComboCategoria()
        Try

            Dim lstRowChiave As List(Of Integer) = New List(Of Integer)
            Dim dtCategorie As DataTable = Nothing

            bRefreshCombo = False

            If oCleVibf.dicListaDocumentiSDK IsNot Nothing Then lstRowChiave = New List(Of Integer)(oCleVibf.dicListaDocumentiSDK.Keys)

            oCleVibf.CaricaComboCategorie(lstRowChiave, dtCategorie)

            cbCategoria.DataSource = dtCategorie
            cbCategoria.DisplayMember = "Descrizione"
            cbCategoria.ValueMember = "Codice"

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows "of N" and the current position. bRefreshEd is held False while the number is written,
    ''' so the edit handler does not navigate.
    ''' </summary>
    Public Overridable Sub VisualizzaValoriToolbar()

        Try
            bRefreshEd = False
            lbNumMassDoc.Text = String.Format(" di {0}", oCleVibf.iNumDocTrovati)
            edNumeroDoc.Text = oCleVibf.iNumDocEdit.ToString
            bRefreshEd = True

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The entity fills the values of the current document. When the category differs from the
    ''' previous non-zero one, the panel is cleared and the Y position reset. For the same category,
    ''' existing labels are found by name and only their values change.
    ''' </summary>
    Public Overridable Sub VisualizzaDati()

        Try
            If oCleVibf.oDocCorrente IsNot Nothing Then
                Dim lstValoriCurr As List(Of ValoriCorpoDocumento) = oCleVibf.oDocCorrente.ValoriCorpo
                Dim idCategoriaCurr As Integer = oCleVibf.oDocCorrente.IdCategoria.Value

                oCleVibf.VisualizzaDati(lstValoriCurr, idCategoriaCurr)

                If idCategoriaCurr <> iIDCategoriaCorrente And iIDCategoriaCorrente <> 0 Then

                    RimuoviTuttiControlli(idCategoriaCurr)
                End If

                iIDCategoriaCorrente = idCategoriaCurr

                For Each oValCorp As ValoriCorpoDocumento In lstValoriCurr

                    ' Only values that are visible and not hidden from the user get a caption and
                    ' a value label. Each one shown moves the next row down by 25.
                    If Not oValCorp.CorpoCat.NascondiAdUtente AndAlso oValCorp.CorpoCat.Visibile Then
                        ' strNomeControllo is filled here by reference, before CreaNtsLabelValue
                        ' uses it.
                        oCleVibf.GetNomeControllo(oValCorp.CorpoCat, strNomeControllo)
                        CreaNtsLabel(oValCorp)
                        CreaNtsLabelValue(oValCorp)
                        iDistanzaY += 25
                    End If
                Next
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the caption label at x=5, named through GetNome("lbl", ...) so a later call finds and
    ''' reuses it. A reused label keeps its text and position. A mandatory attribute "Data" gets the
    ''' caption "Data *:", an optional one "Data:".
    ''' </summary>
    Public Overridable Sub CreaNtsLabel(ByVal v As ValoriCorpoDocumento)

        Try
            Dim nomeLabel As String = oCleVibf.GetNome("lbl", v.CorpoCat)
            Dim bNuovo As Boolean = True
            Dim iLunghezzaLabel As Integer

            Dim lblStatic As NTSLabel = Nothing
            If pnAttributes.Controls(nomeLabel) Is Nothing Then
                iLunghezzaLabel = oCleVibf.GetLunghezzaLabel(v.CorpoCat.Descrizione, 0)
                lblStatic = New NTSLabel
                lblStatic.AutoSize = True
                lblStatic.Text = v.CorpoCat.Descrizione
                If v.CorpoCat.Obbligatorio = True Then
                    lblStatic.Text = lblStatic.Text & " *:"
                Else
                    lblStatic.Text = lblStatic.Text & ":"
                End If
                lblStatic.Name = nomeLabel
                lblStatic.Location = New System.Drawing.Point(5, iDistanzaY)
                lblStatic.Size = New System.Drawing.Size(iLunghezzaLabel, 24)
            Else
                lblStatic = DirectCast(pnAttributes.Controls(nomeLabel), NTSLabel)
                bNuovo = False
            End If
            If bNuovo Then
                pnAttributes.Controls.Add(lblStatic)
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds or reuses the value label at x=180, to the right of the captions, named by
    ''' strNomeControllo. The text and tooltip are refreshed in both cases, so moving between
    ''' documents of the same category updates values in place.
    ''' </summary>
    Public Overridable Sub CreaNtsLabelValue(ByVal v As ValoriCorpoDocumento)
        Dim bNuovo As Boolean = True

        Try
            Dim lblValore As NTSLabel = Nothing

            If pnAttributes.Controls.Item(strNomeControllo) Is Nothing Then
                lblValore = New NTSLabel
                lblValore.NTSDbField = ""
                lblValore.AutoSize = True
                lblValore.Name = strNomeControllo

                lblValore.Location = New System.Drawing.Point(180, iDistanzaY)
                lblValore.Parent = pnAttributes
            Else
                lblValore = DirectCast(pnAttributes.Controls.Item(strNomeControllo), NTSLabel)
                bNuovo = False

            End If

            lblValore.Text = v.Valore
            lblValore.Tooltip = v.Valore
            If bNuovo Then
                pnAttributes.Controls.Add(lblValore)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Removes every control on the attribute panel and restarts row placement at 15.
    ''' </summary>
    Public Overridable Sub RimuoviTuttiControlli(ByVal iIDCategoria As Integer)
        Try
            pnAttributes.Controls.Clear()
            iDistanzaY = 15

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every status icon to the light "off" colour and restores the lot tooltip to the
    ''' original captured in strTooltipLotto.
    ''' </summary>
    Public Overridable Sub AzzeraIconeToolbarDocumento()
        Try
            lbIconDoc_AssFasc.ForeColor = Color.LightSteelBlue
            lbIconDoc_AssLotto.ForeColor = Color.LightSteelBlue
            If strTooltipLotto Is Nothing Then strTooltipLotto = lbIconDoc_AssLotto.Tooltip
            lbIconDoc_AssLotto.Tooltip = strTooltipLotto
            lbIconDoc_AssocMultipla.ForeColor = Color.LightSteelBlue
            lbIconDoc_FattElett.ForeColor = Color.LightSteelBlue
            lbIconDoc_Firmato.ForeColor = Color.LightSteelBlue

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Starts from all icons off, then lights icons dark blue only for a saved document
    ''' (IdDocumento &gt; 0): folder link, multi-file association, lot membership and signature.
    ''' Either of the two signature checks lights the signed icon. The electronic invoice icon is
    ''' never lit here.
    ''' </summary>
    Public Overridable Sub VisualizzaIconeToolbarDocumento()
        Try
            AzzeraIconeToolbarDocumento()

            If Me.oCleVibf.oDocCorrente IsNot Nothing Then
                If Me.oCleVibf.oDocCorrente.IdDocumento.HasValue AndAlso Convert.ToInt32(Me.oCleVibf.oDocCorrente.IdDocumento) > 0 Then
                    If Me.oCleVibf.oDocCorrente.Fascicolo IsNot Nothing AndAlso Me.oCleVibf.oDocCorrente.Fascicolo.Count > 0 Then
                        lbIconDoc_AssFasc.ForeColor = Color.DarkBlue
                    End If
                    If Me.oCleVibf.oDocCorrente.AssociazioneMultifile IsNot Nothing AndAlso Me.oCleVibf.oDocCorrente.AssociazioneMultifile.Count > 0 Then
                        lbIconDoc_AssocMultipla.ForeColor = Color.DarkBlue
                    End If

                    Dim iAnnoLotto As Integer = 0
                    ' IsInLotto returns the lot key through iAnnoLotto. The tooltip shows
                    ' CodDescrittivo when it is filled, else the key, so key 42 with no
                    ' descriptive code appends " Cod. Lotto 42".
                    If Me.oCleVibf.oDocCorrente.IsInLotto(iAnnoLotto) Then
                        Dim strCodiceLotto As String = iAnnoLotto.ToString
                        lbIconDoc_AssLotto.ForeColor = Color.DarkBlue
                        Dim oLotto As ClsASLottiTestata = ClsASLottiTestata.GetByPk(iAnnoLotto)
                        If oLotto IsNot Nothing Then
                            If Not String.IsNullOrEmpty(oLotto.CodDescrittivo) Then strCodiceLotto = oLotto.CodDescrittivo
                            lbIconDoc_AssLotto.Tooltip = lbIconDoc_AssLotto.Tooltip & " Cod. Lotto " & strCodiceLotto
                        End If
                    End If

                    If Me.oCleVibf.oDocCorrente.IsFirmato Then
                        lbIconDoc_Firmato.ForeColor = Color.DarkBlue
                    End If

                    If Me.oCleVibf.oDocCorrente.IsFileFirmato(Nothing, True) Then
                        lbIconDoc_Firmato.ForeColor = Color.DarkBlue
                    End If

                End If
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True without asking when the size is within C_MAXFILESIZEKB, and asks otherwise. It
    ''' returns False for no document, an empty stream, Cancel or an exception. For example,
    ''' 2,345,678 bytes gives 2346, which is above 1000, so the prompt shows 2.3 MB.
    ''' </summary>
    Public Overridable Function ControlloGrandezzaFile() As Boolean

        Try
            If Me.oCleVibf.oDocCorrente IsNot Nothing AndAlso oCleVibf.oDocCorrente.StreamFile.Length > 0 Then

                ' CLng rounds the quotient. The confirmation message shows it in MB.
                Dim iDimensioneFile As Long = CLng(oCleVibf.oDocCorrente.StreamFile.Length / 1000)

                If iDimensioneFile > Me.C_MAXFILESIZEKB Then
                    If (oApp.MsgBoxInfoOkCancel_DefCancel(String.Format("Le dimensioni del file da scaricare sono {0} MB. Procedo? ", Math.Round(iDimensioneFile / 1000, 1))) = System.Windows.Forms.DialogResult.OK) Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Shows the page toolbar only for more than one page, with a one-based label: page index 2 of
    ''' 5 reads "3 di 5". It never hides the toolbar itself; AggiornaVisualizzatore does that.
    ''' </summary>
    Public Overridable Sub VisualizzaValoriToolbarPdf()
        Try
            If iTotPaginePdf > 0 AndAlso iTotPaginePdf <> 1 Then
                pnlToolbarPdf.Visible = True
                lbPagPdfVisualizzata.Text = String.Format("{0} di {1}", iPaginaPdf + 1, iTotPaginePdf)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Needs a non-empty document list and uses the current document's category. The modal
    ''' FRMQQFIDN gets the category id (dPar1), the zoom origin (ctlPar1), the current filters
    ''' (ctlPar2), the category's default filters (ctlPar3) and an extra filter (ctlPar4). It
    ''' reports the chosen document in dPar5 and its filters in ctlPar5.
    ''' </summary>
    Public Overridable Sub VisualizzaFiltroDocumenti()
        Dim oCallParams As New CLE__CLDP
        Try
            If oCleVibf.lstListaDocumenti IsNot Nothing AndAlso oCleVibf.lstListaDocumenti.Count > 0 Then

                Dim lstFiltriDocumenti As New List(Of ClsFiltroGenerico)
                Dim oFiltroPerCategoria As New ClsFiltroGenerico

                oCleVibf.ImpostaFiltroDocumenti(Convert.ToInt32(oCleVibf.oDocCorrente.IdCategoria), lstFiltriDocumenti)
                oCleVibf.ImpostaFiltroAggiuntivoDocumenti(Convert.ToInt32(oCleVibf.oDocCorrente.IdCategoria), oFiltroPerCategoria)

                oCallParams.dPar1 = Convert.ToDecimal(oCleVibf.oDocCorrente.IdCategoria)
                oCallParams.ctlPar1 = ClsStrutture.enumProvenienzaZoom.Griglia
                oCallParams.ctlPar2 = lstFiltriDocCorrente
                oCallParams.ctlPar3 = lstFiltriDocumenti
                oCallParams.ctlPar4 = oFiltroPerCategoria


                Dim oFilter As New FRMQQFIDN
                oFilter.Init(oMenu, oCallParams, DittaCorrente, Nothing)
                oFilter.ShowDialog()

                ' The search is applied only when the filter form returned both a non-zero
                ' document id and a filter list.
                If oCallParams.ctlPar5 IsNot Nothing AndAlso oCallParams.dPar5 <> 0 Then
                    Dim iIdDocO As Integer = Convert.ToInt32(oCallParams.dPar5)
                    Dim lstFiltroO As List(Of ClsFiltroGenerico) = CType(oCallParams.ctlPar5, List(Of ClsFiltroGenerico))
                    If iIdDocO <> 0 AndAlso lstFiltroO IsNot Nothing Then
                        ImpostaRicerca(iIdDocO, lstFiltroO, False)
                    End If
                End If

            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class

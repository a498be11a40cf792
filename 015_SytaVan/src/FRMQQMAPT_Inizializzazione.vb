' Builds and prepares the payment and document mapping form. Init attaches the form to its menu,
' application and company, creates the entity from an external library and initialises it on the
' payment-mode mapping table. The Load handler then checks the business file and library version,
' sets up the toolbar and every grid column with its lookup lists, checks that the database tables
' exist and loads the grids. The New and Delete handlers pick a grid from the selected tab's Tag,
' and Delete then saves that table and reloads. Closing first calls Salva and is cancelled if it
' returns False.
Imports BenUtil.CLN__ERR
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraVerticalGrid
Imports System.IO

Partial Public Class FRMQQMAPT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns False when the entity library cannot be created or its Init fails. The caller must
    ''' not show the form in either case, because Load and InitControls use oCleMapt without
    ''' checking for Nothing.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta means no company was passed, so the application's current company is used
        ' instead.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        ' Clears GctlTipoDoc so that each initialisation starts without a document type selected.
        GctlTipoDoc = ""

        InitializeComponent()
        ' Set after InitializeComponent, so the size from the designer becomes the smallest size
        ' the user can resize the form to.
        Me.MinimumSize = Me.Size

        '#Costruisco l'entity delle tabelle di mapping nella connessione verso
        'l'applicazione customer
        Dim Err As String = ""
        ' The object starts as Nothing and NTSIstanziaDll fills it by reference. Err returns the
        ' failure text that is shown between the pipe characters below.
        Dim Obj As Object = Nothing
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQMAPT", "BEQQMAPT", Obj, Err) Then
            ' The message is passed through oApp.Tr before it is shown, and Init then stops and
            ' returns False.
            oApp.MsgBoxErr(oApp.Tr(Me, 0, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & Err & "|"))
            Return False
        Else
            '#Aggancio la classe al framework:
            oCleMapt = CType(Obj, CLEQQMAPT)
            ' The handler is attached before Init, so any RemoteEvent raised while the entity
            ' initialises already reaches GestisciEventiEntity.
            AddHandler oCleMapt.RemoteEvent, AddressOf GestisciEventiEntity

            ' The table name passed here is the same one checked with Test_TableExist in the Load
            ' handler.
            If Not oCleMapt.Init(oApp, oScript, oMenu.oCleComm, "LANBERIA_FE_Map_ModalitaPagamento", False, "", "") Then Return False

        End If

        ' True is reached only when both the library creation and the entity Init succeed.
        Return True
    End Function

    ''' <summary>
    ''' Must run after the entity is initialised, because several lookup lists are filled through
    ''' oCleMapt.GetData. The Load handler calls it only after the business file and version checks
    ''' pass.
    ''' </summary>
    Overridable Sub InitControls()
        ' Starts the BeginInit/EndInit bracket around all control setup. The closing call is
        ' placed after the Try block, so it still runs when an exception is passed to GestErr.
        InitControlsBeginEndInit(Me, False)
        Try

            ' Image.FromFile throws when an icon file is missing or unreadable. The empty Catch
            ' then leaves the remaining buttons with their current glyphs and setup carries on.
            Try
                tlbNuovo.Glyph = Image.FromFile(oApp.ChildImageDir & "\new.png")
                tlbSalva.Glyph = Image.FromFile(oApp.ChildImageDir & "\save.png")
                tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.png")
                tlbRipristina.Glyph = Image.FromFile(oApp.ChildImageDir & "\restore.png")
                tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
                tlbStrumenti.Glyph = Image.FromFile(oApp.ChildImageDir & "\options.png")

            Catch ex As Exception

            End Try
            ' Called after the glyphs are assigned, so the tooltips are set on the finished
            ' toolbar.
            tlbMain.NTSSetToolTip()

            ' Inizializzo le griglie dei elementi Business File
            grvModPag.NTSSetParam(oMenu, "MODALITA' PAGAMENTO")
            grvTipPag.NTSSetParam(oMenu, "TIPOLOGIA PAGAMENTO")
            grvCodIva.NTSSetParam(oMenu, "CODICI IVA")
            grvCausPag.NTSSetParam(oMenu, "CAUSALE PAGAMENTO")
            grvCondPag.NTSSetParam(oMenu, "CONDIZIONI PAGAMENTO")
            grvTipCass.NTSSetParam(oMenu, "TIPI CASSA")
            grvTipDoc.NTSSetParam(oMenu, "TIPI DOCUMENTO")
            grvTipRit.NTSSetParam(oMenu, "TIPI RITENUTA")
            grvCarSpec.NTSSetParam(oMenu, "CARATTERI SPECIALI")
            grvGtdfe.NTSSetParam(oMenu, "CODICI TIPI DOCUMENTO FE")
            grvNumeratorePN.NTSSetParam(oMenu, "NUMERATORI PRIMA NOTA")

            '#Inizializzo tabella Tipologia Pagamento
            Dim dttp As New DataTable
            ' Fixed lookup table with the stored code in "cod" and the displayed text in "val".
            ' For example, a cell holding "4" shows CONTANTI.
            dttp.Columns.Add("cod", GetType(System.String))
            dttp.Columns.Add("val", GetType(System.String))
            dttp.Rows.Add("1", "TRATTA")
            dttp.Rows.Add("2", "R.B. o RIBA")
            dttp.Rows.Add("3", "RIM. DIRETTA")
            dttp.Rows.Add("4", "CONTANTI")
            dttp.Rows.Add("5", "ACCR. BANCARIO")
            ' AcceptChanges marks the fixed rows as unchanged, so the lookup table starts with no
            ' pending additions.
            dttp.AcceptChanges()

            ' Inizializzo i campi della griglia Modalita_Pagamento
            id_tipopagamento.NTSSetParamCMB(oMenu, "Tipologia pagamento", dttp, "val", "cod")
            ' The same payment-type table serves both payment-type columns, so both show the same
            ' five choices.
            id_tipopagamentofp.NTSSetParamCMB(oMenu, "Tipologia pagamento", dttp, "val", "cod")
            id_codicepagamento.NTSSetParamNUMTabe(oMenu, "Codice Pagamento", 215)
            id_codicesottotipopagamento.NTSSetParamNUMTabe(oMenu, "Codice Sottotipo Pagamento", 347)

            Dim dtpfp As New DataTable
            ' GetData fills the table in place for the key "ModalitaPagamentoFP". The key strings
            ' used with GetData here are the same ones the tab pages carry as Tags in the New and
            ' Delete handlers.
            oCleMapt.GetData("ModalitaPagamentoFP", dtpfp)
            id_sottotipopagamentofp.NTSSetParamCMB(oMenu, "Sottotipo pagamento", dtpfp, "val", "cod")

            Dim dtp As New DataTable
            oCleMapt.GetData("ModalitaPagamento", dtp)
            ' One table feeds both payment-mode columns. Each combo shows "val" and stores "cod",
            ' like the fixed lists above.
            modalitapagamento.NTSSetParamCMB(oMenu, "Modalità pagamento", dtp, "val", "cod")
            modalitapagamentofp.NTSSetParamCMB(oMenu, "Modalità pagamento", dtp, "val", "cod")
            xx_descrpagamento.NTSSetParamSTR(oMenu, "Descrizione pagamento", 50, True)

            ' Inizializzo i campi della griglia Codici_Iva
            id_codiceiva.NTSSetParamNUMTabe(oMenu, "Codice Iva", 110)
            Dim dtnat As New DataTable
            ' The "Natura" list comes from the entity and feeds the natura combo on the VAT-code
            ' grid.
            oCleMapt.GetData("Natura", dtnat)
            natura.NTSSetParamCMB(oMenu, "Natura", dtnat, "val", "cod")
            xx_descrcodiceiva.NTSSetParamSTR(oMenu, "Descrizione codice iva", 50, True)

            Dim dtcp As New DataTable
            oCleMapt.GetData("CausalePagamento", dtcp)
            causalepagamento.NTSSetParamCMB(oMenu, "Causale Pagamento", dtcp, "val", "cod")
            ' The payment-reason code allows at most 2 characters, with False as the last
            ' argument. The other code fields nearby allow 50 characters and pass True.
            codice_causpag.NTSSetParamSTR(oMenu, "Codice causale pagamento", 2, False)

            Dim dtcnp As New DataTable
            oCleMapt.GetData("CondizionePagamento", dtcnp)
            condizionepagamento.NTSSetParamCMB(oMenu, "Condizione Pagamento", dtcnp, "val", "cod")
            codice_condpag.NTSSetParamSTR(oMenu, "Codice causale pagamento", 50, True)

            Dim dtc As New DataTable
            oCleMapt.GetData("TipoCassa", dtc)
            tipocassa.NTSSetParamCMB(oMenu, "Tipo Cassa", dtc, "val", "cod")
            codice_tipcass.NTSSetParamSTR(oMenu, "Codice tipo cassa", 50, True)

            Dim dtr As New DataTable
            oCleMapt.GetData("TipoRitenuta", dtr)
            tiporitenuta.NTSSetParamCMB(oMenu, "Tipo Ritenuta", dtr, "val", "cod")
            codice_tiprit.NTSSetParamSTR(oMenu, "Codice tipo ritenuta", 50, True)

            Dim dtdfe As New DataTable
            ' The document-type codes come from the entity. The business document types in dtcbf
            ' below are fixed in the code instead.
            oCleMapt.GetData("TipoDocumento", dtdfe)
            hh_tipo_doc_fe.NTSSetParamCMB(oMenu, "Tipo Documento FE", dtdfe, "val", "cod")

            Dim dtcbf As New DataTable
            dtcbf.Columns.Add("cod", GetType(System.String))
            dtcbf.Columns.Add("val", GetType(System.String))
            ' Each row maps a one-character document code to its label. For example, a stored "B"
            ' is shown as "DDT emesso", and "(" and "£" are codes just like the letters.
            dtcbf.Rows.Add("A", "Fattura Imm. emessa")
            dtcbf.Rows.Add("B", "DDT emesso")
            dtcbf.Rows.Add("C", "Corrispettivo emesso")
            dtcbf.Rows.Add("D", "Fattura diff. emessa")
            dtcbf.Rows.Add("E", "Nota di Addeb. emessa")
            dtcbf.Rows.Add("F", "Ric.Fiscale Emessa")
            dtcbf.Rows.Add("I", "Riemissione Ric.Fiscali")
            dtcbf.Rows.Add("J", "Nota Accr. ricevuta")
            dtcbf.Rows.Add("(", "Nota accred. diff. ricevuta")
            dtcbf.Rows.Add("K", "Fattura diff. ricevuta")
            dtcbf.Rows.Add("L", "Fattura Imm. ricevuta")
            dtcbf.Rows.Add("M", "DDT ricevuto")
            dtcbf.Rows.Add("N", "Nota Accr. emessa")
            dtcbf.Rows.Add("£", "Nota accred. diff. emessa")
            dtcbf.Rows.Add("S", "Fatt.Ric.Fisc. Emessa")
            dtcbf.Rows.Add("P", "Fatt.Ric.Fisc.Differita")
            dtcbf.Rows.Add("T", "Carico da produzione")
            dtcbf.Rows.Add("W", "Nota di prelievo")
            dtcbf.Rows.Add("Z", "Bolla di mov. interna")
            ' The labels of these columns go through oApp.Tr with their own numeric keys. The
            ' other columns in this method pass their labels as plain text.
            hh_tipobf.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132482738282323710, "Tipo bolla/fattura"), 283)
            xx_destpbf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132482738282333718, "Des. tipo bolla/fattura"), 0, True)
            ' The combo uses dtcbf with "val" shown and "cod" stored, so the grid saves the
            ' one-character code.
            hh_tipork.NTSSetParamCMB(oMenu, "Tipo Documento Business", dtcbf, "val", "cod")
            hh_dt_ini_val.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132482738282353748, "Data inizio validità"), True)
            hh_dt_fine_val.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132482738282363733, "Data fine validità"), True)
            hh_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132482738282373729, "Note"), 0, True)
            ' Adds the ZOOMTABTPBF zoom to the bolla/fattura type column, on top of the table
            ' binding set up above.
            hh_tipobf.NTSSetParamZoom("ZOOMTABTPBF")

            dt_ini_val.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132484446764002107, "Data inizio validità"), True)
            dt_fine_val.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132484446764012238, "Data fine validità"), True)

            '#Inizializzo i campi della griglia carateri speciali
            TipoDato.NTSSetParamSTR(oMenu, "Tipo dato", 10)
            RifNormativo.NTSSetParamSTR(oMenu, "Rif. Normativo", 60)
            ' The character ID accepts values from 0 up to 999.
            id_char.NTSSetParamNUM(oMenu, "ID Char", "0", 999)
            ' Both the original and the replacement character are limited to one character, so
            ' each special-character rule replaces exactly one character with one other.
            carattere.NTSSetParamSTR(oMenu, "Carattere", 1)
            sostituzione.NTSSetParamSTR(oMenu, "Sostizione", 1)

            Causale.NTSSetParamSTRTabe(oMenu, "Codice Causale", 86, False)
            xx_DescrCauc.NTSSetParamSTR(oMenu, "Descrizione Causale", 30)
            TipoDocumento.NTSSetParamSTR(oMenu, "Tipo Documento Prima Nota", 4, False)
            ' The visible zoom is forced on this column, and on TipoDocumento2 below.
            TipoDocumento.NTSForzaVisZoom = True
            xx_descrtipodoc.NTSSetParamSTR(oMenu, "Descr. Tipo Documento", 0, True)
            Fatt_NC.NTSSetParamSTR(oMenu, "Fattura NC", 1, False)
            ' The year accepts values from 0 to 9999, and the counter below accepts up to 999999.
            anno.NTSSetParamNUM(oMenu, "Anno", "0", 9999)
            serie.NTSSetParamSTR(oMenu, "Serie", 3, False)
            TipoDocumento2.NTSSetParamSTR(oMenu, "Tipo Documento Prima Nota", 4, False)
            TipoDocumento2.NTSForzaVisZoom = True
            xx_descrtipodoc2.NTSSetParamSTR(oMenu, "Descr. Tipo Documento", 0, True)
            numeratore.NTSSetParamNUM(oMenu, "Numeratore", "0", 999999)
            ' Selects the first tab, so the New and Delete handlers dispatch on that tab's Tag
            ' until the user switches page.
            tbMap.SelectedTabPageIndex = 0

            ' Disabilito tasto Crea tipo documento di prima nota poichè non funzionante
            tlbCreaMapTipDocPrimaNota.Enabled = False

            '#se previsto dall'oggetto
            NTSScriptExec("InitControls", Me)

        Catch Err As Exception
            ' Any exception in the setup is passed to GestErr. The EndInit call below still runs
            ' afterwards, so the controls do not stay in init mode.
            GestErr(Err, Me)
        Finally
        End Try
        ' Ends the init bracket that was opened at the top of the method.
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Passes entity events to the base form's handling. Any exception goes to GestErr, so it does
    ''' not return to the entity that raised the event.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' The event arguments are passed ByRef, so the base handler can change them and the
            ' entity sees the changes.
            MyBase.GestisciEventiEntity(sender, e)
        Catch Err As Exception
            GestErr(Err, Me)
        Finally
        End Try
    End Sub

    Overridable Sub FRMQQMAPT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order of steps matters. The business file and version checks come first,
        ' InitControls needs the initialised entity, and loadGrid runs last so the data is bound
        ' to grids that are already configured.
        Try
            ' Close raises FormClosing, so Salva is still called when the form quits early from
            ' here.
            If Not oCleMapt.Init_BusinessFile Then
                ' se non è stato installato il business file esce dal programma
                Close()
                Return
            End If
            ' Stops the form when VerificaComponentiBf returns False, which happens only when the
            ' library is reported as an old version.
            If Not VerificaComponentiBf() Then
                ' se non è stata aggirnato alla versione corretta lo schema esco fuori dal programma
                Close()
                Return
            End If
            ' GctlSetRoules runs after InitControls, so it works on columns that are already set
            ' up.
            InitControls()
            ' Aggiorno le linee del modello ominaco
            GctlSetRoules()

            ' Effettuo il controllo sulla presenza delle strutture dati nel database
            If oCleMapt.Test_TableExist("LANBERIA_FE_Map_ModalitaPagamento", False) = False Then
                ' Shown when the mapping table is missing from the database. The form then closes
                ' before any grid is loaded.
                oApp.MsgBoxErr("Attenzione!" & vbCrLf & "Impossibile Procedere: Strutture Dati inesistenti." & vbCrLf & _
                               "E' necessario creare le strutture dati con l'apposita procedura da Business File.")
                Me.Close()
                Exit Sub
            End If

            ' Per il momento l'import da tipi documento documenti non è implementata, pertato disabilito il pulsante.
            tlbImportTipiDocDaDocMag.Enabled = False

            ' Loads the grids only after every check has passed and the toolbar state is set.
            loadGrid()

        Catch Err As Exception
            GestErr(Err, Me)
        End Try
    End Sub

    ''' <summary>
    ''' The values returned by AggiornaDatabaseBusiness are not read afterwards. The result depends
    ''' only on the library check: False only when VerificaVersioneDll returns True and flags an old
    ''' version.
    ''' </summary>
    Overridable Function VerificaComponentiBf() As Boolean
        Dim lProgRelease As Integer = 0
        Dim lProgReleaseDll As Integer = 0
        ' Uses the name and version of the assembly that contains this form, so the check compares
        ' the library actually loaded.
        Dim srcdlgname As String = GetType(FRMQQMAPT).Assembly.GetName.Name
        Dim srcdllversion As String = GetType(FRMQQMAPT).Assembly.GetName().Version.ToString
        Dim error_message As String = ""
        ' Eseguo il controllo della versione degli strumenti e  database
        oCleMapt.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)

        ' Eseguo il controllo della dll della connessione
        Dim is_old_versione As Boolean
        ' When VerificaVersioneDll returns False, the old-version flag is ignored and the form
        ' still carries on.
        If oCleMapt.VerificaVersioneDll(srcdlgname, srcdllversion, error_message, is_old_versione) Then
            If (is_old_versione) Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Salva runs on every close, including the closes that Load triggers itself. If Salva returns
    ''' False, the close is cancelled and the form stays open.
    ''' </summary>
    Overridable Sub FRMQQMAPT_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' controllo se ci sono delle modifiche prima di effettuare la chiusura del documento
        If Not Salva() Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Disposes the data objects after the form has closed. The empty Catch means that an exception
    ''' from one Dispose skips all the objects after it in the list.
    ''' </summary>
    Overridable Sub FRMQQMAPT_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '# variare in funzione delle esigenze
        Try
            dcMapt_ModPag.Dispose()
            dcMapt_TipPag.Dispose()
            dcMapt_CodIva.Dispose()
            dcMapt_CausPag.Dispose()
            dcMapt_CondPag.Dispose()
            dcMapt_TipCass.Dispose()
            dcMapt_TipRit.Dispose()
            dcMapt_TipDoc.Dispose()
            dcMapt_CarSpec.Dispose()
            dcMapt_TipiDocPrimaNota.Dispose()
            dcMapt_ContatoriPrimaNota.Dispose()
            dsMapt.Dispose()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads the Tag of the selected tab page and adds a new row to the matching grid. The
    ''' "ModalitaPagamento" tag goes to grvTipPag and "ModalitaPagamentoFP" to grvModPag. A Tag that
    ''' is Nothing throws, and the exception goes to GestErr.
    ''' </summary>
    Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' Each branch casts the tab page to Control again and reads its Tag again. A Tag that
            ' matches no branch does nothing.
            If (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "ModalitaPagamento" Then
                ' è stato selezionata la pagina contenente l'elenco delle causali di pagamento
                grvTipPag.NTSNuovo()
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "ModalitaPagamentoFP" Then
                ' è stato selezionata la pagina contenente l'elenco delle causali di pagamento
                grvModPag.NTSNuovo()
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "Natura" Then
                ' è stato selezionata la pagina contenente l'elenco di codice Iva
                grvCodIva.NTSNuovo()
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "CausalePagamento" Then
                ' è stato selezionata la pagina contente l'elenco delle causali di pagamento
                grvCausPag.NTSNuovo()
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "CondizionePagamento" Then
                ' è stato selezionata la pagina contente l'elenco delle condizioni di pagamento
                grvCondPag.NTSNuovo()
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "TipoCassa" Then
                ' è stato selezionata la pagina contente l'elenco delle tipo cassa
                grvTipCass.NTSNuovo()
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "TipoRitenuta" Then
                ' è stato selezionata la pagina contente l'elenco delle tipo ritenuta
                grvTipRit.NTSNuovo()
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "TipoDocumento" Then
                ' è stato selezionata la pagina contente l'elenco delle tipo documento
                grvTipDoc.NTSNuovo()
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "Carattere" Then
                ' The special-characters page has a fixed set of rows, so New only shows a message
                ' there.
                oApp.MsgBoxErr("Non è possbile inserire nuove righe")
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "TipiDocumentoPrimaNota" Then
                ' è stato selezionata la pagina contente l'elenco delle tipo documento
                grvGtdfe.NTSNuovo()
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "ContatoriPrimaNota" Then
                ' è stata selezionata la pagina contente l'elenco delle tipo documento
                grvNumeratorePN.NTSNuovo()
            End If

        Catch Err As Exception
            GestErr(Err, Me)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows the wait cursor while saving. The Finally block puts the default cursor back even if
    ''' Salva throws.
    ''' </summary>
    Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The return value of Salva is not used here. A failed save leaves the form open and
            ' the changes still pending.
            Salva()
        Catch Err As Exception
            GestErr(Err, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current row from the grid on the selected tab, then saves that table through the
    ''' entity and reloads all the grids.
    ''' </summary>
    Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            ' The cursor is set inside Try, so the Finally block restores it on every Exit Sub
            ' below too.
            Me.Cursor = Cursors.WaitCursor
            ' Each branch passes its grid's own data object to NTSDeleteRigaCorrente. When that
            ' call returns False, the method exits and no save happens.
            If (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "ModalitaPagamento" Then
                ' è stato selezionata la pagina contenente l'elenco delle causali di pagamento
                If Not grvTipPag.NTSDeleteRigaCorrente(dcMapt_TipPag, True) Then Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "ModalitaPagamentoFP" Then
                ' è stato selezionata la pagina contenente l'elenco delle causali di pagamento
                If Not grvModPag.NTSDeleteRigaCorrente(dcMapt_ModPag, True) Then Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "Natura" Then
                ' è stato selezionata la pagina contenente l'elenco di codice Iva
                If Not grvCodIva.NTSDeleteRigaCorrente(dcMapt_CodIva, True) Then Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "CausalePagamento" Then
                ' è stato selezionata la pagina contente l'elenco delle causali di pagamento
                If Not grvCausPag.NTSDeleteRigaCorrente(dcMapt_CausPag, True) Then Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "CondizionePagamento" Then
                ' è stato selezionata la pagina contente l'elenco delle condizioni di pagamento
                If Not grvCondPag.NTSDeleteRigaCorrente(dcMapt_CondPag, True) Then Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "TipoCassa" Then
                ' è stato selezionata la pagina contente l'elenco delle tipo cassa
                If Not grvTipCass.NTSDeleteRigaCorrente(dcMapt_TipCass, True) Then Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "TipoRitenuta" Then
                ' è stato selezionata la pagina contente l'elenco delle tipo ritenuta
                If Not grvTipRit.NTSDeleteRigaCorrente(dcMapt_TipRit, True) Then Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "TipoDocumento" Then
                ' è stato selezionata la pagina contente l'elenco delle tipo documento
                If Not grvTipDoc.NTSDeleteRigaCorrente(dcMapt_TipDoc, True) Then Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "Carattere" Then
                ' Rows on the special-characters page cannot be deleted, so the method exits here
                ' without saving or reloading.
                oApp.MsgBoxErr("Non è possibile eliminare righe")
                ' Exits before SalvaTabella, so nothing is saved for this page.
                Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "TipiDocumentoPrimaNota" Then
                ' è stato selezionata la pagina contente l'elenco delle tipo documento
                If Not grvGtdfe.NTSDeleteRigaCorrente(dcMapt_TipiDocPrimaNota, True) Then Exit Sub
            ElseIf (CType(tbMap.SelectedTabPage, Control)).Tag.ToString() = "ContatoriPrimaNota" Then
                ' è stata selezionata la pagina contente l'elenco delle tipo documento
                If Not grvNumeratorePN.NTSDeleteRigaCorrente(dcMapt_ContatoriPrimaNota, True) Then Exit Sub
            End If

            ' The tab's Tag is used as the table key for the save. This happens even when the Tag
            ' matched no branch above and no row was deleted.
            Dim tabella As String = (CType(tbMap.SelectedTabPage, Control)).Tag.ToString()
            ' If SalvaTabella returns False, the grids are not reloaded and the deleted row stays
            ' pending in the grid.
            If Not oCleMapt.SalvaTabella(False, tabella) Then Exit Sub
            ' The reload brings every grid back in line with the database after the save.
            loadGrid()
        Catch Err As Exception
            GestErr(Err, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

End Class

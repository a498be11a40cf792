' Edits models made of a header and three detail grids (IVA rows, contropartite and fornitori),
' with a read-only list of models beside them. On load, InitControls sets up toolbar icons, header
' editors, lookup tables and grid columns, and then CaricaModelli loads the data. Load then
' restores the saved splitter width and either starts a new model or moves to one requested
' through oCallParams. The dataset dsMrfp and the binding sources dcModelli, dcFornitori,
' dcAnalitica, dcControp and dcIva are shared by the handlers and are disposed after the form
' closes. Toolbar actions go through Salva, Ripristina and NuovoModello, and deletion goes through
' oCleMrfp.
Partial Public Class FRMQQMRFP
    Inherits FRM__CHIL
    ''' <summary>
    ''' InitControlsBeginEndInit is called with False before the setup and with True after it. The
    ''' outer Catch hands errors to GestErr without rethrowing, so the closing call with True is
    ''' still reached after a setup error.
    ''' </summary>
    Public Overridable Sub InitControls()
        Me.InitControlsBeginEndInit(Me, False)
        Try
            ' A missing or unreadable image file raises here and is swallowed, so the rest of the
            ' setup still runs. Glyphs listed after the failing file in this block are not
            ' assigned.
            Try
                Me.tlbNuovo.Glyph = Image.FromFile(oApp.ChildImageDir & "\new.png")
                Me.tlbApri.Glyph = Image.FromFile(oApp.ChildImageDir & "\open.png")
                Me.tlbSalva.Glyph = Image.FromFile(oApp.ChildImageDir & "\save.png")
                Me.tlbRipristina.Glyph = Image.FromFile(oApp.ChildImageDir & "\restore.png")
                Me.tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.png")
                Me.tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                Me.tlbPrimo.Glyph = Image.FromFile(oApp.ChildImageDir & "\movefirst.png")
                Me.tlbPrecedente.Glyph = Image.FromFile(oApp.ChildImageDir & "\moveprevious.png")
                Me.tlbSuccessivo.Glyph = Image.FromFile(oApp.ChildImageDir & "\movenext.png")
                Me.tlbUltimo.Glyph = Image.FromFile(oApp.ChildImageDir & "\movelast.png")
                Me.tlbRecAggiorna.Glyph = Image.FromFile(oApp.ChildImageDir & "\recagg.png")
                Me.tlbRecRipristina.Glyph = Image.FromFile(oApp.ChildImageDir & "\recrestore.png")
                Me.tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                Me.tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
                Me.tlbCancellaRiga.Glyph = Image.FromFile(oApp.ChildImageDir & "\recdelete.png")
            Catch ex As Exception
            End Try
            'tipo contropartita
            Dim dt As New DataTable
            ' The cod column is Integer, so the DataTable converts the string codes "1" to "3"
            ' when the rows are added. AcceptChanges leaves the rows Unchanged, so the lookup
            ' holds no pending edits.
            dt.Columns.Add("cod", GetType(Integer))
            dt.Columns.Add("val", GetType(String))
            dt.Rows.Add({"1", "Abituale Fornitore"})
            dt.Rows.Add({"2", "Conto Fisso"})
            dt.Rows.Add({"3", "Contropartita Multipla"})
            dt.AcceptChanges()


            edtb_codmodello.NTSSetParam(oMenu, "Cod.Modello", "0")
            edtb_descrmodello.NTSSetParam(oMenu, oApp.Tr(Me, 128734598429920451, "Descrizione Modello"), 50, True)
            edtb_nota.NTSSetParam(oMenu, oApp.Tr(Me, 128734598429920451, "Nota Modello"), 50, True)
            edtb_causale.NTSSetParamTabe(oMenu, "Causale Contabile", 86)
            edtb_operat.NTSSetParam(oMenu, "Operatore Ultima Modifica", 20)
            edtb_operat.NTSSetParamZoom("ZOOMOPERAT")
            edtb_ultagg.NTSSetParam(oMenu, "Ultimo Aggiornamento", 20)
            edtb_ultagg.NTSForzaVisZoom = False
            edtb_dtfinval.NTSSetParam(oMenu, "Inizio Validità", False)
            edtb_dtinival.NTSSetParam(oMenu, "Fine Validità", False)
            ' The flag is stored as "S" or "N".
            edtb_regauto.NTSSetParam(oMenu, "Registrazione Automatica", "S", "N")
            edtb_tipocontrop.NTSSetParam("Tipo Contropartita")
            ' The combo shows the val text and its value is the integer cod, so 2 displays as
            ' "Conto Fisso".
            edtb_tipocontrop.DataSource = dt
            edtb_tipocontrop.ValueMember = "cod"
            edtb_tipocontrop.DisplayMember = "val"

            ' The model code cannot be typed. Delete reads it back from this editor's Text to
            ' choose which grids to delete.
            edtb_codmodello.Enabled = False
            Dim dtTipoDoc As New DataTable
            dtTipoDoc.Columns.Add("cod", GetType(String))
            dtTipoDoc.Columns.Add("val", GetType(String))
            ' A single space stands for a document type not set yet, and it is listed first.
            dtTipoDoc.Rows.Add({" ", "Da impostare"})
            dtTipoDoc.Rows.Add({"F", "Fattura"})
            dtTipoDoc.Rows.Add({"N", "Nota di credito"})
            dtTipoDoc.AcceptChanges()
            edtb_tipodocbus.DataSource = dtTipoDoc
            edtb_tipodocbus.ValueMember = "cod"
            edtb_tipodocbus.DisplayMember = "val"


            ' Reusing dt leaves the first table bound to edtb_tipocontrop, because that control
            ' keeps its own reference as DataSource.
            dt = New DataTable

            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))
            ' Only this combo offers the blank "Da XML fattura" choice. The default combo below
            ' lists only A to D, so a default must be one of those.
            dt.Rows.Add({" ", "Da XML fattura"})
            dt.Rows.Add({"A", "Il periodo è inizio e fine mese rispetto al mese della data documento"})
            dt.Rows.Add({"B", "Il periodo è inizio e fine mese rispetto al mese precedente la data documento"})
            dt.Rows.Add({"C", "Il periodo è inizio e fine mese rispetto al mese della data registrazione di prima nota"})
            dt.Rows.Add({"D", "Il periodo è inizio e fine mese rispetto al mese precedente la data di registrazione"})
            dt.AcceptChanges()
            edtb_periodocomp.DataSource = dt
            edtb_periodocomp.ValueMember = "cod"
            edtb_periodocomp.DisplayMember = "val"

            dt = New DataTable

            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))
            dt.Rows.Add({"A", "Il periodo è inizio e fine mese rispetto al mese della data documento"})
            dt.Rows.Add({"B", "Il periodo è inizio e fine mese rispetto al mese precedente la data documento"})
            dt.Rows.Add({"C", "Il periodo è inizio e fine mese rispetto al mese della data registrazione di prima nota"})
            dt.Rows.Add({"D", "Il periodo è inizio e fine mese rispetto al mese precedente la data di registrazione"})
            dt.AcceptChanges()
            edtb_periodocomp_default.DataSource = dt
            edtb_periodocomp_default.ValueMember = "cod"
            edtb_periodocomp_default.DisplayMember = "val"

            ' dt1 feeds the "Natura operaz." grid combo and uses the same blank-first convention
            ' as the document type list.
            Dim ds As New DataSet
            Dim dt1 As New DataTable
            dt1.Columns.Add("cod", GetType(String))
            dt1.Columns.Add("val", GetType(String))
            dt1.Rows.Add({" ", "Da impostare"})
            dt1.Rows.Add({"M", "Merci"})
            dt1.Rows.Add({"S", "Servizi"})
            dt1.AcceptChanges()
            Dim dtTipacq As New DataTable
            dtTipacq.Columns.Add("cod", GetType(String))
            dtTipacq.Columns.Add("val", GetType(String))

            ' GetTipacq must leave at least one table in ds, because Tables(0) is read directly.
            ' If it is missing, the exception goes to GestErr and every setup step after it is
            ' skipped. The codes are copied as strings, so mi_tipacq compares text values.
            oCleMrfp.GetTipacq(ds)
            For Each col As DataRow In ds.Tables(0).Rows
                dtTipacq.Rows.Add({col.Item("tb_codtacq").ToString, col.Item("tb_destacq").ToString})
            Next
            dtTipacq.AcceptChanges()
            grvIva.NTSSetParam(oMenu, oApp.Tr(Me, 129627296968489217, "Iva"))
            mi_codmodello.NTSSetParamNUM(oMenu, "CodModello", "0", 9999999)
            mi_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022948771492, "Cod. IVA"), 110)
            ' The rate is limited to the range -100 to 100 and formatted with oApp.FormatSconti.
            mi_aliqiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022948927665, "Aliq."), oApp.FormatSconti, 6, -100D, 100D)
            mi_riga.NTSSetParamNUM(oMenu, "Riga", "0", 9999999)
            mi_tipacq.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230022949396184, "Tipo Acq."), dtTipacq, "val", "cod")
            xx_desciva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022950177049, "Descr. IVA"), 30, True)
            mi_rifnormativo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022950177049, "Riferimento"), 100, False)
            mi_flcee.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230022950489395, "Natura operaz."), dt1, "val", "cod")
            mi_natura.NTSSetParamSTR(oMenu, "Natura", 4)
            xx_natura.NTSSetParamSTR(oMenu, "DescrNatura", 50)
            mi_natura.NTSForzaVisZoom = True
            mi_codiva.NTSSetParamZoom("ZOOMTABCIVA")
            ' Code, natura and rifnormativo are marked as required columns of the IVA grid.
            mi_codiva.NTSSetRichiesto()
            mi_natura.NTSSetRichiesto()

            mi_rifnormativo.NTSSetRichiesto()

            'contropartite
            grvContro.NTSSetParam(oMenu, oApp.Tr(Me, 129627296968489217, "Contropartite"))
            mc_codmodello.NTSSetParamNUM(oMenu, "CodModello", "0", 9999999)
            mc_codcontocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022948459146, "Sottoconto IVA"), 6)
            mc_riga.NTSSetParamNUM(oMenu, "Riga", "0", 9999999)
            mc_percentuale.NTSSetParamNUM(oMenu, "Percentuale", oApp.FormatPrzUn, 6)
            xx_descontrop.NTSSetParamSTR(oMenu, "Descr.Conto", 50)
            mc_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022948459146, "CodCentro"), 97)
            xx_descena.NTSSetParamSTR(oMenu, "Descr.Centro", 50)
            mc_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128230022948459146, "CodFamiglia"), 99, True)
            xx_descfam.NTSSetParamSTR(oMenu, "Descr.Famiglia", 50)
            ' The lookup for mc_contoana depends on the active module. "CADC" selects one table,
            ' and any other value, including "CA" or blank, selects the other.
            If oCleMrfp.strModuloCA_Attivo = "CADC" Then
                mc_contoana.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022948459146, "CodConto"), 327)
            Else
                mc_contoana.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022948459146, "CodConto"), 12)
            End If
            xx_contoana.NTSSetParamSTR(oMenu, "Descr.Conto", 50)
            mc_commessa.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128230022948459146, "CodCommessa"), 10, True)
            xx_commessa.NTSSetParamSTR(oMenu, "Descr.Commessa", 50)
            an_accperidett.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132047076225152896, "Gestione competenza"), 50, True)

            ' The CA checkbox stores "1" when checked and a single space when unchecked.
            an_flci.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132047076225223405, "C.A."), "1", " ")
            mc_cacodcaca.NTSSetParamNUMTabe(oMenu, "Causale CA", 331)
            xx_cadesccaca.NTSSetParamSTR(oMenu, "Descr.Causale CA", 40)
            mc_cacoddivi.NTSSetParamNUMTabe(oMenu, "CodDivisione", 335)
            xx_cadescdivi.NTSSetParamSTR(oMenu, "Descr.Divisione", 40)
            mc_cacodstab.NTSSetParamNUMTabe(oMenu, "CodStabilimento", 315)
            xx_cadescstab.NTSSetParamSTR(oMenu, "Descr.Stabilimento", 30)
            mc_cacodart.NTSSetParamSTRTabe(oMenu, "Cli/ForCA", 1, True)
            xx_cadescart.NTSSetParamSTR(oMenu, "Descr.Articolo", 50)
            mc_cacodcli.NTSSetParamNUMTabe(oMenu, "Cli/ForCA", 4)
            xx_cadesccli.NTSSetParamSTR(oMenu, "Descr.Cliente", 50)
            'fornitori
            grvFornitori.NTSSetParam(oMenu, "Fornitori")
            ' Each of the three grids has its own CodModello and Riga columns, which tie its rows
            ' to the current model.
            mf_codmodello.NTSSetParamNUM(oMenu, "CodModello", "0", 9999999)
            mf_codconto.NTSSetParamNUMTabe(oMenu, "Fornitore", 5)
            mf_riga.NTSSetParamNUM(oMenu, "Riga", "0", 99999)
            mf_dtinival.NTSSetParamDATA(oMenu, "Data Ini.Val", False)
            mf_dtfinval.NTSSetParamDATA(oMenu, "Data Ini.Val", False)
            mf_default.NTSSetParamCHK(oMenu, "Default", "S", "N")
            xx_conto.NTSSetParamSTR(oMenu, "Desc.Conto", 50)

            ' The screen script runs after all columns are set up. The grid permission flags set
            ' below are assigned after it, so they replace any value the script gives those same
            ' flags.
            Me.NTSScriptExec("InitControls", Me, Nothing)

            'iva
            grvIva.Enabled = True
            ' The IVA, contropartite and fornitori grids are fully editable, while the model list
            ' at the end stays read-only.
            grvIva.NTSAllowUpdate = True
            grvIva.NTSAllowInsert = True
            grvIva.NTSAllowDelete = True

            edLista.NTSForzaVisZoom = False
            tb_descrmodello.NTSSetParamSTR(oMenu, "Descr.Modello", 50)
            tb_codmodello.NTSSetParamNUM(oMenu, "Cod.Modello", "0", 9999999)


            'grid contro
            grvContro.NTSAllowDelete = True
            grvContro.NTSAllowInsert = True
            grvContro.NTSAllowUpdate = True
            grvContro.Enabled = True
            ' Footer totals are hidden for the contropartite grid.
            grvContro.OptionsView.ShowFooter = False


            grvFornitori.NTSAllowDelete = True
            grvFornitori.NTSAllowInsert = True
            grvFornitori.NTSAllowUpdate = True


            ' The model list is only for navigation. Edits happen in the header editors and the
            ' three detail grids.
            grvLista.NTSSetParam(oMenu, "Elenco Modelli")
            grvLista.NTSAllowDelete = False
            grvLista.NTSAllowInsert = False
            grvLista.NTSAllowUpdate = False
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' InitControls must run before CaricaModelli so that columns and lookups exist when data is
    ''' bound. GctlSetRoules runs once before and once after the splitter is resized.
    ''' </summary>
    Public Overridable Sub FRMQQMRFP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            InitControls()
            SetStato(0)
            Me.GctlSetRoules()
            CaricaModelli()

            ' The saved width is read from the "spSplitter" setting under "BSQQMRFP"/"Recent". The
            ' default "0" means no width was saved.
            Dim iSplitter As Integer = NTSCInt(oMenu.GetSettingBus("BSQQMRFP", "Recent", ".", "spSplitter", "0", " ", "0"))
            ' A saved width is applied only if it is positive and leaves at least 100 pixels of
            ' the form. With a form 800 wide, 650 is applied, while 750 or 0 keeps the designer
            ' width.
            If iSplitter <= Me.Width - 100 AndAlso iSplitter > 0 Then
                Me.fmLista.Width = iSplitter
            End If
            Me.GctlSetRoules()
            'INSERT AUTOMATICO - prima voce attiva
            If dsMrfp.Tables(oCleMrfp.strNomeTabella).Rows.Count = 0 Then
                ' An empty model table makes the form open by simulating a click on New. Otherwise
                ' SetStato(1) puts the form in its normal state.
                Call tlbNuovo_ItemClick(tlbNuovo, Nothing)
            Else
                SetStato(1)
            End If
            ' Column visibility is set after loading, using the module value held by oCleMrfp.
            ShowHideColumnCA()
            tsGriglie.SelectedTabPageIndex = 0

            If oCallParams IsNot Nothing Then
                ' A parameter starting with "NUOV;" asks for a new model. The check below skips
                ' New when the only model row is already an Added row, which the empty-table
                ' branch above may just have created, so a second new model is not started.
                If Strings.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    If Not (dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count = 1 AndAlso DirectCast(dsMrfp.Tables(oCleMrfp.strTabModelli).Rows(0), DataRow).RowState = DataRowState.Added) Then
                        Call tlbNuovo_ItemClick(Me, Nothing)
                    End If
                Else
                    ' In any other case, the text from the sixth character on is taken as a model
                    ' code, so "ABCD;42" gives "42". Mid returns "" for shorter strings, and then
                    ' nothing is searched.
                    If Mid(oCallParams.strParam, 6) <> "" Then
                        Dim nRow As Integer = dcModelli.Find("tb_codmodello", Mid(oCallParams.strParam, 6))
                        ' Find returns -1 when the code is absent, and the current position is
                        ' then kept.
                        If nRow >= 0 Then dcModelli.Position = nRow
                    End If
                End If
            End If

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMQQMRFP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The form closes when nothing has changed or when Ripristina returns True. A False
            ' result cancels the close and keeps the form open with its edits.
            If oCleMrfp.RecordIsChanged AndAlso Not Ripristina() Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try


    End Sub

    Public Overridable Sub FRMQQMRFP_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Errors while disposing are swallowed, so closing never stops on them.
            dsMrfp.Dispose()
            dcModelli.Dispose()
            dcFornitori.Dispose()
            dcAnalitica.Dispose()
            dcControp.Dispose()
            dcIva.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub ShowHideColumnCA()
        Try
            ' Columns are laid out from index 21 in code and description pairs, each description
            ' right after its code. This gives an_flci 21, mc_cacodcaca 22, xx_cadesccaca 23,
            ' mc_contoana 24 and so on up to xx_cadesccli 39.
            Dim iStart As Integer = 20
            an_flci.VisibleIndex = iStart + 1
            mc_cacodcaca.VisibleIndex = iStart + 2
            xx_cadesccaca.VisibleIndex = mc_cacodcaca.VisibleIndex + 1
            mc_contoana.VisibleIndex = iStart + 4
            xx_contoana.VisibleIndex = mc_contoana.VisibleIndex + 1
            mc_codcena.VisibleIndex = iStart + 6
            xx_descena.VisibleIndex = mc_codcena.VisibleIndex + 1
            mc_commessa.VisibleIndex = iStart + 8
            xx_commessa.VisibleIndex = mc_commessa.VisibleIndex + 1


            mc_codcfam.VisibleIndex = iStart + 10
            xx_descfam.VisibleIndex = mc_codcfam.VisibleIndex + 1
            mc_cacoddivi.VisibleIndex = iStart + 12
            xx_cadescdivi.VisibleIndex = mc_cacoddivi.VisibleIndex + 1
            mc_cacodstab.VisibleIndex = iStart + 14
            xx_cadescstab.VisibleIndex = mc_cacodstab.VisibleIndex + 1
            mc_cacodart.VisibleIndex = iStart + 16
            xx_cadescart.VisibleIndex = mc_cacodart.VisibleIndex + 1
            mc_cacodcli.VisibleIndex = iStart + 18
            xx_cadesccli.VisibleIndex = mc_cacodcli.VisibleIndex + 1
            Dim bSelCAContoAna As Boolean = False
            Dim bSelCACDC As Boolean = False
            ' Each flag is true only when strModuloCA_Attivo matches that exact string.
            bSelCAContoAna = oCleMrfp.strModuloCA_Attivo = "CA"
            bSelCACDC = oCleMrfp.strModuloCA_Attivo = "CADC"
            ' Conto, centro, commessa and famiglia columns are hidden unless the module is "CA" or
            ' "CADC". This method only hides columns and never makes one visible again.
            If (bSelCAContoAna = False And bSelCACDC = False) OrElse (bSelCAContoAna = True AndAlso bSelCACDC = True) Then
                mc_contoana.Visible = False
                xx_contoana.Visible = False
                mc_codcena.Visible = False
                xx_descena.Visible = False
                mc_commessa.Visible = False
                xx_commessa.Visible = False
                mc_codcfam.Visible = False
                xx_descfam.Visible = False
            End If
            ' The CA causale, division, plant, article and customer columns stay visible only with
            ' "CADC".
            If bSelCACDC = False OrElse (bSelCAContoAna = True AndAlso bSelCACDC = True) Then
                mc_cacodcaca.Visible = False
                xx_cadesccaca.Visible = False
                mc_cacoddivi.Visible = False
                xx_cadescdivi.Visible = False
                mc_cacodstab.Visible = False
                xx_cadescstab.Visible = False
                mc_cacodart.Visible = False
                xx_cadescart.Visible = False
                mc_cacodcli.Visible = False
                xx_cadesccli.Visible = False
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' AggiornaDatabaseBusiness runs first, receiving two counters that start at zero. The result
    ''' is False only when VerificaVersioneDll returns True and also sets the force-update flag.
    ''' Every other outcome returns True.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim lProgRelease As Integer = 0
        Dim lProgReleaseDll As Integer = 0
        Dim strNomeDll As String = GetType(FRMQQMRFP).Assembly.GetName.Name
        Dim strVersioneDll As String = GetType(FRMQQMRFP).Assembly.GetName.Version.ToString()
        Dim strMessage As String = ""
        oCleMrfp.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
        Dim bForzaAggiornamentoVersione As Boolean
        If oCleMrfp.VerificaVersioneDll(strNomeDll, strVersioneDll, strMessage, bForzaAggiornamentoVersione) = True AndAlso bForzaAggiornamentoVersione = True Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' If Salva(False) returns False, New stops so that pending edits on the current model are not
    ''' replaced. Otherwise it switches to the IVA tab, creates the model with NuovoModello(0) and
    ''' puts focus on the description.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            If Not Salva(False) Then Exit Sub
            'mi forzo sulla tab iva
            tabIva.Select()
            NuovoModello(0)
            edtb_descrmodello.Select()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' The result of Salva is ignored here, because any outcome leaves the form as Salva
            ' set it.
            Salva(False)
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            Ripristina()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' bDelete is raised for the whole deletion and cleared again in Finally, even on the early
    ''' exit or an exception.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim bBindingRimossi As Boolean = False
        Try
            Dim dlg As System.Windows.Forms.DialogResult
            dlg = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128491173732031440, "Confermi la cancellazione?"))
            Select Case dlg
                Case DialogResult.Yes
                    bDelete = True
                    ' When only one model exists, the form's data bindings are removed before its
                    ' row goes away. Each failure path re-adds them to dcModelli.
                    If dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count = 1 Then
                        bBindingRimossi = True
                        NTSFormClearDataBinding(Me)
                    End If
                    ' The detail grids are deleted first, using the code shown in edtb_codmodello.
                    ' If that fails, the header row is left in place.
                    If Not oCleMrfp.CancellaGriglie(NTSCInt(edtb_codmodello.Text)) Then
                        'Errore cancellazione griglie
                        oApp.MsgBoxErr("Errore cancellazione griglie")
                        If bBindingRimossi Then NTSFormAddDataBinding(dcModelli, Me)
                        Exit Sub
                    End If
                    ' The current model row is removed, SalvaModello(True) saves the change, and
                    ' CaricaModelli reloads the list.
                    dcModelli.RemoveAt(dcModelli.Position)
                    oCleMrfp.SalvaModello(True)
                    bDelete = False
                    CaricaModelli()
                Case DialogResult.No
            End Select
        Catch ex As Exception
            ' Bindings removed above are restored before the error is reported, so the form does
            ' not stay unbound.
            If bBindingRimossi Then NTSFormAddDataBinding(dcModelli, Me)
            Call GestErr(ex, Me, "")
        Finally
            bDelete = False
        End Try
    End Sub

End Class

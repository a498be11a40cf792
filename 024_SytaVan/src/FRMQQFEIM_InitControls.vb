' Configures the FRMQQFEIM form's controls. It sets toolbar button images, then captions, formats
' and edit limits for the header fields. It also sets up the read-only grids for orders, DDT rows,
' VAT summary and due dates, the editable order-row grid and the order-header grid. Everything
' runs in one overridable InitControls method, between two InitControlsBeginEndInit calls that
' turn the form's drawing off and back on. One two-row DataTable feeds both order-type combo
' columns, and a custom script hook runs after all other setup. Errors in the image block are
' ignored; any other error goes to CLN__STD.GestErr.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils

Partial Public Class FRMQQFEIM
    Inherits FRM__CHIL

    ''' <summary>
    ''' Overridable, so a derived form can extend or replace this setup; an override that never
    ''' calls this version leaves every control below without captions, formats or edit limits.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim dtb As DataTable
        'Prima di inizializzare la maschera si disabilita il controllo grafico
        'se non viene fatto in questo modo occorre usare, dove serve, lento e macchinoso
        InitControlsBeginEndInit(Me, False)

        ' Created before the Try and filled before either combo column binds to it, because both
        ' mo_tipork and td_tipork later use this same table as their list.
        dtb = New DataTable

        ' The outer Try covers all configuration. An exception at any step skips every step after
        ' it, including the custom script, and is handed to CLN__STD.GestErr.
        Try
            'Predisposizioni grafiche
            Try
                ' The image block has its own Try with an empty Catch. If one file under
                ' oApp.ChildImageDir cannot be used, the buttons after it in this block get no
                ' image, but the method still goes on to tooltips and field setup.
                Me.Cursor = Cursors.WaitCursor
                tlbNuovo.GlyphPath = (oApp.ChildImageDir & "\new.png")
                tlbSalva.GlyphPath = (oApp.ChildImageDir & "\save.png")
                tlbRipristina.GlyphPath = (oApp.ChildImageDir & "\restore.png")
                tlbZoom.GlyphPath = (oApp.ChildImageDir & "\zoom.png")
                tlbOggettiAssociati.GlyphPath = (oApp.ChildImageDir & "\ole.png")
                tlbGuida.GlyphPath = (oApp.ChildImageDir & "\help.png")
                tlbEsci.GlyphPath = (oApp.ChildImageDir & "\exit.png")
                tlbBottom.GlyphPath = (oApp.ChildImageDir & "\PnBottomOpen.png")
                tlbInfo.GlyphPath = (oApp.ChildImageDir & "\Info_icon.png")
                tlbStrumenti.GlyphPath = (oApp.ChildImageDir & "\options.png")
                tlbXmlZoomFattElettrPass.GlyphPath = (oApp.ChildImageDir & "\NTSP_ZoomFattElettrPass.png")
                tlbXmlDelFattElettrPass.GlyphPath = (oApp.ChildImageDir & "\Doc1_2_dis_24.png")
                tlbXmlViewFattElettrPass.GlyphPath = (oApp.ChildImageDir & "\Doc_eva_24.png")
                tlbXmlExecJoin.GlyphPath = (oApp.ChildImageDir & "\Grvc_32.png")
                ' Unlike the buttons above, which receive a path through GlyphPath, this one gets
                ' an Image loaded at once by Image.FromFile. That call throws if the file is
                ' missing or is not a valid image, and the empty Catch just below absorbs the
                ' exception.
                tlbApriVisBF.Glyph = Image.FromFile(oApp.ChildImageDir & "\NTSP_View.png")
            Catch ex As Exception
            End Try

            'Tooltip per funzionalita'
            'e' possibile omettere i tooltip lasciando
            'il default preparato
            tlbMain.NTSSetToolTip()

            ' Code/text lookup for the order type: cod is the stored value and val the shown text,
            ' matching the val and cod names passed to both NTSSetParamCMB calls.
            dtb.Columns.Add("cod", GetType(String))
            dtb.Columns.Add("val", GetType(String))
            dtb.Rows.Add("M", "D.D.T. Ricevuto")
            dtb.Rows.Add("T", "Carico di produzione")
            ' AcceptChanges marks both rows as Unchanged, so the table reads as loaded data rather
            ' than rows waiting to be inserted.
            dtb.AcceptChanges()

            'TESTATA FATTURA
            edDatreg.NTSSetParam(oMenu, oApp.Tr(Me, 131086573790329153, "Data registrazione"), False)
            edDatCompIva.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Data competenza iva"), False)
            edForn.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048472823483349, "Codice fornitore"), 5)
            edTm_datpar.NTSSetParam(oMenu, oApp.Tr(Me, 131593610294440190, "Data documento ricevuto"), True)
            edEscomp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 131593610294752685, "Esercizio di competenza"), 170)
            ' Series fields take their length from CLN__STD.SerieMaxLen, so every series field and
            ' column on this form shares one limit.
            edTm_alfpar.NTSSetParam(oMenu, oApp.Tr(Me, 128230023245031673, "Serie documento ricevuto"), CLN__STD.SerieMaxLen, False)
            ' Numeric setters here follow one pattern: a format, a digit count, then bounds whose
            ' maximum is that many nines. For example, 9 goes with 999999999 here and 4 goes with
            ' 9999 for years.
            edTm_numpar.NTSSetParam(oMenu, oApp.Tr(Me, 128230023245187846, "Numero documento ricevuto"), "0", 9, 0, 999999999)
            edTm_numdocex.NTSSetParam(oMenu, oApp.Tr(Me, 131594433886988852, "Numero documento completo ricevuto"), 20, True)
            edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 131598960065230924, "Serie"), CLN__STD.SerieMaxLen, False)
            edNumero.NTSSetParam(oMenu, oApp.Tr(Me, 131598960065250941, "Numero"), "0")
            edDatDoc.NTSSetParam(oMenu, oApp.Tr(Me, 131598960065280963, "Data documento"), False)
            ' Check boxes receive the pair S and N. Every check on this form uses that pair except
            ' the Evaso C/S column, which passes S and C.
            ckContabilizza.NTSSetParam(oMenu, oApp.Tr(Me, 131598960065290971, "Contabilizza al salvataggio"), "S", "N")
            ckAutPag.NTSSetParam(oMenu, oApp.Tr(Me, 132509621381540184, "Imposta autorizzazione pagamento"), "S", "N")
            ckSalvAutomatico.NTSSetParam(oMenu, oApp.Tr(Me, 132509621381550183, "Salva automaticamente"), "S", "N")
            edTm_numprot.NTSSetParam(oMenu, oApp.Tr(Me, 128653592281718750, "Numero protocollo"), "0")
            edTm_alfpro.NTSSetParam(oMenu, oApp.Tr(Me, 129945200901945543, "Serie protocollo"), CLN__STD.SerieMaxLen, True)
            edTm_nregiva.NTSSetParam(oMenu, oApp.Tr(Me, 128653592281875000, "Numereo registro IVA"), "0")

            'EXT XML
            chkXmlAnteAutoSize.NTSSetParam(oMenu, oApp.Tr(Me, 132548310562315433, "Autosize"), "S", "N")
            ckApriPrimaNota.NTSSetParam(oMenu, oApp.Tr(Me, 132548310563163078, "Apri prima nota"), "S", "N")
            ' Stamp total and all amount totals below share the oApp.FormatImporti format.
            edXmlFattBollo.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale bolli"), oApp.FormatImporti)
            'Zoom Fattura Elettronica
            edXmlBottom_TotImpo.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Imponibile"), oApp.FormatImporti)
            ' These totals, and the four bustalotto totals below, get a format here but are
            ' disabled further down, so they only display values set by code.
            edXmlBottom_TotIva.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Imposta"), oApp.FormatImporti)
            edXmlBottom_TotDoc.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Documento"), oApp.FormatImporti)
            'bottom bustalotto
            edBusBottom_TotImpo.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Imponibile"), oApp.FormatImporti)
            edBusBottom_TotIva.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Imposta"), oApp.FormatImporti)
            edBusBottom_TotDoc.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Documento"), oApp.FormatImporti)
            edBusBottom_TotDoc_DeltaXml.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Diff.Xml"), oApp.FormatImporti)
            'Ordini
            grvXmlOrdini_Elenco.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Orine XML"))
            ' The orders grid is locked for delete, insert and update right after its columns are
            ' set, so it only shows rows.
            XmlOrdineId.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132475729227185569, "ID"), "0", 9, 0, 999999999)
            XmlOrdine_NumDoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132475729227186476, "Numero Ordine"), 0, True)
            XmlOrdine_DatDoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132475729227195600, "Data Ordine"), True)
            XmlOrdine_TotDoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132475729227205873, "Totale Ordine"), oApp.FormatImporti, 15)
            grvXmlOrdini_Elenco.NTSAllowDelete = False
            grvXmlOrdini_Elenco.NTSAllowInsert = False
            grvXmlOrdini_Elenco.NTSAllowUpdate = False
            'DDT
            grvXmlDDT_Righe.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Righe DDT"))
            ' The DDT row grid uses the same fully locked pattern; its line number is bounded to
            ' four digits, 0 to 9999.
            XmlOrdineRNumLinea.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Num.Linea"), "0", 4, 0, 9999)
            XmlOrdineRArtCod.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Codice Articolo"), 70, True)
            XmlOrdineRArtDes.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Descr.Articolo"), 1000, True)
            XmlOrdineRQta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Quantità"), oApp.FormatQta, 15)
            XmlOrdineRUnMis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Unità di misura"), 10, True)
            XmlOrdineRPrezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Prezzo unitario"), oApp.FormatImporti, 15)
            XmlOrdineRValRiga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Valore Riga"), oApp.FormatImporti, 15)
            ' The VAT rate reuses oApp.FormatImporti with width 6, here and in the VAT summary
            ' grid, rather than a separate rate format.
            XmlOrdineRAliqIva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Aliquota Iva"), oApp.FormatImporti, 6)
            XmlOrdineRNaturaEse.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Natura esenzione"), 2, True)
            grvXmlDDT_Righe.NTSAllowDelete = False
            grvXmlDDT_Righe.NTSAllowInsert = False
            grvXmlDDT_Righe.NTSAllowUpdate = False

            'Castelletto iva
            grvXmlFattCastIva.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Castelletto Iva Fatt. XML"))
            ' In the VAT summary grid, Id is bounded to two digits, 0 to 99, as is the Id of the
            ' due-date grid below. Like the orders and DDT grids, this grid is read-only.
            XmlFattCastIvaId.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Id"), "0", 2, 0, 99)
            XmlFattCastIvaAliq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Aliquota Iva"), oApp.FormatImporti, 6)
            XmlFattCastIvaNatura.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Natura esenzione"), 33, True)
            XmlFattCastIvaImponibile.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Imponibile"), oApp.FormatImporti, 15)
            XmlFattCastIvaImposta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Imposta"), oApp.FormatImporti, 15)
            XmlFattCastIvaRifNor.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Riferimanto normativo"), 100, True)
            grvXmlFattCastIva.NTSAllowDelete = False
            grvXmlFattCastIva.NTSAllowInsert = False
            grvXmlFattCastIva.NTSAllowUpdate = False

            'Scadenze
            grvXmlFattScaden.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Scadenze Fattura XML"))
            XmlFattScadId.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Id"), "0", 2, 0, 99)
            XmlFattScadCondPag.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Condizioni Pagamento"), 50, True)
            XmlFattScadModPag.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Modalità Pagamento"), 50, True)
            XmlFattScadCodPag.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Codice Pagamento"), 50, True)
            XmlFattScadDataScad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 0, "Data scadenza"), True)
            XmlFattScadImporto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Importo"), oApp.FormatImporti, 15)
            XmlFattScadBeneficiario.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Beneficiario"), 100, True)
            XmlFattScadIstFin.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Banca"), 50, True)
            XmlFattScadIBAN.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "IBAN"), 50, True)
            grvXmlFattScaden.NTSAllowDelete = False
            grvXmlFattScaden.NTSAllowInsert = False
            grvXmlFattScaden.NTSAllowUpdate = False

            ' Lookup for the preview-type combo. It has four code/text rows, and the (nessuno)
            ' entry comes first, so having no preview is one of the listed choices.
            Dim dtbElencoTipoAntX As New DataTable
            dtbElencoTipoAntX = New DataTable
            dtbElencoTipoAntX.Columns.Add("cod", GetType(String))
            dtbElencoTipoAntX.Columns.Add("val", GetType(String))
            dtbElencoTipoAntX.Rows.Add("", oApp.Tr(Me, 131921940575292480, "(nessuno)"))
            dtbElencoTipoAntX.Rows.Add("1", oApp.Tr(Me, 131921940814888976, "Formato XML"))
            dtbElencoTipoAntX.Rows.Add("2", oApp.Tr(Me, 131921940960642055, "Formato Ministeriale"))
            dtbElencoTipoAntX.Rows.Add("3", oApp.Tr(Me, 131921941181006281, "Formato Documento"))
            dtbElencoTipoAntX.AcceptChanges()
            ' DataSource is bound first, then DisplayMember shows val and ValueMember returns cod.
            ' Code that reads the combo's value gets the cod string: choosing Formato Ministeriale
            ' gives 2, not the translated text.
            cmbXmlAnteSel.NTSSetParam(oApp.Tr(Me, 131921941679844143, "Tipo Anteprima"))
            cmbXmlAnteSel.DataSource = dtbElencoTipoAntX
            cmbXmlAnteSel.DisplayMember = "val"
            cmbXmlAnteSel.ValueMember = "cod"

            ' Totals in both bottom panels are disabled, so the user can see but not type into
            ' them.
            edXmlBottom_TotImpo.Enabled = False
            edXmlBottom_TotIva.Enabled = False
            edXmlBottom_TotDoc.Enabled = False

            edBusBottom_TotImpo.Enabled = False
            edBusBottom_TotIva.Enabled = False
            edBusBottom_TotDoc.Enabled = False
            edBusBottom_TotDoc_DeltaXml.Enabled = False

            ' Each field about the received XML document gets a caption and length and is then
            ' disabled, so it only shows what code puts there.
            edXmlDocRic_NomeXml.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Nome XML"), 40, True)
            edXmlDocRic_NomeXml.Enabled = False
            edXmlDocRic_TipoDoc.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Tipo documento"), 30, True)
            edXmlDocRic_TipoDoc.Enabled = False
            edXmlDocRic_DesForn.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Descrizione fornitore"), 80, True)
            edXmlDocRic_DesForn.Enabled = False

            'Proprieta griglia ordini
            grvHlmo.NTSSetParam(oMenu, oApp.Tr(Me, 128230023157574793, "Griglia righe d'ordine"))
            ' Of all the grids set up here, only this one allows updates. Delete and insert stay
            ' off, so users may change rows already loaded but cannot add or remove them.
            grvHlmo.NTSAllowDelete = False
            grvHlmo.NTSAllowUpdate = True
            grvHlmo.NTSAllowInsert = False

            'Proprieta colonne ordini
            xx_seleziona.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128582558793906250, "Seleziona"), "S", "N")
            ' Tabe variants end with a number instead of a format. Matching columns reuse the same
            ' number: 3 for both the row conto and the header td_conto, and 1 for the article and
            ' parent-article columns.
            xx_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548496142080079, "Conto"), 3)
            mo_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129548496152724610, "Articolo"), 1, True)
            mo_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548496167675782, "Magazzino"), 200)
            mo_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548496179921875, "Fase"), 2)
            ' Hands the phase column a reference to the article column, which is configured just
            ' above, so mo_fase has mo_codart available.
            mo_fase.ArtiPerFase = mo_codart
            ' Bound to dtb, showing val and storing cod. A row whose mo_tipork is M shows D.D.T.
            ' Ricevuto, and one with T shows Carico di produzione.
            mo_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129548496191123047, "tipo ord."), dtb, "val", "cod")
            mo_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496206162110, "Anno ord."), "0", 4, 0, 9999)
            mo_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548496217919922, "Serie ord."), CLN__STD.SerieMaxLen, True)
            mo_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496229521485, "Num. ord."), "0", 9, 0, 999999999)
            mo_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496241035157, "Riga ord."), "0", 9, 0, 999999999)
            xx_datord.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129548496252236329, "Data ord."), True)
            mo_datcons.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129548496263515625, "Data cons."), True)
            mo_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496275439454, "Qta ordin."), oApp.FormatQta, 15)
            mo_quapre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496287685547, "Qta pren."), oApp.FormatQta, 15)
            mo_quaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496298476563, "Qta evasa"), oApp.FormatQta, 15)
            ' Quantity to evade is the only single quantity column here given explicit bounds, 0
            ' to 999999999999999, which rules out negative entries. Its 24 numbered copies in the
            ' loop below get the same bounds.
            xx_quadaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496309521485, "Qta da evadere"), oApp.FormatQta, 15, 0, 999999999999999D)
            ' Unlike every other check on the form, this column pairs S with C rather than N.
            xx_flevasdaeva.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129548496321298829, "Evaso C/S"), "S", "C")
            xx_qtares.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496333037110, "Qta resid."), oApp.FormatQta, 15)
            mo_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496343515625, "Valore resid."), oApp.FormatImporti, 15)
            xx_desconto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495548251954, "Descr. Conto"), 0, True)
            mo_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548496072089844, "Descr. Articolo"), 0, True)
            xx_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495563291016, "Descr. magazzino"), 0, True)
            xx_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495588085938, "Anno P."), "0", 4, 0, 9999)
            xx_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495599531250, "Serie P."), CLN__STD.SerieMaxLen, True)
            xx_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495611464844, "Num. P."), "0", 9, 0, 999999999)
            xx_datpar.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129548496233515699, "Data partita"), True)
            xx_riferim.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128584227240937500, "Riferimenti"), 0, True)
            mo_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495640576172, "Note riga"), 0, True)
            ' Unit and net prices use oApp.FormatPrzUn, and the six discounts use
            ' oApp.FormatSconti with width 6, apart from the oApp.FormatImporti used for
            ' mo_valore.
            mo_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495656572266, "Prezzo unitario"), oApp.FormatPrzUn, 15)
            mo_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495668408204, "Sc. 1"), oApp.FormatSconti, 6)
            mo_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495679609375, "Sc. 2"), oApp.FormatSconti, 6)
            mo_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495735849610, "Sc. 3"), oApp.FormatSconti, 6)
            mo_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495711533204, "Sc. 4"), oApp.FormatSconti, 6)
            mo_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495750742188, "Sc. 5"), oApp.FormatSconti, 6)
            mo_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495761445313, "Sc. 6"), oApp.FormatSconti, 6)
            xx_prezzonetto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496474873047, "Prezzo netto"), oApp.FormatPrzUn, 15)
            mo_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548495772724610, "Commessa"), 10)
            mo_subcommeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495796972657, "S. comm."), 0, True)
            xx_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495808486329, "Descr. commessa"), 0, True)
            xx_articopadre.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129548495819365235, "Articolo padre"), 1, True)
            xx_desarticopadre.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495837529297, "Descr. articolo padre"), 0, True)
            xx_agente.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548495849609375, "Agente"), 69)
            xx_desagente.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495860566407, "Descr. agente"), 0, True)
            xx_codappr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548495872001954, "Approvvig."), 57)
            xx_desappr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495883125000, "Descr. approvvig."), 0, True)
            mo_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495893925782, "Descr. interna art"), 0, True)
            xx_codalt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129403329411312354, "Cod. alternativo articolo"), 0, True)

            xx_numordweb.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131237662172005364, "Numero offerta da applicazione esterna"), 0)
            xx_versweb.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131237663117637683, "Versione offerta da applicazione esterna"), "0", 0)
            'Info del'IVA (solo per le ricevute elettronche)
            mo_codiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132514754361850046, "Codive IVA"), "0", 4, 0, 9999)
            xx_desiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132514754361859999, "Descrizione IVA"), 0, True)

            Dim nInd As Integer
            ' Sets up 24 numbered groups of quantity columns, with the index padded to two digits.
            ' For example, nInd = 7 gives mo_quant07, mo_quaeva07, mo_quapre07 and xx_quadaeva07,
            ' captioned Q.O.07, Q.E.07, Q.P.07 and Q.D.07. Only the prefix goes through oApp.Tr;
            ' the number is appended after translation. If a lookup or cast fails, the outer Catch
            ' takes over and nothing after the loop is configured.
            For nInd = 1 To 24
                'gestioni quantita griglia dinamica ordini
                CType(grvHlmo.Columns("mo_quant" & nInd.ToString.PadLeft(2, "0"c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496354394532, "Q.O.") & nInd.ToString.PadLeft(2, "0"c), oApp.FormatQta, 15)
                CType(grvHlmo.Columns("mo_quaeva" & nInd.ToString.PadLeft(2, "0"c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 128583575696250000, "Q.E.") & nInd.ToString.PadLeft(2, "0"c), oApp.FormatQta, 15)
                CType(grvHlmo.Columns("mo_quapre" & nInd.ToString.PadLeft(2, "0"c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 128583575707656250, "Q.P.") & nInd.ToString.PadLeft(2, "0"c), oApp.FormatQta, 15)
                CType(grvHlmo.Columns("xx_quadaeva" & nInd.ToString.PadLeft(2, "0"c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 128583575719531250, "Q.D.") & nInd.ToString.PadLeft(2, "0"c), oApp.FormatQta, 15, 0, 999999999999999D)
            Next
            ' This second job and warehouse set uses plain numeric setters with digit bounds,
            ' unlike the Tabe variants used for mo_commeca and mo_magaz above.
            mo_commeca2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130964588400207261, "Commessa 2"), "0", 9, 0, 999999999)
            mo_subcommeca2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130964588400212270, "S. comm."), 0, True)
            xx_commeca2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130964588400217270, "Descr. commessa"), 0, True)
            mo_magaz2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132507679282893931, "Magazzino 2"), "0", 4, 0, 9999)
            xx_magaz2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132507679282904160, "Descr. magazzino 2"), 0, True)
            mo_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132507679284303907, "Centro"), 97)
            xx_descena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132507679284313907, "Descr. Centro"), 0, True)
            mo_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 132507679284323907, "Famiglia"), 99, True)
            xx_descfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132507679284333906, "Descr. Famiglia"), 0, True)
            mo_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132507679284343907, "Data inizio"), True)
            mo_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132507679284353907, "Data fine"), True)

            'Proprieta griglia Testata ordini
            grvTesta.NTSSetParam(oMenu, oApp.Tr(Me, 131534811583292191, "Griglia testate ordini"))
            ' The header grid reuses dtb for td_tipork, so headers and rows show the same two
            ' order-type texts.
            td_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 131534812067088088, "Codice conto"), 3)
            td_desconto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131534812263703673, "Descrizione conto"), 0)
            td_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131534812448809571, "Tipo documento"), dtb, "val", "cod")
            td_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131534812691439571, "Anno"), "0", 4, 0, 9999)
            td_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131534812995577571, "Serie"), CLN__STD.SerieMaxLen)
            td_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131534813197219571, "Numero"), "0", 9, 0, 999999999)
            xx_selez.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131534813575751571, "Seleziona testata"), "S", "N")
            xx_seltutto.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131534813734751571, "Seleziona tutte le righe"), "S", "N")
            td_cig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132507679284793939, "CIG"), 0, True)
            td_cup.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132507679284803925, "CUP"), 0, True)
            td_riferim.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132507679284813936, "Riferimenti"), 0, True)
            ' Header discounts use the fixed format #,##0.00 with width 15 instead of
            ' oApp.FormatSconti with width 6, so they always show two decimals with digit
            ' grouping.
            td_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132507679284834036, "Sconto 1"), "#,##0.00", 15)
            td_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132507679284844190, "Sconto 2"), "#,##0.00", 15)
            td_scopag.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132507679284853921, "Sconto pag."), "#,##0.00", 15)
            ' The header grid is read-only and gets tlbMenuDDTBus as its context menu. These are
            ' the last settings before the custom script hook, so a script sees every control
            ' already configured.
            grvTesta.NTSAllowDelete = False
            grvTesta.NTSAllowInsert = False
            grvTesta.NTSAllowUpdate = False
            grvTesta.NTSMenuContext = tlbMenuDDTBus

            'Script personalizzato
            NTSScriptExec("InitControls", Me, Nothing)
        Catch Gerr As Exception
            ' Every error outside the image block ends up here. Since the handler does not
            ' rethrow, the InitControlsBeginEndInit call with True after the Try still runs and
            ' drawing is turned back on.
            Call CLN__STD.GestErr(Gerr, Me, "")
        End Try

        'Riabilito il controllo grafico
        InitControlsBeginEndInit(Me, True)

    End Sub

End Class

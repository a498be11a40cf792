' Prepares the controls of the FRMQQFDIN form before use: it assigns toolbar glyphs, gives each
' editor, checkbox, flow, combo and grid column its label, display format, length or numeric
' range, and sets which grids accept inserts, deletes and edits. All the work happens in one
' method, InitControls, bracketed by InitControlsBeginEndInit(Me, False) and
' InitControlsBeginEndInit(Me, True). Glyph loading has its own Try, so a failing image line only
' leaves later glyphs unset, while any other failure goes to GestErr through the outer Try. Two
' small in-memory DataTables supply code/label pairs for the document-type grid column and the
' preview-type combo. The NTSScriptExec hook runs last, after the standard setup is complete.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLASS

Partial Public Class FRMQQFDIN
	Inherits FRM__CHIL

	''' <summary>
	''' Overridable, so a derived form can replace or extend this setup; an override that calls
	''' MyBase.InitControls gets the whole sequence below, including the closing
	''' InitControlsBeginEndInit call.
	''' </summary>
	Public Overridable Sub InitControls()
		' oTb is reused for two lookup tables: first the document-type list passed to tm_tipork,
		' then the preview-type list bound to cmbXmlAnteSel.
		Dim oTb As DataTable

		' Opens the init bracket with False; the matching call with True at the end sits outside
		' the outer Try, so it also runs after a setup step fails, provided GestErr returns
		' normally.
		InitControlsBeginEndInit(Me, False)
		' Created before the Try, so oTb is never Nothing when the first columns are added.
		oTb = New DataTable
		Try
			' This inner Try covers only the glyphs. Each assignment builds a path from
			' oApp.ChildImageDir plus a file name. An exception on any line jumps to the empty
			' Catch, which skips the remaining glyph lines but lets the rest of the method run.
			Try
				'
				' Inizializzazione pulsanti toolbar
				'
				Cursor = Cursors.WaitCursor
				tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.png"
				tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.png"
				tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.png"
				tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.png"
				tlbOggettiAssociati.GlyphPath = oApp.ChildImageDir & "\ole.png"
				tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.png"
				tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"
				tlbBottom.GlyphPath = oApp.ChildImageDir & "\PnBottomOpen.png"
				tlbInfo.GlyphPath = oApp.ChildImageDir & "\Info_icon.png"
				tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.png"
				'----------------------------------------------------------
				' Pulsante per la gestione della fatturazione elettronica
				'----------------------------------------------------------
				tlbXmlZoomFattElettrPass.GlyphPath = oApp.ChildImageDir & "\NTSP_ZoomFattElettrPass.png"
				tlbXmlDelFattElettrPass.GlyphPath = oApp.ChildImageDir & "\Doc1_2_dis_24.png"
				tlbXmlViewFattElettrPass.GlyphPath = oApp.ChildImageDir & "\Doc_eva_24.png"
				tlbXmlExecJoin.GlyphPath = oApp.ChildImageDir & "\Grvc_32.png"
				' Unlike the lines above, which only store a path in GlyphPath, this line reads
				' the file at once with Image.FromFile, which throws if the file is missing or is
				' not a valid image; as the last line of the inner Try, such a failure skips
				' nothing else.
				tlbApriVisBF.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_View.png")
			Catch ex As Exception
			End Try

			' This runs outside the inner Try, so tooltips are set on tlbMain whether or not every
			' glyph loaded.
			tlbMain.NTSSetToolTip()

			' Lookup for the tm_tipork grid column: cod holds the stored code and val the text,
			' the same column names later used as ValueMember and DisplayMember for cmbXmlAnteSel.
			oTb.Columns.Add("cod", GetType(System.String))
			oTb.Columns.Add("val", GetType(System.String))
			oTb.Rows.Add(New Object() {"M", "D.D.T. Ricevuto"})
			oTb.Rows.Add(New Object() {"T", "Carico di produzione"})
			' AcceptChanges marks the added rows as Unchanged, so the table starts with no pending
			' row changes.
			oTb.AcceptChanges()
			'-------------------------------------------------
			' TESTATA
			'-------------------------------------------------
			edDatreg.NTSSetParam(oMenu, oApp.Tr(Me, 131086573790329153, "Data registrazione"), False)
			edDatCompIva.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Data competenza iva"), False)
			edForn.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048472823483349, "Codice fornitore"), 5)
			edTm_datpar.NTSSetParam(oMenu, oApp.Tr(Me, 131593610294440190, "Data documento ricevuto"), True)
			edEscomp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 131593610294752685, "Esercizio di competenza"), 170)
			' The series length comes from SerieMaxLen, shared with edSerieDoc and edTm_alfpro, so
			' changing that value resizes all three series fields together.
			edTm_alfpar.NTSSetParam(oMenu, oApp.Tr(Me, 128230023245031673, "Serie documento ricevuto"), SerieMaxLen, False)
			' Format "0", nine digits, range 0 to 999999999: the same bounds as tm_numdoc and
			' tm_numpar in the DDT grid.
			edTm_numpar.NTSSetParam(oMenu, oApp.Tr(Me, 128230023245187846, "Numero documento ricevuto"), "0", 9, 0, 999999999)
			' The full received number is text of up to 20 characters, matching tm_numdocex in the
			' DDT grid and XmlDdtElenco_NumDoc in the XML DDT list.
			edTm_numdocex.NTSSetParam(oMenu, oApp.Tr(Me, 131594433886988852, "Numero documento completo ricevuto"), 20, True)
			edTm_codpaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023231756968, "Pagamento"), 215)
			' This checkbox, ckContabilizza and ckTm_flscdb all take the pair "S"/"N" as their two
			' stored values.
			ckSbloccaScadenze.NTSSetParam(oMenu, oApp.Tr(Me, 131595568358644268, "Sblocca scadenze"), "S", "N")
			edSerieDoc.NTSSetParam(oMenu, oApp.Tr(Me, 131598960065230924, "Serie"), SerieMaxLen, False)
			edNumero.NTSSetParam(oMenu, oApp.Tr(Me, 131598960065250941, "Numero"), "0")
			edDatDoc.NTSSetParam(oMenu, oApp.Tr(Me, 131598960065280963, "Data documento"), False)
			ckContabilizza.NTSSetParam(oMenu, oApp.Tr(Me, 131598960065290971, "Contabilizza al salvataggio"), "S", "N")
			edEsito.NTSSetParam(oMenu, oApp.Tr(Me, 131598960066411716, "Esito"), 0)
			' ceModd is set up only when document models are enabled, and only by reflection.
			' NTSSetParam is looked up by name on the runtime type of ceModd, so this call
			' compiles whatever ceModd is declared as.
			If bModelliDocAbilitati Then
				ref_MethodName = "NTSSetParam"
				' Type.GetMethod with only a name searches public methods. It returns Nothing when
				' none matches and throws AmbiguousMatchException when several public overloads
				' share the name; that exception would land in the outer Catch.
				ref_MethodInfo = ceModd.GetType.GetMethod(ref_MethodName)
				If ref_MethodInfo IsNot Nothing Then
					' Invoke passes exactly four arguments: oMenu, the label "Modello", the string
					' "BSQQFDIN" and Nothing. If the method found takes a different parameter
					' list, Invoke throws and the outer Catch handles it.
					ref_MethodInfo.Invoke(ceModd, New Object() {oMenu, "Modello", "BSQQFDIN", Nothing})
				Else
					' When no such method exists, the problem is reported through ModDocError with
					' the caller's name and setup continues with the grids.
					ModDocError("InitControls")
				End If
			End If
			'----------------------------------------------------------------
			' DETTAGLIO DDT
			'----------------------------------------------------------------
			grvDDT.NTSSetParam(oMenu, oApp.Tr(Me, 128723557193750000, "DDT collegati"))
			xx_DdtId.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128763416050902000, "ID"), "0", 2)
			xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131593650938289232, "Seleziona"), "S", "N")
			' The column gets the document-type table built at the start together with the column
			' names val and cod, so the grid works from the codes "M" and "T".
			tm_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131593650938445474, "Tipo Doc."), oTb, "val", "cod")
			' Year columns, here and in tm_annpar, are limited to four digits, from 0 to 9999.
			tm_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131593650938601711, "Anno"), "0", 4, 0, 9999)
			tm_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131593650938757976, "Serie"), 3, True)
			tm_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131593650938914226, "Numero"), "0", 9, 0, 999999999)
			tm_numdocex.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131593650939851759, "Num.doc.ric.completo"), 20, True)
			tm_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 131593650939070463, "Data Doc."), True)
			' Most amount columns in the grids below follow this pattern of oApp.FormatImporti
			' with width 15; rate columns use width 6 instead.
			tm_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131593650939226749, "Tot. Documento"), oApp.FormatImporti, 15)
			tm_riferim.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131593650939383003, "Riferimenti"), 0, True)
			tm_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131593650939539252, "Anno P."), "0", 4, 0, 9999)
			tm_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131593650939695497, "Numero P."), "0", 9, 0, 999999999)
			tm_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131593650939851759, "Serie P."), 3, True)
			tm_datPar.NTSSetParamDATA(oMenu, oApp.Tr(Me, 131593650939070463, "Data P."), True)
			xx_TotImponibileDdt.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Tot. Imponibile"), oApp.FormatImporti, 15)
			'----------------------------------------------------------------
			' DETTAGLIO DDT - campi di gestione corrispondenza XML
			'----------------------------------------------------------------
			xx_XmlJoinLevel.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Join"), "0", 2, 0, 99)
			' xx_XmlDdtId and the XmlDdtId column of the XML DDT list share format "0", three
			' digits and range 0 to 999.
			xx_XmlDdtId.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Id DDT Xml"), "0", 3, 0, 999)
			grvDDT.NTSMenuContext = tlbMenuDDTBus
			tm_scorpo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131593650940008008, "Scorporo"), 0, True)
			tm_valuta.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 131593650940164278, "Valuta"), 301)
			xx_codvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131593650940634426, "Descr. valuta"), 0, True)
			' Le operazioni sui ddt collegati sono disabilitate, dobbiamo solo zoomare sul ddt
			grvDDT.NTSAllowDelete = False
			grvDDT.NTSAllowInsert = False
			' Update stays allowed while insert and delete are off, so rows can be neither added
			' nor removed, but their cells can still be changed.
			grvDDT.NTSAllowUpdate = True

			'-------------------------------------------------
			' FOOTER
			'-------------------------------------------------
			flCastelletti.NTSSetParam(oMenu, oApp.Tr(Me, 131595478078191479, "Flow castelletti"))
			edTm_dtcomiva.NTSSetParam(oMenu, oApp.Tr(Me, 131595479521949819, "Data competenza iva"), False)
			edTm_diffiva.NTSSetParam(oMenu, oApp.Tr(Me, 131595479522574846, "Differenza iva"), oApp.FormatImporti)
			edTm_diffda.NTSSetParam(oMenu, oApp.Tr(Me, 131595479522731094, "Differenza"), oApp.FormatImporti)
			edDiffrighecorpo.NTSSetParam(oMenu, oApp.Tr(Me, 131595479522887355, "Differenza righe"), oApp.FormatImporti)
			' The payment schedule has eight slots, numbered 1 to 8, each with a type combo, a due
			' date, an amount and a currency amount. The calls are not in slot order, so check all
			' four groups when adding or removing a slot. The type combos take only the label,
			' without oMenu.
			cbTm_tippaga_8.NTSSetParam(oApp.Tr(Me, 131595479523356112, "Tipo pagamento 8"))
			cbTm_tippaga_7.NTSSetParam(oApp.Tr(Me, 131595479523512369, "Tipo pagamento 7"))
			cbTm_tippaga_6.NTSSetParam(oApp.Tr(Me, 131595479523668621, "Tipo pagamento 6"))
			cbTm_tippaga_5.NTSSetParam(oApp.Tr(Me, 131595479523981126, "Tipo pagamento 5"))
			edTm_impsca_2.NTSSetParam(oMenu, oApp.Tr(Me, 131595479524137383, "Importo 2"), oApp.FormatImporti)
			cbTm_tippaga_4.NTSSetParam(oApp.Tr(Me, 131595479524293635, "Tipo pagamento 4"))
			edTm_impsca_3.NTSSetParam(oMenu, oApp.Tr(Me, 131595479524449892, "Importo 3"), oApp.FormatImporti)
			cbTm_tippaga_3.NTSSetParam(oApp.Tr(Me, 131595479524606144, "Tipo pagamento 3"))
			edTm_impsca_4.NTSSetParam(oMenu, oApp.Tr(Me, 131595479524762397, "Importo 4"), oApp.FormatImporti)
			cbTm_tippaga_2.NTSSetParam(oApp.Tr(Me, 131595479524918662, "Tipo pagamento 2"))
			edTm_impsca_5.NTSSetParam(oMenu, oApp.Tr(Me, 131595479524919861, "Importo 5"), oApp.FormatImporti)
			edTm_datsca_8.NTSSetParam(oMenu, oApp.Tr(Me, 131595479524939869, "Data scadenza 8"), True)
			edTm_datsca_7.NTSSetParam(oMenu, oApp.Tr(Me, 131595479524979891, "Data scadenza 7"), True)
			edTm_datsca_6.NTSSetParam(oMenu, oApp.Tr(Me, 131595496323572777, "Data scadenza 6"), True)
			edTm_datsca_5.NTSSetParam(oMenu, oApp.Tr(Me, 131595479524999908, "Data scadenza 5"), True)
			edTm_impsca_6.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525009917, "Importo 6"), oApp.FormatImporti)
			edTm_datsca_4.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525019925, "Data scadenza 4"), True)
			edTm_datsca_3.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525039938, "Data scadenza 3"), True)
			edTm_impsca_7.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525049955, "Importo 7"), oApp.FormatImporti)
			edTm_datsca_2.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525059947, "Data scadenza 2"), True)
			edTm_impsca_8.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525079968, "Importo 8"), oApp.FormatImporti)
			edTm_impscav_8.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525089964, "Importo valuta 8"), oApp.FormatImporti)
			edTm_impscav_7.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525109977, "Importo valuta 7"), oApp.FormatImporti)
			edTm_impscav_6.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525129990, "Importo valuta 6"), oApp.FormatImporti)
			edTm_impscav_5.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525150003, "Importo valuta 5"), oApp.FormatImporti)
			edTm_impscav_4.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525170011, "Importo valuta 4"), oApp.FormatImporti)
			edTm_impscav_1.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525180020, "Importo valuta 1"), oApp.FormatImporti)
			edTm_impscav_3.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525190028, "Importo valuta 3"), oApp.FormatImporti)
			edTm_impscav_2.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525200033, "Importo valuta 2"), oApp.FormatImporti)
			cbTm_tippaga_1.NTSSetParam(oApp.Tr(Me, 131595479525210041, "Tipo pagamento 1"))
			edTm_datsca_1.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525212546, "Data scadenza 1"), True)
			edTm_impsca_1.NTSSetParam(oMenu, oApp.Tr(Me, 131595479525368810, "Importo 1"), oApp.FormatImporti)
			ckTm_flscdb.NTSSetParam(oMenu, oApp.Tr(Me, 131595571239171755, "Sblocca castelletti"), "S", "N")
			edTm_numprot.NTSSetParam(oMenu, oApp.Tr(Me, 128653592281718750, "Numero protocollo"), "0")
			edTm_alfpro.NTSSetParam(oMenu, oApp.Tr(Me, 129945200901945543, "Serie protocollo"), SerieMaxLen, True)
			edTm_nregiva.NTSSetParam(oMenu, oApp.Tr(Me, 128653592281875000, "Numereo registro IVA"), "0")
			' The totals come in pairs, a version ending in v and a base version, and both use
			' FormatImporti.
			edTm_totomagv.NTSSetParam(oMenu, oApp.Tr(Me, 131656924380055267, "Totale omaggi in valuta"), oApp.FormatImporti)
			edTm_bolliv.NTSSetParam(oMenu, oApp.Tr(Me, 131656924380367791, "Totale bolli in valuta"), oApp.FormatImporti)
			edTm_speincv.NTSSetParam(oMenu, oApp.Tr(Me, 131656924380680297, "Totale spese incasso in valuta"), oApp.FormatImporti)
			edTm_totomag.NTSSetParam(oMenu, oApp.Tr(Me, 131656924380992829, "Totale omaggi"), oApp.FormatImporti)
			edTm_bolli.NTSSetParam(oMenu, oApp.Tr(Me, 131656924381305331, "Totale bolli"), oApp.FormatImporti)
			edTm_speinc.NTSSetParam(oMenu, oApp.Tr(Me, 131656924381617842, "Totale spese incasso"), oApp.FormatImporti)

			'----------------------------------------------------------------
			' Bottom
			'----------------------------------------------------------------
			grvIva.NTSSetParam(oMenu, "IVA CONTROPARTITE")
			' This uses the same label key and width as xx_DdtId; each grid gets its own ID
			' column.
			xx_idiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128763416050902000, "ID"), "0", 2)
			xx_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128666390782031250, "Codice IVA"), 110)
			xx_imponib.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128666390793125000, "Imponibile"), oApp.FormatImporti, 15)
			' Currency amounts in the VAT and counterpart grids use oApp.FormatImpVal rather than
			' FormatImporti.
			xx_imponibv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128666390803906250, "Imponibile in valuta"), oApp.FormatImpVal, 15)
			xx_imposta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128666391289531250, "Imposta"), oApp.FormatImporti, 15)
			xx_impostav.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128666391300937500, "Imposta in valuta"), oApp.FormatImpVal, 15)
			xx_descodiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131311894385426154, "Descrizione Iva"), 0, True)
			' Le operazioni di insert delle righe di castelletto non sono abilitate
			grvIva.NTSAllowInsert = False

			grvControp.NTSSetParam(oMenu, "DETTAGLIO CONTROPARTITE")
			xx_id.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128763416083194000, "ID"), "0", 2)
			xx_ccontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128558581828004000, "Codice contropartita"), 127)
			xx_impcont.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128558581828160000, "Importo"), oApp.FormatImporti, 15)
			xx_impcontv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128558581828316000, "Importo in valuta"), oApp.FormatImpVal, 15)
			xx_codcovp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 131311887560026212, "Conto PDC"), 3)
			xx_descovp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131311887836533898, "Descrizione conto PDC"), 0, True)
			xx_concove.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 131311928520587667, "Conto ditta"), 3)
			xx_descove.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131311928545399910, "Descrizione conto ditta"), 0, True)
			' As with grvIva, users cannot add rows to grvControp; delete and update permissions
			' are not set here.
			grvControp.NTSAllowInsert = False

			' There are two parallel totals blocks, edXmlBottom_ and edBusBottom_, each with
			' taxable, tax and document totals; the edBus block adds a Diff.Xml field. All of
			' these are disabled further down, so they only display values.
			edXmlFattBollo.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale bolli"), oApp.FormatImporti)
			edXmlBottom_TotImpo.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Imponibile"), oApp.FormatImporti)
			edXmlBottom_TotIva.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Imposta"), oApp.FormatImporti)
			edXmlBottom_TotDoc.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Documento"), oApp.FormatImporti)

			edBusBottom_TotImpo.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Imponibile"), oApp.FormatImporti)
			edBusBottom_TotIva.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Imposta"), oApp.FormatImporti)
			edBusBottom_TotDoc.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Totale Documento"), oApp.FormatImporti)
			edBusBottom_TotDoc_DeltaXml.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Diff.Xml"), oApp.FormatImporti)

			edXmlDDTT_Imponibile.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Imponibile DDT"), oApp.FormatImporti)

			'----------------------------------------------------------------
			' Documenti XML collegati
			'----------------------------------------------------------------
			grvXmlDDT_Elenco.NTSSetParam(oMenu, oApp.Tr(Me, 0, "DDT XML"))
			XmlDdtElenco_NumDoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Num.Ddt"), 20, True)
			XmlDdtElenco_DatDoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 0, "Data Ddt"), True)
			XmlDdtElenco_TotDoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Tot.Ddt"), oApp.FormatImporti, 15)
			XmlDdtId.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "ID"), "0", 3, 0, 999)

			' Turning off all three permissions makes the XML DDT list read-only. The XML rows,
			' XML VAT summary, XML due dates and DDT VAT summary grids below get the same
			' treatment.
			grvXmlDDT_Elenco.NTSAllowDelete = False
			grvXmlDDT_Elenco.NTSAllowInsert = False
			grvXmlDDT_Elenco.NTSAllowUpdate = False

			'----------------------------------------------------------------
			' Righe Documenti XML collegati
			'----------------------------------------------------------------
			grvXmlDDT_Righe.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Righe DDT"))
			' The text lengths here (70, 1000, 10 and 2) cap what these columns hold. Quantity
			' uses oApp.FormatQta rather than an amount format.
			XmlDdtRNumLinea.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Num.Linea"), "0", 4, 0, 9999)
			XmlDdtRArtCod.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Codice Articolo"), 70, True)
			XmlDdtRArtDes.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Descr.Articolo"), 1000, True)
			XmlDdtRQta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Quantità"), oApp.FormatQta, 15)
			XmlDdtRUnMis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Unità di misura"), 10, True)
			XmlDdtRPrezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Prezzo unitario"), oApp.FormatImporti, 15)
			XmlDdtRValRiga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Valore Riga"), oApp.FormatImporti, 15)
			' Rates use FormatImporti with width 6, as do the rate columns of both VAT summary
			' grids.
			XmlDdtRAliqIva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Aliquota Iva"), oApp.FormatImporti, 6)
			XmlDdtRNaturaEse.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Natura esenzione"), 2, True)

			grvXmlDDT_Righe.NTSAllowDelete = False
			grvXmlDDT_Righe.NTSAllowInsert = False
			grvXmlDDT_Righe.NTSAllowUpdate = False
			'----------------------------------------------------------------
			' Castelletto Fatt.Elettr.XML
			'----------------------------------------------------------------
			grvXmlFattCastIva.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Castelletto Iva Fatt. XML"))
			' The Id columns of the XML VAT summary and XML due-date grids both allow 0 to 99 with
			' two digits.
			XmlFattCastIvaId.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Id"), "0", 2, 0, 99)
			XmlFattCastIvaAliq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Aliquota Iva"), oApp.FormatImporti, 6)
			XmlFattCastIvaNatura.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Natura esenzione"), 33, True)
			XmlFattCastIvaImponibile.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Imponibile"), oApp.FormatImporti, 15)
			XmlFattCastIvaImposta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Imposta"), oApp.FormatImporti, 15)
			XmlFattCastIvaRifNor.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Riferimanto normativo"), 100, True)

			grvXmlFattCastIva.NTSAllowDelete = False
			grvXmlFattCastIva.NTSAllowInsert = False
			grvXmlFattCastIva.NTSAllowUpdate = False

			'----------------------------------------------------------------
			' Scadenza fatture XML
			'----------------------------------------------------------------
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

			'----------------------------------------------------------------
			' Castelletto DDT
			'----------------------------------------------------------------
			grvXmlDDTT_Iva.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Castelletto Iva DDT"))
			XmlDdtCastIvaAliq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Aliquota Iva"), oApp.FormatImporti, 6)
			XmlDdtCastIvaNatura.NTSSetParamSTR(oMenu, oApp.Tr(Me, 0, "Natura esenzione"), 33, True)
			XmlDdtCastIvaImponibile.NTSSetParamNUM(oMenu, oApp.Tr(Me, 0, "Imponibile"), oApp.FormatImporti, 15)
			grvXmlDDTT_Iva.NTSAllowDelete = False
			grvXmlDDTT_Iva.NTSAllowInsert = False
			grvXmlDDTT_Iva.NTSAllowUpdate = False

			oTb = New DataTable
			oTb = New DataTable
			' From here oTb refers to a fresh table; the document-type table built earlier stays
			' with tm_tipork, which received that object rather than the variable.
			oTb.Columns.Add("cod", GetType(System.String))
			oTb.Columns.Add("val", GetType(System.String))
			' There are four preview choices: codes "1" to "3" plus a first row labelled
			' "(nessuno)". These labels go through oApp.Tr, unlike the document-type labels at the
			' start.
			oTb.Rows.Add(New Object() {"", oApp.Tr(Me, 131921940575292480, "(nessuno)")})
			oTb.Rows.Add(New Object() {"1", oApp.Tr(Me, 131921940814888976, "Formato XML")})
			oTb.Rows.Add(New Object() {"2", oApp.Tr(Me, 131921940960642055, "Formato Ministeriale")})
			oTb.Rows.Add(New Object() {"3", oApp.Tr(Me, 131921941181006281, "Formato Documento")})
			oTb.AcceptChanges()

			cmbXmlAnteSel.NTSSetParam(oApp.Tr(Me, 131921941679844143, "Tipo Anteprima"))
			' The table is attached through the standard combo properties, so the combo shows val
			' and its SelectedValue is the matching cod; for example, choosing "Formato
			' Ministeriale" gives "2".
			cmbXmlAnteSel.DataSource = oTb
			cmbXmlAnteSel.DisplayMember = "val"
			cmbXmlAnteSel.ValueMember = "cod"

			' The totals are disabled after their setup, so they show values but cannot be typed
			' into.
			edXmlBottom_TotImpo.Enabled = False
			edXmlBottom_TotIva.Enabled = False
			edXmlBottom_TotDoc.Enabled = False

			edBusBottom_TotImpo.Enabled = False
			edBusBottom_TotIva.Enabled = False
			edBusBottom_TotDoc.Enabled = False
			edBusBottom_TotDoc_DeltaXml.Enabled = False

			' These are read-only header fields with lengths of 40, 30 and 80 characters, each
			' disabled right after it is configured.
			edXmlDocRic_NomeXml.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Nome XML"), 40, True)
			edXmlDocRic_NomeXml.Enabled = False
			edXmlDocRic_TipoDoc.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Nome XML"), 30, True)
			edXmlDocRic_TipoDoc.Enabled = False
			edXmlDocRic_DesForn.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Nome XML"), 80, True)
			edXmlDocRic_DesForn.Enabled = False

			' Inizializzazione eventuale customizzazione
			NTSScriptExec("InitControls", Me, Nothing)

		Catch ex As Exception
			' Any failure outside the glyph block, including the reflection call and the custom
			' script, comes here and is passed to GestErr with this form; the steps after the
			' failing one are skipped.
			GestErr(ex, Me, "")
		End Try

		InitControlsBeginEndInit(Me, True)
	End Sub

End Class

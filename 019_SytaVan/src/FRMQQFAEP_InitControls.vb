' Prepares every control on the invoice list form before first use. It loads the toolbar icons
' from the application image directory, then sets up the filter editors, check boxes and combos.
' It also sets the caption, format, limits and stored values for each grid column editor, and
' builds small code/description tables for the coded columns. The operator lists come from
' oCleFaep.GetDatiCombo, and two parameters read through oCleFaep.GetParamFE adjust the default
' year filter and a flag held on oCleFaep. The last step hands the configured form to the
' "InitControls" script hook, and any other exception is passed to GestErr.
Imports System.IO
Imports BaseNTSForm
Imports SytaVan.CLN__STD
Partial Public Class FRMQQFAEP
  Inherits FRM__CHIL

  ''' <summary>
  ''' Overridable, so a derived form can replace or extend the setup. The whole body runs under a
  ''' wait cursor that the outer Finally resets, whether setup finishes or fails.
  ''' </summary>
  Public Overridable Sub InitControls()
    Dim dtCombo As New DataTable
    Dim DS As New DataSet
    Dim MsgErr As String = ""
    Dim dtListino As New DataTable
    Try
      ' Image.FromFile throws if an icon file is missing under ChildImageDir. The empty Catch
      ' swallows that error so the rest of the form is still configured. Statements after the
      ' failing one inside this block are skipped, so later glyphs and the edAnno parameters can
      ' be left unset.
      Try
        Cursor = Cursors.WaitCursor
        tlbImporta.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\elabora.png")
        tlbImportaDocEasy.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\elabora.png")
        tlbImportaProvider.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\elabora.png")
        tlbZoom.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\zoom.png")
        tlbStrumenti.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\options.png")
        tlbSalvaRiga.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\recagg.png")
        tlbRipristinaRiga.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\recrestore.png")
        tlbArchivia.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_Archivia.png")
        tlbVisualizza.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_View.png")
        tlbViewNotifiche.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_ViewNotificheFattElettrPass.png")
        tlbGuida.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\help.png")
        tlbEsci.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\exit.png")
        tlbElimina.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\recdelete.png")
        tlbStampa.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\print.png")
        tlbStampaVideo.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\prnscreen.png")

        ' Year editor limited to 0..9999. Its text is set near the end to the current year or to
        ' "0".
        edAnno.NTSSetParam(oMenu, "anno", "0", 4, 0, 9999)
      Catch ex As Exception

      End Try

      NtsBar1.NTSSetToolTip()

      grvFatt.NTSSetParam(oMenu, oApp.Tr(Me, 130699570289723318, "grvFatt"))

      ' Each of these option check boxes stores "S" when ticked and "N" when not. The
      ' default-value editors further down start disabled, and nothing in this method enables
      ' them.
      ckModelloContabile.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Modello contabile"), "S", "N")
      ckOperatoreAssegnato.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Operatore assegnato"), "S", "N")
      ckStatoContabile.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Stato contabile"), "S", "N")
      ckUsaDataRicezione.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Usa data ricezione"), "S", "N")
      ckDataReg.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Data registrazione"), "S", "N")
      ckEscomp.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Esercizio contabile"), "S", "N")
      ckDataCompIva.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Data competenza IVA"), "S", "N")

      cmbStatoContabile.NTSSetParam(oApp.Tr(Me, 131921938674606966, "Stati Contabili"))
      ' GetDatiCombo fills DS. When it returns False, MsgErr is not shown, and both operator lists
      ' are left without data, with no caption set on cmbOperatore.
      If oCleFaep.GetDatiCombo(DittaCorrente, DS, MsgErr) Then
        cmbOperatore.NTSSetParam(oApp.Tr(Me, 131921938511971463, "Operatori"))
        ' The filter combo and the grid column editor are bound to the same "OPERAT" table. Both
        ' show column "val" and store column "cod".
        cmbOperatore.DataSource = DS.Tables("OPERAT")
        cmbOperatore.DisplayMember = "val"
        cmbOperatore.ValueMember = "cod"

        ie_operatoreassegnato.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131921938511971463, "Operatori"), DS.Tables("OPERAT"), "val", "cod")
      End If

      ' Numeric editors in this form share one pattern: format "0", up to 9 digits, range
      ' 0..999999999.
      ie_codmodellocontabile.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131921938257852678, "Modelli Contabili"), "0", 9, 0, 999999999)

      ' The grid column check editors follow the same convention as the filter boxes, storing "S"
      ' for true and "N" for false.
      xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131921939382016233, "Selezionato"), "S", "N")
      ie_modelloautomatico.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131921939571868902, "Mod Automatico"), "S", "N")
      ie_docstampato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131921939775858792, "Doc Stampato"), "S", "N")
      xx_natura.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131921939968740192, "Natura Doc"), 0, True)
      xx_registrata.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131921940182526420, "Registrata"), "S", "N")
      xx_regauto.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131927030393722663, "Reg.Auto"), "S", "N")
      xx_registrabile.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131927030393722663, "Registrabile"), "S", "N")
      xx_descmodcont.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131928969161801991, "Desc.Mod.Contabile"), 0, True)

      ' dtCombo is reassigned to a fresh DataTable before each later reuse. Each combo keeps the
      ' table it was bound to, so rebuilding the variable does not change lists that are already
      ' bound.
      dtCombo = New DataTable
      dtCombo.Columns.Add("cod", GetType(String))
      dtCombo.Columns.Add("val", GetType(String))
      ' The empty code is the "no preview" choice. Codes 1..3 select the preview format.
      dtCombo.Rows.Add(New String() {"", oApp.Tr(Me, 131921940575292480, "(nessuno)")})
      dtCombo.Rows.Add(New String() {"1", oApp.Tr(Me, 131921940814888976, "Formato XML")})
      dtCombo.Rows.Add(New String() {"2", oApp.Tr(Me, 131921940960642055, "Formato Ministeriale")})
      dtCombo.Rows.Add(New String() {"3", oApp.Tr(Me, 131921941181006281, "Formato Documento")})
      ' AcceptChanges marks the added rows as unchanged, so the lookup table carries no pending
      ' row states.
      dtCombo.AcceptChanges()
      cmbTipoAnteprima.NTSSetParam(oApp.Tr(Me, 131921941679844143, "Tipo Anteprima"))
      cmbTipoAnteprima.DataSource = dtCombo
      cmbTipoAnteprima.DisplayMember = "val"
      cmbTipoAnteprima.ValueMember = "cod"

      ' Captions passed as plain literals, here and below, do not go through oApp.Tr, so they
      ' appear untranslated.
      ie_nome_fattura.NTSSetParamSTR(oMenu, "Nome fattura", 0)
      ie_id_sdi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289733321, "Id SDI"), 0, True)
      ie_codfisc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289743324, "Cod. fisc. XML"), 0, True)
      ie_piva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289753322, "P.Iva  XML"), 0, True)
      ie_contoBus.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289763322, "Conto business"), "0", 9, 0, 999999999)
      xx_contoBus.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289773326, "Descr. conto business"), 0)
      ie_numDoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289863079, "Num. doc. XML"), 0, True)
      ie_numDocBus.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289873083, "Num. doc. business"), "0", 9, 0, 999999999)
      ie_serieBus.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289883080, "Serie doc. business"), 3, True)
      ie_dataDoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130699570289893081, "Data doc. XML"), True)
      ie_numPar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289903081, "Num. partita XML"), 0, True)
      ie_numParBus.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289943089, "Num. partita business"), "0", 9, 0, 999999999)
      ie_serieParBus.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289953086, "Serie partita business"), 3, True)
      ie_dataPar.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130699570289963084, "Data partita XML"), True)
      ' Totals use the grouped two-decimal format. For example, 1234.5 is shown as 1,234.50 in a
      ' culture with comma grouping and point decimals.
      ie_totale.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289973084, "Totale XML"), "#,##0.00", 15)

      ie_dataScarico.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130699570289983085, "Data ricezione fattura"), True)
      ie_accettatoDaSdi.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130699570290453118, "Accettato da SDI"), "S", "N")
      ie_ragSoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570290483113, "Rag. soc. XML"), 100)
      ie_nome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570290523103, "Nome XML (pers. fisica)"), 100)
      ie_cognome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570290563117, "Cognome XML (pers. fisica)"), 100)

      '#@ nuovi componenti inseriti per gestione invio con file semplice
      ie_file_name.NTSSetParamSTR(oMenu, "Nome file", 0)
      ie_versTracciato.NTSSetParamSTR(oMenu, "Versione tracciato", 10)
      ie_motivo_rif.NTSSetParamSTR(oMenu, "Motivo rifiuto", 255)
      ie_note.NTSSetParamSTR(oMenu, "Note", 0)
      ie_notificaInviata.NTSSetParamCHK(oMenu, "Notifica inviata", "S", "N")
      ie_msgIdComm.NTSSetParamSTR(oMenu, "msg id committente", 20)
      ie_numAllegati.NTSSetParamNUM(oMenu, "msg id committente", "0", 9, 0, 999999999)
      ie_legataMano.NTSSetParamCHK(oMenu, "Legata manualmente", "S", "N")
      ie_noteManuali.NTSSetParamSTR(oMenu, "Note manuali", 1000, True)
      ie_lotto_numFatt.NTSSetParamSTR(oMenu, "Num. fattura (in lotti)", 50, False)
      ie_lotto_annoFatt.NTSSetParamNUM(oMenu, "Anno fattura (in lotto)", "0", 4, 0, 9999)

      '#@ nuovi componenti inseriti per gestione invio con file provider e id_provider sul DB
      ie_id_provider.NTSSetParamSTR(oMenu, "Id Provider", 100)
      ie_id_doc_provider.NTSSetParamSTR(oMenu, "Id Documento Provider", 100)

      ' Unlike the other year editors, which allow 4 digits, the protocol year accepts up to 9
      ' digits.
      ie_anno_protocollo.NTSSetParamNUM(oMenu, "Anno protocollo fattura passiva", "0", 9, 0, 999999999)
      ie_progr_protocollo.NTSSetParamNUM(oMenu, "Progressivo protocollo fattura passiva", "0", 9, 0, 999999999)

      ie_esenzioneN6.NTSSetParamCHK(oMenu, "Esenzione N6", True, False)

      ie_numreg.NTSSetParamNUM(oMenu, "Numero registrazione Prima Nota", "0", 9, 0, 999999999)
      ie_datreg.NTSSetParamDATA(oMenu, "Data registrazione Prima Nota", True)
      ie_tregiva.NTSSetParamSTR(oMenu, "Tipo Reg.IVA", 1)
      ie_nregiva.NTSSetParamNUM(oMenu, "Num. Reg.IVA", "0", 3, 0, 999)
      ie_numpro.NTSSetParamNUM(oMenu, "Num.prot.IVA", "0", 9, 0, 999999999)
      ie_alfpro.NTSSetParamSTR(oMenu, "Serie prot.IVA", 3)
      ie_dtcomiva.NTSSetParamDATA(oMenu, "Dt.comp.IVA", True)
      ie_escomp.NTSSetParamNUM(oMenu, "Es.comp", "0", 4, 0, 9999)
      ie_prog.NTSSetParamNUM(oMenu, "Progressivo", "0", 9, 0, 999999999)

      ie_annoDocMag.NTSSetParamNUM(oMenu, "Anno documento di magazzino", "0", 4, 0, 9999)
      ie_serieDocMag.NTSSetParamSTR(oMenu, "Serie documento di magazzino", 3)
      ie_numDocDocMag.NTSSetParamNUM(oMenu, "Numero documento di magazzino", "0", 9, 0, 999999999)

      ie_Id_DatiGenerali.NTSSetParamNUM(oMenu, "ID dati generali", "0", 9, 0, 999999999)

      ' The column editor stores "cod" and shows "val", which repeats the code before its
      ' description so the code stays visible in the grid. No AcceptChanges is called on this
      ' table.
      Dim dtTipoDoc As New DataTable()
      dtTipoDoc.Columns.Add("cod", GetType(String)) 'nel combo c'è testo, quindi la proprietà caption è stata impostata come ValueMember
      dtTipoDoc.Columns.Add("val", GetType(String))
      'Aggiunta di tutti i possibili valori
      dtTipoDoc.Rows.Add(New String() {"TD01", "TD01 - Fattura"})
      dtTipoDoc.Rows.Add(New String() {"TD02", "TD02 - Acconto/anticipo su fattura"})
      dtTipoDoc.Rows.Add(New String() {"TD03", "TD03 - Acconto/anticipo su parcella"})
      dtTipoDoc.Rows.Add(New String() {"TD04", "TD04 - Nota di credito"})
      dtTipoDoc.Rows.Add(New String() {"TD05", "TD05 - Nota di debito"})
      dtTipoDoc.Rows.Add(New String() {"TD06", "TD06 - Parcella"})
      dtTipoDoc.Rows.Add(New String() {"TD07", "TD07 - Fattura semplificata"})
      dtTipoDoc.Rows.Add(New String() {"TD08", "TD08 - Nota di credito semplificata"})
      dtTipoDoc.Rows.Add(New String() {"TD09", "TD09 - Nota di debito semplificata"})
      dtTipoDoc.Rows.Add(New String() {"TD16", "TD16 - Integrazione fattura reverse charge interno"})
      dtTipoDoc.Rows.Add(New String() {"TD17", "TD17 - Integrazione/ autofattura per acquisto servizi dall'estero"})
      dtTipoDoc.Rows.Add(New String() {"TD18", "TD18 - Integrazione per acquisto di beni intracomunitari"})
      dtTipoDoc.Rows.Add(New String() {"TD19", "TD19 - Integrazione/ autofattura per acquisto di beni ex art.17 c.2 DPR 633/72"})
      dtTipoDoc.Rows.Add(New String() {"TD21", "TD21 - Autofattura per splafonamento"})
      dtTipoDoc.Rows.Add(New String() {"TD22", "TD22 - Estrazione beni da Deposito IVA"})
      dtTipoDoc.Rows.Add(New String() {"TD23", "TD23 - Estrazione beni da Deposito IVA con versamento dell'IVA"})
      dtTipoDoc.Rows.Add(New String() {"TD24", "TD24 - Fattura differita di cui all'art. 21, comma 4, lett. a)"})
      dtTipoDoc.Rows.Add(New String() {"TD25", "TD25 - Fattura differita di cui all'art. 21, comma 4, terzo periodo lett. b)"})
      dtTipoDoc.Rows.Add(New String() {"TD26", "TD26 - Cessione di beni ammortizzabili e per passaggi interni (ex art.36 DPR 633/72)"})
      dtTipoDoc.Rows.Add(New String() {"TD27", "TD27 - Fattura per autoconsumo o per cessioni gratuite senza rivalsa"})
      'TD20 e' perche tutti i precedenti 20 sono autofattura
      dtTipoDoc.Rows.Add(New String() {"TD20", "TD20 - Autofattura"})
      ie_tipoDoc.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130699570289853082, "Tipo doc. XML"), dtTipoDoc, "val", "cod")

      ' One-character codes stored by the warehouse document type column. "(" is a valid code like
      ' the letters. The descriptions are not translated.
      Dim dtMagazzino As DataTable = New DataTable
      dtMagazzino.Columns.Add("cod", GetType(String))
      dtMagazzino.Columns.Add("val", GetType(String))
      dtMagazzino.Rows.Add(New String() {"A", "Fattura Imm. emessa"})
      dtMagazzino.Rows.Add(New String() {"B", "DDT emesso"})
      dtMagazzino.Rows.Add(New String() {"C", "Corrispettivo emesso"})
      dtMagazzino.Rows.Add(New String() {"E", "Nota di Addeb. emessa"})
      dtMagazzino.Rows.Add(New String() {"F", "Ric.Fiscale Emessa"})
      dtMagazzino.Rows.Add(New String() {"I", "Riemissione Ric.Fiscali"})
      dtMagazzino.Rows.Add(New String() {"J", "Nota Accr. ricevuta"})
      dtMagazzino.Rows.Add(New String() {"L", "Fattura Imm. ricevuta"})
      dtMagazzino.Rows.Add(New String() {"M", "DDT ricevuto"})
      dtMagazzino.Rows.Add(New String() {"N", "Nota Accr. emessa"})
      dtMagazzino.Rows.Add(New String() {"S", "Fatt.Ric.Fisc. Emessa"})
      dtMagazzino.Rows.Add(New String() {"T", "Carico da produzione"})
      dtMagazzino.Rows.Add(New String() {"W", "Nota di prelievo"})
      dtMagazzino.Rows.Add(New String() {"Z", "Bolla di mov. interna"})
      dtMagazzino.Rows.Add(New String() {"K", "Fattura diff. ricevuta"})
      dtMagazzino.Rows.Add(New String() {"(", "Nota accred. diff. ricevuta"})
      ie_tiporkDocMag.NTSSetParamCMB(oMenu, "Tipo documento di magazino", dtMagazzino, "val", "cod")


      dtCombo = New DataTable()
      dtCombo.Columns.Add("cod", GetType(String))
      dtCombo.Columns.Add("val", GetType(String))
      dtCombo.Rows.Add(New String() {"F", "Fattura"})
      dtCombo.Rows.Add(New String() {"N", "Nota di credito"})
      'aggiunta nota di credito 
      dtCombo.AcceptChanges()
      ' The column is configured so its lookup still exists, then hidden. The existing comment
      ' says it mirrors ie_tipoDoc.
      ie_tipoDocBus.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130699570289843088, "Tipo doc. business"), dtCombo, "val", "cod")
      ie_tipoDocBus.Visible = False 'il campo ha lo stesso valore di ie_tipoDoc e quindi non lo facciamo mandare in sql e non lo visualizziamo

      dtCombo = New DataTable()
      dtCombo.Columns.Add("cod", GetType(String))
      dtCombo.Columns.Add("val", GetType(String))
      ' The grid status column offers only N, A and R. The cmbStato filter below uses the same
      ' codes plus an empty "any" entry.
      dtCombo.Rows.Add(New String() {"N", "(da impostare)"})
      dtCombo.Rows.Add(New String() {"A", "Accettata"})
      dtCombo.Rows.Add(New String() {"R", "Rifiutata"})
      dtCombo.AcceptChanges()
      ie_stato.NTSSetParamCMB(oMenu, "Stato", dtCombo, "val", "cod")


      '#1 aggiunto carica da definizione
      dtListino = New DataTable()
      ' The code column is Int16, so the string values "0", "1" and "2" given to Rows.Add are
      ' converted to the numbers 0, 1 and 2. Any value bound to this editor must therefore be
      ' numeric.
      dtListino.Columns.Add("cod", GetType(Int16))
      dtListino.Columns.Add("val", GetType(String))
      dtListino.Rows.Add(New String() {"0", "--"})
      dtListino.Rows.Add(New String() {"1", "Da inviare Sftp"})
      dtListino.Rows.Add(New String() {"2", "Inviata Sftp"})
      dtListino.AcceptChanges()
      ie_selezionasftp.NTSSetParamCMB(oMenu, "Sftp", dtListino, "val", "cod")

      dtCombo = New DataTable
      dtCombo.Columns.Add("cod", GetType(String))
      dtCombo.Columns.Add("val", GetType(String))
      ' An empty code in a filter combo stands for no constraint. The grid column combos have no
      ' such entry.
      dtCombo.Rows.Add(New String() {"", "(qualsiasi)"})
      dtCombo.Rows.Add(New String() {"N", "(da impostare)"})
      dtCombo.Rows.Add(New String() {"A", "Accettata"})
      dtCombo.Rows.Add(New String() {"R", "Rifiutata"})
      dtCombo.AcceptChanges()
      cmbStato.NTSSetParam("Stato")
      cmbStato.DataSource = dtCombo
      cmbStato.DisplayMember = "val"
      cmbStato.ValueMember = "cod"

      dtCombo = New DataTable()
      dtCombo.Columns.Add("cod", GetType(String))
      dtCombo.Columns.Add("val", GetType(String))
      dtCombo.Rows.Add(New String() {"", "(qualsiasi)"})
      ' Filter on the prima nota link: S registered, N not registered, L linked by hand. This
      ' overlaps with ckEscludiLegateAMano below.
      dtCombo.Rows.Add(New String() {"S", "Registrate"})
      dtCombo.Rows.Add(New String() {"N", "Non registrate"})
      dtCombo.Rows.Add(New String() {"L", "Legata manualmente"})
      dtCombo.AcceptChanges()
      cmbRegPN.NTSSetParam("Collegate in prima nota")
      cmbRegPN.DataSource = dtCombo
      cmbRegPN.DisplayMember = "val"
      cmbRegPN.ValueMember = "cod"

      ckEscludiLegateAMano.NTSSetParam(oMenu, "Escludi legate manualmente", "S", "N")

      ' The account column and both range editors open the same "ZOOMANAGRAF" lookup.
      ' NTSForzaVisZoom is set for the account column and for the accounting model column.
      ie_contoBus.NTSSetParamZoom("ZOOMANAGRAF")
      ie_contoBus.NTSForzaVisZoom = True
      ' The account range editors use the same 0..999999999 bounds that are set as their default
      ' text further down. By default the range therefore covers every account.
      edDaConto.NTSSetParam(oMenu, "Da conto", "0", 9, 0, 999999999)
      edAConto.NTSSetParam(oMenu, "A conto", "0", 9, 0, 999999999)
      edDaConto.NTSSetParamZoom("ZOOMANAGRAF")
      edAConto.NTSSetParamZoom("ZOOMANAGRAF")
      ie_codmodellocontabile.NTSForzaVisZoom = True
      ed_ModelloContabileDef.NTSSetParamZoom("ZOOMMODCONT")

      ' The grid can edit existing rows only. Adding and deleting rows are disabled.
      grvFatt.NTSAllowDelete = False
      grvFatt.NTSAllowInsert = False
      grvFatt.NTSAllowUpdate = True

      '#@ spostata agli altri controlli qui solo per poterla rendere non visibile nell'IDE
      ie_file_name.Visible = False
      ie_numPar.Visible = False

      ' The default date filters span 01/01/1900 to 31/12/2099, written as day/month/year text, so
      ' they cover every date these editors are likely to hold.
      edDaRicez.Text = "01/01/1900"
      edARicez.Text = "31/12/2099"
      edDaDataDoc.Text = "01/01/1900"
      edADataDoc.Text = "31/12/2099"

      ed_DataRegistrazioneDef.NTSSetParam(oMenu, "Data Registrazione", True)
      edDaRicez.NTSSetParam(oMenu, "Data Ricezione Iniziale", True)
      edARicez.NTSSetParam(oMenu, "Data Ricezione Finale", True)
      edDaDataDoc.NTSSetParam(oMenu, "Data Documento Iniziale", True)
      edADataDoc.NTSSetParam(oMenu, "Data Documento Finale", True)
      ' These default-value editors all start disabled. This method never re-enables any of them.
      cmbStatoContabile.Enabled = False
      cmbOperatore.Enabled = False
      ed_ModelloContabileDef.Enabled = False
      ed_DataRegistrazioneDef.Enabled = False
      ckUsaDataRicezione.Enabled = False
      edEscomp.Enabled = False
      lbEscompDesc.Enabled = False
      edEscomp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128765901300330000, "Esercizio di competenza"), 170)
      ed_DataCompIvaDef.NTSSetParam(oMenu, "Data competenza IVA", True)
      ed_DataCompIvaDef.Enabled = False
      edDaConto.Text = "0"
      edAConto.Text = "999999999"
      ' The year filter starts at the current year. It is reset to "0" only when the parameter is
      ' read successfully and its trimmed, upper-cased value is not "S". For example, " s " keeps
      ' the current year, "N" gives "0", and a failed read keeps the year.
      edAnno.Text = Now.Year.ToString
      Dim ParamFe As String = ""
      Dim DesFe As String = ""
      Dim msgErrFe As String = ""
      If oCleFaep.GetParamFE(DittaCorrente, 0, "DataDocumentoDefaultFePassive", ParamFe, DesFe, msgErrFe) Then
        If Not ParamFe.Trim.ToUpper = "S" Then edAnno.Text = "0"
      End If

      ' ParamFe, DesFe and msgErrFe are reused from the previous call. This line can only clear
      ' bBloccaPrimaNotaAutoIntegra. If the read fails or the value is "S", the flag keeps
      ' whatever value oCleFaep already holds.
      If oCleFaep.GetParamFE(DittaCorrente, 0, "BloccaPrimaNotaAutoIntegra", ParamFe, DesFe, msgErrFe) Then
        If Not ParamFe.Trim.ToUpper = "S" Then oCleFaep.bBloccaPrimaNotaAutoIntegra = False
      End If

      ' Right-clicking the grid opens the tlbDocumento menu.
      grvFatt.NTSMenuContext = tlbDocumento
      ' The script hook runs last, so any script sees the controls fully configured and can
      ' override the defaults set above.
      NTSScriptExec("InitControls", Me)

    Catch ex As Exception
      ' Errors outside the icon block end the setup at the failing statement. The remaining
      ' controls stay unconfigured, and GestErr reports the error.
      GestErr(ex, Me)
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub

End Class

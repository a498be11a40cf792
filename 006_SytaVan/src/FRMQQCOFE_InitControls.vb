' Prepares the invoice grid, its filter controls and the toolbar before the form is used.
' InitControls loads the toolbar icons, then sets the caption, format and limits of each grid
' column through the NTSSetParam* calls. It builds small lookup tables with "cod" and "val"
' columns to back combo columns and filter combos. Some of these are fixed lists, and others are
' filled from oCleCofe (provider states and dttStati) or from a query on LANBERIA_FE_TabTipork. It
' then fixes the grid to update-only, runs the script hook and restores the cursor. Any exception
' resets the cursor and goes to GestErr.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLVR
Imports SytaVan.CLN_BASIT
Imports SytaVan.CLN_COST
Imports SytaVan.CLNWHERESTD
Imports System.IO
Imports SytaVan.CLN__STD.Regole_di_colorazione
Imports SytaVan.CLE__APP

Partial Public Class FRMQQCOFE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to their events; InitControls below sets up
    ''' their parameters.
    ''' </summary>
    Public WithEvents tlbMain As NTSBar
    Public WithEvents cmbStato As NTSComboBox
    Public WithEvents edDaConto As NTSTextBoxNum
    Public WithEvents edDaNumero As NTSTextBoxNum
    Public WithEvents edAData As NTSTextBoxData
    Public WithEvents edAConto As NTSTextBoxNum
    Public WithEvents edANumero As NTSTextBoxNum
    Public WithEvents tlbImporta As NTSBarButtonItem
    Public WithEvents tlbAzioniDoc As NTSBarButtonItem
    Public WithEvents tlbDocumento As NTSBarSubItem
    Public WithEvents cbTipoCliente As NTSComboBox
    Public WithEvents tlbScaricoNotifiche As NTSBarButtonItem
    Public WithEvents hh_num_fatt_manuale As NTSGridColumn
    Public WithEvents xx_datdoc As NTSGridColumn
    Public WithEvents hh_bolloindoc As NTSGridColumn
    Public WithEvents hh_prog As NTSGridColumn
    Public WithEvents cmbStatoInvioDocEasy As NTSComboBox
    Public WithEvents numeroregistrazione As NTSGridColumn
    Public WithEvents dataregistrazione As NTSGridColumn
    Public WithEvents xx_NumAllegati As NTSGridColumn
    Public WithEvents xx_ultimo_messaggio_doceasy As NTSGridColumn
    Public WithEvents hh_di_prot_tel As NTSGridColumn
    Public WithEvents hh_dichiarazione_intento As NTSGridColumn
    Public WithEvents xx_tipo_documento As NTSGridColumn
    Public WithEvents xx_mancata_ricezione As NTSGridColumn

    ''' <summary>
    ''' Overridable, so a derived form can replace or extend setup; any override that skips MyBase
    ''' leaves the columns without captions, formats and combo sources.
    ''' </summary>
    Public Overridable Sub InitControls()
        Try
            ' The wait cursor is reset both at the end of the normal path and in the Catch, so a
            ' failure never leaves it showing.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' One Try covers all ten images, so if a file is missing the remaining glyphs after it
            ' are not loaded either, but setup continues without icons instead of aborting.
            Try
                tlbImporta.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\import.png")
                tlbRipristina.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\restore.png")
                tlbZoom.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                tlbAzioniDoc.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\elabora.png")
                tlbScaricoNotifiche.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\emailreceive.png")

                tlbDocumento.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\doc.png")
                tlbStrumenti.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\options.png")
                tlbInfo.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\Info_icon.png")
                tlbGuida.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception
            End Try

            ' Tooltips are applied to the bar after the glyph step, whether or not the images
            ' loaded.
            tlbMain.NTSSetToolTip()

            ' These tables start as Nothing and are created just before each combo that needs
            ' them; dttTemp is reused for three different lists below.
            Dim dttTemp As DataTable = Nothing
            Dim dttStatiSDI As DataTable = Nothing
            Dim dttBollo As DataTable = Nothing
            Dim dttImportoBollo As DataTable = Nothing
            Dim dttTipoCliente As DataTable = Nothing
            Dim dttTipoArch As DataTable = Nothing
            Dim dttStatiDocEasy As DataTable = Nothing

            Dim dttVir As DataTable

            'setto il nome della griglia per memorizzare le larghezze 
            grvCofa.NTSSetParam(oMenu,
                                "grvCofa")

            'setto le colonne della griglia
            xx_selezionato.NTSSetParamCHK(oMenu,
                              "selezionato", "S", "N")

            hh_note.NTSSetParamSTR(oMenu,
                              "Note", 0, True)

            ' Numeric columns here pass the format "0", a length of 9 and bounds 0 to 999999999;
            ' the upper bound 999999999 has exactly nine digits, matching the length.
            hh_xxconto.NTSSetParamNUM(oMenu,
                              "Conto cliente", "0", 9, 0, 999999999)

            hh_xxconto_des.NTSSetParamSTR(oMenu,
                              "Rag. sociale", 0, True)  ' conto descrizione"

            xx_tipork.NTSSetParamSTR(oMenu,
                              "Tipo Documento", 0, True)

            hh_anno.NTSSetParamNUM(oMenu,
                              "Anno documento", "0", 4, 0, 9999)

            hh_serie.NTSSetParamSTR(oMenu,
                              "Serie documento", 0, True)

            hh_numdoc.NTSSetParamNUM(oMenu,
                              "Numero documento", "0", 9, 0, 999999999)

            ' Unlike the other numeric columns, the total gets a thousands-and-two-decimals mask
            ' and no bounds, so for example 1234.5 is displayed as 1,234.50.
            hh_xxtotdoc.NTSSetParamNUM(oMenu,
                              "Totale documento", "#,##0.00", 15)

            hh_obbl_Cig.NTSSetParamCHK(oMenu,
                              "Obbligo Cig/Cup", "S", "N")

            xx_stato_pa.NTSSetParamSTR(oMenu,
                              "Cod. stato PA", 5, True)

            hh_xxdest.NTSSetParamNUM(oMenu,
                              "Cod. Destinaz.", "0", 9, 0, 999999999)

            hh_xxdest_des.NTSSetParamSTR(oMenu,
                              "Descr. Destinaz.", 0, True)

            hh_xxtipobf.NTSSetParamNUM(oMenu,
                              "Tipo B/F", "0", 9, 0, 999999999)

            hh_xxtipobf_des.NTSSetParamSTR(oMenu,
                              "Descr. Tipo B/F", 0, True)

            hh_xxpiva.NTSSetParamSTR(oMenu,
                              "Partita iva", 0, True)

            hh_xxcodfis.NTSSetParamSTR(oMenu,
                              "Codice fiscale", 0, True)

            'impostità per CIG su DDT
            xx_righe_Cig.NTSSetParamNUM(oMenu,
                              "Nr.Righe CIG", "0", 10)

            ' Beneficiario, Causale and the descriptive note pass an explicit length (200, 200,
            ' 1000), while most other string columns pass 0; Beneficiario and Causale also pass
            ' False where most pass True.
            hh_beneficiario.NTSSetParamSTR(oMenu,
                              "Beneficiario", 200, False)

            hh_causale.NTSSetParamSTR(oMenu,
                              "Causale", 200, False)

            hh_note_descr.NTSSetParamSTR(oMenu,
                              "Note", 1000, True)

            xx_nome_file_orig.NTSSetParamSTR(oMenu,
                              "Nome file originario", 0, True)

            xx_NumAllegati.NTSSetParamNUM(oMenu,
                              "N.Allegati", "0", 9, 0, 999)

            xx_id_sdi.NTSSetParamSTR(oMenu,
                              "ID SDI", 0, True)

            xx_data_invio_sdi.NTSSetParamDATA(oMenu,
                              "Data invio SDI", True)

            xx_data_presa_carico_pa.NTSSetParamDATA(oMenu,
                              "Data presa in carico PA", True)

            xx_u_msg_id_pec.NTSSetParamSTR(oMenu,
                              "U ID Smg PEC", 0, True)

            xx_data_gen_xml.NTSSetParamDATA(oMenu,
                                           "Data generazione fatt. elettr.", True)

            hh_id_datigenerali.NTSSetParamNUM(oMenu,
                              "Id documento", "0", 9, 0, 999999999)

            hh_id_BusinessFile.NTSSetParamNUM(oMenu,
                              "Id BusFile", "0", 9, 0, 999999999)

            numeroregistrazione.NTSSetParamNUM(oMenu,
                              oApp.Tr(Me, 131945167970566504, "Numero registrazione"), "0", 9, 0, 999999999)

            dataregistrazione.NTSSetParamDATA(oMenu,
                              oApp.Tr(Me, 131945167970576505, "Data Registrazione"), True)

            xx_datdoc.NTSSetParamDATA(oMenu,
                              "Data documento", True)

            hh_tipoDoc.NTSSetParamSTR(oMenu,
                              "Tipo documento", 100, True)

            xx_ultimo_messaggio_doceasy.NTSSetParamSTR(oMenu,
                              "Messaggio Provider", 0, False)

            hh_di_prot_tel.NTSSetParamSTR(oMenu,
                              "Protocollo Telematico", 23)

            hh_di_prot_tel2.NTSSetParamSTR(oMenu,
                              "Protocollo Telematico 2", 23)

            xxallegati_obbligatorio.NTSSetParamCHK(oMenu,
                              "Allegato Obbligatorio", "S", "N")

            ' Provider states for DocEasy are read by oCleCofe into dttTemp, then copied row by
            ' row into a cod/val table so the grid combo sees the same two-column layout as the
            ' fixed lists.
            dttTemp = New DataTable
            oCleCofe.GetStatiInvioProvider(CLEQQCOFE.EnumProviderInvio.DocEasy, dttTemp)
            dttStatiDocEasy = New DataTable
            dttStatiDocEasy.Columns.Add("cod", GetType(String))
            dttStatiDocEasy.Columns.Add("val", GetType(String))

            ' The loop is skipped when no table comes back, leaving the combo column with an empty
            ' list rather than failing.
            If dttTemp IsNot Nothing Then
                For Each dtr2 As DataRow In dttTemp.Rows
                    ' hh_codicestato becomes the stored code and hh_descrizione the displayed
                    ' text; NTSCStr is applied to both fields as they are copied.
                    dttStatiDocEasy.Rows.Add(CLN__STD.NTSCStr(dtr2("hh_codicestato")), CLN__STD.NTSCStr(dtr2("hh_descrizione")))
                Next
            End If

            ' AcceptChanges is called before binding so the rows are unchanged instead of pending
            ' additions; every lookup table below follows the same step.
            dttStatiDocEasy.AcceptChanges()
            ' For combo columns the table is passed with "val" as the displayed member and "cod"
            ' as the stored value, so the grid field must hold codes such as those in
            ' hh_codicestato.
            xx_stato_doceasy.NTSSetParamCMB(oMenu,
                              "Stato DOCEASY",
                              dttStatiDocEasy,
                              "val",
                              "cod")

            xx_mancata_ricezione.NTSSetParamCHK(oMenu,
                              oApp.Tr(Me, 132502440719479172, "Mancata ricezione"), "S", "N")

            xx_tipo_documento.NTSSetParamSTR(oMenu,
                              oApp.Tr(Me, 132502440719659173, "Tipo TD"), 0, True)

            'Stati SDI (lo stato DocEasy ha un campo separato, pur essendo una combo con valori analoghi)
            xx_stato_sdi.NTSSetParamSTR(oMenu,
                              "Stato SDI", 0, True)

            'impostità per Bollo in doc
            dttBollo = New DataTable
            dttBollo.Columns.Add("cod", GetType(String))
            dttBollo.Columns.Add("val", GetType(String))
            ' Codes S, D and N are the only values this column can map to text; any other stored
            ' code has no entry in the list.
            dttBollo.Rows.Add("S", "Bollo in documento")
            dttBollo.Rows.Add("D", "Scegli bollo")
            dttBollo.Rows.Add("N", "Non previsto")
            dttBollo.AcceptChanges()

            hh_bolloindoc.NTSSetParamCMB(oMenu,
                              "Tipo Bollo",
                              dttBollo,
                              "val",
                              "cod")

            hh_prog.NTSSetParamNUM(oMenu,
                              "Progressivo", "0", 9, 0, 999999999)

            'impostità per Bollo in doc

            dttImportoBollo = New DataTable
            ' Here cod is Decimal rather than String, so the column's stored value is matched
            ' numerically; the -1 row is displayed as empty text.
            dttImportoBollo.Columns.Add("cod", GetType(Decimal))
            dttImportoBollo.Columns.Add("val", GetType(String))

            dttImportoBollo.Rows.Add("2,0000", "2,00")
            dttImportoBollo.Rows.Add("0,0000", "0,00")
            dttImportoBollo.Rows.Add("-1,0000", "")
            dttImportoBollo.AcceptChanges()

            hh_xxbollo.NTSSetParamCMB(oMenu,
                              "Importo Bollo",
                              dttImportoBollo,
                              "val",
                              "cod")

            dttTipoCliente = New DataTable

            dttTipoCliente.Columns.Add("cod", GetType(String))
            dttTipoCliente.Columns.Add("val", GetType(String))

            ' The grid column uses the codes A and P, while the client-type filter combo further
            ' down uses PA, PR and %%%%, so the two lists are not interchangeable.
            dttTipoCliente.Rows.Add("A", "Pubblica Amm.")
            dttTipoCliente.Rows.Add("P", "Privato")
            dttTipoCliente.AcceptChanges()

            xx_tipo.NTSSetParamCMB(oMenu,
                              "Tipo cliente",
                              dttTipoCliente,
                              "val",
                              "cod")

            hh_num_fatt_manuale.NTSSetParamSTR(oMenu,
                              "Numero fattura manuale", 0, True)

            'tipo archiviazionedocumenti
            dttTipoArch = New DataTable
            dttTipoArch.Columns.Add("cod", GetType(String))
            dttTipoArch.Columns.Add("val", GetType(String))

            dttTipoArch.Rows.Add("A", "Automatico")
            dttTipoArch.Rows.Add("M", "Manuale")
            dttTipoArch.AcceptChanges()

            xx_tipo_arch.NTSSetParamCMB(oMenu,
                              "Tipo archiviazione",
                              dttTipoArch,
                              "val",
                              "cod")

            dttVir = New DataTable
            ' All rows of LANBERIA_FE_TabTipork are read through oCleCofe.ocldBase with
            ' DBTIPO.DBAZI; the table must provide hh_tipork and hh_descr, which are bound as
            ' value and display members just after.
            dttVir = oCleCofe.ocldBase.OpenRecordset("SELECT * FROM LANBERIA_FE_TabTipork", CLE__APP.DBTIPO.DBAZI, Nothing)

            cmbTipoDoc.DataSource = dttVir
            cmbTipoDoc.ValueMember = "hh_tipork"
            cmbTipoDoc.DisplayMember = "hh_descr"
            cmbTipoDoc.NTSSetParam("Tipi Documenti")

            ' Filter fields: year up to 4 digits, series up to 3 characters, number ranges on 9
            ' digits, and account ranges set up through NTSSetParamTabe.
            edAnno.NTSSetParam(oMenu, "anno", "0", 4, 0, 9999)
            edDaSerie.NTSSetParam(oMenu, "da serie", 3)
            edASerie.NTSSetParam(oMenu, "a serie", 3)
            edDaNumero.NTSSetParam(oMenu, "da numero", "0", 9, 0, 999999999)
            edANumero.NTSSetParam(oMenu, "a numero", "0", 9, 0, 999999999)
            edDaConto.NTSSetParamTabe(oMenu, "Da Conto", 3)
            edAConto.NTSSetParamTabe(oMenu, "A Conto", 3)
            edDaData.NTSSetParam(oMenu, "da data", False)
            edAData.NTSSetParam(oMenu, "da data", False)

            ' Built for the grid column xx_stato: IMP first, then every row of oCleCofe.dttStati
            ' with codice as code and descr as text, unfiltered.
            dttStatiSDI = New DataTable
            dttStatiSDI.Columns.Add("cod", GetType(String))
            dttStatiSDI.Columns.Add("val", GetType(String))

            dttStatiSDI.Rows.Add("IMP", "Importato")

            If oCleCofe.dttStati IsNot Nothing Then
                For Each dtrRig As DataRow In oCleCofe.dttStati.Rows
                    dttStatiSDI.Rows.Add(CLN__STD.NTSCStr(dtrRig.Item("codice")), _
                    CLN__STD.NTSCStr(dtrRig.Item("descr")))
                Next
            End If
            dttStatiSDI.AcceptChanges()


            Dim dttStatiDoc As New DataTable
            dttStatiDoc.Columns.Add("cod", GetType(String))
            dttStatiDoc.Columns.Add("val", GetType(String))

            ' The filter combo has its own table, opening with $$$ as the no-filter entry and IMP,
            ' so it can hold a narrower set of states than the grid column.
            dttStatiDoc.Rows.Add("$$$", "(tutti)")
            dttStatiDoc.Rows.Add("IMP", "Importato")

            If oCleCofe.dttStati IsNot Nothing Then
                For Each dtrRig As DataRow In oCleCofe.dttStati.Rows
                    ' A state is kept when its statosdi is N (ToUpper also matches a lowercase n),
                    ' when DocEasy is not managed, or when joint SDI and DocEasy management is on.
                    ' For example, with DocEasy managed, joint management off and statosdi S, the
                    ' state is left out of this combo but still appears in the grid column.
                    If CLN__STD.NTSCStr(dtrRig.Item("statosdi")).ToUpper = "N" _
                        Or Not oCleCofe.GestioneDocEasy _
                        Or oCleCofe.bGestioneSdiDocEasyCongiunta Then 'la combo del doc blocca DA/A solo in caso di gest. Sdi
                        dttStatiDoc.Rows.Add(CLN__STD.NTSCStr(dtrRig.Item("codice")),
                                           CLN__STD.NTSCStr(dtrRig.Item("descr")))
                    End If
                Next
            End If
            dttStatiDoc.AcceptChanges()

            cmbStato.DataSource = dttStatiDoc
            cmbStato.ValueMember = "cod"
            cmbStato.DisplayMember = "val"
            cmbStato.NTSSetParam("Stato")
            ' Selected only after DataSource and ValueMember are set, so $$$ can be matched and
            ' the filter opens on all states.
            cmbStato.SelectedValue = "$$$"

            xx_stato.NTSSetParamCMB(oMenu,
                              "Cod. stato",
                              dttStatiSDI,
                              "val",
                              "cod")

            ' Tipo cliente filter: %%%% is the no-filter entry, followed by PA and PR.
            dttTemp = New DataTable
            dttTemp.Columns.Add("cod", GetType(String))
            dttTemp.Columns.Add("val", GetType(String))

            dttTemp.Rows.Add("%%%%", "(tutti)")
            dttTemp.Rows.Add("PA", "Pubblico")
            dttTemp.Rows.Add("PR", "Privato")

            dttTemp.AcceptChanges()

            cbTipoCliente.DataSource = dttTemp
            cbTipoCliente.ValueMember = "cod"
            cbTipoCliente.DisplayMember = "val"
            cbTipoCliente.NTSSetParam("Tipologia cliente")

            ' A second, separate fetch of the DocEasy states. Reassigning dttStatiDocEasy at the
            ' next step does not touch the table already bound to xx_stato_doceasy, so the grid
            ' column never gets the "(Tutti)" row added here.
            dttTemp = New DataTable
            oCleCofe.GetStatiInvioProvider(CLEQQCOFE.EnumProviderInvio.DocEasy, dttTemp)

            dttStatiDocEasy = New DataTable
            dttStatiDocEasy.Columns.Add("cod", GetType(String))
            dttStatiDocEasy.Columns.Add("val", GetType(String))

            If dttTemp IsNot Nothing Then
                For Each dtr2 As DataRow In dttTemp.Rows
                    dttStatiDocEasy.Rows.Add(CLN__STD.NTSCStr(dtr2("hh_codicestato")), CLN__STD.NTSCStr(dtr2("hh_descrizione")))
                Next
            End If
            dttStatiDocEasy.AcceptChanges()

            ' The "(Tutti)" row with an empty code is inserted at index 0 so it heads the list,
            ' and then it is committed like the others.
            Dim dttRowStatiInvio As DataRow = dttStatiDocEasy.NewRow
            dttRowStatiInvio.ItemArray = {"", "(Tutti)"}
            dttStatiDocEasy.Rows.InsertAt(dttRowStatiInvio, 0)
            dttStatiDocEasy.AcceptChanges()

            cmbStatoInvioDocEasy.DataSource = dttStatiDocEasy
            cmbStatoInvioDocEasy.ValueMember = "cod"
            cmbStatoInvioDocEasy.DisplayMember = "val"
            ' The empty code selects the "(Tutti)" row, so the DocEasy send-state filter starts
            ' unrestricted.
            cmbStatoInvioDocEasy.SelectedValue = ""

            Dim dttDichIntento As New DataTable
            ' Integer codes for the declaration column: 0 is shown as SI, 1 as NO and 2 as Da
            ' Definire.
            dttDichIntento.Columns.Add("cod", GetType(Integer))
            dttDichIntento.Columns.Add("val", GetType(String))

            dttDichIntento.Rows.Add(0, "SI")
            dttDichIntento.Rows.Add(1, "NO")
            dttDichIntento.Rows.Add(2, "Da Definire")

            dttDichIntento.AcceptChanges()

            hh_dichiarazione_intento.NTSSetParamCMB(oMenu,
                              "Dichiarazione Intento",
                              dttDichIntento,
                              "val",
                              "cod")

            ' Both registration columns are fully configured above but start hidden.
            dataregistrazione.Visible = False
            numeroregistrazione.Visible = False


            ' Rows can only be edited: no insert or delete from the grid, and tlbDocumento serves
            ' as its context menu.
            grvCofa.NTSAllowDelete = False
            grvCofa.NTSAllowInsert = False
            grvCofa.NTSAllowUpdate = True
            grvCofa.NTSMenuContext = tlbDocumento


            ' The zoom flag is set before the column's parameters are applied.
            hh_contopn.NTSForzaVisZoom = True
            hh_contopn.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289763322, "Conto business prima nota"), "0", 9, 0, 999999999)

            ' The script hook runs after all standard setup, so scripts see columns and combos
            ' already configured and can override them, and it runs before the cursor is restored.
            MyBase.NTSScriptExec("InitControls", Me, Nothing)

            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ' The cursor is restored first, so the wait cursor is gone while GestErr handles the
            ' exception with this form as context.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

End Class

' Checks the embedded delivery-note rows against the XML DDT rows and colours both grids by
' result, and switches the form between browse mode (status 0) and edit mode. The delivery-note
' form is the first control of pnVeboll, and its data set is marked directly. In edit mode,
' oCleFdin initialises the document; when bModelliDocAbilitati is set, that call is found by
' reflection so the model code can be passed. Edit mode then locks the header and loads the DDT
' list. CaricaCastellettiScadenze builds the VAT and counterpart tables from the totals, then
' refreshes the eight due-date rows.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DB
Imports SytaVan.CLN_CFG
Imports SytaVan.CLE__TXT
Imports SytaVan.CLELBMENU
Imports SytaVan.CLNDOCUM
Imports SytaVan.CLNMAGAZ
Imports SytaVan.CLN__CLI
Imports System.Reflection
Imports DevExpress.XtraTab
Imports SytaVan.CFGCLIENT
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports SytaVan.FuncDataOra

Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL

    ''' <summary>
    ''' Every delivery-note row and XML row is first marked "R". A pair is then turned to "V" when
    ''' the XML code equals either the internal article code or the supplier's code (trimmed,
    ''' case-insensitive) and both quantity and value are exactly equal. For example, ec_codart "abc
    ''' " with quantity 5 and value 10 matches an XML row with code "ABC", xmlddtrqta 5 and
    ''' xmlddtrvalriga 10.
    ''' </summary>
    Public Overridable Sub tlbChekDDTRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbChekDDTRiga.ItemClick 'defaulthandler
        Try
            Dim strsql As String = ""
            Dim dttAppo As New DataTable
            ' Validates the supplier in edForn against ANAGRA and fills dttAppo, whose first row
            ' supplies an_conto for the supplier-code lookup below; nothing is marked if
            ' validation fails.
            If Not oMenu.ValCodiceDb(edForn.Text, DittaCorrente, "ANAGRA", "N", strsql, dttAppo, "", "", "") Then Exit Sub
            Dim frmPerVeboll As New FRMVEBOLL
            If pnVeboll Is Nothing Then Exit Sub
            ' The FRMVEBOLL created above is discarded; the form actually used is the one already
            ' hosted as the first control of pnVeboll.
            frmPerVeboll = pnVeboll.Controls(0)
            ' Pending edits are captured before any status is written, so the later AcceptChanges
            ' runs only when the marks are the sole changes.
            Dim bModificheAperte As Boolean = frmPerVeboll.dsBoll.HasChanges() OrElse frmPerVeboll.oCleBoll.bHasChangesET
            ' The column is added only once, so repeated checks reuse it and just reset its
            ' values.
            If Not frmPerVeboll.dsBoll.Tables("CORPO").Columns.Contains("xx_stato_controllo_bf") Then
                frmPerVeboll.dsBoll.Tables("CORPO").Columns.Add("xx_stato_controllo_bf", GetType(System.String))
            End If
            For i = 0 To frmPerVeboll.dsBoll.Tables("CORPO").Rows.Count - 1
                frmPerVeboll.dsBoll.Tables("CORPO").Rows(i)("xx_stato_controllo_bf") = "R"
            Next
            Dim newCol As NTSGridColumn = New NTSGridColumn
            newCol.Visible = False
            newCol.Name = "xx_stato_controllo_bf"
            newCol.Caption = "xx_stato_controllo_bf"
            newCol.FieldName = "xx_stato_controllo_bf"
            ' A hidden grid column bound to the new field lets SetRowCellValue address it by name.
            If frmPerVeboll.grvRighe.Columns.ColumnByName("xx_stato_controllo_bf") Is Nothing Then frmPerVeboll.grvRighe.Columns.Add(newCol)
            For i = 0 To frmPerVeboll.grvRighe.RowCount - 1
                frmPerVeboll.grvRighe.SetRowCellValue(i, "xx_stato_controllo_bf", "R")
            Next

            ' The same add-once, reset-to-"R" pattern is applied to the XML rows table and its
            ' grid.
            If Not (oCleFdin.dttXml_DDT_R.Columns.Contains("xx_xml_stato_controllo_bf")) Then
                oCleFdin.dttXml_DDT_R.Columns.Add("xx_xml_stato_controllo_bf", GetType(System.String))
            End If
            For i As Integer = 0 To oCleFdin.dttXml_DDT_R.Rows.Count - 1
                oCleFdin.dttXml_DDT_R.Rows(i)("xx_xml_stato_controllo_bf") = "R"
            Next

            Dim newCol1 As NTSGridColumn = New NTSGridColumn
            newCol1.Visible = False
            newCol1.Name = "xx_xml_stato_controllo_bf"
            newCol1.FieldName = "xx_xml_stato_controllo_bf"
            If Me.grvXmlDDT_Righe.Columns.ColumnByName("xx_xml_stato_controllo_bf") Is Nothing Then Me.grvXmlDDT_Righe.Columns.Add(newCol1)


            Me.Cursor = Cursors.WaitCursor

            For i = 0 To Me.grvXmlDDT_Righe.RowCount - 1
                Me.grvXmlDDT_Righe.SetRowCellValue(i, "xx_xml_stato_controllo_bf", "R")
            Next
            ' Every delivery-note row is compared with every XML row, so the work grows with the
            ' product of the two row counts.
            For row = 0 To frmPerVeboll.grvRighe.RowCount - 1
                Dim dRow As DataRow = frmPerVeboll.grvRighe.GetDataRow(row)
                If Not dRow Is Nothing Then
                    Dim strCodart As String = CStr(dRow.Item("ec_codart"))
                    ' The supplier's own code for the article is looked up with the account from
                    ' the validated supplier, so an XML file using supplier codes can still match.
                    Dim strCodartForn As String = oCleFdin.ocleBusf.GetCodiceArticoloFornitore(DittaCorrente, strCodart, NTSCInt(dttAppo.Rows(0).Item("an_conto")))
                    Dim nQuant As Decimal = NTSCDec(dRow.Item("ec_quant"))
                    Dim nValore As Decimal = NTSCDec(dRow.Item("ec_valore"))
                    For r = 0 To Me.grvXmlDDT_Righe.RowCount - 1
                        Dim strCodartFile As String = NTSCStr(Me.grvXmlDDT_Righe.GetDataRow(r).Item("xx_xml_codicevalore"))
                        Dim nQuantFile As Decimal = NTSCDec(Me.grvXmlDDT_Righe.GetDataRow(r).Item("xmlddtrqta"))
                        Dim nValoreFile As Decimal = NTSCDec(Me.grvXmlDDT_Righe.GetDataRow(r).Item("xmlddtrvalriga"))
                        ' The code test uses Or and the whole condition uses And, so all
                        ' comparisons are evaluated; decimals must be equal with no tolerance.
                        If (strCodartFile.Trim.ToLower = strCodart.Trim.ToLower Or strCodartFile.Trim.ToLower = strCodartForn.Trim.ToLower) And
                                    nQuant = nQuantFile And
                                    nValore = nValoreFile Then
                            Me.grvXmlDDT_Righe.SetRowCellValue(r, "xx_xml_stato_controllo_bf", "V")
                            frmPerVeboll.grvRighe.SetRowCellValue(row, "xx_stato_controllo_bf", "V")
                            ' Only the first matching XML row is marked for each delivery-note
                            ' row.
                            Exit For
                        End If
                    Next
                End If
            Next

            ' Colouring runs after all marks are set, so both grids reflect the final "R"/"V"
            ' states.
            ColoraRigheDDTgrvRighe()
            ColoraRigheGgrvXmlDDT_Righe()


            ' When there were no edits before the check, accepting changes and clearing
            ' bHasChangesET keeps these status marks from counting as unsaved edits to the delivery note.
            If Not bModificheAperte Then
                ' If edits were already pending, the marks stay as changes together with them.
                frmPerVeboll.dsBoll.AcceptChanges()
                frmPerVeboll.oCleBoll.bHasChangesET = False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A status of 0 restores the document and resets the header to defaults, while any other value
    ''' initialises a new document and moves to editing. False is returned when initialisation
    ''' (non-model path) or the DDT list load fails, and also after an exception, since no value is
    ''' returned then.
    ''' </summary>
    Public Overridable Function SetStatoBus(lStatus As Integer) As Boolean
        Try
            If lStatus = 0 Then
                'carico browse
                pnBUS.Visible = False
                tsFdin.SelectedTabPageIndex = 0
                oCleFdin.RipristinaDocumento()
                If (pnVeboll IsNot Nothing) Then
                    ' The child delivery-note form is told to drop its link ("-1") and then
                    ' restore its own document.
                    CType(pnVeboll.Controls.Item(0), FRM__CHIL).ChiediAChild("SetCallFromFdin", "-1")
                    CType(pnVeboll.Controls.Item(0), FRM__CHIL).ChiediAChild("RipristinaDoc", "")
                End If
                tsFdin.Visible = False
                tlbOggettiAssociati.Enabled = False
                tlbSalva.Enabled = False
                tlbRipristina.Enabled = False
                GctlSetEnable(ckContabilizza)
                ' Registration date, VAT competence date and fiscal year are shown and editable
                ' only when posting to accounts is checked; otherwise they are hidden and
                ' disabled.
                If ckContabilizza.Checked Then
                    GctlSetVisible(lbDatReg)
                    GctlSetVisible(lbDatCompIva)
                    GctlSetVisible(lbEscomp)
                    GctlSetVisible(edDatreg)
                    GctlSetVisible(edDatCompIva)
                    GctlSetVisible(edEscomp)
                    GctlSetEnable(edDatreg)
                    GctlSetEnable(edDatCompIva)
                    GctlSetEnable(edEscomp)
                Else
                    edDatreg.Enabled = False
                    edDatCompIva.Enabled = False
                    edEscomp.Enabled = False
                    edDatreg.Visible = False
                    edDatCompIva.Visible = False
                    edEscomp.Visible = False
                    lbDatReg.Visible = False
                    lbDatCompIva.Visible = False
                    lbEscomp.Visible = False
                End If
                GctlSetEnable(edDatDoc)
                ' With document models active the series is not typed, so its field is disabled
                ' and the model label cleared.
                If bModelliDocAbilitati Then
                    edSerieDoc.Enabled = False
                    lbModello_tbf.Text = ""
                Else
                    GctlSetEnable(edSerieDoc)
                End If
                GctlSetEnable(edNumero)
                GctlSetEnable(tlbNuovo)
                If bModelliDocAbilitati Then GctlSetEnable(ceModd)
                'evento forzato
                If edSerieDoc.Text = "" Then edSerieDoc.Text = " "
                edDatreg.TextData = Now.Date
                edDatDoc.TextData = Now.Date
                edDatCompIva.TextData = Now.Date
                ' The default fiscal year comes from tb_escomp in the first row of dttTabAnaz.
                edEscomp.TextInt = NTSCInt(oCleFdin.dttTabAnaz.Rows(0)("tb_escomp"))
                'evento generato dal setfocus del datadoc,per riportare il num. doc. di nuovo in primo piano
                edNumero.TextInt = oCleFdin.LegNuma("K", edSerieDoc.Text, edDatDoc.TextData.Year)
                edForn.TextInt = 0
                lbDesForn.Text = ""
                edTm_codpaga.Text = "0"
                lbXx_codpaga.Text = ""
                edTm_datpar.Text = "01/01/1900"
                edTm_alfpar.Text = ""
                edTm_numpar.Text = "0"
                edTm_numdocex.Text = ""
                ' Called directly so the handler's reaction to the new fiscal year runs even
                ' without user input.
                edEscomp_ValidatedAndChanged(Nothing, Nothing)
                bDocLoad_Bus = False
            Else
                'passo da browse a edit
                If bModelliDocAbilitati Then


                    ref_PropertyName = "strModelloCodice"
                    ref_PropertyValue = ""
                    ' The model code is read by reflection from ceModd's strModelloCodice
                    ' property, and InizializzaDocumento is located by its five-parameter
                    ' signature. If either is missing, ModDocError reports a distinct tag and
                    ' setup continues; the return value of this path is not checked.
                    ref_PropertyInfo = ceModd.GetType.GetProperty(ref_PropertyName)
                    If Not ref_PropertyInfo Is Nothing Then
                        ref_PropertyValue = NTSCStr(ref_PropertyInfo.GetValue(CObj(ceModd), BindingFlags.GetProperty, Nothing, Nothing, Nothing))


                        ref_MethodName = "InizializzaDocumento"
                        ref_MethodInfo = oCleFdin.GetType.GetMethod(ref_MethodName, {GetType(Integer), GetType(DateTime), GetType(String), GetType(Integer), GetType(String)})
                        If Not ref_MethodInfo Is Nothing Then
                            ref_MethodInfo.Invoke(oCleFdin, {edForn.TextInt, edDatDoc.TextData, edSerieDoc.Text, edNumero.TextInt, CType(ref_PropertyValue, String)})

                        Else
                            ModDocError("SetStatoBus(1)")
                        End If
                    Else
                        ModDocError("SetStatoBus(2)")
                    End If
                Else
                    ' Without models, the four-parameter initialisation is called directly, and
                    ' its failure stops the switch to edit mode.
                    If Not oCleFdin.InizializzaDocumento(edForn.TextInt, edDatDoc.TextData, edSerieDoc.Text, edNumero.TextInt) Then
                        Return False
                    End If
                End If
                GctlSetVisible(pnBUS)
                'inizializzo la data compilazione registro iva
                dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_dtcomiva") = edDatCompIva.TextData
                'salvo la data di registrazione in cript in modo da passarla nella compilazione dei regisri
                oCleFdin.strForm_Datreg = edDatreg.TextData.ToShortDateString()
                If ckContabilizza.Checked Then
                    ' When posting to accounts, tm_datpar takes the registration date; this relies
                    ' on TESTMAG row 0 existing after initialisation.
                    dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_datpar") = edDatreg.TextData
                End If
                InizProtocollo()
                ckSbloccaScadenze.Checked = False
                GctlSetVisible(tsFdin)
                GctlSetEnable(tlbBottom)
                GctlSetEnable(tlbOggettiAssociati)
                GctlSetEnable(tlbSalva)
                GctlSetEnable(tlbRipristina)
                ' Header fields that identify the document are locked for the whole edit session;
                ' only returning to status 0 re-enables them.
                edDatreg.Enabled = False
                edDatCompIva.Enabled = False
                edEscomp.Enabled = False
                edSerieDoc.Enabled = False
                edNumero.Enabled = False
                ckContabilizza.Enabled = False
                edForn.Enabled = False
                tlbNuovo.Enabled = False
                edDatDoc.Enabled = False
                If bModelliDocAbilitati Then ceModd.Enabled = False
                'e qui che scatta l'inizializzazione delle tabelle
                tsFdin.BringToFront()
                'gestione lista Ddt per riordini di acquisto
                If Not CaricaListaDDT() Then Return False
                ' bDocLoad_Bus becomes True only after the DDT list has loaded.
                bDocLoad_Bus = True
                ColoraRigheDDTgrvRighe()
            End If
            ' Panels are re-centred on both the browse and the edit path.
            CentraPannelli(False)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function CaricaListaDDT() As Boolean
        Try


            'load lista Ddt
            dttDoc = oCleFdin.CaricaListaDDT()
            ' A new BindingSource is created on each load, so the grid is rebound to the freshly
            ' returned table instead of a stale one.
            dcDoc = New BindingSource
            dcDoc.DataSource = dttDoc
            grDDT.DataSource = dcDoc
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Totals are computed into otbt first, then the VAT and counterpart tables are prepared and
    ''' bound, and both are handed together to CastApri. Returns True on success, or False after an
    ''' exception.
    ''' </summary>
    Public Overridable Function CaricaCastellettiScadenze() As Boolean
        Try
            Dim otbt As New OutTestata, dsCastelletti As New DataSet, dtIva As DataTable = Nothing, dtControp As DataTable = Nothing

            Call oCleFdin.CalcolaTotali(True, otbt)

            Call oCleFdin.PreparaCastelletti(dtIva, dtControp)

            dsCastelletti.Tables.Add(dtIva)
            dsCastelletti.Tables.Add(dtControp)

            'costruisco interfaccia iva
            dcIva = New BindingSource
            dcIva.DataSource = dtIva
            grIva.DataSource = dcIva


            'costruisco interfaccia scadenze
            dcControp = New BindingSource
            dcControp.DataSource = dtControp
            grControp.DataSource = dcControp

            'esegue apertura castelletti
            Call oCleFdin.CastApri(dsCastelletti)

            ' The difference is the counterpart total minus the row total, rounded to the decimals
            ' from TrovaNdec(0); for example, 1220 minus 1200 shows 20.
            edDiffrighecorpo.TextDec = ArrDbl(otbt.dTotimpocontr - otbt.dTotimporighe, oMenu.TrovaNdec(0))

            AggiornaInterfacciaScadenze()

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' The do-loop increments before testing, so it handles rows 1 through 8, finding each row's
    ''' controls by the numeric suffix of their names.
    ''' </summary>
    Public Overridable Sub AggiornaInterfacciaScadenze()
        Try
            ' The unlock checkbox mirrors oCleFdin.bModifCastScad rather than being reset here.
            ckSbloccaScadenze.Checked = oCleFdin.bModifCastScad
            Dim nRow As Integer = 0
            Do
                nRow += 1
                Dim edtmDataSca As NTSTextBoxData = pnScadenze.Controls("edTm_datsca_" & nRow)
                Dim edtmImpSca As NTSTextBoxNum = pnScadenze.Controls("edTm_impsca_" & nRow)
                Dim edtmImpScav As NTSTextBoxNum = pnScadenze.Controls("edTm_impscav_" & nRow)

                ' Rows with a non-zero payment type are handled through GctlSetVisEnab, and an
                ' empty date defaults to the document date. The currency amount goes through
                ' GctlSetVisEnab only when tm_valuta is non-zero and is disabled otherwise; rows
                ' with type 0 have all three fields disabled.
                If NTSCInt(CType(pnScadenze.Controls("cbTm_tippaga_" & nRow), NTSComboBox).SelectedValue) <> 0 Then
                    'Data scadenza non modificabile, se valorizzata con data proveniente dal fiscale, 
                    'Data Documento se vuota
                    GctlSetVisEnab(edtmDataSca, False)
                    If edtmDataSca.Text = "" Then
                        edtmDataSca.TextData = NTSCDate(oCleFdin.dttET.Rows(0)("tm_datdoc"))
                    End If

                    'Importo scadenza
                    GctlSetVisEnab(edtmImpSca, False)
                    If NTSCInt(oCleFdin.dttET.Rows(0)("tm_valuta")) <> 0 Then
                        GctlSetVisEnab(edtmImpScav, False)
                    Else
                        edtmImpScav.Enabled = False
                    End If

                    'se tipo pagamento è "principale" non è modificabile
                Else
                    edtmDataSca.Enabled = False
                    edtmImpSca.Enabled = False
                    edtmImpScav.Enabled = False
                End If

            Loop While nRow < 8
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


End Class

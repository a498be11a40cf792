' Partial code of the FRMQQFEIM form that colours grid rows by status, switches the form between
' an empty entry state and a loaded-document state, and saves a document by handing its data to a
' child program. The three colouring functions add DevExpress style conditions to grvXmlDDT_Righe,
' to the grvRighe grid of the FRMVEBOLL form hosted in pnVeboll, and to grvXmlOrdini_Elenco.
' SetStatoBus toggles pnBUS and the editable fields, and calls InizProtocollo in loaded mode.
' Salva checks the dates, optionally compares totals, packs the field values into oLinkParams
' together with the selected MOVORD rows, runs BSVEBOLL and turns its returned flags into a result
' code.
Imports SytaVan.CLN__STD
Imports <xmlns:ns="urn:oasis:names:tc:ubl:SignatureBasicComponents:2.0">
Imports <xmlns:sac="urn:oasis:names:tc:ubl:SignatureAggregateComponents:2.0">
Imports <xmlns:ns2="urn:oasis:names:tc:ubl:CommonSignatureComponents:2.0">
Imports <xmlns:sbc="urn:oasis:names:tc:ubl:SignatureBasicComponents:2.0">
Imports <xmlns:ds="http://www.w3.org/2000/09/xmldsig#">
Imports <xmlns:ex="urn:www.infocamere.it:namespace:prognrInvioDocumento:BPr:extension:1.0">
Imports <xmlns:ns4="urn:www.infocamere.it:namespace:prognrInvioDocumento">
Imports <xmlns:ns5="urn:www.infocamere.it:namespace:prognrInvioDocumento:BPr:extension:1.0">
Imports <xmlns:ns6="urn:www.infocamere.it:namespace:prognrInvioDocumento:BPr:extension:1.0">
Imports <xmlns:ns7="urn:www.infocamere.it:namespace:prognrInvioDocumento:BPr:extension:1.0">
Imports <xmlns:aks="http://www.w3.org/2000/09/xmldsig#">
Imports <xmlns:ns8="http://www.w3.org/2000/09/xmldsig#">
Imports <xmlns:nano="http://www.infocamere.it/nanoentry">
Imports <xmlns:bf="urn:www.infocamere.it:namespace:richiestaElencoFatture:BF:extension:1.0">
Imports <xmlns:cnIN="urn:www.infocamere.it:namespace:invioDocumento:IN:extension:1.0">
Imports <xmlns:bv="urn:www.infocamere.it:namespace:comunicazioneEsito:BV:extension:1.0">
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Partial Public Class FRMQQFEIM
    Inherits FRM__CHIL


    '------------------------------------------------------------
    Public Overridable Function ColoraRigheGgrvXmlDDT_Righe() As Boolean
        '------------------------------------------------------------
        Try
            ' Each condition applies to the whole row: a row whose xx_xml_stato_controllo_bf is
            ' exactly "V" gets a green-yellow background, and one whose value is "R" gets
            ' orange-red. Any other value leaves the grid's default look.
            Dim oFormat1 As New StyleFormatCondition
            oFormat1.Appearance.BackColor = Color.GreenYellow
            oFormat1.Appearance.BackColor2 = Color.GreenYellow
            oFormat1.Appearance.Options.UseBackColor = True
            oFormat1.ApplyToRow = True
            oFormat1.Appearance.Options.HighPriority = True
            oFormat1.Appearance.Options.UseBackColor = True
            oFormat1.Appearance.Options.UseForeColor = True

            ' The Equal condition compares the cell in this column with Value1, so the column must
            ' hold the plain string "V" for the row to match.
            oFormat1.Column = grvXmlDDT_Righe.Columns("xx_xml_stato_controllo_bf")
            oFormat1.Condition = FormatConditionEnum.Equal

            oFormat1.Value1 = "V"


            grvXmlDDT_Righe.FormatConditions.AddRange(New StyleFormatCondition() {oFormat1})
            grvXmlDDT_Righe.FormatConditions.Add(oFormat1)

            'RIGHE ROSSE
            Dim oFormat2 As New StyleFormatCondition
            oFormat2.Appearance.BackColor = Color.OrangeRed
            oFormat2.Appearance.BackColor2 = Color.OrangeRed
            oFormat2.Appearance.Options.UseBackColor = True
            oFormat2.ApplyToRow = True
            oFormat2.Appearance.Options.HighPriority = True
            oFormat2.Appearance.Options.UseBackColor = True
            oFormat2.Appearance.Options.UseForeColor = True
            oFormat2.Column = grvXmlDDT_Righe.Columns("xx_xml_stato_controllo_bf")
            oFormat2.Condition = FormatConditionEnum.Equal

            oFormat2.Value1 = "R"


            grvXmlDDT_Righe.FormatConditions.AddRange(New StyleFormatCondition() {oFormat2})
            grvXmlDDT_Righe.FormatConditions.Add(oFormat2)


            ' On success the function returns True. On an exception GestError handles it and
            ' execution reaches End Function, which returns the Boolean default, False.
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    '------------------------------------------------------------
    Public Overridable Function ColoraRigheDDTgrvRighe() As Boolean
        '------------------------------------------------------------
        Try
            ' With no pnVeboll there is no hosted grid to format, so the method reports success
            ' without adding any condition.
            If pnVeboll Is Nothing Then
                Return True
            End If
            ' The hosted form is read as the first control of pnVeboll. If that control is not an
            ' FRMVEBOLL, the assignment throws and the Catch block reports the error.
            Dim oVeboll As New FRMVEBOLL
            oVeboll = pnVeboll.Controls(0)

            Dim oFormat1 As New StyleFormatCondition
            oFormat1.Appearance.BackColor = Color.GreenYellow
            oFormat1.Appearance.BackColor2 = Color.GreenYellow
            oFormat1.Appearance.Options.UseBackColor = True
            oFormat1.ApplyToRow = True
            oFormat1.Appearance.Options.HighPriority = True
            oFormat1.Appearance.Options.UseBackColor = True
            oFormat1.Appearance.Options.UseForeColor = True

            ' This uses the same V/R colouring as the xml rows grid, but on the hosted form's
            ' grvRighe and its column xx_stato_controllo_bf, whose name has no "xml".
            oFormat1.Column = oVeboll.grvRighe.Columns("xx_stato_controllo_bf")
            oFormat1.Condition = FormatConditionEnum.Equal

            oFormat1.Value1 = "V"


            oVeboll.grvRighe.FormatConditions.AddRange(New StyleFormatCondition() {oFormat1})
            oVeboll.grvRighe.FormatConditions.Add(oFormat1)


            'RIGHE ROSSE
            Dim oFormat2 As New StyleFormatCondition
            oFormat2.Appearance.BackColor = Color.OrangeRed
            oFormat2.Appearance.BackColor2 = Color.OrangeRed
            oFormat2.Appearance.Options.UseBackColor = True
            oFormat2.ApplyToRow = True
            oFormat2.Appearance.Options.HighPriority = True
            oFormat2.Appearance.Options.UseBackColor = True
            oFormat2.Appearance.Options.UseForeColor = True

            oFormat2.Column = oVeboll.grvRighe.Columns("xx_stato_controllo_bf")
            oFormat2.Condition = FormatConditionEnum.Equal

            oFormat2.Value1 = "R"


            oVeboll.grvRighe.FormatConditions.AddRange(New StyleFormatCondition() {oFormat2})
            oVeboll.grvRighe.FormatConditions.Add(oFormat2)



            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    '------------------------------------------------------------
    Public Overridable Function ColoraRighegrvXmlDDT_Elenco() As Boolean
        '------------------------------------------------------------
        Try
            ' This formats grvXmlOrdini_Elenco by the integer column xx_xml_joinlivel_bf. Level 3
            ' gets a light green row, while levels 1 and 2 get light yellow; all three are bold.
            ' For example, a row with value 2 matches only oFormat3 and shows yellow and bold.
            Dim oFormat1 As New StyleFormatCondition
            oFormat1.Appearance.BackColor = Color.FromArgb(144, 238, 144)
            oFormat1.Appearance.BackColor2 = Color.FromArgb(144, 238, 144)
            ' FontStyleDelta adds Bold to the row's current font instead of replacing the font.
            oFormat1.Appearance.FontStyleDelta = FontStyle.Bold
            oFormat1.Appearance.Options.UseBackColor = True
            oFormat1.ApplyToRow = True
            oFormat1.Appearance.Options.HighPriority = True
            oFormat1.Appearance.Options.UseBackColor = True
            oFormat1.Appearance.Options.UseForeColor = True

            oFormat1.Column = grvXmlOrdini_Elenco.Columns("xx_xml_joinlivel_bf")
            oFormat1.Condition = FormatConditionEnum.Equal


            oFormat1.Value1 = 3


            grvXmlOrdini_Elenco.FormatConditions.AddRange(New StyleFormatCondition() {oFormat1})
            grvXmlOrdini_Elenco.FormatConditions.Add(oFormat1)

            'ORDINI
            Dim oFormat2 As New StyleFormatCondition
            oFormat2.Appearance.BackColor = Color.FromArgb(255, 255, 128)
            oFormat2.Appearance.BackColor2 = Color.FromArgb(255, 255, 128)
            oFormat2.Appearance.FontStyleDelta = FontStyle.Bold
            oFormat2.Appearance.Options.UseBackColor = True
            oFormat2.ApplyToRow = True
            oFormat2.Appearance.Options.HighPriority = True
            oFormat2.Appearance.Options.UseBackColor = True
            oFormat2.Appearance.Options.UseForeColor = True

            oFormat2.Column = grvXmlOrdini_Elenco.Columns("xx_xml_joinlivel_bf")
            oFormat2.Condition = FormatConditionEnum.Equal


            'ORDINE
            oFormat2.Value1 = 1

            grvXmlOrdini_Elenco.FormatConditions.AddRange(New StyleFormatCondition() {oFormat2})
            grvXmlOrdini_Elenco.FormatConditions.Add(oFormat2)
            Dim oFormat3 As New StyleFormatCondition
            oFormat3.Appearance.BackColor = Color.FromArgb(255, 255, 128)
            oFormat3.Appearance.BackColor2 = Color.FromArgb(255, 255, 128)
            oFormat3.Appearance.FontStyleDelta = FontStyle.Bold
            oFormat3.Appearance.Options.UseBackColor = True
            oFormat3.ApplyToRow = True
            oFormat3.Appearance.Options.HighPriority = True
            oFormat3.Appearance.Options.UseBackColor = True
            oFormat3.Appearance.Options.UseForeColor = True

            oFormat3.Column = grvXmlOrdini_Elenco.Columns("xx_xml_joinlivel_bf")
            oFormat3.Condition = FormatConditionEnum.Equal


            'ORDINE
            oFormat3.Value1 = 2

            grvXmlOrdini_Elenco.FormatConditions.AddRange(New StyleFormatCondition() {oFormat3})
            grvXmlOrdini_Elenco.FormatConditions.Add(oFormat3)



            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    '---------------------------------------------------------------
    Public Overridable Function SetStatoBus(ByVal lStatus As Integer) As Boolean
        '---------------------------------------------------------------

        Try
            ' Only a status of exactly 0 resets the form for a new entry. Any other value, such as
            ' 1 or -1, takes the Else branch and switches to the loaded-document state.
            If lStatus = 0 Then
                pnBUS.Visible = False
                ' The document held in oCleVeboll is restored first. The hosted child then gets
                ' SetCallFromFdin with "-1" and after that RipristinaDoc, in that order.
                oCleVeboll.RipristinaDocumento()
                If Not pnVeboll Is Nothing Then
                    CType(pnVeboll.Controls(0), FRM__CHIL).ChiediAChild("SetCallFromFdin", "-1")
                    CType(pnVeboll.Controls(0), FRM__CHIL).ChiediAChild("RipristinaDoc", "")
                End If
                tlbOggettiAssociati.Enabled = False
                tlbSalva.Enabled = False
                tlbRipristina.Enabled = False
                GctlSetEnable(ckContabilizza)
                GctlSetEnable(ckSalvAutomatico)
                GctlSetEnable(ckAutPag)

                ' The registration date, VAT competence date, exercise and open-first-note
                ' controls are shown and enabled only when ckContabilizza is checked. Otherwise
                ' they are hidden and disabled by setting the properties directly.
                If ckContabilizza.Checked Then
                    GctlSetVisible(lbDatReg)
                    GctlSetVisible(lbDatCompIva)
                    GctlSetVisible(edDatreg)
                    GctlSetVisible(edDatCompIva)
                    GctlSetVisible(ckApriPrimaNota)
                    GctlSetVisible(edEscomp)
                    GctlSetVisible(lbEscomp)
                    GctlSetEnable(edDatreg)
                    GctlSetEnable(edDatCompIva)
                    GctlSetEnable(edEscomp)
                    GctlSetEnable(ckApriPrimaNota)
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
                    ckApriPrimaNota.Visible = False
                End If


                GctlSetEnable(edDatDoc)
                GctlSetEnable(edSerieDoc)
                GctlSetEnable(edNumero)
                GctlSetEnable(tlbNuovo)


                ' An empty series becomes a single space, so the series passed to LegNuma below is
                ' never an empty string.
                If edSerieDoc.Text = "" Then edSerieDoc.Text = " "

                ' edDatDoc must be set before the LegNuma call, because the year of that date
                ' selects the numbering.
                edDatreg.TextData = Now.Date
                edDatDoc.TextData = Now.Date
                edDatCompIva.TextData = Now.Date

                ' The proposed document number comes from LegNuma, called with "L", the series and
                ' the document year.
                edNumero.TextInt = oCleVeboll.LegNuma("L", edSerieDoc.Text, edDatDoc.TextData.Year)

                edForn.TextInt = 0
                lbDesForn.Text = ""
                ' These fields are reset to fixed defaults: the date field gets "01/01/1900" and
                ' the numeric field gets "0", so that later parsing by NTSCDate in Salva receives
                ' valid text.
                edTm_datpar.Text = "01/01/1900"
                edTm_alfpar.Text = ""
                edTm_numpar.Text = "0"
                edTm_numdocex.Text = ""

                ' The edEscomp handler is called directly with Nothing as sender and arguments, so
                ' it must not rely on either of them.
                edEscomp_ValidatedAndChanged(Nothing, Nothing)

                ' bDocLoad_Bus is False after the reset and True in the loaded state, and it
                ' records which of the two states is active.
                bDocLoad_Bus = False

            Else

                ' Loaded state: the panel is shown, the protocol fields are set up, and the save,
                ' restore and associated-object toolbars are enabled. The fields that identify the
                ' document (series, number, supplier, document date) and the accounting dates are
                ' locked.
                GctlSetVisible(pnBUS)

                InizProtocollo()

                GctlSetEnable(tlbBottom)
                GctlSetEnable(tlbOggettiAssociati)
                GctlSetEnable(tlbSalva)
                GctlSetEnable(tlbRipristina)

                edDatreg.Enabled = False
                edDatCompIva.Enabled = False
                edEscomp.Enabled = False

                edSerieDoc.Enabled = False
                edNumero.Enabled = False
                edForn.Enabled = False
                tlbNuovo.Enabled = False
                edDatDoc.Enabled = False

                bDocLoad_Bus = True

            End If

            ' Both branches end here. The three checkboxes are enabled in every state, so they can
            ' also be changed after a document is loaded.
            CentraPannelli(False)

            GctlSetEnable(ckContabilizza)
            GctlSetEnable(ckSalvAutomatico)
            GctlSetEnable(ckAutPag)


            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    '------------------------------------------------------------
    Public Overridable Function CaricaListaDDT() As Boolean
        'Carica la lista ddt_e o ord_e per registrazione automatica
        '------------------------------------------------------------
        Try


            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    '------------------------------------------------------------
    Public Overridable Sub InizProtocollo()
        Try
            ' Any value other than exactly "S" hides and disables the three protocol fields. With
            ' "S" the fields stay visible but read-only.
            If oCleVeboll.strAutoNumProt <> "S" Then
                GctlSetVisEnab(edTm_numprot, False)
                GctlSetVisEnab(edTm_alfpro, False)
                GctlSetVisEnab(edTm_nregiva, False)

            Else
                edTm_numprot.Enabled = False
                edTm_alfpro.Enabled = False
                edTm_nregiva.Enabled = False

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    '-----------------------------------------------
    Public Overridable Sub Salva(ByRef bEsito As Integer)
        '-----------------------------------------------
        'bEsito
        '0 = non salvato
        '1 = il salvataggio standard
        Dim strMsg As String = ""
        ' After AggiornaTotaliBus runs, a False value here makes the user confirm a mismatch
        ' between the registration total and the electronic invoice total.
        Dim bBloccoTotali As Boolean = False


        ' bEsito starts at -1 and stays there if an exception occurs or the dialog returns an
        ' unhandled result. The other codes are 0 for not saved (cancelled or stopped by a check),
        ' 1 for a normal save, 2 when an automatic save was requested but bPar1 came back False,
        ' and 3 when accounting was requested but bPar2 came back False.
        bEsito = -1
        Dim oLinkParams As New CLE__CLDP
        Dim strReturn As Object = ""
        Dim oMyRow As DataRow
        Dim dtMovord As New DataTable
        Try



            ValidaLastControl()

            Select Case SOLNONEXChiediSalva(Nothing, True, True, oApp.Tr(Me, 131596230943082947, "Procedere con l'elaborazione?"))
                Case System.Windows.Forms.DialogResult.Cancel
                    bEsito = 0
                    Exit Sub
                Case System.Windows.Forms.DialogResult.No
                    bEsito = 0
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes

                    Dim dDatreg As Date = NTSCDate(edDatreg.Text)
                    Dim dDatPar As Date = NTSCDate(edTm_datpar.Text)
                    Dim dDatCompiva As Date = NTSCDate(edDatCompIva.Text)
                    ' The VAT competence year must lie within one year of the registration year.
                    ' With registration year Y, years Y-1 to Y+1 pass, while Y-2 stops the save
                    ' with bEsito 0 and no question asked.
                    If dDatCompiva.Year < dDatreg.Year - 1 Or dDatCompiva.Year > dDatreg.Year + 1 Then
                        strMsg = "Attenzione! L'anno della data di competenza IVA non deve essere inferiore all'anno della registrazione meno 1 o superiore all'anno della registrazione piu' 1"
                        oApp.MsgBoxInfo(strMsg)
                        bEsito = 0
                        Exit Sub
                    End If

                    ' The month is compared only when both dates fall in the same year.
                    ' Registration in March with competence in February of the same year asks for
                    ' confirmation, while competence in December of the previous year does not.
                    ' The default answer is No.
                    If dDatCompiva.Year = dDatreg.Year And dDatCompiva.Month <> dDatreg.Month Then
                        strMsg = "Attenzione! Il mese della data di competenza IVA è diverso da quello della data registrazione. Proseguire?"
                        If oApp.MsgBoxInfoYesNo_DefNo(strMsg) = Windows.Forms.DialogResult.No Then
                            bEsito = 0
                            Exit Sub
                        End If

                    End If

                    ' edTm_datpar is compared with the registration date, and a later date needs
                    ' explicit confirmation, with No as the default.
                    If dDatPar > dDatreg Then
                        strMsg = "La data del documento è superiore a quella di registrazione. Proseguire?"
                        If oApp.MsgBoxInfoYesNo_DefNo(strMsg) = Windows.Forms.DialogResult.No Then
                            bEsito = 0
                            Exit Sub
                        End If

                    End If

                    ' Totals are compared with the electronic invoice only when bBusFileOk is set.
                    ' Otherwise the save goes ahead without this check.
                    If bBusFileOk Then

                        AggiornaTotaliBus(bBloccoTotali)

                        If Not bBloccoTotali Then
                            strMsg = "Il totale documento della registrazione non coincide con il totale documento della fattura elettronica collegata." & vbCrLf & "Confermi la registrazione ?"

                            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, strMsg)) = Windows.Forms.DialogResult.No Then
                                bEsito = 0
                                Exit Sub
                            End If
                        End If
                    End If

                    ' The wait cursor is reset in the Finally block, which runs on every Exit Sub
                    ' inside the Try as well as on errors.
                    Me.Cursor = Cursors.WaitCursor

                    ' ctlPar5 is one semicolon-separated string. It holds the keyword, "L", the
                    ' document year, the supplier code left-padded with zeros to 9 digits (123
                    ' becomes "000000123"), the XML name and the SDI id. Then come the S/N flags
                    ' for automatic payment, automatic save and accounting, and finally the dates,
                    ' the part fields, the series and the number, each ending with ";".
                    oLinkParams.ctlPar5 = "SOLNONEX_BF_NUOD;L;" & NTSCDate(edDatDoc.Text).Year.ToString & ";" & edForn.Text.PadLeft(9, "0"c) & ";" & XML_nomeFattura & ";" & XML_idSdi & ";"
                    oLinkParams.ctlPar5 += IIf(ckAutPag.Checked, "S;", "N;")
                    oLinkParams.ctlPar5 += IIf(ckSalvAutomatico.Checked, "S;", "N;")
                    oLinkParams.ctlPar5 += IIf(ckContabilizza.Checked, "S;", "N;")
                    oLinkParams.ctlPar5 += edDatDoc.Text + ";"
                    oLinkParams.ctlPar5 += edDatCompIva.Text + ";"
                    oLinkParams.ctlPar5 += edDatreg.Text + ";"
                    oLinkParams.ctlPar5 += edTm_datpar.Text + ";"
                    oLinkParams.ctlPar5 += edTm_alfpar.Text + ";"
                    oLinkParams.ctlPar5 += edTm_numpar.Text + ";"
                    oLinkParams.ctlPar5 += edTm_numdocex.Text + ";"
                    oLinkParams.ctlPar5 += edSerieDoc.Text + ";"
                    oLinkParams.ctlPar5 += edNumero.Text + ";"


                    ' Clone copies only the MOVORD schema. ImportRow then copies the rows marked
                    ' xx_seleziona = 'S', so dsHlmo is not changed. With no selected rows, an
                    ' empty table is still passed.
                    dtMovord = dsHlmo.Tables("MOVORD").Clone

                    Dim drDainserirecord() As DataRow = dsHlmo.Tables("MOVORD").Select("xx_seleziona = 'S'")
                    Dim iCount As Integer
                    iCount = 0
                    While iCount < drDainserirecord.Length
                        oMyRow = drDainserirecord(iCount)
                        dtMovord.ImportRow(oMyRow)
                        iCount = iCount + 1
                    End While
                    oLinkParams.oParam = dtMovord

                    ' After this call, the code reads strDatreg, lNumreg, bPar1 and bPar2 from
                    ' oLinkParams as the outcome returned through the same parameter object.
                    oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128589367449843750, "Gestione documenti di magazzino"), _
                                    DittaCorrente, _
                                    "", "", oLinkParams, strReturn, True, True)

                    ' oCallParams is created if it is missing. It then carries the registration
                    ' date and number and bPar2 back to the caller, plus whether the first note
                    ' should be opened.
                    If oCallParams Is Nothing Then
                        oCallParams = New CLE__CLDP
                    End If
                    oCallParams.strDatreg = oLinkParams.strDatreg
                    oCallParams.lNumreg = oLinkParams.lNumreg
                    oCallParams.bPar2 = oLinkParams.bPar2
                    oCallParams.bPar3 = ckApriPrimaNota.Checked


                    ' The automatic-save test comes first. With both boxes checked and both flags
                    ' False, the result is 2, not 3.
                    If ckSalvAutomatico.Checked And Not oLinkParams.bPar1 Then
                        bEsito = 2
                    ElseIf ckContabilizza.Checked And Not oLinkParams.bPar2 Then
                        bEsito = 3
                    Else
                        bEsito = 1
                    End If


                    Exit Sub

            End Select
            ' This line is reached only for dialog results other than Cancel, No and Yes, and in
            ' that case bEsito keeps -1.
            Exit Sub

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
            ' The table built here was assigned to oLinkParams.oParam. After Salva returns, that
            ' parameter refers to a cleared and disposed table.
            dtMovord.Clear()
            dtMovord.Dispose()

        End Try
    End Sub
End Class

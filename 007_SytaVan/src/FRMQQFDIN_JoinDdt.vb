' Supports a form that compares an electronic XML document and its DDT list with the business
' document loaded in the program. Two loaders bind the XML row table and the VAT totals table to
' grids through new BindingSources. A browser pane shows attachments: Navigating sets strURLType,
' and DocumentCompleted reads it to shrink an oversized image through CalculateDisplaySize.
' AggiornaTotaliBus recomputes the business totals and colours their difference from the XML
' total. SetDdtJoinLevel scores each XML DDT against the business DDT rows and stores the best
' match on them. AggiornaTotaliBus does nothing until bDocLoad_Bus is set, and SetDdtJoinLevel
' also needs bDocLoad_Xml.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors

Partial Public Class FRMQQFDIN
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Wraps the table in a new BindingSource kept in dcXmlDDT_R and binds the row grid to it.
    ''' Returns True on success, or False after GestErr has reported an exception.
    ''' </summary>
    Public Overridable Function CaricaXmlDDT_R(dttXmlDDT_R As DataTable) As Boolean
        Try
            dcXmlDDT_R = New BindingSource
            dcXmlDDT_R.DataSource = dttXmlDDT_R
            grXmlDDT_Righe.DataSource = dcXmlDDT_R
            CaricaXmlDDT_R = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as CaricaXmlDDT_R for the VAT totals grid, keeping the source in
    ''' dcXmlDDT_Totali.
    ''' </summary>
    Public Overridable Function CaricaXmlDDT_Totali(dttXmlDDT_Totali As DataTable) As Boolean
        Try
            dcXmlDDT_Totali = New BindingSource
            dcXmlDDT_Totali.DataSource = dttXmlDDT_Totali
            grXmlDDTT_Iva.DataSource = dcXmlDDT_Totali
            CaricaXmlDDT_Totali = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Classifies the target before it loads by its lower-cased file extension, so
    ''' DocumentCompleted knows whether to resize. Any other URL, including images with other
    ''' extensions, counts as a page.
    ''' </summary>
    Private Sub wbXmlAnte_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles wbXmlAnte.Navigating
        If e.Url.ToString.ToLower.EndsWith(".jpg") OrElse e.Url.ToString.ToLower.EndsWith(".png") OrElse e.Url.ToString.ToLower.EndsWith(".bmp") OrElse e.Url.ToString.ToLower.EndsWith(".gif") Then
            strURLType = "IMAGE"
        Else
            strURLType = "PAGE"
        End If
    End Sub

    Private Sub wbXmlAnte_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbXmlAnte.DocumentCompleted
        Dim iBrowserWidth As Integer = 0
        Dim iBrowserHeight As Integer = 0
        Dim iImgWidth As Integer = 0
        Dim iImgHeight As Integer = 0
        Dim iNewWidth As Integer = 0
        Dim iNewHeight As Integer = 0
        If strURLType = "IMAGE" Then
            ' Ten pixels are reserved so the image fits inside the 5-pixel body margins set below.
            iBrowserWidth = wbXmlAnte.Width - 10
            iBrowserHeight = wbXmlAnte.Height - 10
            ' Only the first image of the loaded document is measured and resized.
            Dim img As HtmlElement = wbXmlAnte.Document.Images(0)
            iImgWidth = CInt(img.GetAttribute("WIDTH"))
            iImgHeight = CInt(img.GetAttribute("HEIGHT"))
            ' Resizing happens only when the image overflows the pane in either direction and
            ' auto-size is ticked. Smaller images keep their size.
            If (iImgHeight > iBrowserHeight OrElse iImgWidth > iBrowserWidth) And chkXmlAnteAutoSize.Checked Then
                Dim aSize() As Integer = CalculateDisplaySize(iBrowserWidth, iBrowserHeight, iImgWidth, iImgHeight)
                iNewWidth = aSize(0)
                iNewHeight = aSize(1)
                ' Scrolling is turned off because the resized image now fits inside the pane.
                wbXmlAnte.Document.Body.SetAttribute("SCROLL", "NO")
                wbXmlAnte.Document.Body.SetAttribute("LEFTMARGIN", "5")
                wbXmlAnte.Document.Body.SetAttribute("RIGHTMARGIN", "5")
                wbXmlAnte.Document.Body.SetAttribute("TOPMARGIN", "5")
                wbXmlAnte.Document.Body.SetAttribute("BOTTOMMARGIN", "5")
                img.SetAttribute("WIDTH", iNewWidth.ToString)
                img.SetAttribute("HEIGHT", iNewHeight.ToString)
                img.SetAttribute("ALT", String.Format("Original size {0} x {1}, resized to {2} x {3}", iImgWidth, iImgHeight, iNewWidth, iNewHeight))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fits w x h into the browser box and keeps the aspect ratio, flooring each value. The wider
    ''' or equal side first fills its box dimension; if the other side still overflows, that side is
    ''' clamped and the first is recomputed. Example: 1600 x 900 in a 790 x 590 box gives 790 x
    ''' floor(790 * 0.5625) = 444. Example: 1000 x 1000 in the same box first gives 790 x 790; the
    ''' height exceeds 590, so the result is 590 x 590.
    ''' </summary>
    Private Function CalculateDisplaySize(browserWidth As Integer, browserHeight As Integer, w As Integer, h As Integer) As Integer()
        Dim aResult() As Integer = {w, h}
        Dim iNewHeight As Integer = h
        Dim iNewWidth As Integer = w
        Dim dRatio As Double = 0
        Try
            If w >= h Then
                iNewWidth = browserWidth
                dRatio = h / w
                iNewHeight = CInt(Math.Floor(browserWidth * dRatio))
                If iNewHeight > browserHeight Then
                    iNewHeight = browserHeight
                    iNewWidth = CInt(Math.Floor(browserHeight / dRatio))
                End If
            Else
                iNewHeight = browserHeight
                dRatio = w / h
                iNewWidth = CInt(Math.Floor(browserHeight * dRatio))
                If iNewWidth > browserWidth Then
                    iNewWidth = browserWidth
                    iNewHeight = CInt(Math.Floor(browserWidth / dRatio))
                End If
            End If
            aResult(0) = iNewWidth
            aResult(1) = iNewHeight
        Catch ex As Exception
            ' On any error the message is shown and the original w and h already in aResult are
            ' returned.
            oApp.MsgBoxErr("Error in CalculateDisplaySize: " & ex.ToString)
        End Try
        Return aResult
    End Function

    ''' <summary>
    ''' Recomputes the business totals and compares the document total with the XML
    ''' ImportoTotaleDocumento. bQuadraturaOk is set True first, so it stays True when the business
    ''' document is not loaded or an exception occurs. Returns True on success and False after an
    ''' exception.
    ''' </summary>
    Public Overridable Function AggiornaTotaliBus(ByRef bQuadraturaOk As Boolean) As Boolean
        Dim dTotImpo As Decimal = 0
        Dim dTotIva As Decimal = 0
        Dim dTotDoc As Decimal = 0
        Dim dTotDocX As Decimal = 0
        Dim dDeltaX As Decimal = 0
        ' This static flag in an instance method lives per form instance. The default back colour
        ' of the total field is therefore captured only once, on the first call with a loaded
        ' document, and is later used to restore the neutral look.
        Static bFuoco As Boolean = False
        Try
            bQuadraturaOk = True
            If Not bDocLoad_Bus Then Return True
            Me.Cursor = Cursors.WaitCursor
            If Not bFuoco Then
                edBusBottom_TotDoc_DefaultBackColor = edBusBottom_TotDoc.BackColor  'colore di default
                bFuoco = True
            End If

            oCleFdin.GeneraTestoMemoCastelletti()

            Dim curTotali As New CLELBMENU.OutTestata
            ' CalcolaTotali fills curTotali, and the taxable and VAT totals shown come from it.
            oCleFdin.CalcolaTotali(True, curTotali)
            dTotImpo = curTotali.dTotImpon
            dTotIva = curTotali.dTotIva
            edBusBottom_TotImpo.Text = NTSCStr(dTotImpo)
            edBusBottom_TotIva.Text = NTSCStr(dTotIva)
            ' The XML total is read from the first row of dttXml_DatiDoc. With no XML loaded or no
            ' rows, it stays 0.
            If bDocLoad_Xml AndAlso oCleFdin.dttXml_DatiDoc.Rows.Count > 0 Then
                dTotDocX = NTSCDec(oCleFdin.dttXml_DatiDoc.Rows(0).Item("ImportoTotaleDocumento"))
            End If
            With oCleFdin.dsShared.Tables("TESTMAG").Rows(0)
                dTotDoc = NTSCDec(.Item("tm_totdoc"))
                edBusBottom_TotDoc.Text = NTSCDec(.Item("tm_totdoc")).ToString(oApp.FormatImporti)
            End With
            ' The delta is the XML total minus the business total. With no XML loaded it shows
            ' minus the business total, but the colours below stay neutral. Example: an XML total
            ' of 122.00 against a business total of 121.99 gives 0.01, the comparison fails, and
            ' the field turns red.
            dDeltaX = NTSCDec(dTotDocX - dTotDoc)
            edBusBottom_TotDoc_DeltaXml.Text = dDeltaX.ToString(oApp.FormatImporti)
            ' The balance check uses exact Decimal equality, with no tolerance.
            bQuadraturaOk = If(Not bDocLoad_Xml, True, dTotDoc = dTotDocX)
            If Not bDocLoad_Xml Then
                edBusBottom_TotDoc_DeltaXml.BackColor = edBusBottom_TotDoc_DefaultBackColor
                edBusBottom_TotDoc_DeltaXml.Font = New Font(edBusBottom_TotDoc.Font, FontStyle.Regular)
            Else
                If bQuadraturaOk Then
                    edBusBottom_TotDoc_DeltaXml.BackColor = Color.LightGreen
                    edBusBottom_TotDoc_DeltaXml.Font = New Font(edBusBottom_TotDoc.Font, FontStyle.Bold)
                Else
                    edBusBottom_TotDoc_DeltaXml.BackColor = Color.FromArgb(255, 128, 128)
                    edBusBottom_TotDoc_DeltaXml.Font = New Font(edBusBottom_TotDoc.Font, FontStyle.Bold)
                End If
            End If

            AggiornaTotaliBus = True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Scores every XML DDT against every business DDT row in dttDoc and writes the best level (0
    ''' to 3) and the XML id into xx_XmlJoinLevel and xx_XmlDdtId. Then, if the FE parameter sCCoSta
    ''' is "S", it copies the levels into the XML list grid.
    ''' </summary>
    Public Overridable Sub SetDdtJoinLevel()
        Dim iJoinLevel As Integer = 0
        Dim iReg1 As Integer = 0
        Dim iReg2 As Integer = 0
        Dim sNumDoc1 As String = ""
        Dim dtDatDoc1 As Date = NTSCDate("0")
        Dim dTotImpo1 As Decimal = 0
        Dim iJoinData As Integer = 0
        Dim iDoc2_NumPar As Integer = 0
        Dim dtDoc2_DatPar As Date = NTSCDate("0")
        Dim dDoc2_TotImpo As Decimal = 0
        Dim dtDoc2_DatDoc As Date = NTSCDate("0")
        Dim sDoc2_NumDocEx As String = ""
        Dim iJoinLevel1 As Integer = 0
        Dim iJoinLevel2 As Integer = 0
        Dim iJoinNumDoc As Integer = 0
        Dim iJoinImpo As Integer = 0
        Dim iRwDdtId2 As Integer = 0
        Dim dtDatDDT_Min As Date = NTSCDate("0")
        Dim dtDatDDT_Max As Date = NTSCDate("0")
        Dim iRwXmlDdtId1 As Integer = 0
        Static bFuoco As Boolean = False
        Try
            'inizializzazione griglia
            If Not bFuoco Then
                ' The default row appearance is captured once per instance so highlighting can be
                ' restored later.
                grvDdt_DefaultRowBackColor1 = grvDDT.Appearance.Row.BackColor
                grvDdt_DefaultRowBackColor2 = grvDDT.Appearance.Row.BackColor2
                grvDdt_DefaultRowFontStyle = grvDDT.Appearance.Row.Font.Style
                bFuoco = True
            End If

            ' Previous matches are cleared on every call, even when one side is not loaded, so no
            ' stale level survives.
            If dttDoc IsNot Nothing Then
                For Each rw1 As DataRow In dttDoc.Rows
                    rw1("xx_XmlJoinLevel") = 0
                    rw1("xx_XmlDdtId") = 0
                Next
                dttDoc.AcceptChanges()
            End If

            If Not bDocLoad_Xml Or Not bDocLoad_Bus Then Exit Sub
            ' Suspends the grvDDT focused-row handling while rows are rewritten. The Finally block
            ' clears the flag on every exit path, including the early returns.
            bSospendi_grvDDT_NTSFocusedRowChanged = True


            'ricerca l'intervallo date in cui ricadono tutte le date xml

            If oCleFdin.dttXml_DDT_T.Rows.Count > 0 Then
                ' Gets the earliest XML DDT date, which rules out business DDTs whose document
                ' date is before it.
                dtDatDDT_Min = NTSCDate(oCleFdin.dttXml_DDT_T.Compute("Min(XmlDdtElenco_DatDoc)", ""))
                dtDatDDT_Max = NTSCDate(oCleFdin.dttXml_DDT_T.Compute("Max(XmlDdtElenco_DatDoc)", ""))
            End If

            'ricerca migliore fatture con xml
            For Each rw2 As DataRow In oCleFdin.dttXml_DDT_T.Rows
                iRwXmlDdtId1 = NTSCInt(rw2.Item("XmlDdtId"))  'attenzione che questa è in numeratura scalare è qui usato anche come ROWINDEX 
                sNumDoc1 = NTSCStr(rw2.Item("XmlDdtElenco_NumDoc")).Trim
                ' Formatting and re-parsing drops the time part, so dates compare by day only.
                dtDatDoc1 = NTSCDate(Format(NTSCDate(rw2.Item("XmlDdtElenco_DatDoc")), "dd/MM/yyyy"))
                dTotImpo1 = NTSCDec(rw2.Item("XmlDdtElenco_TotDoc"))

                With dttDoc.Rows
                    If .Count > 0 Then
                        iJoinLevel = 0
                        iJoinLevel1 = 0
                        iJoinLevel2 = 0
                        iRwDdtId2 = 0
                        For Each rw3 As DataRow In dttDoc.Rows

                            iReg1 = NTSCInt(rw3.Item("xx_DdtId"))
                            iDoc2_NumPar = NTSCInt(rw3.Item("tm_numpar"))
                            dtDoc2_DatPar = NTSCDate(Format(NTSCDate(rw3.Item("tm_datpar")), "dd/MM/yyyy"))
                            dDoc2_TotImpo = NTSCDec(rw3.Item("xx_TotImponibileDdt"))
                            dtDoc2_DatDoc = NTSCDate(Format(NTSCDate(rw3.Item("tm_datdoc")), "dd/MM/yyyy"))
                            sDoc2_NumDocEx = NTSCStr(rw3.Item("tm_numdocex")).Trim
                            iReg2 = NTSCInt(rw3.Item("xx_XmlJoinLevel"))

                            ' Matching amount, number and date each add 1 to the level.
                            iJoinImpo = If(dTotImpo1 <> dDoc2_TotImpo, 0, 1)

                            'verifica numerodoc
                            iJoinNumDoc = 0

                            ' The number matches tm_numdocex as text or, when numeric, tm_numpar.
                            ' A conversion error leaves the number score at 0.
                            If sNumDoc1 = sDoc2_NumDocEx Then
                                iJoinNumDoc = 1
                            ElseIf IsNumeric(sNumDoc1) Then
                                'verifica numpar
                                Try
                                    iJoinNumDoc = If(NTSCLng(sNumDoc1) = iDoc2_NumPar, 1, 0)
                                Catch ex As Exception

                                End Try
                            End If

                            'verifica data DDT
                            iJoinData = If(dtDatDoc1 = dtDoc2_DatPar, 1, 0)

                            ' The sum of the three hits ranges from 0 to 3. It is set to 0 when
                            ' the business document date is before the earliest XML DDT date. A
                            ' level of 1 that comes only from the date is also discarded. Example:
                            ' XML "125" dated 10/03 for 500 against a row with tm_numdocex "125",
                            ' tm_datpar 10/03 and a taxable total of 500 scores 3.
                            iJoinLevel = iJoinImpo + iJoinData + iJoinNumDoc

                            'se data DDT Elettronica > dell'ultima riga DDT la escludo
                            If DateDiff(DateInterval.Day, dtDoc2_DatDoc, dtDatDDT_Min) > 0 Then
                                iJoinLevel = 0
                            End If
                            '  se DdtElet - ddt su busf = 1 ma uno è data ddt e l'altro data par, escludo
                            If iJoinLevel = 1 And iJoinData = 1 Then iJoinLevel = 0

                            ' A candidate wins only if it beats the best level so far for this XML
                            ' DDT and also the level an earlier XML DDT already stored on that
                            ' row. Ties keep the first match, and a row is reassigned only to a
                            ' strictly better one.
                            If iJoinLevel > iJoinLevel1 AndAlso iJoinLevel > iReg2 Then
                                iJoinLevel1 = iJoinLevel
                                iJoinLevel2 = iRwXmlDdtId1
                                iRwDdtId2 = iReg1
                            End If

                        Next rw3

                        ' The winning business row is found by xx_DdtId and receives the level and
                        ' the XML id, replacing any weaker earlier assignment.
                        If iJoinLevel1 > 0 And iRwDdtId2 > 0 Then
                            Dim rwx = dttDoc.Select("xx_DdtId = " & iRwDdtId2)
                            If rwx.Length > 0 Then
                                rwx(0).Item("xx_XmlJoinLevel") = iJoinLevel1
                                rwx(0).Item("xx_XmlDdtId") = iJoinLevel2
                                dttDoc.AcceptChanges()
                            End If
                        End If
                    End If
                End With
            Next rw2

            Dim sCCoSta As String = ""
            Dim sCCoAna As String = ""
            Dim sCCoCge As String = ""

            'controllo aggiornamento dell'archivio
            For riga As Integer = 0 To grvXmlDDT_Elenco.RowCount - 1
                ' The levels shown in the XML list are reset before the optional copy.
                grvXmlDDT_Elenco.SetRowCellValue(riga, "xx_xml_joinlivel_bf", 0)
            Next

            ' If the parameters cannot be read, the method stops here. Only sCCoSta is used below.
            If Not oCleFdin.ocleBusf.GetParamFE(DittaCorrente, 0, "ckBNQQFDIN", sCCoSta, sCCoAna, sCCoCge) Then Return

            If NTSCStr(sCCoSta) = "S" AndAlso dttDoc IsNot Nothing Then
                For y As Integer = 0 To dttDoc.Rows.Count - 1
                    'dati su righe di BusDocumenti
                    Dim iDoc1_NumDoc As Integer = NTSCInt(dttDoc.Rows(y).Item("tm_numdoc"))
                    Dim sDoc1_NumDoc As String = iDoc1_NumDoc.ToString
                    Dim sDoc2_NumDoc As String = dttDoc.Rows(y).Item("tm_numdocex").Trim
                    Dim dtDoc1_DatDoc As DateTime = NTSCDate(dttDoc.Rows(y).Item("tm_datdoc"))
                    Dim dtDoc1_DatPar As DateTime = NTSCDate(dttDoc.Rows(y).Item("tm_datpar"))

                    'controllo se esiste già una riga nella griglia della fatt.elettr. 
                    For x As Integer = 0 To grvXmlDDT_Elenco.RowCount - 1
                        Dim dtDoc_DatDoc As DateTime = NTSCDate(grvXmlDDT_Elenco.GetDataRow(x).Item("XmlDdtElenco_DatDoc"))
                        Dim sDoc_NumDoc As String = grvXmlDDT_Elenco.GetDataRow(x).Item("XmlDdtElenco_NumDoc").Trim

                        ' Grid rows are scanned in order. The number is compared with tm_numdocex
                        ' or with tm_numdoc as text, and the date with tm_datdoc or tm_datpar. The
                        ' first grid row that matches either way receives the level, and the
                        ' search for this business row stops.
                        If (dtDoc_DatDoc.ToString("dd/MM/yyyy") = dtDoc1_DatDoc.ToString("dd/MM/yyyy") And sDoc2_NumDoc = sDoc_NumDoc) Or
                           (dtDoc_DatDoc.ToString("dd/MM/yyyy") = dtDoc1_DatPar.ToString("dd/MM/yyyy") And sDoc2_NumDoc = sDoc_NumDoc) Then
                            'utilizzo join_level dalla griglia dei dati elaborati
                            grvXmlDDT_Elenco.SetRowCellValue(x, "xx_xml_joinlivel_bf", NTSCInt(dttDoc.Rows(y).Item("xx_xmljoinlevel")))
                            Exit For
                        ElseIf (dtDoc_DatDoc.ToString("dd/MM/yyyy") = dtDoc1_DatDoc.ToString("dd/MM/yyyy") And sDoc1_NumDoc = sDoc_NumDoc) Or
                               (dtDoc_DatDoc.ToString("dd/MM/yyyy") = dtDoc1_DatPar.ToString("dd/MM/yyyy") And sDoc1_NumDoc = sDoc_NumDoc) Then
                            'utilizzo join_level dalla griglia dei dati elaborati
                            grvXmlDDT_Elenco.SetRowCellValue(x, "xx_xml_joinlivel_bf", NTSCInt(dttDoc.Rows(y).Item("xx_xmljoinlevel")))
                            Exit For
                        End If
                    Next
                Next
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            bSospendi_grvDDT_NTSFocusedRowChanged = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class

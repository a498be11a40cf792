' Binds data read from an electronic invoice XML to the form's grids, renders its attachments in a
' web browser, and compares the document total computed from the business-side rows with the total
' read from the XML. The tables live in oCleFEIM, and each load method wraps one in a new
' BindingSource before assigning it to a grid. Focusing an order in the XML order list clears the
' line and total tables, then reloads them from oCleFEIM for that order's id. Each browser
' navigation sets strURLType, which DocumentCompleted reads to decide whether to fit an image to
' the window. Row selection, grid edits and the recalculate button all end in AggiornaTotaliBus,
' which recomputes the totals and colours the difference field.
Imports SytaVan.CLN__STD

Partial Public Class FRMQQFEIM

  Inherits FRM__CHIL

  'Dati utili per aprire il file XML

  ' _____________________ CONTROLLER XML _____________________ '
  'DATA CONTROLLERS -> CONTROLLO XML

  Public Overridable Function CaricaXmlCastIvaFatt(ByVal dttXmlCastIvaFatt As DataTable, ByRef strErrore As String) As Boolean

    ' A new BindingSource is made on every call, so the grid is always rebound to the table passed
    ' in. The function returns True on success; if an exception is caught, strErrore gets its
    ' message and the function returns the default False.
    Try
      dcXmlCastIvaFatt = New System.Windows.Forms.BindingSource
      dcXmlCastIvaFatt.DataSource = dttXmlCastIvaFatt
      Me.grXmlFattCastIva.DataSource = dcXmlCastIvaFatt
      Return True
    Catch ex As Exception
      strErrore = ex.Message
    End Try
  End Function

  ''' <summary>
  ''' Follows the same pattern as CaricaXmlCastIvaFatt, here for the due-date grid.
  ''' </summary>
  Public Overridable Function CaricaXmlScaden(ByVal dttXmlScaden As DataTable, ByRef strErrore As String) As Boolean

    Try
      dcXmlScaden = New System.Windows.Forms.BindingSource
      dcXmlScaden.DataSource = dttXmlScaden
      Me.grXmlFattScaden.DataSource = dcXmlScaden
      Return True
    Catch ex As Exception
      strErrore = ex.Message
    End Try
  End Function

  ''' <summary>
  ''' Binds the order header table held by oCleFEIM, not a table passed in, so oCleFEIM must have
  ''' filled dttXml_Ordini_T before this call.
  ''' </summary>
  Public Overridable Function CaricaXmlOrdini_T(ByRef strErrore As String) As Boolean

    Try
      dcXmlOrdini_T = New System.Windows.Forms.BindingSource
      dcXmlOrdini_T.DataSource = oCleFEIM.dttXml_Ordini_T
      Me.grXmlOrdini_Elenco.DataSource = dcXmlOrdini_T
      Return True
    Catch ex As Exception
      strErrore = ex.Message
    End Try
  End Function

  ''' <summary>
  ''' Any focus change in the XML order list reloads the lines and totals for the newly focused
  ''' order.
  ''' </summary>
  Public Overridable Sub grvXmlDDT_T_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvXmlOrdini_Elenco.NTSFocusedRowChanged

    Try

      XmlReset_ORDINI()

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try

  End Sub

  Public Overridable Function XmlReset_ORDINI() As Boolean
    Dim strErrore As String = ""

    ' The tables are cleared first, so when no row is focused or the header table is empty the
    ' grids show nothing instead of the previous order's lines. The function returns False when
    ' loading fails, and shows a message only if strErrore is not empty.
    Try

      'ripulisci la tabella delle quantità
      If oCleFEIM.dttXml_Ordini_R IsNot Nothing Then
        oCleFEIM.dttXml_Ordini_R.Rows.Clear()
      End If

      If oCleFEIM.dttXml_Ordini_Totali IsNot Nothing Then
        oCleFEIM.dttXml_Ordini_Totali.Rows.Clear()
      End If

      grvXmlDDT_Righe.RefreshData()

      If grvXmlOrdini_Elenco.NTSGetCurrentDataRow IsNot Nothing Then
        With grvXmlOrdini_Elenco.NTSGetCurrentDataRow

          If oCleFEIM.dttXml_Ordini_T.Rows.Count > 0 Then

            'ricerca e carica le quantità con dgid 
            If Not oCleFEIM.LoadXmlInfo_OrdiniRighe(XML_nomeFattura, XML_idSdi, XML_IdDg, CLN__STD.NTSCInt(.Item("XmlOrdineid")), strErrore) Then
              If strErrore <> "" Then oApp.MsgBoxErr(strErrore)
              Return False
            End If

            'carica griglia delle quantità
            CaricaXmlOrini_R(oCleFEIM.dttXml_Ordini_R)

            CaricaXmlOrdini_Totali(oCleFEIM.dttXml_Ordini_Totali)

          End If

        End With
      End If
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function CaricaXmlOrini_R(ByVal dttXmlOrdini_R As DataTable) As Boolean
    Try
      dcXmlOrdini_R = New System.Windows.Forms.BindingSource
      dcXmlOrdini_R.DataSource = dttXmlOrdini_R
      Me.grXmlOrdini_Righe.DataSource = dcXmlOrdini_R

      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' Only wraps the totals table in dcXmlDDT_Totali; on an exception it reports through GestErr and
  ''' returns False.
  ''' </summary>
  Public Overridable Function CaricaXmlOrdini_Totali(ByVal dttXmlDDT_Totali As DataTable) As Boolean
    Try
      dcXmlDDT_Totali = New System.Windows.Forms.BindingSource
      dcXmlDDT_Totali.DataSource = dttXmlDDT_Totali

      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Sub cmbXmlAnteSel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbXmlAnteSel.SelectedIndexChanged
    Try
      ' The selected value of cmbXmlAnteSel, as an integer, chooses which attachment is rendered
      ' into wbXmlAnte. The Finally block restores the cursor even when rendering throws.
      Cursor = Cursors.WaitCursor

      oCleFEIM.ocleBusF.FattElettrPassive_RenderizzaDocumento(XML_nomeFattura, XML_idSdi, NTSCInt(cmbXmlAnteSel.SelectedValue), wbXmlAnte)

    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

  Private Sub wbXmlAnte_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles wbXmlAnte.Navigating

    ' The check is case-insensitive because of ToLower, and only URLs ending in .jpg, .png, .bmp
    ' or .gif count as IMAGE. DocumentCompleted reads strURLType for the same navigation.
    If e.Url.ToString().ToLower().EndsWith(".jpg") OrElse _
        e.Url.ToString().ToLower().EndsWith(".png") OrElse _
        e.Url.ToString().ToLower().EndsWith(".bmp") OrElse _
        e.Url.ToString().ToLower().EndsWith(".gif") Then

      strURLType = "IMAGE"
    Else
      strURLType = "PAGE"
    End If
  End Sub

  Private Sub wbXmlAnte_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbXmlAnte.DocumentCompleted
    Dim newW, newH As Integer
    Dim w, h As Integer
    Dim displayW, displayH As Integer
    Dim imgArray() As Integer


    newW = 0
    newH = 0

    w = 0
    h = 0

    displayW = 0
    displayH = 0
    If strURLType = "IMAGE" Then
      'lo faccio solo se è un'immagine o un documento
      newW = wbXmlAnte.Width - 10
      newH = wbXmlAnte.Height - 10

      ''get image w and h
      Dim imgElement As HtmlElement
      ' get the first element in the images collection 
      imgElement = wbXmlAnte.Document.Images(0)

      w = imgElement.GetAttribute("WIDTH")

      h = imgElement.GetAttribute("HEIGHT")


      ' If the height is bigger than the browser area or 
      ' the width is larger than the browser area 

      If ((h > newH) OrElse (w > newW)) And chkXmlAnteAutoSize.Checked Then

        imgArray = CalculateDisplaySize(newW, newH, w, h)
        displayW = imgArray(0)
        displayH = imgArray(1)
        wbXmlAnte.Document.Body.SetAttribute("SCROLL", "NO") ' disallow the scroll bar
        wbXmlAnte.Document.Body.SetAttribute("LEFTMARGIN", "5")
        wbXmlAnte.Document.Body.SetAttribute("RIGHTMARGIN", "5")
        wbXmlAnte.Document.Body.SetAttribute("TOPMARGIN", "5")
        wbXmlAnte.Document.Body.SetAttribute("BOTTOMMARGIN", "5")
        imgElement.SetAttribute("WIDTH", displayW.ToString())
        imgElement.SetAttribute("HEIGHT", displayH.ToString())
        ' The ALT text keeps the original and resized dimensions, so they can still be seen after
        ' the resize.
        imgElement.SetAttribute("ALT", [String].Format("Original size {0} x {1}, resized to {2} x {3}", w, h, displayW, displayH))

      End If
    End If
  End Sub


  ''' <summary>
  ''' Fits a w by h image inside the browser area while keeping its aspect ratio. For example, in an
  ''' 800x600 area a 1600x900 image takes the landscape branch with ratio 0.5625, giving
  ''' floor(800*0.5625)=450, which fits, so the result is 800x450. If an exception occurs, the
  ''' original {w, h} is returned.
  ''' </summary>
  Private Function CalculateDisplaySize(ByVal browserWidth As Integer, _
  ByVal browserHeight As Integer, _
  ByVal w As Integer, _
  ByVal h As Integer) As Integer()

    Dim returnArray As Integer() = {w, h}
    Dim displayW, displayH As Integer
    Dim ratio As Double

    displayW = 0
    displayH = 0
    ratio = 0.0

    Try
      displayH = h
      displayW = w

      ' Square images take the landscape branch.
      If (w >= h) Then
        'landscape image 

        displayW = browserWidth
        ratio = CDbl(h) / CDbl(w)
        displayH = CInt(Math.Floor(browserWidth * ratio))

        ' If the width-fitted height overflows, the height is fitted instead. For example, a
        ' 1000x900 image in a 300x250 area gives ratio 0.9 and height 270, which is more than 250,
        ' so the result becomes 277x250.
        If (displayH > browserHeight) Then
          displayH = browserHeight
          displayW = CInt(Math.Floor(browserHeight / ratio))
        End If

      Else

        ' For a portrait image, the height is fitted first. For example, a 900x1000 image in a
        ' 300x600 area gives width 540, which is more than 300, so it becomes 300x333.
        displayH = browserHeight
        ratio = CDbl(w) / CDbl(h)
        displayW = CInt(Math.Floor(browserHeight * ratio))

        If (displayW > browserWidth) Then
          displayW = browserWidth
          displayH = CInt(Math.Floor(browserWidth / ratio))
        End If

      End If

      returnArray(0) = displayW
      returnArray(1) = displayH

    Catch ex As Exception

      Call oApp.MsgBoxErr("Error in CalculateDisplaySize: " & ex.ToString())
    End Try

    Return returnArray
  End Function

  ''' <summary>
  ''' bQuadraturaOk reports whether the totals match. When no business document is loaded, the
  ''' function returns True at once and leaves bQuadraturaOk True.
  ''' </summary>
  Public Overridable Function AggiornaTotaliBus(ByRef bQuadraturaOk As Boolean) As Boolean
    Dim ddecImpo As Decimal = 0
    Dim ddecIva As Decimal = 0
    Dim ddecTot As Decimal = 0
    Dim ddecTotXml As Decimal = 0
    Dim ddDelta As Decimal = 0
    ' The Static flag keeps its value across calls, so the field's original back colour is
    ' captured once, before any colouring, and can be restored later when no XML is loaded.
    Static bFirstAction As Boolean = False

    Try
      bQuadraturaOk = True
      If Not bDocLoad_Bus Then
        Return True
      End If
      Cursor = Cursors.WaitCursor

      If bFirstAction = False Then
        edBusBottom_TotDoc_DefaultBackColor = Me.edBusBottom_TotDoc.BackColor
        bFirstAction = True
      End If


      ' CalcolaTotali supplies the taxable amount in ddecImpo and the VAT in ddecIva, which feed
      ' every field below.
      oCleFEIM.CalcolaTotali(ddecImpo, ddecIva)

      edBusBottom_TotImpo.Text = NTSCStr(ddecImpo)
      edBusBottom_TotIva.Text = NTSCStr(ddecIva)
      edBusBottom_TotDoc.Text = (ddecImpo + ddecIva).ToString(oApp.FormatImporti)
      ' The difference is the business total minus the XML total. For example, 100 plus 22 against
      ' an XML total of 120 gives 2, formatted with oApp.FormatImporti.
      ddDelta = ddecImpo + ddecIva - NTSCDec(edXmlBottom_TotDoc.Text)
      edBusBottom_TotDoc_DeltaXml.Text = ddDelta.ToString(oApp.FormatImporti)

      ddecTot = ddecImpo + ddecIva
      ddecTotXml = NTSCDec(edXmlBottom_TotDoc.Text)
      ' With no XML loaded, the totals always count as matching. Otherwise exact decimal equality
      ' is required, so 122.00 against 122.01 is a mismatch.
      bQuadraturaOk = If(bDocLoad_Xml = False Or ddecTotXml = ddecTot, True, False)

      ' The field is neutral when no XML is loaded, green when the totals match, and light red
      ' when they do not.
      If bDocLoad_Xml = False Then
        edBusBottom_TotDoc_DeltaXml.BackColor = edBusBottom_TotDoc_DefaultBackColor
        edBusBottom_TotDoc_DeltaXml.Font = New Font(edBusBottom_TotDoc.Font, FontStyle.Regular)
      Else
        If bQuadraturaOk Then
          edBusBottom_TotDoc_DeltaXml.BackColor = Color.LightGreen
          edBusBottom_TotDoc_DeltaXml.Font = New Font(edBusBottom_TotDoc.Font, FontStyle.Bold)
        Else
          edBusBottom_TotDoc_DeltaXml.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
          edBusBottom_TotDoc_DeltaXml.Font = New Font(edBusBottom_TotDoc.Font, FontStyle.Bold)
        End If
      End If

      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      Cursor = Cursors.Default
    End Try
  End Function

  Public Overridable Sub tlbMenuDDTBus_Apri_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbMenuDDTBus_Apri.ItemClick
    Try

      ' Opens the focused document, then runs grvDDTFocusedRowChanged.
      ApriDdtBusiness()
      grvDDTFocusedRowChanged()

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub SelezionaDdtBus(ByVal strTipo As String, ByVal bSeleziona As Boolean)

    Try
      Cursor = Cursors.WaitCursor
      ' Commits pending edits in dttDoc, then recalculates the totals.
      dttDoc.AcceptChanges()

      AggiornaTotaliBus(False)

    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      Cursor = Cursors.Default
    End Try

  End Sub
  Public Overridable Sub ApriDdtBusiness()
    Dim strTipo As String = ""
    Dim intAnno As Integer = 0
    Dim strSerie As String = ""
    Dim intNumero As Integer = 0
    Dim strComando As String
    Dim oLocalParam As New CLE__CLDP
    Try

      If grvTesta.NTSGetCurrentDataRow() Is Nothing Then
        Exit Sub
      End If

      strTipo = CLN__STD.NTSCStr(grvTesta.NTSGetCurrentDataRow()("td_tipork"))
      intAnno = CLN__STD.NTSCInt(grvTesta.NTSGetCurrentDataRow()("td_anno"))
      strSerie = CLN__STD.NTSCStr(grvTesta.NTSGetCurrentDataRow()("td_serie"))
      intNumero = CLN__STD.NTSCInt(grvTesta.NTSGetCurrentDataRow()("td_numord"))

      ' Builds a semicolon-separated command from the focused header's key. For example, type X,
      ' year 1, series A and number 5 give "APRI;X;1;A;5", which is passed to the child program
      ' BSORGSOR.
      strComando = "APRI;" & strTipo & ";" & intAnno & ";" & strSerie & ";" & intNumero

      oMenu.RunChild("BSORGSOR", "CLSORGSOR", "", Me.DittaCorrente, "", "", oLocalParam, strComando, True, True)

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub FiltraRigheOrdForn()
    Dim oRowTesta() As System.Data.DataRow = Nothing
    Dim IntIndex As Integer
    Dim strFiltro As String = ""

    Try

      ' Filters the order line grid to the lines of the headers whose xx_selez is 'S'. With none
      ' selected the filter is "xx_conto = 0"; with all selected it is empty, so no filter
      ' applies; otherwise it ORs one key group per selected header.
      oRowTesta = dsTesta.Tables("TESTORD").Select("xx_selez = 'S'")
      If oRowTesta.Length = 0 Then
        strFiltro = "xx_conto = 0"
      ElseIf oRowTesta.Length = dsTesta.Tables("TESTORD").Rows.Count Then
        strFiltro = ""
      Else
        For IntIndex = 0 To oRowTesta.Length - 1 Step 1
          With oRowTesta(IntIndex)


            If strFiltro <> "" Then strFiltro &= " OR"
            ' Each group matches a line to its header on type, year, series and number, with the
            ' string values passed through CStrSQL.
            strFiltro &= " (mo_tipork = " & CLN__STD.CStrSQL(.Item("td_tipork")) & " and mo_anno = " & CLN__STD.NTSCInt(.Item("td_anno")) & " and mo_serie = " & CLN__STD.CStrSQL(.Item("td_serie")) & " and mo_numord = " & CLN__STD.NTSCInt(.Item("td_numord")) & ")"
          End With
        Next
      End If

      dcHlmo.Filter = strFiltro
      grHlmo.DataSource = dcHlmo

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub cmdCalcolaTot_Click(sender As Object, e As EventArgs) Handles cmdCalcolaTot.Click
    Try
      ' Does nothing if MOVORD is missing; otherwise it commits pending grid edits before
      ' recalculating.
      If dsHlmo.Tables("MOVORD") IsNot Nothing Then
        dsHlmo.Tables("MOVORD").AcceptChanges()
        AggiornaTotaliBus(False)
      End If

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub SelezionaRigheOrdForn(ByVal bSeleziona As Boolean)
    Dim oRowMovOrd() As System.Data.DataRow = Nothing
    Dim oRowTesta As System.Data.DataRow
    Dim IntIndex As Integer

    Try

      If grvTesta.NTSGetCurrentDataRow() Is Nothing Then
        Exit Sub
      End If
      oRowTesta = grvTesta.NTSGetCurrentDataRow()

      ' Picks every MOVORD line whose four key fields match the focused header.
      oRowMovOrd = dsHlmo.Tables("MOVORD").Select("mo_tipork = " & CLN__STD.CStrSQL(oRowTesta("td_tipork")) & " and " & _
                                                  "mo_anno = " & CLN__STD.NTSCInt(oRowTesta("td_anno")) & " and " & _
                                                  "mo_serie = " & CLN__STD.CStrSQL(oRowTesta("td_serie")) & " and " & _
                                                  "mo_numord = " & CLN__STD.NTSCInt(oRowTesta("td_numord")))

      For IntIndex = 0 To oRowMovOrd.Length - 1 Step 1
        oRowMovOrd(IntIndex).Item("xx_seleziona") = CLN__STD.NTSCStr(IIf(bSeleziona, "S", "N"))
        ' AcceptChanges on each row keeps the new selection value from being left as a pending
        ' change.
        oRowMovOrd(IntIndex).AcceptChanges()
      Next
      oRowTesta = Nothing
      AggiornaTotaliBus(True)

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub grvTesta_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvTesta.NTSFocusedRowChanged
    Try

      If grvTesta.NTSGetCurrentDataRow() Is Nothing Then
        Exit Sub
      End If

      ' xx_seltutto is disabled only when the focused header's xx_selez is "N"; any other value,
      ' including empty, goes through GctlSetEnable.
      If CLN__STD.NTSCStr(grvTesta.NTSGetCurrentDataRow()("xx_selez")) = "N" Then
        xx_seltutto.Enabled = False
      Else
        GctlSetEnable(xx_seltutto)
      End If

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub grvHlmo_NTSRowColChange(sender As Object, ByRef e As NTSRowColChangeEventArgs) Handles grvHlmo.NTSRowColChange

    Try

      ' PrevCol is the column being left, so the recalculation runs after an edit to one of the
      ' columns that affect totals: the selection, xx_quadaeva, the price or any of the six
      ' discounts.
      If e.PrevCol = "xx_seleziona" Or e.PrevCol = "xx_quadaeva" Or e.PrevCol = "mo_prezzo" Or e.PrevCol = "mo_scont1" Or _
         e.PrevCol = "mo_scont2" Or e.PrevCol = "mo_scont3" Or e.PrevCol = "mo_scont4" Or e.PrevCol = "mo_scont5" Or _
         e.PrevCol = "mo_scont6" Then

        AggiornaTotaliBus(False)
      End If

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub


End Class

' Handles the business-document menu of the FRMQQFDIN form's DDT grid. Rows are marked "S" or "N"
' in the xx_Sel column by join level, by link, or all together. The focused row's document can be
' opened in a child program. Each path ends with an AggiornaTotaliBus call, and all of them work
' on the shared dttDoc table behind grvDDT. ModDocError reports a failure and switches off the
' 'Modelli-Documento' handling for the rest of the session.
Imports SytaVan.CLN__STD

Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL

    Public Overridable Sub SelJoinedDdtBus()
        Try

            ' Both load flags must be set, and the table must exist, before anything is marked.
            If Not (Me.bDocLoad_Xml And Me.bDocLoad_Bus) Then Exit Sub
            If Me.dttDoc Is Nothing Then Exit Sub

            ' The flag is raised for the row loop and lowered before the single explicit totals
            ' refresh; the Finally block lowers it again so an exception cannot leave it set.
            Me.bSospendiAggTotBus = True
            For Each dttRow As DataRow In Me.dttDoc.Rows
                ' A join level of 2 gives "S"; 0 or any negative level gives "N".
                If NTSCInt(dttRow("xx_XmlJoinLevel")) > 0 Then
                    dttRow("xx_Sel") = "S"
                Else
                    dttRow("xx_Sel") = "N"
                End If
                ' Committing inside the loop leaves each row without pending changes as soon as it
                ' is marked.
                Me.dttDoc.AcceptChanges()
            Next
            Me.bSospendiAggTotBus = False
            Me.AggiornaTotaliBus(False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.bSospendiAggTotBus = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The focused-row handling is rerun only after the opened document's data and totals have been
    ''' refreshed.
    ''' </summary>
    Public Overridable Sub tlbMenuDDTBus_Apri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbMenuDDTBus_Apri.ItemClick
        Try
            Me.ApriDdtBusiness()
            Me.grvDDTFocusedRowChanged()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The four selection items differ only in the mode and flag they pass to SelezionaDdtBus.
    ''' </summary>
    Public Overridable Sub tlbMenuDDTBus_SelezLink_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbMenuDDTBus_SelezLink.ItemClick
        Try
            Me.SelezionaDdtBus("Link", True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbMenuDDTBus_DeselLink_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbMenuDDTBus_DeselLink.ItemClick
        Try
            Me.SelezionaDdtBus("Link", False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbMenuDDTBus_SelezTutti_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbMenuDDTBus_SelezTutti.ItemClick
        Try
            Me.SelezionaDdtBus("All", True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbMenuDDTBus_DeselTutti_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbMenuDDTBus_DeselTutti.ItemClick
        Try
            Me.SelezionaDdtBus("All", False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub SelezionaDdtBus(ByVal strTipo As String, ByVal bSeleziona As Boolean)
        Dim iJoinLvl As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Rows are addressed through the grid view by row index.
            For idx As Integer = 0 To Me.grvDDT.RowCount - 1
                ' The mode is upper-cased, so "Link" and "LINK" match alike; any other mode
                ' changes no row but still commits and refreshes totals.
                Select Case strTipo.ToUpper()
                    Case "ALL"
                        Me.grvDDT.SetRowCellValue(idx, "xx_sel", IIf(bSeleziona, "S", "N").ToString())
                    Case "LINK"
                        ' A row qualifies if its XML DDT id is non-zero or its join level is
                        ' positive: id 0 with level 1 is changed, while id 0 with level 0 keeps
                        ' its current value instead of being reset.
                        Dim iDdtId As Integer = Convert.ToInt32(Me.grvDDT.GetRowCellValue(idx, "xx_XmlDdtId".ToLower()))
                        iJoinLvl = Convert.ToInt32(Me.grvDDT.GetRowCellValue(idx, "xx_XmlJoinLevel".ToLower()))
                        If iDdtId <> 0 Or iJoinLvl > 0 Then Me.grvDDT.SetRowCellValue(idx, "xx_sel", IIf(bSeleziona, "S", "N").ToString())
                End Select
            Next
            ' The cell edits are committed once, and the totals are recomputed after all rows are
            ' set.
            Me.dttDoc.AcceptChanges()

            Me.AggiornaTotaliBus(False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub ApriDdtBusiness()
        Dim strTipoDoc As String = ""
        Dim iAnnoDoc As Integer = 0
        Dim strSerieDoc As String = ""
        Dim lNumDoc As Integer = 0
        Dim cleChiam As New CLE__CLDP


        Dim strParams As String
        Try

            ' Without a focused row there is no document to open.
            If Me.grvDDT.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            strTipoDoc = NTSCStr(Me.grvDDT.NTSGetCurrentDataRow("tm_tipork"))
            iAnnoDoc = NTSCInt(Me.grvDDT.NTSGetCurrentDataRow("tm_anno"))
            strSerieDoc = NTSCStr(Me.grvDDT.NTSGetCurrentDataRow("tm_serie"))
            lNumDoc = NTSCInt(Me.grvDDT.NTSGetCurrentDataRow("tm_numdoc"))

            ' The key is passed as "APRI;type;year;series;number", separated by semicolons.
            strParams = String.Format("APRI;{0};{1};{2};{3}", strTipoDoc, iAnnoDoc, strSerieDoc, lNumDoc)
            ' Types "D", "£" and "P" open in BSVEFDIN/CLSVEFDIN; every other type opens in
            ' BSVEBOLL/CLSVEBOLL with the same parameters.
            If strTipoDoc <> "D" And strTipoDoc <> "£" And strTipoDoc <> "P" Then
                Me.oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", "", Me.DittaCorrente, "", "", cleChiam, strParams, True, True)
            Else
                Me.oMenu.RunChild("BSVEFDIN", "CLSVEFDIN", "", Me.DittaCorrente, "", "", cleChiam, strParams, True, True)
            End If

            ' The key is read again from the current row, then data, totals, memo text and form
            ' totals are refreshed in that order, so each step uses the one before it.
            Dim oDoc As New NTSDoc(Me.DittaCorrente, NTSCStr(Me.grvDDT.NTSGetCurrentDataRow("tm_tipork")), NTSCInt(Me.grvDDT.NTSGetCurrentDataRow("tm_anno")), NTSCStr(Me.grvDDT.NTSGetCurrentDataRow("tm_serie")), NTSCInt(Me.grvDDT.NTSGetCurrentDataRow("tm_numdoc")))
            Me.oCleFdin.AggiornaDatiDDT(Me.dttDoc, oDoc)
            Me.oCleFdin.CalcolaTotali(True)
            Me.oCleFdin.GeneraTestoMemoCastelletti()
            Me.AggiornaTotaliBus(False)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ModDocError(ByVal strMethod As String)
        Dim strMsg As String = ""

        Try
            ' The message says an error occurred in 'Modelli-Documento' handling, names the
            ' failing method, and says processing continues with that handling disabled.
            strMsg = "Si è verificato un errore relativo alla gestione 'Modelli-Documento'." & vbCrLf & _
                                      "(" + strMethod + ")" + _
                                      "La procedura proseguirà con la gestione 'Modelli-Documento' disattivata"
            oApp.MsgBoxErr(strMsg)
            Me.bModelliDocAbilitati = False
        Catch ex As Exception

        End Try
    End Sub

End Class

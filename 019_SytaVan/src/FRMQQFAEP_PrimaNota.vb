' Handles the toolbar commands that tie the focused invoice row of grvFatt to a prima nota
' registration. For rows in state "A", the open command does one of three things. It lets the user
' pick an existing unlinked registration from a zoom and writes its number and date back to the
' row. It opens the registration already stored on the row. Otherwise it gathers registration
' date, causale, competence year and VAT date and opens the BSCGPRIN child to create one. Values
' chosen through the dialog are checked by CheckParamBeforeOpenPrinot, which reports through its
' ByRef bProsegui flag.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CFG
Imports SytaVan.CLN__STR

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

    Public Overridable Sub tlbApriPrimaNota_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriPrimaNota.ItemClick
        Dim nnumreg As Integer = 0
        Dim ddatreg As Date = Date.Today
        Dim ddatcomiva As Date = Date.Today
        ' oFiltro is handed to the BSCGPRIN child: strPar1 names the caller and, on the
        ' new-registration paths, ctlPar1 carries the current data row.
        Dim oFiltro As New CLE__CLDP
        ' Created up front so the Finally block can dispose it on every exit, even when the zoom
        ' is never shown.
        Dim frmZoom As New FRMQQZOOM
        Dim oPar As New CLE__CLDP

        Dim arr As String()
        Dim nCausaleDef As Integer = 0

        Dim dDataDocFromDB As Date = Date.Today
        Dim strEsComp As String = ""
        ' Holds the explicitly chosen competence year as text; it is filled only when the
        ' competence type is "A" and is converted with NTSCInt for validation.
        Dim nEsAltro As String = ""
        Dim n As Integer = 0

        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If
            ' The focused handle is kept so focus can be put back after Apri reloads the grid.
            n = CType(Me.grvFatt, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedRowHandle

            ' Only rows in state "A" may proceed; any other state gets the message in the Else
            ' branch.
            If NTSCStr(grvFatt.GetFocusedRowCellValue(Me.ie_stato)) = "A" Then

                ' A row with no registration number but ie_legataMano "S" is linked to an existing
                ' registration chosen by the user instead of creating a new one.
                If NTSCInt(grvFatt.GetFocusedRowCellValue(Me.ie_numreg)) = 0 AndAlso NTSCStr(grvFatt.GetFocusedRowCellValue(Me.ie_legataMano)) = "S" Then
                    ' Pending edits are saved before querying; a failed save stops the command.
                    If Not Save() Then Exit Sub

                    ' Lists the first row (pn_riga = 1) of each registration whose causale has
                    ' tb_tipreg A or T and whose account equals the row's ie_contoBus.
                    ' Registrations already referenced in LANBERIA_FEPA_Fatture are excluded,
                    ' because the left join then finds an ie_nome_fattura. DateDiff(dd, pn_datreg,
                    ' docDate) < 0 keeps only registrations dated strictly after the document
                    ' date. pn_darave "A" is labelled Fattura, any other value Nota credito.
                    Dim strSQLW2 As String = "select * from (" & _
                    "   select prinot.pn_numreg as CodiceNts, prinot.pn_datreg as [Data reg.],  " & _
                    "  case when pn_darave = 'A' Then 'Fattura' else 'Nota credito' end + ' num. ' + " & _
                    "case when rtrim(ltrim(pn_alfdoc))<> '' Then pn_alfdoc + '-' else '' end + " & _
                    "cast(pn_numdoc as varchar(50))  " & _
                    "  + ' del ' + CONVERT(varchar, pn_datdoc, 103)  " & _
                    "  + case when rtrim(ltrim(isnull(pn_alfdoc,'')))<> '' Then ' (' + isnull(pnnote.py_numdocex,'') + ')' Else '' End  " & _
                    "  + ' Totale doc. € ' + cast(ABS(prinot.pn_importo) as varchar(20)) as [Fattura\Nota credito] " & _
                    "  From prinot Left Join pnnote On prinot.codditt = pnnote.codditt And prinot.pn_datreg = pnnote.py_datreg And prinot.pn_numreg = pnnote.py_numreg  " & _
                    "      inner Join TABCAUC On prinot.pn_causale = TABCAUC.tb_codcauc  " & _
                    "      left join LANBERIA_FEPA_Fatture as CF on prinot.codditt = CF.codditt and prinot.pn_datreg = CF.ie_datreg  " & _
                    "          and prinot.pn_numreg = cf.ie_numreg " & _
                    "   where CF.ie_nome_fattura is null  " & _
                    "      And tabcauc.tb_tipreg in ('A','T')  " & _
                    "     And prinot.pn_riga = 1 " & _
                    "      And DateDiff(dd, prinot.pn_datreg," & CDataSQL(NTSCDate(grvFatt.GetFocusedRowCellValue(Me.ie_dataDoc))) & ")<0 " & _
                    "      And prinot.pn_conto = " & CStrSQL(grvFatt.GetFocusedRowCellValue(Me.ie_contoBus)) & _
                    " ) as tabella"

                    ' The query is already wrapped as a derived table, so the zoom only needs a
                    ' neutral where clause.
                    Dim strSQLW As String = " where 1=1"
                    frmZoom.Init(oMenu, "ZOOMTCGPRIN", oPar, strSQLW2, strSQLW, _
                       "num. reg.", "[Fattura\Nota credito]", "[Fattura\Nota credito]", _
                       "Zoom registarzioni prima nota", DittaCorrente, Nothing, False)
                    frmZoom.ShowDialog()
                    ' strOut stays empty when the zoom is closed without a choice; otherwise it is
                    ' pipe-separated with number first and date second, so "42|…" gives nnumreg
                    ' 42.
                    If oPar.strOut <> "" Then
                        arr = Split(oPar.strOut, "|")
                        If arr.Length > 1 Then
                            nnumreg = NTSCInt(arr(0))
                            ddatreg = NTSCDate(arr(1))

                            ' Number and date are written to the row and saved at once so the link
                            ' persists before Apri reloads the grid.
                            grvFatt.SetFocusedRowCellValue(Me.ie_datreg, ddatreg)
                            grvFatt.SetFocusedRowCellValue(Me.ie_numreg, nnumreg)
                            If Not Save() Then Exit Sub
                        End If
                    End If

                Else
                    oFiltro.strPar1 = "BNQQFAEP"

                    Dim strPar As String = String.Empty
                    Dim dsTemp As DataSet = Nothing
                    ' An already linked row just opens its registration with three fields; number
                    ' 42 becomes "000042" because the format pads to six digits.
                    If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg")) <> 0 Then
                        nnumreg = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg"))
                        ddatreg = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))
                        strPar = "APRI;" & ddatreg.ToShortDateString & ";" & nnumreg.ToString("000000")
                    Else

                        ' Both flags must allow a new registration before anything is saved or
                        ' opened.
                        If NTSCStr(grvFatt.NTSGetCurrentDataRow()("xx_registrabile")) = "N" Then
                            oApp.MsgBoxInfo("Lo stato contabile non consente la registrazione di prima nota")
                            Exit Sub
                        End If
                        If NTSCStr(grvFatt.NTSGetCurrentDataRow()("xx_registrata")) = "S" Then
                            oApp.MsgBoxInfo("La fattura è legata ad documento di magazzino che deve essere contabilizzato")
                            Exit Sub
                        End If


                        If Not Save() Then Exit Sub


                        Dim oRows() As DataRow
                        ' The default causale is the tb_causale of the first MODFORN row whose
                        ' tb_codmodello matches the row's model; it stays 0 when there is no
                        ' model, the lookup fails or no row matches.
                        nCausaleDef = 0
                        If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_codModelloContabile")) <> 0 Then
                            If Me.oCleFaep.GetModelliDati(DittaCorrente, dsTemp, strPar, NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_contobus")), "") Then
                                oRows = dsTemp.Tables("MODFORN").Select("tb_codmodello=" & NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_codModelloContabile")))
                                If oRows.Length > 0 Then nCausaleDef = NTSCInt(oRows(0).Item("tb_causale"))
                            End If
                        End If
                        ' The document date is kept for the final check that it does not follow
                        ' the registration date.
                        dDataDocFromDB = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dataDoc"))
                        ' The dialog is needed when there is no accounting model or the stored
                        ' registration date is not valid; otherwise the row and model supply
                        ' everything.
                        If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_codModelloContabile")) = 0 _
                            Or Not oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))) Then

                            Dim oFiltro2 As New CLE__CLDP
                            Dim frm As New FRMAPRIPRIMANOTA

                            ' Dialog defaults: the stored registration date, else today; the
                            ' model's causale; the competence year when positive; the VAT
                            ' competence date, else the registration date default.
                            If oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))) Then
                                oFiltro2.ctlPar1 = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))
                            Else
                                oFiltro2.ctlPar1 = Date.Today.ToShortDateString()
                            End If

                            If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_codModelloContabile")) <> 0 Then
                                oFiltro2.dPar1 = nCausaleDef
                            End If

                            If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_escomp")) > 0 Then
                                oFiltro2.dPar2 = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_escomp"))
                            End If

                            If oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dtcomiva"))) Then
                                oFiltro2.ctlPar2 = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dtcomiva"))
                            Else
                                oFiltro2.ctlPar2 = oFiltro2.ctlPar1
                            End If


                            frm.Init(oMenu, oFiltro2, DittaCorrente, Nothing)
                            frm.InitEntity(oCleFaep)
                            frm.ShowDialog()
                            frm.Dispose()

                            ' bPar1 remains False when the user leaves the dialog without
                            ' confirming.
                            If Not oFiltro2.bPar1 Then Exit Sub


                            ddatreg = NTSCDate(oFiltro2.ctlPar1)
                            ddatcomiva = NTSCDate(oFiltro2.ctlPar2)
                            nCausaleDef = NTSCInt(oFiltro2.dPar1)

                            ' Forcing 0 makes the number field "000000" in the parameter string.
                            nnumreg = 0
                            strEsComp = oFiltro2.strPar1
                            ' The dialog's strPar2 is used only for competence type "A"; for C or
                            ' P the sixth field is left empty.
                            If strEsComp.ToString.Trim.ToUpper = "A" Then
                                nEsAltro = oFiltro2.strPar2
                            Else
                                nEsAltro = ""
                            End If

                            ' TD04 and TD08 are passed as non-positive documents; the causale is
                            ' rejected when the check returns True while xIsNC is still False.
                            Dim xIsNC As Boolean = False
                            Dim xIsDocPositivo As Boolean = True
                            If NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_tipodoc")).Trim.ToUpper = "TD04" Then
                                xIsDocPositivo = False
                            End If
                            If NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_tipodoc")).Trim.ToUpper = "TD08" Then
                                xIsDocPositivo = False
                            End If

                            If oCleFaep.ControlloValiditaCausaleContabile(nCausaleDef, xIsDocPositivo, xIsNC) Then
                                If Not xIsNC Then
                                    oApp.MsgBoxErr("La causale contabile selezionata non è compatibile con il tipo documento " + NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_tipodoc")).Trim.ToUpper)
                                    Exit Sub
                                End If
                            End If

                            ' CheckParamBeforeOpenPrinot sets this flag; when False, strPar
                            ' becomes empty and the child is not opened.
                            Dim bProsegui As Boolean = False


                            CheckParamBeforeOpenPrinot(ddatreg, strEsComp, NTSCInt(nEsAltro), ddatcomiva, dDataDocFromDB, bProsegui)

                            If bProsegui Then
                                ' Seven fields: APRI, registration date, number, causale,
                                ' competence type, explicit year (empty unless "A") and VAT
                                ' competence date.
                                strPar = "APRI;" & ddatreg.ToShortDateString & ";" & nnumreg.ToString("000000") & ";" & _
                                         nCausaleDef & ";" & _
                                         strEsComp & ";" & _
                                         nEsAltro & ";" & _
                                         ddatcomiva.ToShortDateString
                            Else
                                strPar = ""
                            End If

                        Else

                            ' Model path: no dialog and no CheckParamBeforeOpenPrinot. The VAT
                            ' date falls back to the registration date, the competence type comes
                            ' from TipoEsercizio and the explicit-year field is a single space.
                            If oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))) Then
                                ddatreg = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))
                            Else
                                ddatreg = NTSCDate(Date.Today.ToShortDateString)
                            End If

                            ' The outer test already found ie_numreg to be 0, so this yields
                            ' "000000" as well.
                            nnumreg = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg"))
                            If oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dtcomiva"))) Then
                                ddatcomiva = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dtcomiva"))
                            Else
                                ddatcomiva = ddatreg
                            End If

                            strEsComp = oCleFaep.TipoEsercizio(DittaCorrente, ddatreg.ToShortDateString)


                            strPar = "APRI;" & ddatreg.ToShortDateString & ";" & nnumreg.ToString("000000") & ";" & _
                                     nCausaleDef & ";" & _
                                     strEsComp & ";" & _
                                     " ;" & _
                                     ddatcomiva.ToShortDateString
                        End If
                        ' Only the new-registration paths pass the current row to the child.
                        oFiltro.ctlPar1 = grvFatt.NTSGetCurrentDataRow

                    End If

                    ' An empty strPar, left by a rejected check, skips opening BSCGPRIN.
                    If strPar <> "" Then oMenu.RunChild("BSCGPRIN", "CLSCGPRIN", "", DittaCorrente, "", "", oFiltro, strPar, True, True)
                End If

                'Ricarica al dato originale
                Apri()
                ' Focus is restored only for a non-negative handle.
                If n >= 0 Then
                    CType(grvFatt, DevExpress.XtraGrid.Views.Grid.GridView).FocusedRowHandle = n
                End If

            Else
                oApp.MsgBoxInfo("Per procedere è necessario che il documento selezionato sia in stato ""Accettato""")
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The zoom form is disposed whether or not it was shown or an error occurred.
            frmZoom.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks a competence choice against company data and the new registration's dates: "C"
    ''' current year, "P" previous year, "A" the year in nEsAltro. Checks stop at the first
    ''' rejection or declined confirmation. bProsegui ends True only when every check passes and
    ''' every warning is confirmed; any exception, such as a missing TABESCO row when Rows(0) is
    ''' read, leaves it False.
    ''' </summary>
    Public Overridable Sub CheckParamBeforeOpenPrinot(ByVal DataReg As Date, ByVal strEsComp As String, ByVal nEsAltro As Integer _
                                                      , ByVal DatCompIva As Date, ByVal DataDoc As Date _
                                                      , ByRef bProsegui As Boolean)


        Dim dtsEse As New DataTable
        Dim dtsEseCur As New DataTable
        Dim bAccDocSuc As Boolean = False
        Dim nEsComp As Integer = 0
        Dim nEseCur As Integer = 0
        Dim dtsPnnote As New DataTable
        Dim strMsg As String = ""

        Try
            ' Without company data no check is possible, so the caller is told not to proceed.
            If Not oCleFaep.LeggiDatiDitta(DittaCorrente, dtsEse) Then
                bProsegui = False
                Exit Sub
            End If


            ' The AccettaEsercizioSuperiore option, default "0", allows competence years later
            ' than the current one.
            bAccDocSuc = CBool(oMenu.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "AccettaEsercizioSuperiore", "0", " ", "0"))

            ' Any other type leaves nEsComp at 0.
            Select Case strEsComp
                Case "C"
                    nEsComp = NTSCInt(dtsEse.Rows(0).Item("tb_escomp"))
                Case "P"
                    nEsComp = NTSCInt(dtsEse.Rows(0).Item("tb_escompp"))
                Case "A"
                    nEsComp = nEsAltro
            End Select

            ' Loads the TABESCO row for nEsComp into dtsEseCur; its start and end dates drive the
            ' date checks below.
            oMenu.ValCodiceDb(nEsComp.ToString, DittaCorrente, "TABESCO", "N", "", dtsEseCur, "", "", "")

            bProsegui = True
            Select Case strEsComp

                Case "A"
                    If nEsComp = NTSCInt(dtsEse.Rows(0).Item("tb_escomp")) Then
                        nEseCur = 0
                    ElseIf nEsComp = NTSCInt(dtsEse.Rows(0).Item("tb_escompp")) Then
                        nEseCur = 0
                    End If

                    If nEseCur > 0 AndAlso (nEseCur < NTSCInt(dtsEse.Rows(0).Item("tb_escomp"))) Then
                        oApp.MsgBoxInfo("E' possibile inserire registrazioni solo con esercizio di competenza uguale o superiore a quello corrente o, se in doppio esercizio, uguale a quello precedente!")
                        bProsegui = False
                        Exit Sub
                    End If

                Case "P"
                    ' The previous year is allowed only when the company's tb_azdoppes is "S".
                    If dtsEse.Rows(0).Item("tb_azdoppes").ToString <> "S" Then
                        oApp.MsgBoxInfo("Non è possibile inserire registrazioni nell'esercizio precedente in quanto in anagrafica ditta lo status non è impostato su 'doppio esercizio'.")
                        bProsegui = False
                        Exit Sub
                    End If

            End Select

            ' With current year 5: 5 passes, 4 is rejected, and 6 passes only when the option is
            ' on.
            Select Case dtsEse.Rows(0).Item("tb_azdoppes").ToString
                Case "N", "C"
                    If ((nEsComp <> NTSCInt(dtsEse.Rows(0).Item("tb_escomp"))) AndAlso (nEsComp <= NTSCInt(dtsEse.Rows(0).Item("tb_escomp")) Or (nEsComp > NTSCInt(dtsEse.Rows(0).Item("tb_escomp")) And Not bAccDocSuc))) Then
                        oApp.MsgBoxInfo("Possono essere inserite solo registrazioni relative all'esercizio CORRENTE")
                        bProsegui = False
                        Exit Sub
                    End If
                Case "S"
                    ' With current 5 and previous 4: 5 and 4 pass, 3 is rejected, and 6 passes
                    ' only when the option is on.
                    If (nEsComp <> NTSCInt(dtsEse.Rows(0).Item("tb_escomp"))) And _
                        (nEsComp <> NTSCInt(dtsEse.Rows(0).Item("tb_escompp"))) _
                        AndAlso (nEsComp <= NTSCInt(dtsEse.Rows(0).Item("tb_escomp")) Or (nEsComp > NTSCInt(dtsEse.Rows(0).Item("tb_escomp")) And Not bAccDocSuc)) Then
                        oApp.MsgBoxInfo("Possono essere inserite solo registrazioni relative all'esercizio CORRENTE o PRECEDENTE ")
                        bProsegui = False
                        Exit Sub
                    End If
            End Select


            ' The registration date may not precede the start of the competence year.
            If DataReg < NTSCDate(dtsEseCur.Rows(0).Item("tb_dtineser")) Then
                oApp.MsgBoxInfo("La data di registrazione non può essere inferiore alla data di inizio esercizio di competenza (|" & IntSetDate(dtsEseCur.Rows(0).Item("tb_dtineser").ToString) & "|)")
                dtsEseCur.Clear()
                bProsegui = False
                Exit Sub
            End If
            ' Beyond six months after the year end the date is refused outright; between the end
            ' and that limit the user is asked to confirm.
            If DataReg > DateAdd("m", 6, NTSCDate(dtsEseCur.Rows(0).Item("tb_dtfieser"))) Then
                oApp.MsgBoxInfo("La data di registrazione non può essere oltre 6 mesi dalla data di fine esercizio di competenza (|" & IntSetDate(dtsEseCur.Rows(0).Item("tb_dtfieser").ToString) & "|)")
                dtsEseCur.Clear()
                bProsegui = False
                Exit Sub
            End If

            If DataReg > NTSCDate(dtsEseCur.Rows(0).Item("tb_dtfieser")) Then
                strMsg = "Data registrazione non compresa nell'esercizio. Confermi ugualmente ? "
                If oApp.MsgBoxInfoYesNo_DefNo(strMsg) = DialogResult.No Then
                    dtsEseCur.Clear()
                    bProsegui = False
                    Exit Sub
                End If
            End If

            ' With registration year Y, the VAT year must lie in Y-1 to Y+1; only when both are in
            ' the same year does a different month need confirmation.
            If ((DatCompIva.Year < (DataReg.Year - 1)) Or (DatCompIva.Year > (DataReg.Year + 1))) Then
                oApp.MsgBoxInfo("Attenzione! L'anno della data di competenza IVA non deve essere inferiore all'anno della registrazione meno 1 o superiore all'anno della registrazione piu' 1")
                bProsegui = False
                Exit Sub
            ElseIf (DatCompIva.Year = DataReg.Year) And (DatCompIva.Month <> DataReg.Month) Then
                strMsg = "Attenzione! Il mese della data di competenza IVA è diverso da quello della data registrazione. Proseguire?"
                If oApp.MsgBoxInfoYesNo_DefNo(strMsg) = DialogResult.No Then
                    dtsEseCur.Clear()
                    bProsegui = False
                    Exit Sub
                End If


            End If

            ' Declining here sets the flag without Exit Sub, as no later check follows.
            If DataDoc > DataReg Then
                strMsg = "La data del documento è superiore a quella di registrazione. Proseguire?"
                If oApp.MsgBoxInfoYesNo_DefNo(strMsg) = DialogResult.No Then
                    dtsEseCur.Clear()
                    bProsegui = False
                End If
            End If

        Catch ex As Exception
            bProsegui = False
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Deleting documents is delegated to EliminaDocManuale with the same arguments.
    ''' </summary>
    Public Overridable Sub tlbEliminaFatturePassiveFs_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEliminaFatturePassiveFs.ItemClick
        EliminaDocManuale(sender, e)
    End Sub
End Class

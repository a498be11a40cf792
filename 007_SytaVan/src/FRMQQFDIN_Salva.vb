' Partial form logic for a received-document registration that can be linked to an incoming
' electronic invoice (XML). Salva validates the header, compares against the linked invoice and
' saves through oCleFdin, then links the saved document in the e-invoice console. SetStatoXML and
' SetStatoMix switch the XML and Business panels on or off and refresh their grids; both return at
' once when bBusFileOk is False. The flags bDocLoad_Xml and bDocLoad_Bus drive the panel widths in
' CentraPannelli, so each state change must set them before that method runs. The toolbar handlers
' choose, view, unlink or re-join the electronic invoice and its DDTs.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports SytaVan.CFGFDIN
Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL

#Region "Protocollo"
    ''' <summary>
    ''' Sets up the protocol fields. When strAutoNumProt is not "S", the three fields go through
    ''' GctlSetVisEnab with False. When it is "S", they stay on the form but can't be edited.
    ''' </summary>
    Public Overridable Sub InizProtocollo()
        Try
            If oCleFdin.strAutoNumProt <> "S" Then
                GctlSetVisEnab(edTm_numprot, False)
                GctlSetVisEnab(edTm_alfpro, False)
                GctlSetVisEnab(edTm_nregiva, False)
            Else
                edTm_numprot.Enabled = False
                edTm_alfpro.Enabled = False
                edTm_nregiva.Enabled = False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
#End Region

#Region "Salva"
    ''' <summary>
    ''' bEsito reports the outcome: -1 if an exception escapes, 0 when the user declines or a check
    ''' stops the save, 2 when saving or linking fails, and 1 on success. An unchanged record also
    ''' gives 1, without asking anything. The Finally block resets the cursor even on the early Exit
    ''' Sub paths.
    ''' </summary>
    Public Overridable Sub Salva(ByRef bEsito As Integer)
        Dim strMessaggioQuest As String = ""
        Dim bFlgTotDdt As Boolean = False
        bEsito = -1
        Try
            ValidaLastControl()
            If oCleFdin.RecordIsChanged Then
                ' Cancel and No both give bEsito 0, so the caller can't tell them apart.
                Select Case NTSChiediSalva(Nothing, True, True, oApp.Tr(Me, 131596230943082947, "Salvo il documento?"))
                    Case Windows.Forms.DialogResult.Cancel
                        bEsito = 0
                        Exit Sub
                    Case Windows.Forms.DialogResult.No
                        bEsito = 0
                        Exit Sub
                    Case Windows.Forms.DialogResult.Yes
                        Dim bOk As Boolean
                        bOk = True
                        ' The received-document reference counts as complete only with a valid
                        ' date, a non-empty alpha part and a numeric, non-zero number. OrElse
                        ' means NTSCInt runs only on numeric text. An incomplete reference only
                        ' asks for confirmation; it doesn't block the save.
                        If IsDate(edTm_datpar.Text) = False Then bOk = False
                        If edTm_alfpar.Text.Length = 0 Then bOk = False
                        If IsNumeric(edTm_numpar.Text) = False OrElse NTSCInt(edTm_numpar.Text) = 0 Then bOk = False
                        If bOk = False Then
                            strMessaggioQuest = "I riferimenti al 'Documento ricevuto' non sono completi." & vbCrLf & "Confermi la registrazione ?"
                            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, strMessaggioQuest)) = Windows.Forms.DialogResult.No Then
                                bEsito = 0
                                Exit Sub
                            End If
                        End If
                        '--- Controllo l'anno della data di competenza IVA
                        Dim ddtRegistrazione As DateTime = NTSCDate(edDatreg.Text)
                        Dim ddtDocumento As DateTime = NTSCDate(edTm_datpar.Text)
                        Dim ddtCompIva As DateTime = NTSCDate(edDatCompIva.Text)
                        ' The IVA competence year must lie within one year of the registration
                        ' year. With registration year Y, the years Y-1, Y and Y+1 pass, while Y-2
                        ' or Y+2 stop the save with no way to override it.
                        If (ddtCompIva.Year < ddtRegistrazione.Year - 1) Or (ddtCompIva.Year > ddtRegistrazione.Year + 1) Then
                            strMessaggioQuest = "Attenzione! L'anno della data di competenza IVA non deve essere inferiore all'anno della registrazione meno 1 o superiore all'anno della registrazione piu' 1"
                            oApp.MsgBoxInfo(strMessaggioQuest)
                            bEsito = 0
                            Exit Sub
                        End If

                        ' This check runs only within the same year. A month mismatch across
                        ' adjacent years has already passed the range check and isn't asked about.
                        If (ddtCompIva.Year = ddtRegistrazione.Year) And (ddtCompIva.Month <> ddtRegistrazione.Month) Then
                            strMessaggioQuest = "Attenzione! Il mese della data di competenza IVA è diverso da quello della data registrazione. Proseguire?"
                            If oApp.MsgBoxInfoYesNo_DefNo(strMessaggioQuest) = Windows.Forms.DialogResult.No Then
                                bEsito = 0
                                Exit Sub
                            End If
                        End If
                        ' A document date later than the registration date is allowed only after
                        ' the user confirms.
                        If DateTime.Compare(ddtDocumento, ddtRegistrazione) > 0 Then
                            strMessaggioQuest = "La data del documento è superiore a quella di registrazione. Proseguire?"
                            If oApp.MsgBoxInfoYesNo_DefNo(strMessaggioQuest) = Windows.Forms.DialogResult.No Then
                                bEsito = 0
                                Exit Sub
                            End If
                        End If

                        ' The e-invoice checks run only when bBusFileOk is set. With no linked SdI
                        ' id, the user confirms a registration without an invoice. Otherwise the
                        ' totals and the IVA summaries are compared, and each mismatch only asks
                        ' for confirmation.
                        If bBusFileOk Then
                            If oCleFdin.IdSdiFattElettrPassiva_qq.Trim = "" Then
                                strMessaggioQuest = "La registrazione non è collegata a nessuna Fattura Elettronica." & vbCrLf & "Confermi la registrazione ?"
                                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, strMessaggioQuest)) = Windows.Forms.DialogResult.No Then bEsito = 0 : Exit Sub
                            Else
                                AggiornaTotaliBus(bFlgTotDdt)
                                ' bFlgTotDdt starts False and is read after AggiornaTotaliBus. If
                                ' it is still False, the totals are treated as not matching.
                                If bFlgTotDdt = False Then
                                    strMessaggioQuest = "Il totale documento della registrazione non coincide con il totale documento della fattura elettronica collegata." & vbCrLf & "Confermi la registrazione ?"
                                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, strMessaggioQuest)) = Windows.Forms.DialogResult.No Then bEsito = 0 : Exit Sub
                                End If
                                '------    SCADENZE E CASTELLETTI 
                                CaricaCastellettiScadenze()
                                ' CaricaCastellettiScadenze runs first so that the IVA grid source
                                ' (cast to DataTable) holds the current summary when it is
                                ' compared with the XML one.
                                If Not oCleFdin.CheckCastIvaXmlBus(CType(dcIva.DataSource, DataTable)) Then
                                    strMessaggioQuest = "I castelletti Iva Business e Xml non coincidono." & vbCrLf & "Confermi la registrazione ?"
                                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, strMessaggioQuest)) = Windows.Forms.DialogResult.No Then bEsito = 0 : Exit Sub
                                End If
                            End If
                        End If

                        Cursor = Cursors.WaitCursor

                        '-- verifico 
                        NTSCInt(dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_numdoc"))
                        ' The "N" argument is passed to the save as is. A False result gives
                        ' bEsito 2 and skips the console link.
                        If Not oCleFdin.SalvaDocumento("N") Then
                            bEsito = 2
                            Exit Sub
                        End If

                        If bBusFileOk = True Then
                            ' The document is already saved at this point, so bEsito 2 here means
                            ' the registration exists but its link to the e-invoice console
                            ' failed.
                            If Not oCleFdin.AggiornaLinkDocSuConsolleFE Then
                                strMessaggioQuest = "Il collegamento della registrazione con la Fattura Elettronica non è andato a buon fine." & vbCrLf & "Verificare le informazioni presenti nella consolle delle FE ricevute"
                                oApp.MsgBoxInfo(oApp.Tr(Me, 0, strMessaggioQuest))
                                bEsito = 2
                                Exit Sub
                            End If
                        End If
                End Select
            End If
            ' Reached both after a successful save and when nothing had changed.
            bEsito = 1
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Apri documenti collegati"
    ''' <summary>
    ''' Opens a linked document in the matching child program. The parameter string puts the year
    ''' padded to 4 digits and the number padded to 9. For example, type "B", year 5, series "A",
    ''' number 123 gives "APRI;B;0005;A;000000123;". PadLeft never truncates longer values. The
    ''' checks run in a fixed order: the orto flag first, then IsDocRetail, then IsDocRetailNew,
    ''' otherwise the default warehouse documents program. Returns False if an exception is caught.
    ''' </summary>
    Public Overridable Function ApriDoc(strTipoDoc As String, nAnno As Integer, strSerie As String, lNumdoc As Integer) As Boolean
        Dim strParamAggiuntivi As String = ""
        Try
            strParamAggiuntivi = "APRI;" & strTipoDoc & ";" & nAnno.ToString.PadLeft(4, "0"c) & ";" & strSerie & ";" & lNumdoc.ToString.PadLeft(9, "0"c) & ";"
            If oCleFdin.bORTO_ChiamaBsjoboll Then
                oMenu.RunChild("BSJOBOLL", "CLSJOBOLL", oApp.Tr(Me, 128733978949317000, "Gestione Documenti orto"), DittaCorrente, "", "", Nothing, strParamAggiuntivi, True, True)
            Else
                If oCleFdin.IsDocRetail(strTipoDoc, nAnno, strSerie, lNumdoc) Then
                    oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 130021109295484106, "Gestione documenti di magazzino"), DittaCorrente, "", "", Nothing, strParamAggiuntivi, True, True)
                Else
                    If oCleFdin.IsDocRetailNew(strTipoDoc, nAnno, strSerie, lNumdoc) Then
                        oMenu.RunChild("BSREGSRE", "CLSREGSRE", oApp.Tr(Me, 129588203437744141, "Gestione retail"), DittaCorrente, "", "", Nothing, strParamAggiuntivi, True, True)
                    Else
                        oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128726153464687500, "Gestione documenti di magazzino"), DittaCorrente, "", "", Nothing, strParamAggiuntivi, True, True)
                    End If
                End If
            End If
            ApriDoc = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
#End Region

#Region "GestioneXml"
    ''' <summary>
    ''' Switches the XML side on (any non-zero status) or off (0). Turning it off hides the
    ''' controls, clears the invoice name and SdI id, and resets the XML values. Turning it on shows
    ''' the panels, selects the DDT rows tab and reloads the XML values. bDocLoad_Xml is set before
    ''' CentraPannelli so that the layout uses the new state. Returns True when it completes or
    ''' bBusFileOk is False, and False after a caught exception.
    ''' </summary>
    Public Overridable Function SetStatoXML(lStatus As Integer) As Boolean
        Try
            If bBusFileOk = False Then
                SetStatoXML = True
                Exit Function
            End If
            ' When the form is called from the FE console, the zoom button is always hidden, and
            ' on status non-zero the unlink button is hidden too, so the invoice can't be swapped
            ' from here.
            If bCalledFromConsFE = False Then
                GctlSetVisible(tlbXmlZoomFattElettrPass)
            Else
                tlbXmlZoomFattElettrPass.Visible = False
            End If
            If lStatus = 0 Then
                pnXML.Visible = False
                gbXmlDocRic.Visible = False
                tlbXmlDelFattElettrPass.Visible = False
                tlbXmlViewFattElettrPass.Visible = False
                tlbApriVisBF.Visible = False
                oCleFdin.NomeFattElettrPassiva_qq = ""
                oCleFdin.IdSdiFattElettrPassiva_qq = ""
                AzzeroValoriXml()
                bDocLoad_Xml = False
            Else
                GctlSetVisible(pnXML)
                GctlSetVisible(gbXmlDocRic)
                GctlSetVisible(tlbXmlViewFattElettrPass)
                If bCalledFromConsFE = False Then
                    GctlSetVisible(tlbXmlDelFattElettrPass)
                Else
                    tlbXmlDelFattElettrPass.Visible = False
                End If
                GctlSetVisible(tlbApriVisBF)
                '-------Gestione Tabs
                tsXml.BringToFront()
                tsXml.SelectedTabPage = tpXmlTabelle
                '-------Gestione Tabs
                tsXmlTabelle.SelectedTabPage = tpXmlDDT
                '-------Gestione Tabs
                tsXmlDDT_Singolo.SelectedTabPage = tpXmlDDT_Righe
                AggiornoValoriXml()
                bDocLoad_Xml = True
            End If
            CentraPannelli(False)
            If bDocLoad_Xml Or bDocLoad_Bus Then
                GctlSetVisEnab(tlbBottom, False)
            Else
                tlbBottom.Enabled = False
            End If
            SetStatoXML = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the combined grid and recomputes the DDT join level before any selection.
    ''' Automatic selection of the joined Business DDTs runs when the caller asks for it or when
    ''' bCollegamentoAutomaticoDDT is set.
    ''' </summary>
    Public Overridable Function SetStatoMix(bSelAutomDdt As Boolean) As Boolean
        Try
            If bBusFileOk = False Then
                SetStatoMix = True
                Exit Function
            End If
            '-------Aggiorno Valori Griglia
            AggiornoValoriMix()
            '--SE E' NECESSARIO EFFETTUO IL COLLEG. AUTOMATICO
            SetDdtJoinLevel()
            If bSelAutomDdt = True OrElse oCleFdin.bCollegamentoAutomaticoDDT Then SelJoinedDdtBus()
            SetStatoMix = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
#End Region

#Region "Toolbars"
    Public Overridable Sub tlbInfo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInfo.ItemClick
        Try
            ViewInfo()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub ViewInfo()
        ' The versions start as "0", so the message still shows a value if GetDbVer leaves them
        ' unset.
        Dim strDbVerCnv As String = "0"
        Dim strDbVerNTS As String = "0"
        Try
            oCleFdin.GetDbVer(strDbVerCnv, strDbVerNTS)
            oApp.MsgBoxInfo("Versione Programma: " & Me.ProductVersion.ToString & vbCrLf & "Versione Database: " & strDbVerCnv.ToString.Trim & " / " & strDbVerNTS.ToString & vbCrLf)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub


    ''' <summary>
    ''' Shows or hides the lower panels to match the tlbBottom toggle. The document management part
    ''' is built lazily, the first time pnVeboll is found to be Nothing. The focused-row handler is
    ''' then called with Nothing arguments to fill the lower panel for the current DDT row. There is
    ''' no Try here, so exceptions reach the caller.
    ''' </summary>
    Public Overridable Sub AggiornaVisibilitaPannelli()
        If tlbBottom.Down Then
            If pnVeboll Is Nothing Then InizializzaGestioneDocumenti()
            GctlSetVisible(pnBottom)
            GctlSetVisible(spSplitterBus)
            GctlSetVisible(pnXmlDDT_Singolo)
            GctlSetVisible(spXmlDDT_Splitter)
            grvDDT_NTSFocusedRowChanged(Nothing, Nothing)
        Else
            pnBottom.Visible = False
            spSplitterBus.Visible = False
            pnXmlDDT_Singolo.Visible = False
            spXmlDDT_Splitter.Visible = False
        End If
    End Sub

    Public Overridable Sub tlbCentraPannelli_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCentraPannelli.ItemClick
        CentraPannelli(True)
    End Sub


    ''' <summary>
    ''' Sizes pnBUS from pnMain. With pnMain 1000 wide: both sides loaded gives pnBUS 500; Business
    ''' only gives pnXML 0 and pnBUS 1000; XML only gives pnXML 1000 and pnBUS 0; neither gives both
    ''' 0. The / operator yields a Double that is converted to an integer width, so 1001 / 2 becomes
    ''' 500.
    ''' </summary>
    Public Overridable Sub CentraPannelli(bResetGrvRowHeight As Boolean)
        pnBUS.Width = pnMain.Width / 2

        If bDocLoad_Bus Then
            If bDocLoad_Xml Then
                pnBUS.Width = pnMain.Width / 2
            Else
                pnXML.Width = 0
                pnBUS.Width = pnMain.Width
            End If
        Else
            If bDocLoad_Xml Then
                pnXML.Width = pnMain.Width
                pnBUS.Width = 0
            Else
                pnXML.Width = 0
                pnBUS.Width = 0
            End If
        End If

        pnXmlDDT_Singolo.Height = pnXML.Height / 2
        pnBottom.Height = pnBUS.Height / 2

        If bDocLoad_Xml Or bDocLoad_Bus Then
            GctlSetVisEnab(tlbBottom, False)
        Else
            tlbBottom.Enabled = False
        End If

        '-- Reset altezza righe griglie
        If bResetGrvRowHeight Then
            grvDDT.RowHeight = 24
            grvIva.RowHeight = 24
            grvXmlDDT_Elenco.RowHeight = 24
            grvXmlFattCastIva.RowHeight = 24
            grvXmlFattScaden.RowHeight = 24
            grvXmlDDT_Righe.RowHeight = 24
            grvXmlDDTT_Iva.RowHeight = 24
        End If
    End Sub

    Public Overridable Sub tlbRileggiChiaviRegistro_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRileggiChiaviRegistro.ItemClick
        Try
            oCleFdin.LeggiRegistro()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbXmlZoomFattElettrPass_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbXmlZoomFattElettrPass.ItemClick
        Dim strFolderPMP As String
        Dim New_XML_nomeFattura As String
        Dim New_XML_idSdi As String
        Dim New_XML_Conto As Integer
        strFolderPMP = ""
        New_XML_nomeFattura = "" : New_XML_idSdi = "" : New_XML_Conto = 0
        ' strFolderPMP also serves as the error text buffer. After any failed step, it is shown
        ' only if not empty.
        If ZoomFattElettrPass(NTSCInt(edForn.Text), New_XML_nomeFattura, New_XML_idSdi, New_XML_Conto, strFolderPMP) Then
            '-- carica il nuovo xml solo se modificato
            If New_XML_nomeFattura <> XML_nomeFattura Then
                ' The form's XML_nomeFattura and XML_idSdi change only after ChekSelectedFatt
                ' accepts the choice. If LoadFattElettrPass then fails, they keep the new values.
                If ChekSelectedFatt(New_XML_nomeFattura, New_XML_idSdi, NTSCInt(edForn.Text), New_XML_Conto, strFolderPMP) Then
                    XML_nomeFattura = New_XML_nomeFattura
                    XML_idSdi = New_XML_idSdi

                    If LoadFattElettrPass(New_XML_nomeFattura, New_XML_idSdi, strFolderPMP) = False Then
                        If strFolderPMP <> "" Then
                            oApp.MsgBoxInfo(strFolderPMP)
                        End If
                    End If
                Else
                    If strFolderPMP <> "" Then
                        oApp.MsgBoxInfo(strFolderPMP)
                    End If
                End If
            End If
        Else
            If strFolderPMP <> "" Then
                oApp.MsgBoxInfo(strFolderPMP)
            End If
        End If
    End Sub

    Public Overridable Sub tlbXmlViewFattElettrPass_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbXmlViewFattElettrPass.ItemClick
        ViewFatturaElettronica(False)
    End Sub

    Public Overridable Sub tlbXmlDelFattElettrPass_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbXmlDelFattElettrPass.ItemClick
        ' The XML state is cleared first so that the mix refresh and the DDT join level are
        ' computed without the unlinked invoice.
        SetStatoXML(0)
        SetStatoMix(False)
    End Sub

    Public Overridable Sub tlbXmlExecJoin_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbXmlExecJoin.ItemClick
        Dim strMessaggioQuest As String = ""
        Dim dlgres As System.Windows.Forms.DialogResult
        ' Re-joining discards the user's current Business DDT selection, hence the confirmation.
        ' Passing True forces the automatic selection in SetStatoMix.
        strMessaggioQuest = "La riassociazione dei Ddt Xml con i Ddt Business comporterà" & vbCrLf & "la perdita dell'attuale selezione dei documenti Business." & vbCrLf & "Confermi la riassociazione ?"
        dlgres = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, strMessaggioQuest))
        If dlgres = Windows.Forms.DialogResult.Yes Then
            SetStatoMix(True)
        End If
    End Sub

    ''' <summary>
    ''' Wraps the interactive invoice picker of ocleBusf. The caller's outputs are taken from the
    ''' picker's series, alpha-protocol and protocol-number outputs: strSerieIvaDocExt becomes the
    ''' file name, strCodAlfProt the SdI id, and intNumProt the account. On an exception, strErrore
    ''' receives the message and the function returns False.
    ''' </summary>
    Public Overridable Function ZoomFattElettrPass(ByVal intOldConto As Integer, ByRef New_XML_nomeFattura As String, ByRef New_XML_idSdi As String, ByRef New_XML_Conto As Integer, ByRef strErrore As String) As Boolean
        Dim NewdDateReg As DateTime
        Dim New_nomeFattura As String
        Dim New_idSDI As String
        New_nomeFattura = "" : New_idSDI = "" : NewdDateReg = Nothing
        Dim intAnnoProt As Integer : Dim intNumProt As Integer
        intAnnoProt = 0 : intNumProt = 0
        Dim strSerieIvaDocExt As String : Dim strCodAlfProt As String
        strSerieIvaDocExt = "" : strCodAlfProt = ""

        Try
            If oCleFdin.ocleBusf.FattDiffInterattiva_ZoomFattElettrPass(intOldConto, strSerieIvaDocExt, strCodAlfProt, NewdDateReg, _
                                                                         New_nomeFattura, New_idSDI, intAnnoProt, intNumProt, strErrore) = False Then Return False
            New_XML_nomeFattura = strSerieIvaDocExt
            New_XML_idSdi = strCodAlfProt
            New_XML_Conto = intNumProt
            Return True
        Catch ex As Exception
            strErrore = ex.Message
            GestErr(ex, Me)
        End Try
    End Function
#End Region

End Class

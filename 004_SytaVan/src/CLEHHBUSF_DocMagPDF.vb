' Produces PDF copies of the current warehouse document and builds the key values used to file it
' automatically in the document archive. DocMag_GeneraPDF picks a report and a dataset from the
' header row, which is row 0 of the entity's TESTA table. It builds one selection formula, asks
' the menu object for the print jobs, and passes each eligible job to StampaPdf, which writes the
' file and collects its path. The toolbar entry runs DocMag_FascicolazioneAutomatica, which fills
' the key list through DocMag_CreaArrayValoriChiaviPerFascicolazioneAutomatica and then checks and
' performs the filing. The document number always comes from DocMag_Ordini_Testa_GetCampoNumero.
Imports System.IO
Imports Lanveren.BusinessFile.Framework.Document.Services.v1
Imports Lanveren.BusinessFile.Framework.Document.Services.v1.Model

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Variabili"

#End Region

#Region "Metodi"

#Region "Integrazione documenti di Magazzino"

    ''' <summary>
    ''' Returns True once the job loop ends, even if no PDF was written. It returns False when the
    ''' type is excluded, when the multireport check fails, when no jobs come back, or when an
    ''' exception is handled, since the Boolean default is then returned.
    ''' </summary>
    Public Overridable Function DocMag_GeneraPDF(ByRef listaPDF() As String) As Boolean
        Dim strNomeDataSet As String = ""
        Dim strNomeReport As String = "BSVEBOLL.rpt"
        Dim strNomeFile As String
        Dim pvrNum As String
        Dim i As Integer
        Dim strSelectionFormula As String = ""
        Dim nPjob As Object
        Dim PJOB As Integer = 0
        Dim nRis As Integer
        Dim strPath As String = ""
        Dim oMov As CLEVEBOLL = Nothing
        Dim oMenu As CLE__MENU = Nothing
        Dim ctlName As String = "bsveboll"
        Dim bAvviatoConReportPers As Boolean = False
        Dim bVisMultiReport As Boolean = False
        Dim nomeFile As String = ""

        Try
            ' The array starts with one empty slot. StampaPdf grows it by one and writes into the
            ' slot before the new last one, so the last element always stays empty; two files give
            ' {path1, path2, Nothing}.
            ReDim listaPDF(0)

            oMov = CType(Entity, CLEVEBOLL)
            oMenu = CType(oApp.oMenu, CLE__MENU)

            ' Documents of type "U" stop here with a message, before any report or dataset is
            ' chosen.
            If oMov.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString.ToUpper = "U" Then
                GestMessaggi("", False, "Per gli scarichi a produzione non è ammessa l'archiviazione automatica")
                Return False
            End If


            ' Dataset rule: a non-zero et_valuta gives Reports3; otherwise et_scorpo "S" gives
            ' Reports2, and anything else gives Reports1. Each report case below repeats the same
            ' three-way test.
            If CLN__STD.NTSCInt(oMov.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                strNomeDataSet = "Reports3"
            Else
                If oMov.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                    strNomeDataSet = "Reports2"
                Else
                    strNomeDataSet = "Reports1"
                End If
            End If

            'seleziona report
            Select Case oMov.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString.ToUpper
                ' Each group of types maps to a report family with a currency variant, a scorpo
                ' variant and a plain variant. For example, type B with et_valuta 0 and et_scorpo
                ' "S" gives BSVEBOLC.RPT. A type outside every case keeps the initial
                ' BSVEBOLL.rpt.
                Case "E", "C", "J", "L", "A", "N"
                    If CLN__STD.NTSCInt(oMov.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        strNomeReport = "BSVEFATV.RPT"
                    Else
                        If oMov.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            strNomeReport = "BSVEFATC.RPT"
                        Else
                            strNomeReport = "BSVEFATI.RPT"
                        End If
                    End If
                Case "B", "M", "Z", "T"
                    If CLN__STD.NTSCInt(oMov.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        strNomeReport = "BSVEBOLV.RPT"
                    Else
                        If oMov.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            strNomeReport = "BSVEBOLC.RPT"
                        Else
                            strNomeReport = "BSVEBOLL.RPT"
                        End If
                    End If
                Case "W"
                    If CLN__STD.NTSCInt(oMov.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        strNomeReport = "BSVEPRBV.RPT"
                    Else
                        If oMov.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            strNomeReport = "BSVEPRBC.RPT"
                        Else
                            strNomeReport = "BSVEPRBN.RPT"
                        End If
                    End If
                Case "F", "I"
                    If CLN__STD.NTSCInt(oMov.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        strNomeReport = "BSVERIFV.RPT"
                    Else
                        If oMov.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            strNomeReport = "BSVERIFC.RPT"
                        Else
                            strNomeReport = "BSVERIFI.RPT"
                        End If
                    End If
                Case "S"
                    If CLN__STD.NTSCInt(oMov.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        strNomeReport = "BSVEFRFV.RPT"
                    Else
                        If oMov.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            strNomeReport = "BSVEFRFC.RPT"
                        Else
                            strNomeReport = "BSVEFRFI.RPT"
                        End If
                    End If
            End Select

            'carica pvrnum
            pvrNum = ""
            ' The number is built only for type A when bGestPVR is set. Otherwise pvrNum stays
            ' empty, and the NUMCLIPVR formula below receives ''.
            If oMov.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString.ToUpper = "A" AndAlso oMov.bGestPVR Then
                pvrNum = oMenu.GetSettingBus("OPZIONI", ".", ".", "NsNumCliPVR", "", " ", "")
                ' Left-pads the setting to six characters, so "123" becomes "000123". A value of
                ' six or more characters is left as it is, because the loop bound is then below 1.
                For i = 1 To 6 - Len(pvrNum)
                    pvrNum = "0" & pvrNum
                Next
                ' The two-character prefix depends on the document currency being zero and on the
                ' current currency being EUR. With et_valuta 0 under EUR, "000123" becomes
                ' "03000123"; with a non-zero et_valuta it becomes "01000123".
                If CLN__STD.NTSCInt(oMov.dsShared.Tables("TESTA").Rows(0)("et_valuta")) = 0 Then
                    pvrNum = (IIf(oApp.ValutaCorrente = "EUR", "03", "01")).ToString & pvrNum
                Else
                    pvrNum = (IIf(oApp.ValutaCorrente = "EUR", "01", "03")).ToString & pvrNum
                End If
                ' The check value from calcolaPVRCheck is computed on the prefixed string and then
                ' appended to it.
                pvrNum &= CLN__STD.calcolaPVRCheck(pvrNum)

            End If

            'seleziona record da stampare
            oMov.RunQueryBeforePrint("BSVEBOLL")

            'seleziona record da stampare
            strSelectionFormula = "{MOVMAG.codditt} = '" & oMov.strDittaCorrente & "'" &
                " And {MOVMAG.mm_anno} = " & oMov.dsShared.Tables("TESTA").Rows(0)("et_anno").ToString &
                " AND {MOVMAG.mm_numdoc} = " & DocMag_Ordini_Testa_GetCampoNumero(oMov.dsShared.Tables("TESTA").Rows(0)).ToString() &
                " AND {MOVMAG.mm_serie} = '" & oMov.dsShared.Tables("TESTA").Rows(0)("et_serie").ToString & "'" &
                " AND {MOVMAG.mm_tipork} = '" & oMov.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString & "'" &
                " AND {MOVMAG.mm_stasino} <> 'N'"

            'Verifica se bisogna gestire il caso in cui in testata è presente
            '  il codice AS400 relativo al magazzino del forzato
            If oMov.bUsaKeyMag Then
                ' The KEYMAG join condition is added only when bUsaKeyMag is set.
                strSelectionFormula &= " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"
            End If


            ' Type B documents also exclude rows whose mm_stasino is 'D', in addition to the 'N'
            ' rows excluded for every type.
            If oMov.dttET.Rows(0)("et_tipork").ToString = "B" Then
                strSelectionFormula &= " AND {MOVMAG.mm_stasino}<>'D'"
            End If

            ' Switches to the "_BF" control name when that branch is enabled. The chosen name
            ' feeds both VisualizzaFormMultireport and ReportPEInit.
            If ocldHhBusF.UsaRamoReportPers(ctlName & "_BF") Then
                ctlName &= "_BF"
            End If

            bVisMultiReport = VisualizzaFormMultireport(ctlName, CLN__STD.NTSCStr(oMov.dsShared.Tables("TESTA").Rows(0)("et_tipork")))

            ' Showing the multireport form needs a calling form, so with no caller the archiving
            ' is refused. Otherwise the force-no-view flag is set to the inverse of the display
            ' choice before the jobs are initialized.
            If bVisMultiReport And FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione documenti di magazzino in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            Else
                oMenu.oCrpe.LANVEREN_bForceNoViewFormMultireport = Not bVisMultiReport
            End If


            'primo report
            nPjob = oMenu.ReportPEInit(oMov.strDittaCorrente, FormChiamante, ctlName, strNomeDataSet, oMov.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString, 0, 0, strNomeReport)

            ' The flag is restored right after initialization, and again in Finally, so the early
            ' returns and the exception path also reset it.
            RestoreDefaultForceNoViewFormMultireport()

            ' Nothing means no print jobs were prepared, so there is nothing to export.
            If nPjob Is Nothing Then
                Return False
            End If

            ' nPjob is a two-dimensional array in which each column i is one report. Row 0 holds
            ' the job handle, row 2 holds a custom selection formula, and rows 3 to 12 hold
            ' formula names. The loop starts at column 1.
            For i = 1 To UBound(nPjob, 2)
                Dim bSaltaReport As Boolean = False
                ' A job with a non-blank custom selection formula is skipped with a message. The
                ' one exception is the value "userep1selectionformula", compared
                ' case-insensitively.
                If Not nPjob.GetValue(2, i) Is Nothing AndAlso nPjob.GetValue(2, i).Trim() <> "" AndAlso (CType(nPjob.GetValue(2, i), String)).ToLower() <> "userep1selectionformula" Then
                    'Report con criteri di selezione modificati con registro. Non archivio in BusinessFile
                    GestMessaggi("MSG_INFO", False, "Nella gestione documenti di magazzino c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                    Continue For
                End If

                If oMov.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString = "B" Then
                    ' Type B documents get PREZZOINBOLLA from xx_przbol, and type A documents get
                    ' NUMCLIPVR from pvrNum. Both values are quoted as string literals.
                    PJOB = oMenu.PESetFormula(CLN__STD.NTSCInt(nPjob.GetValue(0, i)), "PREZZOINBOLLA", "'" & oMov.dsShared.Tables("TESTA").Rows(0)("xx_przbol").ToString & "'")
                End If

                If oMov.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString = "A" Then
                    PJOB = oMenu.PESetFormula(CLN__STD.NTSCInt(nPjob.GetValue(0, i)), "NUMCLIPVR", "'" & pvrNum & "'")
                End If

                ' Every job receives the same selection formula built above.
                PJOB = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(nPjob.GetValue(0, i)), strSelectionFormula)

                ' Each non-blank name in rows 3 to 12 needs a value from hhdttFormule. A missing
                ' or empty table, or any exception, marks the job to be skipped. Exit For leaves
                ' only this nRis loop.
                For nRis = 3 To 12
                    If Trim(CStr(nPjob.GetValue(nRis, i))) <> "" Then
                        Try
                            If hhdttFormule Is Nothing Then
                                'Report con criteri di selezione modificati con registro. Non archivio in BusinessFile
                                GestMessaggi("MSG_INFO", False, "Nella gestione documenti di magazzino c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                                bSaltaReport = True
                                Exit For
                            End If

                            If hhdttFormule.Rows.Count = 0 Then
                                'Report con criteri di selezione modificati con registro. Non archivio in BusinessFile
                                GestMessaggi("MSG_INFO", False, "Nella gestione documenti di magazzino c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                                bSaltaReport = True
                                Exit For
                            End If

                            Dim z As Integer = 0
                            Dim strValoreTrovato As String = ""
                            ' Scans every row, so when several rows share the same FormulaNome the
                            ' last one wins. With no match, the formula is set to CStrSQL of an
                            ' empty string.
                            For z = 0 To hhdttFormule.Rows.Count - 1
                                If CLN__STD.NTSCStr(hhdttFormule.Rows(z)("FormulaNome")) = CType(nPjob.GetValue(nRis, i), String) Then
                                    strValoreTrovato = CLN__STD.NTSCStr(hhdttFormule.Rows(z)("Valore"))
                                End If
                            Next
                            PJOB = oMenu.PESetFormula(CLN__STD.NTSCInt(nPjob.GetValue(0, i)), CType(nPjob.GetValue(nRis, i), String), CLN__STD.CStrSQL(strValoreTrovato))
                        Catch ex As System.Exception
                            'Report con criteri di selezione modificati con registro. Non archivio in BusinessFile
                            GestMessaggi("MSG_INFO", False, "Nella gestione documenti di magazzino c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                            bSaltaReport = True
                            Exit For
                        End Try
                    End If
                Next

                ' A skipped job produces no PDF, and the loop moves on to the next column.
                If bSaltaReport Then
                    Continue For
                End If

                ' Year, number, series and type are joined with no separator. Company D1, year Y,
                ' number 15, series X and type B give "BNVEBOLL_D1_Y15XB", and StampaPdf then
                ' appends "_" and the job index.
                nomeFile = "BNVEBOLL" & "_" &
                            oMov.strDittaCorrente & "_" &
                            oMov.dsShared.Tables("TESTA").Rows(0)("et_anno").ToString &
                            DocMag_Ordini_Testa_GetCampoNumero(oMov.dsShared.Tables("TESTA").Rows(0)).ToString() &
                            oMov.dsShared.Tables("TESTA").Rows(0)("et_serie").ToString &
                            oMov.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString

                ' PJOB is passed ByRef as nRis and is overwritten with the export status codes.
                ' strPath ends up holding the last attempted file path.
                StampaPdf(listaPDF, nomeFile:=nomeFile, i:=i, nPjob:=nPjob, nRis:=PJOB, strPath:=strPath, oMenu:=oMenu)

            Next i

            Return True

        Catch ex As Exception
            GestException(ex)
        Finally
            RestoreDefaultForceNoViewFormMultireport()
        End Try

    End Function

    ''' <summary>
    ''' Does nothing when the job handle in row 0 is 0. Otherwise it exports the job to oApp.AscDir
    ''' under nomeFile_i.pdf, so each job index gets its own file.
    ''' </summary>
    Private Sub StampaPdf(ByRef listaPDF() As String, nomeFile As String, i As Integer, nPjob As Object, ByRef nRis As Integer, ByRef strPath As String, ByRef oMenu As CLE__MENU)

        Dim bExistFile As Boolean = False

        If CLN__STD.NTSCInt(nPjob.GetValue(0, i)) <> 0 Then
            strPath = Path.Combine(oApp.AscDir, nomeFile & "_" & i & ".pdf")


            ' ReportbPDF is set only around the three calls, which run in this order: set the
            ' output path, run the job, close it.
            oMenu.ReportbPDF = True
            nRis = oMenu.ReportPDF(CLN__STD.NTSCInt(nPjob.GetValue(0, i)), strPath)
            nRis = oMenu.ReportPEVaiPDF(CLN__STD.NTSCInt(nPjob.GetValue(0, i)))
            nRis = oMenu.ReportPEClosePDF(CLN__STD.NTSCInt(nPjob.GetValue(0, i)))
            oMenu.ReportbPDF = False

            ' The path is added only when the file exists on disk, so a failed export leaves
            ' listaPDF unchanged.
            bExistFile = My.Computer.FileSystem.FileExists(strPath)


            If bExistFile Then
                ReDim Preserve listaPDF(UBound(listaPDF) + 1)
                listaPDF(UBound(listaPDF) - 1) = strPath
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only when the Me(...) check and bVisualizzaTastoArchiviazione both allow it, and when
    ''' DocMag_TestEventiBusinessFilePossibili(True, False) succeeds. It then files the document and
    ''' shows the folder, using the info object that the filing call fills.
    ''' </summary>
    Public Overridable Sub DocMag_VisualizzaFascicoloAutomaticoDaToolbar()

        Dim info As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim bNewSalv As Boolean = False
        Dim ord As CLEVEBOLL = Nothing

        Try

            If Not Me("DocMag_VisualizzaFascicoloAutomaticoDaToolbar") Then Return
            If Not bVisualizzaTastoArchiviazione Then Return

            ord = CType(Me.Entity, CLEVEBOLL)

            If Not DocMag_TestEventiBusinessFilePossibili(True, False) Then Return

            ' The entity's new-document state is passed to the filing as its bTemporaneo argument.
            If ord.bNew Then
                bNewSalv = True
            Else
                bNewSalv = False
            End If

            'Effettua la fascicolazione automatica
            If Not DocMag_FascicolazioneAutomatica(CLN__STD.NTSCStr(ord.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")),
                                                   CLN__STD.NTSCStr(ord.dsShared.Tables("TESTA").Rows(0).Item("et_serie")),
                                                   bNewSalv,
                                                   info,
                                                   True) Then
                Return
            End If

            'visualizza il fascicolo
            VisualizzaFascicoloAutomatico("DOC_MAG", info)

        Catch ex As System.Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The three steps run in order, and the first one that fails returns False. An exception is
    ''' handled and also yields False through the Boolean default.
    ''' </summary>
    Public Overridable Function DocMag_FascicolazioneAutomatica(ByVal tipoDoc As String,
                                                                ByVal serie As String,
                                                                ByVal bTemporaneo As Boolean,
                                                                ByRef informazioniFascicolazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                                                                ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try

            ' A fresh object is assigned to the ByRef parameter before any step runs, so the
            ' caller always receives a new instance, even when a later step fails.
            informazioniFascicolazione = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            'Creazione array valori chiave
            If Not DocMag_CreaArrayValoriChiaviPerFascicolazioneAutomatica(tipoDoc, informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            'Verifica se la fascicolazione automatica è possibile
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "DOC_MAG", tipoDoc, serie, "*", bVisMsgFascicolazioneNonAmmessa) Then Return False

            'Esegue la fascicolazione automatica
            If Not EseguiFascicolazioneAutomatica("DOC_MAG", tipoDoc, bTemporaneo, informazioniFascicolazione) Then Return False

            Return True

        Catch ex As System.Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function DocMag_CreaArrayValoriChiaviPerFascicolazioneAutomatica(tipoDoc As String, ByRef listaInformazioniFascicolazione As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        Dim doc As CLEVEBOLL = Nothing
        Dim codDitta As String = ""
        Dim tipork As String = ""
        Dim anno As Integer = 0
        Dim serie As String = ""
        Dim numReg As Integer = 0
        Dim dttMov As DataTable = Nothing
        Dim dataRegef As Date = #01/01/1900#
        Dim numRegef As Integer = 0
        Dim idSdi As String = ""
        Dim nomeFattElettrPass As String = ""
        Dim bFattElPecLegata As Boolean = False

        Try

            ' Returns before the list is replaced, so on this path the caller's list is left as it
            ' was passed.
            If Not Test_BusinessFile() Then Return False

            ' The new list is created before the entity checks, so every later False return leaves
            ' the caller with an empty list.
            listaInformazioniFascicolazione = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

            doc = CType(Me.Entity, CLEVEBOLL)
            ' Guards against a missing dataset, a dataset with no tables, or a header table with
            ' no rows.
            If doc.dsShared Is Nothing OrElse doc.dsShared.Tables.Count = 0 OrElse doc.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            codDitta = CLN__STD.NTSCStr(doc.dsShared.Tables("TESTA").Rows(0).Item("codditt"))
            tipork = CLN__STD.NTSCStr(doc.dsShared.Tables("TESTA").Rows(0).Item("et_tipork"))
            anno = CLN__STD.NTSCInt(doc.dsShared.Tables("TESTA").Rows(0).Item("et_anno"))
            serie = CLN__STD.NTSCStr(doc.dsShared.Tables("TESTA").Rows(0).Item("et_serie"))
            numReg = DocMag_Ordini_Testa_GetCampoNumero(doc.dsShared.Tables("TESTA").Rows(0))

            ' Reloads the stored header to read tm_datregef and tm_numregef. When no row comes
            ' back, the initial defaults stay and the e-invoice lookup below is skipped.
            dttMov = ocldHhBusF.DocMag_GetTesta(codDitta, tipork, anno, serie, numReg)

            If dttMov IsNot Nothing AndAlso dttMov.Rows.Count > 0 Then
                dataRegef = CLN__STD.NTSCDate(dttMov.Rows(0).Item("tm_datregef"))
                numRegef = CLN__STD.NTSCInt(dttMov.Rows(0).Item("tm_numregef"))
            End If

            ' The link check runs only for a positive registration number. A failing lookup aborts
            ' the key creation with False.
            If numRegef > 0 Then

                If Not ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(codDitta, dataRegef, numRegef, bFattElPecLegata, nomeFattElettrPass, idSdi) Then Return False

                ' When no invoice is linked, the name and idSdi are cleared, so the keys carry
                ' empty values.
                If Not bFattElPecLegata Then

                    nomeFattElettrPass = ""
                    idSdi = ""

                End If

            End If

            ' Keys are built from the database name, the header key fields, the CORPO rows, the
            ' registration data and the e-invoice data. A failure returns False.
            If Not CLEHHCRAR.DocMag_CreazioneChiaviFascicolazione(CType(oApp.Db, CLA__DBAS).Nome, codDitta, tipork, anno, serie, numReg, doc.dsShared.Tables("CORPO"), numRegef, dataRegef, nomeFattElettrPass, idSdi, listaInformazioniFascicolazione) Then Return False

            Return True

        Catch ex As System.Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Restituisce il numero in relazione a un documento di acquisto
    ''' </summary>
    ''' <param name="drTesta">Riga della testata di documento</param>
    Public Overridable Function DocMag_Ordini_Testa_GetCampoNumero(ByVal drTesta As DataRow) As Integer

        Dim numdoc As Integer = 0

        ' A Nothing row gives 0.
        If drTesta Is Nothing Then Return numdoc

        ' Reads et_numdoc. If accessing it throws, for example because the row's table has no such
        ' column, it falls back to et_numcom.
        Try
            numdoc = CLN__STD.NTSCInt(drTesta("et_numdoc"))
        Catch ex As Exception
            numdoc = CLN__STD.NTSCInt(drTesta("et_numcom"))
        End Try

        Return numdoc

    End Function

    ''' <summary>
    ''' Restituisce il numero in relazione a un documento di acquisto
    ''' </summary>
    ''' <param name="drCorpo">Riga del corpo di documento</param>
    Public Overridable Function DocMag_Ordini_Corpo_GetCampoNumero(ByVal drCorpo As DataRow) As Integer

        Dim numdoc As Integer = 0

        ' A Nothing row gives 0.
        If drCorpo Is Nothing Then Return numdoc

        ' Reads ec_numdoc, and falls back to ec_numcom when that access throws.
        Try
            numdoc = CLN__STD.NTSCInt(drCorpo("ec_numdoc"))
        Catch ex As Exception
            numdoc = CLN__STD.NTSCInt(drCorpo("ec_numcom"))
        End Try

        Return numdoc

    End Function

    Public Overridable Function DocMag_VisualizzaFattElettrPass(codditt As String,
                                                                anno As Short,
                                                                tipork As String,
                                                                serie As String,
                                                                numDoc As Integer,
                                                                nomeFattElettrPass As String,
                                                                idSdi As String) As Boolean

        Dim bFattElPecLegata As Boolean = False

        Try

            ''Verifica se il documento è legato a una fattura elettronica passiva e ne recupera il nomeFile
            If Not DocMag_IsLegataConFattElettrPassiva(Me.Entity.strDittaCorrente,
                                                   anno,
                                                   tipork,
                                                   serie,
                                                   numDoc,
                                                   nomeFattElettrPass,
                                                   idSdi,
                                                   bFattElPecLegata) Then

                ' A failed lookup is treated the same as "not linked", so the user gets the
                ' message below instead of an exception.
                bFattElPecLegata = False

            End If

            If Not bFattElPecLegata Then
                GestMessaggi("", False, "Nessuna fattura elettronica passiva è legata al documento")
                Return False
            End If

            ' The invoice is rendered from nomeFattElettrPass and idSdi as they stand after the
            ' lookup. A rendering failure returns False.
            If Not FattElettrPassive_Renderizzazione(nomeFattElettrPass, idSdi) Then Return False

            Return True

        Catch ex As System.Exception
            ' The exception is handled here, and False is returned explicitly.
            GestException(ex)
            Return False
        End Try

    End Function

#End Region

#End Region

End Class

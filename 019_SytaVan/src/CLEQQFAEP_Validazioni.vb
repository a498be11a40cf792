' Handles received electronic invoices: it starts a workflow process for an invoice, validates
' accounting data, and reads and sends SDI notifications through PEC. FEPassiva_AttivaWorkflow
' reads the process template from the parameters and checks the process state. It then creates an
' instance, prints the invoice with FEPA_GeneraPDF (which calls StampaPdf once per report job),
' adds the downloaded attachments and saves all files into the workflow.
' InviaNotificaAttivaASdiTramitePec gets a numerator from TrovaNumeratoreNotificaFattPass, builds
' the outcome XML and sends it. LeggiParametri and LeggiParametriProvider run before any
' GestorePEC call, and oApp.AscDir is the shared working folder for PDFs, attachments and
' notification files.
Imports System.IO.File
Imports SytaVan.CLN__STD
Imports System.IO
Imports ZalvoLia
Imports SytaVan.CLEHHBUSF
Imports HHFattEl

Partial Public Class CLEQQFAEP
    Inherits CLE__BASE

    ''' <summary>
    ''' Succeeds only when nIdProcesIst is 0 on entry and the instance is created, the PDFs are
    ''' printed and they are stored in the workflow. Each failure puts its own message in front of
    ''' whatever Errore already holds, so callers can gather messages for several invoices in one
    ''' string.
    ''' </summary>
    Public Overridable Function FEPassiva_AttivaWorkflow(ByVal nomeFattture As String, ByVal idSdi As String, ByVal idDatiGenerali As String, ByVal FormChiamante As FRM__CHIL, ByRef nIdProcesIst As Integer, ByRef Errore As String) As Boolean
        Dim listaPraticheAllegatiPerNotifiche As New ArrayList
        Dim listaPraticheNotifiche As New ArrayList
        Dim idProcesso As Integer = 0
        Dim est_template_processo As String = ""
        Dim est_descrizione_processo As String = ""
        Dim est_rif_prat_collegate As String = ""
        Dim istanze_processo As String = ""
        Dim errWf As String = ""
        Try
            ' A nonzero nIdProcesIst means the invoice already has a process, so nothing is
            ' created and the last Else rejects the call.
            If nIdProcesIst = 0 Then
                '--- Attivazione processo
                If GetParamFE(strDittaCorrente, 0, PARAMETRO_WORKFLOW_PROCESSO, est_template_processo, est_descrizione_processo, est_rif_prat_collegate) = True AndAlso (est_template_processo = "" Or CLN__STD.NTSCInt(est_template_processo) <= 0) Then
                    ' This rejection needs a successful parameter read whose template value is
                    ' blank or converts to zero or less, for example "0".
                    Errore = "Elaborazione fattura '" & nomeFattture & "' - Valorizzare il parametro per associare il processo al workFlow" & Environment.NewLine & Errore
                    Return False
                End If
                ' The template value, converted to an integer, is the process id used for the
                ' state check and for instance creation.
                idProcesso = CLN__STD.NTSCInt(est_template_processo)
                Dim stato As String = oCldFaep.GetStatoWorkFlowProcesBF(idProcesso.ToString)
                ' Only states "I" and "D" block the process; any other state returned for it goes
                ' ahead.
                If stato = "I" Or stato = "D" Then
                    Errore = "Elaborazione fattura '" & nomeFattture & "' - Il processo è in stato " & If(stato = "I", "'Incompleto'", "'Dismesso'") & ", non è possibile utilizzarlo. Verificare le impostazioni nei parametri di business file. " & Environment.NewLine & Errore
                    Return False
                End If
                ' nIdProcesIst is checked right after this call, and a value above zero is taken
                ' as the new instance.
                CType(oCleComm, CLELBMENU).WfCreaIstanzaProcesso(idProcesso, nIdProcesIst, 0, 0, listaPraticheAllegatiPerNotifiche, True, listaPraticheNotifiche, "")
                If nIdProcesIst > 0 Then
                    '--- Generazione PDF
                    Dim aPdf() As String = Nothing
                    ' aPdf comes back with one trailing empty slot, and the PDFs that were
                    ' produced sit before it.
                    If FEPA_GeneraPDF(aPdf, idDatiGenerali, FormChiamante, nomeFattture) = True Then
                        ' Attachments are downloaded into the same AscDir folder where StampaPdf
                        ' writes the printed PDFs.
                        Dim path As String = oApp.AscDir
                        Dim aAllegati() As String = Nothing
                        If ocleBusf.FattElettrPassive_ScaricaAllegati(CLN__STD.NTSCStr(nomeFattture), CLN__STD.NTSCStr(idSdi), path, False, False, aAllegati) = True AndAlso
                            (Not aAllegati Is Nothing AndAlso aAllegati.Length > 0) Then
                            ' Inserisco nella lista dei PDF anche gli allegati della fattura
                            For Each sAllegato As String In aAllegati
                                If sAllegato <> "" Then
                                    ' Growing by one and writing to the second-last slot keeps the
                                    ' trailing empty slot. For example, [p1, ""] becomes [p1, a1,
                                    ' ""].
                                    ReDim Preserve aPdf(UBound(aPdf) + 1)
                                    aPdf(UBound(aPdf) - 1) = sAllegato
                                End If
                            Next
                        End If
                        ' The invoice is linked to the new instance before its files are saved
                        ' into the workflow.
                        oCldFaep.AggiornaFaepworkFlow(strDittaCorrente, nomeFattture, idSdi, nIdProcesIst)
                        'inserisco all'interno del work flow file - processo i pdf della Fatt El pass con i pdf dell'azione
                        If ocleBusf.WorkFlow_Salvataggiofepa(nIdProcesIst.ToString, aPdf, errWf) = False Then
                            ' Here the save detail errWf replaces any earlier Errore text instead
                            ' of being put in front of it.
                            Errore = "Elaborazione fattura '" & nomeFattture & "' - Errore nel salvataggio. " & Environment.NewLine & errWf
                            Return False
                        End If
                    Else
                        ' FEPA_GeneraPDF reports its own exceptions through GestErr, so Errore
                        ' gets only this generic print message.
                        Errore = "Elaborazione fattura '" & nomeFattture & "' - Errore nella stampa. " & Environment.NewLine & Errore
                        Return False
                    End If
                Else
                    Errore = "Elaborazione fattura '" & nomeFattture & "' - Errore nella creazione del processo. " & Environment.NewLine & Errore
                    Return False
                End If
            Else
                Errore = "Elaborazione fattura '" & nomeFattture & "' - Esiste già un processo attivo per la fattura selezionata. " & Environment.NewLine & Errore
                Return False
            End If
            Return True
        Catch ex As Exception
            ' The exception message gets the same invoice prefix as the other failures, and
            ' earlier text in Errore is kept after it.
            Errore = "Elaborazione fattura '" & nomeFattture & "' - " & ex.Message & Environment.NewLine & Errore
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prints the received invoice through the report engine and adds each exported PDF path to
    ''' listaPDF. It returns False only when the jobs can't be initialised or an exception occurs,
    ''' so True may come back with no PDF at all.
    ''' </summary>
    Public Overridable Function FEPA_GeneraPDF(ByRef listaPDF() As String, ByVal sID_DatiGenerali As String, ByVal FormChiamante As FRM__CHIL, ByVal nomeFattture As String) As Boolean
        Dim aJob As Object
        Dim pagine As Integer = 0
        Dim sFiltro As String = ""
        Dim strPath As String = ""
        Dim template As String = "BSQQFAEP"
        Dim nomeInterno As String = ""
        Dim descrizione As String = "BSQQFAEP.RPT"
        Dim NomeFile As String = ""
        Try

            ' One empty slot is the starting point for the append pattern used by StampaPdf and by
            ' the attachment loop in FEPassiva_AttivaWorkflow.
            ReDim listaPDF(0)
            ' The template becomes "BSQQFAEP_BF" when the custom report branch is enabled, while
            ' descrizione keeps the base RPT name.
            If ocleBusf.ocldHhBusF.UsaRamoReportPers(template & "_BF") Then
                template = template & "_BF"
            End If
            nomeInterno = "Reports1"
            ' The selection formula takes sID_DatiGenerali as it is, so it may hold a comma list.
            ' For example, "12" gives {LANBERIA_FE_DatiGenerali.ID_DatiGenerali} IN [12].
            sFiltro = "{LANBERIA_FE_DatiGenerali.ID_DatiGenerali} IN [" & sID_DatiGenerali & "]"
            aJob = CType(oApp.oMenu, CLE__MENU).ReportPEInit(oApp.Ditta, FormChiamante, template, nomeInterno, "", 0, 0, descrizione, False, "Fattura Ricevuta", False)
            If aJob Is Nothing Then
                Return False
            End If
            ' The job array is two-dimensional: row 0 holds the job handles, and columns run from
            ' 1 to the upper bound of the second dimension, so column 0 is never printed.
            For n As Integer = 1 To UBound(CType(aJob, Array), 2)
                pagine = CType(oApp.oMenu, CLE__MENU).PESetSelectionFormula(NTSCInt(CType(aJob, Array).GetValue(0, n)), sFiltro)
                ' Every job uses the invoice name as base, and StampaPdf adds the job index. For
                ' example, invoice "FT1" with job 2 gives FT1_2.pdf.
                NomeFile = nomeFattture
                StampaPdf(listaPDF, NomeFile, n, aJob, pagine, strPath, CType(oApp.oMenu, CLE__MENU))
            Next

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Exports one report job to a PDF in AscDir and appends the path to listaPDF only if the file
    ''' really exists afterwards.
    ''' </summary>
    Private Sub StampaPdf(ByRef listaPDF() As String, nomeFile As String, i As Integer, nPjob As Object, ByRef nRis As Integer, ByRef strPath As String, ByRef oMenu As CLE__MENU)
        ' A zero handle in the job column means there is nothing to print for that column.
        If NTSCInt(CType(nPjob, Array).GetValue(0, i)) = 0 Then Exit Sub

        strPath = Path.Combine(oApp.AscDir, nomeFile & "_" & i & ".pdf")
        '------- PDF
        oMenu.ReportbPDF = True
        ' Export target, run and close must come in this order, and nRis keeps only the result of
        ' the last step.
        nRis = oMenu.ReportPDF(NTSCInt(CType(nPjob, Array).GetValue(0, i)), strPath)
        nRis = oMenu.ReportPEVaiPDF(NTSCInt(CType(nPjob, Array).GetValue(0, i)))
        nRis = oMenu.ReportPEClosePDF(NTSCInt(CType(nPjob, Array).GetValue(0, i)))
        oMenu.ReportbPDF = False
        ' A failed export leaves listaPDF unchanged, so the caller sees fewer entries rather than
        ' an error.
        If My.Computer.FileSystem.FileExists(strPath) Then
            ReDim Preserve listaPDF(UBound(listaPDF) + 1)
            listaPDF(UBound(listaPDF) - 1) = strPath
        End If
    End Sub

    ''' <summary>
    ''' Accepts a causal only if its TABCAUC row has tb_tipreg "A". Type "F" also needs tb_segnoiva
    ''' "D", type "N" needs tb_segnoiva "A", and any other type passes on the tb_tipreg check alone.
    ''' For example, type "n" with tb_segnoiva "D" is rejected, because comparisons are
    ''' case-insensitive. Each rejection raises a remote event with the reason, and an exception
    ''' yields False after GestErr.
    ''' </summary>
    Public Overridable Function IsCausaleContabCoerente(ByVal codCausaleContab As Integer, ByVal tipoDocFatt As String) As Boolean
        Dim dtCausContab As New DataTable
        Dim errore As NTSEventArgs
        Dim strCausContab As String = ""

        Try
            If oCldFaep.ValCodiceDb(codCausaleContab.ToString, strDittaCorrente,
                                      "TABCAUC", "0", strCausContab, dtCausContab, "", "", "") = False Then
                ' A failed lookup returns False without raising a message of its own.
                Return False
            Else
                If dtCausContab Is Nothing OrElse dtCausContab.Rows.Count = 0 Then
                    errore = New NTSEventArgs("", "La causale " & codCausaleContab & " non è stata trovata nel sistema")
                    ThrowRemoteEvent(errore)
                    Return False
                Else
                    If CLN__STD.NTSCStr(dtCausContab.Rows(0).Item("tb_tipreg")).ToUpper <> "A" Then
                        errore = New NTSEventArgs("", "La causale " & codCausaleContab & " non è una causale per registrazioni iva passive")
                        ThrowRemoteEvent(errore)
                        Return False
                    ElseIf tipoDocFatt.ToUpper = "F" And CLN__STD.NTSCStr(dtCausContab.Rows(0).Item("tb_segnoiva")).ToUpper <> "D" Then
                        errore = New NTSEventArgs("", "La causale " & codCausaleContab & " non è una causale per registrazioni fatture passive")
                        ThrowRemoteEvent(errore)
                        Return False
                    ElseIf tipoDocFatt.ToUpper = "N" And CLN__STD.NTSCStr(dtCausContab.Rows(0).Item("tb_segnoiva")).ToUpper <> "A" Then
                        errore = New NTSEventArgs("", "La causale " & codCausaleContab & " non è una causale per registrazioni note di credito passive")
                        ThrowRemoteEvent(errore)
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Only dates strictly after 1 January 1900 are valid, so that date itself and the default Date
    ''' value both give False.
    ''' </summary>
    Public Overridable Function IsValidDataReg(ByVal pDataReg As Date) As Boolean
        Try
            Return pDataReg > DateSerial(1900, 1, 1)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Checks the Business supplier account first and then the Business document type, and stops at
    ''' the first one missing. The operazione text is placed into the message after "Per poter".
    ''' </summary>
    Public Overridable Function ValidazioneRiga(ByVal drRiga As DataRow, ByVal operazione As String) As Boolean
        Dim errore As NTSEventArgs
        Try
            If CLN__STD.NTSCInt(drRiga("ie_contoBus")) = 0 Then
                errore = New NTSEventArgs("", "Per poter " & operazione & " questa fattura è necessario impostatare il conto fornitore Business")
                ThrowRemoteEvent(errore)
                Return False
            ElseIf CLN__STD.NTSCStr(drRiga("ie_tipoDocBus")).Trim = "" Then
                errore = New NTSEventArgs("", "Per poter " & operazione & " questa fattura è necessario impostatare il tipo documento Business")
                ThrowRemoteEvent(errore)
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Passes the request to the data layer, and an exception gives False after GestErr.
    ''' </summary>
    Public Overridable Function GetNotificheFattura(ByVal nomeFattura As String, ByVal idSdi As String, ByRef dtTable As DataTable) As Boolean
        Try
            Return oCldFaep.GetNotificheFattura(nomeFattura, idSdi, dtTable)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Passes the request to the data layer, and an exception gives False with strXml left as the
    ''' data layer left it.
    ''' </summary>
    Public Overridable Function GetXmlNotifica(ByVal idNotifica As Integer, ByRef strXml As String) As Boolean
        Try
            Return oCldFaep.GetXmlNotifica(idNotifica, strXml)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' On success the returned table is also cached in dttStatiContabili, and historic archives are
    ''' always excluded by passing False.
    ''' </summary>
    Public Overridable Function GetStatiContabiliDisponibili(ByRef dttAzioni As DataTable, ByRef strErrore As String) As Boolean
        Try
            Dim bArchiviStorici As Boolean = False
            If oCldFaep.GetStatiContabiliDisponibili(strDittaCorrente, oApp.User.Nome, bArchiviStorici, dttAzioni, strErrore) Then
                dttStatiContabili = dttAzioni
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the neighbouring methods it has no Catch, so data-layer exceptions reach the caller.
    ''' </summary>
    Public Overridable Function ControlloValiditaCausaleContabile(ByVal causaleContabile As Integer, ByVal bFattura As Boolean, ByRef bValida As Boolean) As Boolean
        Return oCldFaep.ControlloValiditaCausaleContabile(causaleContabile, bFattura, bValida)
    End Function

    ''' <summary>
    ''' Returns True whenever the TABANAZ lookup doesn't throw, whatever that lookup returns, so
    ''' callers must check dttOut itself.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(strDitta As String, ByRef dttOut As DataTable) As Boolean
        Try
            oCldFaep.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttOut, "", "", "")
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An exception gives an empty string after GestErr.
    ''' </summary>
    Public Overridable Function TipoEsercizio(strDitta As String, strData As String) As String
        Try
            Return oCldFaep.TipoEsercizio(strDitta, strData)
        Catch ex As Exception
            GestErr(ex, Me)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' An exception gives False, and drEscomp keeps whatever value it had.
    ''' </summary>
    Public Overridable Function GetDatiEscompByData(ByVal strDitta As String, ByVal strData As String, ByRef drEscomp As DataRow) As Boolean
        Try
            Return oCldFaep.GetDatiEscompByData(strDitta, strData, drEscomp)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' On exception this returns Nothing, the String default, not the empty string that
    ''' TipoEsercizio returns.
    ''' </summary>
    Public Overridable Function TipoEsercizioByAnno(ByVal strDitta As String, ByVal intEscomp As Integer) As String
        Try
            Return oCldFaep.TipoEsercizioByAnno(strDitta, intEscomp)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' A year of zero or less passes with no lookup. A positive year must exist in TABESCO, which
    ''' also fills strDesEscomp with its description.
    ''' </summary>
    Public Overridable Function ValidaEsComp(ByVal nEscomp As Integer, ByRef strDesEscomp As String) As Boolean
        Dim error1 As NTSEventArgs
        Try

            If nEscomp > 0 Then
                If Not oCldFaep.ValCodiceDb(nEscomp.ToString(), strDittaCorrente,
                                             "TABESCO", "N", strDesEscomp, Nothing, "", "", "") Then
                    error1 = New NTSEventArgs("", oApp.Tr(Me, 127972619762343750, "Esercizio contabile |" & nEscomp.ToString() & "| inesistente"))
                    ThrowRemoteEvent(error1)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Loads the general and PEC parameters, creates a new working folder with a Notifiche
    ''' subfolder in AscDir, and lets GestorePEC read the SDI notifications for the date range into
    ''' notifiche. cartellaLavoro is returned to the caller even when the read fails.
    ''' </summary>
    Public Overridable Function LetturaNotificheDaSdiTramitePec(daData As Date, aData As Date, ByRef cartellaLavoro As String, ByRef cartellaCopiaNotifiche As String, ByRef notifiche As DatiNotifiche, ByRef mailNonCorrettamenteTrattate As String, ByRef msgErrore As String) As Boolean
        Dim nomeCartellaLavoro As String = ""
        Dim nomeCartella As String = ""
        Try
            If Not LeggiParametri() Then
                Return False
            End If
            'Esco dal metodo e segnalo se mancano i parametri della PEC
            If Not LeggiParametriProvider() Then
                Return False
            End If
            ' The timestamp is accurate to the second, so two calls in the same second share one
            ' folder.
            nomeCartella = "FE_Passive_NotificheSdi_" & Date.Now.ToString("dd_MM_yy_HH_mm_ss")
            cartellaLavoro = Path.Combine(oApp.AscDir, nomeCartella)
            If Not Directory.Exists(cartellaLavoro) Then
                Directory.CreateDirectory(cartellaLavoro)
            End If
            nomeCartellaLavoro = Path.Combine(cartellaLavoro, "Notifiche")
            If Not Directory.Exists(nomeCartellaLavoro) Then
                Directory.CreateDirectory(nomeCartellaLavoro)
            End If

            Dim oGestorePEC As New GestorePEC
            oGestorePEC.PathChilkatAssembly = ocleBusf.PathChilkatBF
            ' The upper bound passed is the day after aData, so that messages on aData itself are
            ' in range.
            If Not oGestorePEC.LetturaNotifiche(False, imapAddress, imapPort, userPec, pwdPec, mailbox, daData, aData.AddDays(1), "", nomeXmlCert, indirizzoSdi, cartellaLavoro, nomeCartellaLavoro, codDest, strPreavvisoNonConsegna, bDittaCorrentePA, notifiche, mailNonCorrettamenteTrattate, msgErrore) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            ' Exceptions are reported through msgErrore with the full exception text rather than
            ' through GestErr.
            msgErrore = "Errore in fase di lettura notifiche SDI tramite PEC" & vbCrLf & "Dettaglio errore:" & vbCrLf & ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the buyer's accept or reject outcome for a received invoice. It loads the parameters,
    ''' builds the PEC text, reserves a notification numerator, generates the XML in AscDir and
    ''' sends it to the SDI address. The XML path and message ids come back through the ByRef
    ''' arguments.
    ''' </summary>
    Public Overridable Function InviaNotificaAttivaASdiTramitePec(nomeFattura As String, idSdi As String, numFatt_perLotto As String, annoFatt_perLotto As Integer, posizFatt_perLotto As Integer, bAccettata As Boolean, motiviRifiuto As String, nomeFatturaCompleto As String, ByRef pathXmlNotifica As String, ByRef msgIdCommittente As String, ByRef uniqueMessageIdPerPec As String, ByRef msgErrore As String) As Boolean
        Dim oGestorePEC As GestorePEC = Nothing
        Dim msgPEC As String = ""
        Dim oggetto As String = ""
        Dim tipoEsito As GestorePEC.TipoEsitoFatturaPassiva
        Dim nomeNotifica As String = ""
        Dim progressivoAnnualeNotifica As String = ""
        Dim bGeneraNotificaPerLottoFatt As Boolean = False
        Try : oGestorePEC = New GestorePEC()
            oGestorePEC.PathChilkatAssembly = ocleBusf.PathChilkatBF

            ' A non-blank batch invoice number switches the XML to batch mode, and the year and
            ' position are then passed as strings.
            bGeneraNotificaPerLottoFatt = numFatt_perLotto.Trim <> ""
            If Not LeggiParametri() Then
                Return False
            End If
            'Esco dal metodo e segnalo se mancano i parametri della PEC
            If Not LeggiParametriProvider() Then
                Return False
            End If

            'scrivo i dati della PEC
            oggetto = "Notifica di esito cessionario/committente " & idSdi
            msgPEC = "La fattura " & Path.GetFileName(nomeFatturaCompleto) & " con identificativo " & idSdi & " si ritiene " & CLN__STD.NTSCStr(IIf(bAccettata, "accettata", "rifiutata")) & ". In allegato la notifica di esito cessionario/committente"

            If bAccettata Then
                tipoEsito = GestorePEC.TipoEsitoFatturaPassiva.Accettata
            Else
                tipoEsito = GestorePEC.TipoEsitoFatturaPassiva.Rifiutata
            End If
            If Not TrovaNumeratoreNotificaFattPass(nomeFattura, idSdi, progressivoAnnualeNotifica, msgErrore) Then
                Return False
            End If
            ' The first notification for an invoice "FT1" is named FT1_EC_001.xml.
            nomeNotifica = nomeFattura & "_EC_" & progressivoAnnualeNotifica & ".xml"
            'Genero il file XML della notifica
            If Not oGestorePEC.GeneraEsitoFatturaPassiva(idSdi,
                                                        bGeneraNotificaPerLottoFatt, numFatt_perLotto, CLN__STD.NTSCStr(annoFatt_perLotto), CLN__STD.NTSCStr(posizFatt_perLotto),
                                                        tipoEsito, motiviRifiuto, nomeNotifica, oApp.AscDir, pathXmlNotifica, msgIdCommittente, msgErrore) Then
                Return False
            End If

            ' The result of the send is the result of the method, and the generated XML stays in
            ' AscDir after a normal return.
            If Not oGestorePEC.InvioASdi(pathXmlNotifica,
                                        indirizzoSdi, userPec, pwdPec, smtpPort, smtpAddress, indirizzoPec,
                                        oggetto, msgPEC, maxDimInBytes, smtpProtocol, uniqueMessageIdPerPec, msgErrore) Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            msgErrore = "Errore in fase di invio notifica attiva a SDI tramite PEC" & vbCrLf & "Dettaglio errore:" & vbCrLf & ex.ToString
            ' Deletion is best effort. If the exception came before the XML was generated,
            ' pathXmlNotifica may be empty, and the deletion error is swallowed.
            Try : System.IO.File.Delete(pathXmlNotifica)
            Catch excp As Exception
            End Try
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the stored progressive for the invoice. Blank means first use, so the number is "001"
    ''' and the record is flagged for a new assignment. Otherwise the next value is derived from the
    ''' stored one. The result is always written back before success, so repeated calls give
    ''' successive numbers.
    ''' </summary>
    Public Overridable Function TrovaNumeratoreNotificaFattPass(nomeFattura As String, idSdi As String, ByRef numeratoreNotifica As String, ByRef msgErrore As String) As Boolean
        Dim bNecessitoAssegnazNumeratore As Boolean = False
        Dim progressivoAnnualeNotifica As String = ""
        Try
            If Not oCldFaep.LeggiNumeratoreNotificaFattPass(nomeFattura, idSdi, progressivoAnnualeNotifica, msgErrore) Then
                Return False
            Else
                If progressivoAnnualeNotifica.Trim = "" Then
                    'primo utilizzo
                    bNecessitoAssegnazNumeratore = True
                    numeratoreNotifica = "001"
                Else
                    If Not ocleBusf.GetProgressivoFatturaElettronica(progressivoAnnualeNotifica, numeratoreNotifica, msgErrore) Then
                        Return False
                    End If
                End If
            End If
            If Not oCldFaep.ScriviNumeratoreNotificaFattPass(nomeFattura, idSdi, bNecessitoAssegnazNumeratore, numeratoreNotifica, msgErrore) Then
                Return False
            End If
            Return True
        Catch ex As System.Exception
            ' After an exception msgErrore holds the full text and the function returns False, the
            ' Boolean default.
            msgErrore = ex.ToString
        End Try
    End Function

    Public Overridable Function IsSbc() As Boolean
        Try
            ' The check comes from a shared member of CLEHHBUSF, and an exception yields False
            ' after GestErr.
            Return CLEHHBUSF.IsSBC()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function VerificaFEPassive(ByRef bloccaEsecuzione As Boolean, ByRef errMsg As String) As Boolean
        Try
            ' The data layer decides both the result and whether bloccaEsecuzione asks the caller
            ' to stop, using the current company.
            Return oCldFaep.VerificaFEPassive(bloccaEsecuzione, strDittaCorrente, errMsg)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
End Class

' Turns a collaudo record into report PDFs and a printed barcode, and builds the archive keys for
' a collaudo and for PM_Macchine machines before filing, archiving, showing or deleting their
' archived data. Nearly every entry point first checks the default indexer with its own method
' name, then a precondition check, then fills a ClsBusSalvataggio key set. That key set goes to a
' base-class or SDK operation tagged with an object code such as "COLLAUDO" or "PM_MACCHINA".
' Collaudi_GeneraPDF changes a shared report-engine flag on the menu object, so it restores the
' default both on its normal path and in Finally.
Imports System
Imports System.Data.SqlClient
Imports Lanveren.BusinessFile.IntegrazioneSdk
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessObject.GestoreFramework
Imports Lanveren.BusinessFile.Utility
Imports Lanveren.BusinessObject.Utilities.Utility
Imports BEHHCRAR

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Collaudi"

    ''' <summary>
    ''' Funzione che genera i PDF del collaudo
    ''' </summary>
    Public Overridable Function Collaudi_GeneraPDF(ByVal drCollaudo As DataRow, ByRef listaPDF() As String) As Boolean
        Dim vstrForm As String = ""
        ' Report file handed to ReportPEInit; the multireport code chosen below decides which
        ' report set is actually loaded.
        Dim vstrNomReport As String = "BSSQCOL2.RPT"
        ' vIntRis walks the report columns returned by ReportPEInit, and vintStatus is overwritten
        ' by each PE call in that loop.
        Dim vIntRis As Integer, vintStatus As Integer = 0
        Dim strFormat As String = ""
        Dim vntReporDef As Object
        Dim vObjBase As CLESQCOLL = Nothing
        Dim vObjMenu As CLE__MENU = Nothing
        Dim bSenzaVisualizzazioneReport As Boolean = False
        Dim nomeReport As String = ""
        Dim nomeFile As String = ""


        Try

            ' The caller's array is reset to a single empty slot before any early return, so a
            ' False result never leaves entries from an earlier call.
            ReDim listaPDF(0)
            ' Entity must be a CLESQCOLL here: the company code, RitornaFase and RitornaLotto all
            ' come from it, and a failed cast lands in the Catch and yields False.
            vObjBase = CType(Entity, CLESQCOLL)
            vObjMenu = CType(oApp.oMenu, CLE__MENU)

            ' Turns the one-letter document type of the linked document into the readable label
            ' printed in the TIPORK formula; for example "B" gives "D.D.T. Emesso".
            Select Case CLN__STD.NTSCStr(drCollaudo("xx_tipork"))
                Case "A" : nomeReport = "Fattura Immediata Emessa"
                Case "B" : nomeReport = "D.D.T. Emesso"
                Case "C" : nomeReport = "Corrispettivo Emesso"
                Case "D" : nomeReport = "Fattura Differita Emessa"
                Case "E" : nomeReport = "Nota di Addebito Emessa"
                Case "F" : nomeReport = "Ricevuta Fiscale Emessa"
                Case "G" : nomeReport = "Lavorazione"
                Case "I" : nomeReport = "Riemissione Ricevuta Fiscale"
                Case "J" : nomeReport = "Nota di Accredito Ricevuta"
                Case "K" : nomeReport = "Fattura Differita Ricevuta"
                Case "L" : nomeReport = "Fattura Immediata Ricevuta"
                Case "M" : nomeReport = "D.D.T. Ricevuto"
                Case "N" : nomeReport = "Nota di Accredito Emessa"
                Case "P" : nomeReport = "Fattura/Ricevuta Fiscale Differita"
                Case "S" : nomeReport = "Fattura/Ricevuta Fiscale Emessa"
                Case "T" : nomeReport = "Carico da Produzione"
                Case "U" : nomeReport = "Scarico a Produzione"
                Case "Z" : nomeReport = "Bolla di Movimentazione Interna"
                ' Unknown codes are printed as the raw code itself, so a new type shows its letter
                ' rather than an empty label.
                Case Else : nomeReport = CLN__STD.NTSCStr(drCollaudo("xx_tipork"))
            End Select

            ' Record selection formula in {table.field} syntax that limits every report to this
            ' company, year and progressive; for year 5 and progressive 12 it ends "...
            ' {collaudi.ce_annocoll} = 5 And {collaudi.ce_progrcoll} = 12".
            vstrForm = "{collaudi.codditt} = " & CLN__STD.ConvStrRpt(vObjBase.strDittaCorrente) & _
                " And {collaudi.ce_annocoll} = " & CLN__STD.NTSCInt(drCollaudo("ce_annocoll")) & _
                " And {collaudi.ce_progrcoll} = " & CLN__STD.NTSCInt(drCollaudo("ce_progrcoll"))

            ' Uses the "_BF" variant of the multireport code only when UsaRamoReportPers reports a
            ' custom branch for "BSSQCOLL_BF"; otherwise the plain "BSSQCOLL" set is used.
            Dim strCodReportMultiReport As String = "BSSQCOLL"
            If ocldHhBusF.UsaRamoReportPers(strCodReportMultiReport & "_BF") Then
                strCodReportMultiReport += "_BF"
            End If
            ' The result of VisualizzaFormMultireport drives both the guard below and the force
            ' flag set on the menu's report engine.
            bSenzaVisualizzazioneReport = VisualizzaFormMultireport(strCodReportMultiReport, "")

            ' When the multireport form would be shown but there is no calling form to own it,
            ' automatic archiving cannot run, so the method shows a message and fails.
            If bSenzaVisualizzazioneReport And FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione collaudi in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If

            ' The engine's force-no-view flag becomes the inverse of the multireport result, so
            ' the form is suppressed only when VisualizzaFormMultireport returned False; it must
            ' be set before ReportPEInit reads it.
            vObjMenu.oCrpe.LANVEREN_bForceNoViewFormMultireport = Not (bSenzaVisualizzazioneReport)

            ' Opens the report jobs for the chosen multireport code under the current company and
            ' calling form; the result is a two-dimensional array, or Nothing when no report could
            ' be opened.
            vntReporDef = vObjMenu.ReportPEInit(vObjBase.strDittaCorrente, FormChiamante, strCodReportMultiReport, "Reports1", " ", 0, 0, vstrNomReport, False, "Gestione Collaudi", False)

            ' The shared flag goes back to its default straight after initialisation, so later
            ' report calls elsewhere are not affected; Finally repeats this for the exception
            ' path.
            RestoreDefaultForceNoViewFormMultireport()

            ' With no report definition there is nothing to print, and listaPDF keeps its single
            ' empty slot.
            If vntReporDef Is Nothing Then
                Return False
            End If

            ' Columns start at 1 and run to the upper bound of the second dimension; row 0 of each
            ' column holds the job handle used by every PE call. An upper bound of 2 means two
            ' reports, each printed separately.
            For vIntRis = 1 To UBound(vntReporDef, 2)

                ' Each job gets the same selection formula, so a multireport set prints only this
                ' collaudo.
                vintStatus = vObjMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), vstrForm)

                '+ Calcolo descrizione FASE
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "ARTICOLO", CLN__STD.ConvStrRpt(CLN__STD.NTSCStr(drCollaudo("xx_codart"))))
                ' The phase and lot values are resolved through the entity from the article code
                ' and the numeric phase or lot, and not printed raw from the row.
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "FASE", CLN__STD.ConvStrRpt(vObjBase.RitornaFase(CLN__STD.NTSCStr(drCollaudo("xx_codart")), CLN__STD.NTSCInt(drCollaudo("xx_fase")))))
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "CONTO", CLN__STD.ConvStrRpt(CLN__STD.NTSCStr(drCollaudo("xx_conto"))))
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "TIPORK", CLN__STD.ConvStrRpt(nomeReport))
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "ANNO", CLN__STD.ConvStrRpt(CLN__STD.NTSCStr(drCollaudo("xx_anno"))))
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "NUMDOC", CLN__STD.ConvStrRpt(CLN__STD.NTSCStr(drCollaudo("xx_numdoc"))))
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "DATDOC", CLN__STD.ConvStrRpt(CLN__STD.NTSCStr(drCollaudo("xx_datdoc"))))
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "QUANT", CLN__STD.ConvStrRpt(CLN__STD.NTSCStr(drCollaudo("xx_quant"))))
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "LOTTO", CLN__STD.ConvStrRpt(vObjBase.RitornaLotto(CLN__STD.NTSCStr(drCollaudo("xx_codart")), CLN__STD.NTSCInt(drCollaudo("xx_lotto")))))
                vintStatus = vObjMenu.PESetFormula(CLN__STD.NTSCInt(CType(vntReporDef, Array).GetValue(0, vIntRis)), "COMMECA", CLN__STD.ConvStrRpt(CLN__STD.NTSCStr(drCollaudo("xx_commeca"))))

                ' The file name joins the fixed prefix, the company and the year and progressive
                ' written back to back with no separator, for example "BNSQCOLL_" & company & "_"
                ' & "5" & "12".
                nomeFile = "BNSQCOLL_" & vObjBase.strDittaCorrente & "_" & drCollaudo("ce_annocoll").ToString & drCollaudo("ce_progrcoll").ToString
                ' StampaPdf gets the shared listaPDF array, the column index and the status from
                ' the last formula call, and is expected to add each produced file to listaPDF.
                StampaPdf(listaPDF, nomeFile, vIntRis, vntReporDef, vintStatus, strFormat, vObjMenu)
            Next

            ' Set only after every report has been handled; an exception skips it, so the function
            ' then returns the Boolean default False.
            Collaudi_GeneraPDF = True

        Catch ex As Exception
            ' Errors are reported through GestException and not raised again, so callers only see
            ' the False result.
            GestException(ex)
        Finally
            ' Runs on every exit, including the early Return False paths, so the engine flag is
            ' never left changed.
            RestoreDefaultForceNoViewFormMultireport()
        End Try

    End Function

    ''' <summary>
    ''' Prints the barcode label of the selected collaudo: a readable information string plus the
    ''' encoded barcode text built by the SDK.
    ''' </summary>
    Public Overridable Sub Collaudi_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)
        Dim strInfoBarcode As String = ""
        Dim strTestoBarcode As String = ""
        Dim strMsgErr As String = ""
        Dim vObjBase As CLESQCOLL = Nothing
        Dim tListaCampiBarcode As ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim myInternalCode As String = ""
        Dim annoCollaudo As Integer = Nothing
        Dim progrCollaudo As Integer = Nothing

        Try
            vObjBase = CType(Entity, CLESQCOLL)

            ' The method stops silently unless the class's default indexer returns True for this
            ' method name.
            If Not Me("Collaudi_StampaBarcodeDaToolbar") Then
                Return
            End If
            If Not Collaudi_TestEventiBusinessFilePossibili() Then
                Return
            End If

            ' Looks up the internal coding defined for "COLLAUDO"; a failed lookup ends the print
            ' with no message from this method.
            If Not objSdk.TrovaCodInternaOggetto("COLLAUDO", "", tListaCampiBarcode) Then
                Return
            End If

            ' Only the first coding entry is used, and an empty or missing list leaves the prefix
            ' as an empty string.
            If Not tListaCampiBarcode Is Nothing AndAlso tListaCampiBarcode.Count > 0 Then
                myInternalCode = tListaCampiBarcode.Item(0).DescrizioneEstesa
            End If

            Dim ditta As String = CLN__STD.NTSCStr(drCorrente("codditt"))
            ' The year and progressive are read as strings and converted implicitly to Integer, so
            ' a non-numeric value raises an exception that GestException handles.
            annoCollaudo = CLN__STD.NTSCStr(drCorrente("ce_annocoll"))
            progrCollaudo = CLN__STD.NTSCStr(drCorrente("ce_progrcoll"))

            ' Prefix, year and progressive are joined with no separator; with prefix "C", year 5
            ' and progressive 12 the string is "C512".
            strInfoBarcode = myInternalCode & annoCollaudo & progrCollaudo
            ' Hook that overrides can use to change the information string; a False return cancels
            ' the print.
            If Not Collaudi_IntegraStringaBarcode(vObjBase, strInfoBarcode) Then
                Return
            End If

            ' The encoded barcode text comes from the SDK using only year and progressive; when it
            ' fails, its error text is shown as the message.
            If Not objSdk.CosruisciStringaPerBarcode_Collaudo(annoCollaudo, progrCollaudo, strTestoBarcode, strMsgErr) Then
                GestMessaggi("", True, strMsgErr)
                Return
            End If

            ' STAMPA BARCODE
            StampaBarcode(False, strTestoBarcode, "", strInfoBarcode)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Evento che viene gestito per personalizzare la stringa che rappresenta le informazioni associate al barcode.
    ''' </summary>
    Overridable Function Collaudi_IntegraStringaBarcode(ByVal objEntity As CLESQCOLL, _
                                                          ByRef strInfoBarcode As String) As Boolean
        ' The base version leaves strInfoBarcode unchanged and returns True, so the print goes on
        ' with the default string.
        Try

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#Region "Solo se hhBusFile = True "

    ''' <summary>
    ''' Gestione Archiviazione
    ''' </summary>
    Public Overridable Sub Collaudo_FascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniFascicolazione As ClsBusSalvataggio = Nothing

        Try

            ' Or evaluates both operands, so the indexer check always runs; the method exits when
            ' that check fails or the archiving button is not meant to be visible.
            If Not Me("Collaudo_FascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub
            If Not Collaudi_TestEventiBusinessFilePossibili() Then Exit Sub

            ' Creazione array valori chiave in modo da leggere i parametri di salvataggio
            If Not Collaudo_FascicolazioneAutomatica(drCorrente, False, informazioniFascicolazione, True) Then Exit Sub

            ' Visualizzazione fascicolo automatico (corrisponde ultima archiviazione effettuata)
            VisualizzaFascicoloAutomatico("COLLAUDO", informazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds the archive key set for a collaudo: one main entry keyed on the collaudo table and,
    ''' unless bSoloPrincipale is True, one entry for each linked warehouse document or document
    ''' line.
    ''' </summary>
    Public Overridable Function Collaudi_CreaArrayValoriChiavi(ByVal codditt As String, ByVal annoColl As Integer, ByVal numColl As Integer, bSoloPrincipale As Boolean, _
                                                                  ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim objBase As CLESQCOLL = Nothing
        Dim dtDocumenti As DataTable = Nothing
        Dim infoSalv As ClsInfoSalvataggio = Nothing


        Try

            ' When the business-file check fails, the ByRef result keeps whatever value the caller
            ' passed in, because it is only replaced after this check.
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio

            ' objBase stays Nothing for any other entity type, and in that case the
            ' linked-document branch below raises an exception that ends in GestException and
            ' returns False.
            If TypeOf Entity Is CLESQCOLL Then
                objBase = CType(Entity, CLESQCOLL)
            End If


            ' Chiave Collaudo
            With informazioniSalvataggio
                ' The main entry is always first in the list and is the only one with bPrincipale
                ' True; its company comes from the codditt argument, not from the entity.
                .ListaInfoSalvataggio = New List(Of ClsInfoSalvataggio)

                infoSalv = New ClsInfoSalvataggio
                infoSalv.bPrincipale = True
                infoSalv.TabellaGestionale = "collaudi"
                infoSalv.ListCampiValore = New Dictionary(Of String, String)
                ' Integer key values such as annoColl are converted implicitly to String, because
                ' the dictionary holds strings only.
                infoSalv.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)  ' Indica l'azienda/istanza di provenienza del dato
                infoSalv.ListCampiValore.Add("codditt", codditt)
                infoSalv.ListCampiValore.Add("ce_annocoll", annoColl)
                infoSalv.ListCampiValore.Add("ce_progrcoll", numColl)
                .ListaInfoSalvataggio.Add(infoSalv)
            End With

            ' Linked documents are fetched for the entity's current company; a failed fetch
            ' returns False and leaves only the main entry in the list.
            If Not bSoloPrincipale Then
                ' Collaudi: Documenti
                If Not ocldHhBusF.GetDocumentiDatoCollaudo(objBase.strDittaCorrente, annoColl, numColl, dtDocumenti) Then Return False
                For Each dtRowDoc As DataRow In dtDocumenti.Rows
                    infoSalv = New ClsInfoSalvataggio
                    infoSalv.bPrincipale = False
                    ' A zero cm_riga means the link is to the whole document, which is keyed on
                    ' the header table; for example cm_riga 0 gives a "testmag" entry, and cm_riga
                    ' 3 gives a "movmag" entry with mm_riga 3.
                    If CLN__STD.NTSCInt(dtRowDoc("cm_riga")) = 0 Then
                        infoSalv.TabellaGestionale = "testmag"
                        infoSalv.ListCampiValore = New Dictionary(Of String, String)
                        infoSalv.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)  ' Indica l'azienda/istanza di provenienza del dato
                        infoSalv.ListCampiValore.Add("codditt", objBase.strDittaCorrente)
                        infoSalv.ListCampiValore.Add("tm_tipork", dtRowDoc("cm_tipork"))
                        infoSalv.ListCampiValore.Add("tm_anno", dtRowDoc("cm_anno"))
                        infoSalv.ListCampiValore.Add("tm_serie", dtRowDoc("cm_serie"))
                        infoSalv.ListCampiValore.Add("tm_numdoc", dtRowDoc("cm_numdoc"))
                    Else
                        ' Line-level links get the same four document keys under the mm_ prefix
                        ' plus the line number.
                        infoSalv.TabellaGestionale = "movmag"
                        infoSalv.ListCampiValore = New Dictionary(Of String, String)
                        infoSalv.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)  ' Indica l'azienda/istanza di provenienza del dato
                        infoSalv.ListCampiValore.Add("codditt", objBase.strDittaCorrente)
                        infoSalv.ListCampiValore.Add("mm_tipork", dtRowDoc("cm_tipork"))
                        infoSalv.ListCampiValore.Add("mm_anno", dtRowDoc("cm_anno"))
                        infoSalv.ListCampiValore.Add("mm_serie", dtRowDoc("cm_serie"))
                        infoSalv.ListCampiValore.Add("mm_numdoc", dtRowDoc("cm_numdoc"))
                        infoSalv.ListCampiValore.Add("mm_riga", dtRowDoc("cm_riga"))
                    End If
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalv)
                Next dtRowDoc
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


#Region "Solo se hhBusFile = True "

    ''' <summary>
    ''' procedura di fascicolazione automatica del collaudo
    ''' </summary>
    Public Overridable Function Collaudo_FascicolazioneAutomatica(ByVal drCorrente As DataRow, bTemporaneo As Boolean, _
                               ByRef informazioniFascicolazione As ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try

            ' A fresh key set is created every time, so the caller gets a new object even when a
            ' later step fails.
            informazioniFascicolazione = New ClsBusSalvataggio

            Dim codAzienda As String = oApp.Db.Nome
            Dim strDitta As String = CLN__STD.NTSCStr(drCorrente("codditt"))
            Dim numFase As Integer = CLN__STD.NTSCStr(drCorrente("ce_annocoll"))
            ' The collaudo year and progressive are placed in variables named numFase and numRiga
            ' and passed in that order to the key builder.
            Dim numRiga As Integer = CLN__STD.NTSCStr(drCorrente("ce_progrcoll"))

            '' Creo l'arraylist con le informazioni di salvataggio
            If Not CLEHHCRAR.Collaudo_CreazioneChiaviFascicolazione(codAzienda, strDitta, numFase, numRiga, _
                                    informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            ' Verifica se la fascicolazione è ammessa
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "COLLAUDO", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Return False

            ' Eseguo la fascicolazione automatica
            If Not EseguiFascicolazioneAutomatica("COLLAUDO", "", bTemporaneo, informazioniFascicolazione) Then Return False

            ' True only when the keys were built, filing was allowed for "COLLAUDO", and
            ' EseguiFascicolazioneAutomatica succeeded; an exception yields False.
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#End Region

#Region "PM_Macchine ARCHIVIAZIONI "

    ''' <summary>
    ''' Four-argument overload that forwards to the five-argument version with
    ''' bTestEventiBusinessFilePossibili set to True.
    ''' </summary>
    Public Overridable Sub PM_Macchine_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String, ByVal bNew As Boolean)
        PM_Macchine_ArchiviazioneDaToolbar(codditt, IdMacchina, Matricola, bNew, True)
    End Sub

    Public Overridable Sub PM_Macchine_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String, ByVal bNew As Boolean, ByVal bTestEventiBusinessFilePossibili As Boolean)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try

            ' As in the collaudo filing, Or evaluates both the indexer check and the
            ' archiving-button flag before deciding to exit.
            If Not Me("PM_Macchine_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            ' A machine that has not been saved yet (bNew True) is rejected with a message,
            ' because it has no stored keys to archive against.
            If Not PM_Macchine_TestEventiBusinessFilePossibili(bNew) Then Exit Sub

            If Not PM_Macchine_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, IdMacchina, Matricola) Then Exit Sub

            ' Hands the machine key set to the SDK insert under object code "PM_MACCHINA", with
            ' "*" in two of its arguments.
            InserimentoDaSdk("PM_MACCHINA", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
#End Region

#Region "PM_Macchine VISUALIZZAZIONE "
    ''' <summary>
    ''' Four-argument overload that forwards to the five-argument version with True for the last
    ''' flag.
    ''' </summary>
    Public Overridable Sub PM_Macchine_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String, ByVal bNew As Boolean)
        PM_Macchine_VisualizzazioneDaToolbar(codditt, IdMacchina, Matricola, bNew, True)
    End Sub

    Public Overridable Sub PM_Macchine_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String, ByVal bNew As Boolean, ByVal bTestEventiBusinessFilePossibili As Boolean)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try

            ' Unlike archiving, viewing does not depend on the archiving-button flag; only the
            ' indexer check and the new-machine test gate it.
            If Not Me("PM_Macchine_VisualizzazioneDaToolbar") Then Exit Sub
            If Not PM_Macchine_TestEventiBusinessFilePossibili(bNew) Then Exit Sub
            If Not PM_Macchine_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, IdMacchina, Matricola) Then Exit Sub
            ' Opens the archived data for the machine identified by the same keys used when
            ' archiving.
            VisualizzazioneDaSdk("PM_MACCHINA", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
#End Region
#Region "PM_Macchine CANCELLAZIONE"

    ''' <summary>
    ''' Gestione cancellazione dati usata esternamente dal Sdk
    ''' </summary>
    Public Overridable Sub PM_Macchine_Cancellazione(ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' This path is for non-interactive callers, so it checks the module flag for
            ' non-interactive operations instead of the toolbar flag and skips the unsaved-machine
            ' test.
            If Not Me("PM_Macchine_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub
            If Not PM_Macchine_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, IdMacchina, Matricola) Then Exit Sub
            ' Deletes the archived data linked to the machine's keys under "PM_MACCHINA".
            CancellaDati("PM_MACCHINA", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
#End Region

#Region "PM_Macchine METODI COMUNI"
    Public Overridable Function PM_Macchine_TestEventiBusinessFilePossibili(ByVal bNew As Boolean) As Boolean

        Try

            If Not Test_BusinessFile() Then Return False
            ' The business-file check runs first, so a new machine gets the "save the machine
            ' first" message only when business-file handling is available.
            If bNew Then
                GestMessaggi("", True, "Prima di effettuare l'operazione occorre salvare la macchina")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Crea CHIAVI DI SALVATAGGIO
    ''' Metodo utilizzato sia per definire le chiavi di salvataggio che per la ricerca della singola macchina da visualizzare
    ''' </summary>
    Public Overridable Function PM_Macchine_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String) As Boolean
        Try
            ' Returns False without touching informazioniSalvataggio when business-file handling
            ' is not available.
            If Not Test_BusinessFile() Then Return False

            ' The key list is built by CLEHHCRAR from the database name plus company, machine id
            ' and serial number; archive, view and delete all share this method, so all three use
            ' the same keys.
            informazioniSalvataggio = New ClsBusSalvataggio
            Dim codAzienda As String = oApp.Db.Nome
            Dim strCodDitta As String = codditt
            Dim strIdMacchina As String = IdMacchina
            Dim strMatricola As String = Matricola
            ''Creo l'arraylist con le informazioni di salvataggio
            If Not CLEHHCRAR.PM_Macchine_CreazioneChiaviSalvataggio(codAzienda, strCodDitta, strIdMacchina, strMatricola, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            ' An exception is reported through GestException and the function then returns the
            ' Boolean default False.
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

End Class

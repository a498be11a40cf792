' Archives and files an interactive deferred invoice whose data sits in the first row of the
' TESTMAG table in the Entity's shared dataset; every method casts Entity to CLEVEFDIN, so Entity
' must hold one before any call. FattDiffInterattiva_GeneraPDF picks a report section and layout
' from that row, builds a record-selection formula and prints each report job to PDF through
' StampaPdf. The toolbar routine runs FattDiffInterattiva_FascicolazioneAutomatica, which builds
' filing keys, checks that automatic filing is allowed, runs it, and then shows the resulting
' folder. The last method opens a child zoom form and returns the chosen passive e-invoice through
' ByRef parameters.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_BAAN
Imports System.Collections.Generic
Imports DevExpress.Data
Imports System.Reflection.Emit
Imports SytaVan.CLN__STD.Enumerators
Imports System.Math
Imports System.Linq
Imports LanveRen.BusinessObject.Utilities.Utility
Imports SytaVan.BNSQVAFO

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ' Entity: declared in CLEHHBUSF_Proprieta.vb (with its backing field).
'    Public WithEvents Entity As CLE__BASN

    Public Overridable Function FattDiffInterattiva_GeneraPDF(ByRef listaPDF() As String) As Boolean
        Dim strReport As String = "Reports1"
        Dim strSelectionFormula As String = ""
        Dim nPjob As Object
        Dim strRpt As String = "BSVEFATD.rpt"
        Dim i As Integer
        Dim nRet As Integer = 0
        Dim j As Integer
        Dim strErr As String = ""
        Dim strNumCliPvr As String
        Dim oCleFdin As CLEVEFDIN = Nothing
        Dim oMenu As CLE__MENU = Nothing
        Dim strProgramma As String = "BSVEFDIN"
        Dim bVisMultireport As Boolean = False
        Dim strNomeFile As String = ""
        Try
            ' The caller's array is replaced by a one-slot array before any job is printed, so a
            ' failed run never returns names left over from an earlier call.
            listaPDF = New String(0) {}
            oCleFdin = CType(Entity, CLEVEFDIN)
            oMenu = CType(oApp.oMenu, CLE__MENU)

            ' The section is chosen by precedence: a nonzero tm_valuta wins, then tm_scorpo "S",
            ' otherwise the default. For example, tm_valuta 0 and tm_scorpo "S" give Reports2.
            If NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_valuta")) <> 0 Then
                strReport = "Reports3"
            ElseIf oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_scorpo").ToString = "S" Then
                strReport = "Reports2"
            Else
                strReport = "Reports1"
            End If

            ' Types D, K, £ and ( share one layout family and P has another, each using the same
            ' valuta/scorpo precedence. For example, P with tm_valuta 0 and tm_scorpo "N" gives
            ' BSVEFRFD.RPT. Any other type stops here with False, before any report job exists.
            Select Case oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork").ToString
                Case "D", "K", "£", "("
                    If NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_valuta")) <> 0 Then
                        strRpt = "BSVEFADV.RPT"
                    ElseIf oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_scorpo").ToString = "S" Then
                        strRpt = "BSVEFADC.RPT"
                    Else
                        strRpt = "BSVEFATD.RPT"
                    End If
                Case "P"
                    If NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_valuta")) <> 0 Then
                        strRpt = "BSVEFRDV.RPT"
                    ElseIf oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_scorpo").ToString = "S" Then
                        strRpt = "BSVEFRDC.RPT"
                    Else
                        strRpt = "BSVEFRFD.RPT"
                    End If
                Case Else
                    GestMessaggi("", False, "Archiviazione automatica non ammessa per il tipo documento " & oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork").ToString)
                    Return False
            End Select

            strNumCliPvr = ""
            ' The PVR customer number is built only for type D with bGestPVR on; otherwise it
            ' stays empty.
            If oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork").ToString = "D" AndAlso oCleFdin.bGestPVR Then
                strNumCliPvr = oMenu.GetSettingBus("OPZIONI", ".", ".", "NsNumCliPVR", "", " ", "")
                ' Left-pads the stored setting with zeros to six characters, e.g. "1234" becomes
                ' "001234". A value of six or more characters makes the loop run zero times and is
                ' left unchanged.
                For i = 1 To 6 - Len(strNumCliPvr)
                    strNumCliPvr = "0" & strNumCliPvr
                Next
                ' The two-digit prefix depends on whether the document has a currency and whether
                ' the application currency is EUR. Zero tm_valuta under EUR gives "03", so
                ' "001234" becomes "03001234" before calcolaPVRCheck appends its check value.
                If NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_valuta")) = 0 Then
                    strNumCliPvr = IIf(oApp.ValutaCorrente = "EUR", "03", "01").ToString & strNumCliPvr
                Else
                    strNumCliPvr = IIf(oApp.ValutaCorrente = "EUR", "01", "03").ToString & strNumCliPvr
                End If
                strNumCliPvr &= CStr(calcolaPVRCheck(strNumCliPvr))
            End If

            ' Restricts the report to this one document by company, year, number, series and type.
            ' Movement rows whose mm_stasino is N or B are excluded. Series and type are quoted as
            ' strings; year and number are numeric.
            strSelectionFormula = "{testmag.codditt} = '" & DirectCast(oCleFdin, CLE__BASN).strDittaCorrente & "' And {testmag.tm_anno} = " & oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_anno").ToString & _
                                  " AND {testmag.tm_numdoc} = " & oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_numdoc").ToString & _
                                  " AND {testmag.tm_serie} = '" & oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_serie").ToString & "'" & _
                                  " AND {testmag.tm_tipork} = '" & oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork").ToString & "'" & _
                                  " AND {movmag.mm_stasino} <> 'N' AND {movmag.mm_stasino} <> 'B'"
            ' With bUsaKeyMag, KEYMAG rows are tied to the movement's own warehouse.
            If oCleFdin.bUsaKeyMag Then
                strSelectionFormula &= " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"
            End If

            ' When a custom "_BF" report branch is in use, the suffixed name is passed both to the
            ' multireport check and to ReportPEInit.
            If ocldHhBusF.UsaRamoReportPers(strProgramma & "_BF") Then
                strProgramma &= "_BF"
            End If

            bVisMultireport = VisualizzaFormMultireport(strProgramma, NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork")))
            ' Showing the multireport form needs a calling form to attach to, so without
            ' FormChiamante the run stops.
            If bVisMultireport And FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione fatturazione differita interattiva in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If

            ' The force flag applies only to this ReportPEInit call and is restored right after.
            ' The Finally block restores it again so an exception cannot leave it set.
            oMenu.oCrpe.LANVEREN_bForceNoViewFormMultireport = Not bVisMultireport
            nPjob = oMenu.ReportPEInit(DirectCast(oCleFdin, CLE__BASN).strDittaCorrente, FormChiamante, strProgramma, strReport, oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork").ToString, 0, 0, strRpt, False, "Stampa Fattura differita", False)
            RestoreDefaultForceNoViewFormMultireport()

            ' A Nothing result means no print jobs were set up, so nothing can be archived.
            If nPjob Is Nothing Then Return False

            ' nPjob is read as a 2-D array with one column per job, starting at column 1. Row 0
            ' holds the job handle, row 2 any registry selection formula, and rows 3–12 registry
            ' formulas. A row-2 value other than blank or "userep1selectionformula" skips that job
            ' with a message, while later jobs still run.
            For i = 1 To UBound(CType(nPjob, Array), 2)
                If CType(nPjob, Array).GetValue(2, i) IsNot Nothing AndAlso CType(nPjob, Array).GetValue(2, i).Trim <> "" AndAlso CStr(CType(nPjob, Array).GetValue(2, i)).ToLower <> "userep1selectionformula" Then
                    GestMessaggi("MSG_INFO", False, "Nella gestione fatture differite interattive c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                Else
                    If oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork").ToString = "D" Then
                        ' Only type D receives NUMCLIPVR; with PVR handling off, the formula gets
                        ' an empty quoted string. nRet is then overwritten by the
                        ' selection-formula call.
                        nRet = oMenu.PESetFormula(NTSCInt(CType(nPjob, Array).GetValue(0, i)), "NUMCLIPVR", "'" & strNumCliPvr & "'")
                    End If
                    nRet = oMenu.PESetSelectionFormula(NTSCInt(CType(nPjob, Array).GetValue(0, i)), strSelectionFormula)
                    ' Custom formulas in rows 3–12 only raise an information message; the job is
                    ' still printed with its custom formulas in place.
                    For j = 3 To 12
                        If Trim(CStr(CType(nPjob, Array).GetValue(j, i))) <> "" Then
                            GestMessaggi("MSG_INFO", False, "Nella gestione fatture differite interattive c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                        End If
                    Next
                    ' Joins year, number, series and type with no separators. Every job gets the
                    ' same base name and is told apart only by the index i passed to StampaPdf.
                    strNomeFile = "BNVEFDIN_" & DirectCast(oCleFdin, CLE__BASN).strDittaCorrente & "_" & oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_anno").ToString & oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_numdoc").ToString & oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_serie").ToString & oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork").ToString
                    StampaPdf(listaPDF, strNomeFile, i, nPjob, nRet, strErr, oMenu)
                End If
            Next

            ' True is returned even when some jobs were skipped for custom selection formulas.
            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            RestoreDefaultForceNoViewFormMultireport()
        End Try
        Return False
    End Function

    Public Overridable Sub FattDiffInterattiva_VisualizzaFascicoloAutomaticoDaToolbar()
        Dim informazioniFascicolazione As ClsBusSalvataggio = Nothing
        Dim bTemporaneo As Boolean
        Dim oCleFdin As CLEVEFDIN = Nothing
        Try
            ' Uses Or, so both the Me(...) check and bVisualizzaTastoArchiviazione are always
            ' evaluated; either being false ends the routine silently.
            If Not Me("FattDiffInterattiva_VisualizzaFascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Return

            oCleFdin = CType(Entity, CLEVEFDIN)

            If Not FattDiffInterattiva_TestEventiBusinessFilePossibili(True) Then Return

            ' An unsaved document is filed as temporary, a saved one as definitive.
            If oCleFdin.bNew Then
                bTemporaneo = True
            Else
                bTemporaneo = False
            End If

            If Not FattDiffInterattiva_FascicolazioneAutomatica(NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork")), NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_serie")), bTemporaneo, informazioniFascicolazione, True) Then Return

            VisualizzaFascicoloAutomatico("DOC_MAG", informazioniFascicolazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs three steps in order: building keys, checking that filing is allowed for DOC_MAG with
    ''' this type and series, then filing. The first failure returns False. The ByRef object is
    ''' replaced on every call, so the caller always gets a fresh instance.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_FascicolazioneAutomatica(ByVal tipoDoc As String, ByVal serie As String, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            informazioniFascicolazione = New ClsBusSalvataggio

            ' The list property is passed ByRef, so the new list created by the key builder is
            ' copied back into informazioniFascicolazione.
            If Not Me.FattDiffInterattiva_CreaArrayValoriChiaviPerFascicolazioneAutomatica(tipoDoc, informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "DOC_MAG", tipoDoc, serie, "*", bVisMsgFascicolazioneNonAmmessa) Then Return False

            If Not EseguiFascicolazioneAutomatica("DOC_MAG", tipoDoc, bTemporaneo, informazioniFascicolazione) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    Public Overridable Function FattDiffInterattiva_CreaArrayValoriChiaviPerFascicolazioneAutomatica(ByVal tipoDoc As String, ByRef listaInformazioniFascicolazione As List(Of ClsInfoSalvataggio)) As Boolean
        Dim dttOrdini As DataTable = Nothing
        Dim oCleFdin As CLEVEFDIN = Nothing
        Dim strDitta As String = ""
        Dim strTipork As String = ""
        Dim nAnno As Integer = 0
        Dim strSerie As String = ""
        Dim nNumdoc As Integer = 0
        Dim dttTesta As DataTable = Nothing
        Dim dtDatRegEf As Date = #1/1/1900#
        Dim nNumRegEf As Integer = 0
        Dim strNomeFattura As String = ""
        Dim strIdSdi As String = ""
        Dim bLegataFattElettrPassiva As Boolean = False
        Try
            If Not Test_BusinessFile() Then Return False

            listaInformazioniFascicolazione = New List(Of ClsInfoSalvataggio)
            oCleFdin = CType(Entity, CLEVEFDIN)

            ' Missing data yields False rather than an exception, and the caller then stops
            ' without filing.
            If oCleFdin.dsShared Is Nothing OrElse oCleFdin.dsShared.Tables.Count = 0 OrElse oCleFdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then Return False

            strDitta = NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("codditt"))
            strTipork = NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork"))
            nAnno = NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_anno"))
            strSerie = NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_serie"))
            nNumdoc = NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_numdoc"))

            ' The registration date and number are re-read from the database head. If no row is
            ' found, they keep their defaults and the number stays 0.
            dttTesta = ocldHhBusF.DocMag_GetTesta(strDitta, strTipork, nAnno, strSerie, nNumdoc)
            If dttTesta IsNot Nothing AndAlso dttTesta.Rows.Count > 0 Then
                dtDatRegEf = NTSCDate(dttTesta.Rows(0)("tm_datregef"))
                nNumRegEf = NTSCInt(dttTesta.Rows(0)("tm_numregef"))
            End If

            dttOrdini = ocldHhBusF.FattDiff_GetOrdini(oCleFdin.dsShared.Tables("ELENCODDT"))

            ' The link to a passive e-invoice is checked only for a registered document. If it is
            ' not linked, the name and SDI id are blanked so no stale values reach the key
            ' builder.
            If nNumRegEf > 0 Then
                If Not ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(strDitta, dtDatRegEf, nNumRegEf, bLegataFattElettrPassiva, strNomeFattura, strIdSdi) Then Return False
                If Not bLegataFattElettrPassiva Then
                    strNomeFattura = ""
                    strIdSdi = ""
                End If
            End If

            ' Key creation is delegated to CLEHHCRAR together with the database name, the
            ' delivery-note list (ELENCODDT) and the orders found from it.
            If Not CLEHHCRAR.FattDiff_CreazioneChiaviFascicolazione(CType(oApp.Db, CLA__DBAS).Nome, strDitta, strTipork, nAnno, strSerie, nNumdoc, oCleFdin.dsShared.Tables("ELENCODDT"), dttOrdini, nNumRegEf, dtDatRegEf, strNomeFattura, strIdSdi, listaInformazioniFascicolazione) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    Public Overridable Function FattDiffInterattiva_ZoomFattElettrPass(ByVal conto As Integer, ByRef nomeFattura As String, ByRef idSdi As String, ByRef dataXML As Date, ByRef numeroDocXML As String, ByRef serieXML As String, ByRef numDocXML As Integer, ByRef contoXML As Integer, ByRef strErrore As String) As Boolean
        Dim oPar As New CLE__CLDP
        Dim dtrFattura As DataRow = Nothing
        strErrore = ""
        Try
            If Not Test_BusinessFile() Then Return False

            ' The zoom runs as a child of the calling form's menu, so it cannot open without one.
            If FormChiamante Is Nothing Then Return False

            ' oPar carries the source enum and the account to the child form. On return, bPar1
            ' tells whether a row was chosen and ctlPar1 holds that DataRow.
            oPar.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.FROM_FATDIFFINT.ToString
            oPar.ctlPar2 = conto
            FormChiamante.oMenu.RunChild("SytaVan", "FRMQQFAEP", "", strDittaCorrente, "", "BNQQFAEP", oPar, "", True, True)
            If Not oPar.bPar1 Then Return False

            dtrFattura = CType(oPar.ctlPar1, DataRow)
            nomeFattura = NTSCStr(dtrFattura("ie_nome_fattura"))
            idSdi = NTSCStr(dtrFattura("ie_id_sdi"))
            dataXML = NTSCDate(dtrFattura("ie_dataDoc"))
            numeroDocXML = NTSCStr(dtrFattura("ie_numDoc"))
            serieXML = NTSCStr(dtrFattura("ie_serieBus"))
            numDocXML = NTSCInt(dtrFattura("ie_numDocBus"))
            contoXML = NTSCInt(dtrFattura("ie_contoBus"))

            Return True
        Catch ex As Exception
            ' Unlike the other methods, errors go back to the caller in strErrore instead of
            ' through GestException.
            strErrore = ex.Message
            Return False
        End Try
    End Function
End Class

' Validates a registration against the passive electronic invoice linked to it, and serves the
' toolbar actions of the article card and deadline print screens. The validation checks, in order:
' the registration date against the invoice receipt date, reverse charge consistency, VAT rates
' and taxable amounts, and the document total. It reports through a Boolean plus a message, and a
' blocking flag tells the caller whether the user may still confirm. The other methods open the
' linked invoice, count archived documents, and run archiving, viewing, folder building and
' barcode printing for the selected row, each behind EventoPossibile and the screen's precondition
' test.
#Region "Imports"

Imports SytaVan.CLN__STD
Imports Lanveren.BusinessFile.IntegrazioneSdk
Imports NTSBusinessFile
Imports System.Data.SqlClient
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessFile.Framework.Enums
Imports Lanveren.BusinessFile.UtilityOutlook
Imports NTSCloud
Imports System.Web
Imports System.Drawing
Imports ZalvoLia
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json.Serialization
Imports Lanveren.BusinessFile.Framework.Costanti
Imports NTSRian
Imports NTSCibus
Imports NTSBugReport
Imports DevExpress.XtraGrid
Imports System.Transactions
Imports NTSTelematico
Imports NTSMail.Utilities
Imports DevExpress.XtraBars
Imports System.Web.Script.Serialization
Imports NTSMail.Utility
Imports DevExpress.XtraEditors
Imports Lanveren.BusinessObject.Utilities
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Lanveren.ChatBot.Utility

#End Region

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns True when there is nothing to check or every check passes. Returns False with
    ''' strErrori holding a message: with erroreBloccante True the message blocks, otherwise it ends
    ''' with a question so the user may confirm anyway. The causale parameter is used only for the
    ''' exclusion list; the reverse charge test reads the causale from the entity's PRINOT table.
    ''' </summary>
    Public Overridable Function PrimaNota_ControlliFattElettrPass(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, ByVal causale As Integer, ByVal totaleDoc As Decimal, ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByRef erroreBloccante As Boolean, ByRef strErrori As String) As Boolean


        ' bRet first receives the lookup's output saying whether an invoice is linked, and after
        ' an exception it becomes the return value.
        Dim bRet As Boolean = False

        Dim oCleCgPrin As CLECGPRIN = Nothing
        Dim oClsControlliIvaFattElettr As ClsControlliIvaFattElettr = Nothing
        Dim TotaleDocFattElettrEuro As Decimal = 0
        Dim arrayCausaliKO As List(Of Integer) = Nothing
        Dim CausaleKO As Boolean = False
        Dim TotaleBollo As Decimal = 0
        Dim DataRicezione As Date? = Nothing
        Dim dtTabCau As New DataTable

        Dim lCausale As Short = 0
        Dim bCausaleRevCharsePresente As Boolean = False
        Dim idDatiGenerali As Integer = 0

        Dim dtDettagli As DataTable = Nothing
        Dim UtilizzoReverseCharge As Boolean = False
        Dim dtDatiGenerali As New DataTable
        Dim dtDatiRiepilogo As New DataTable
        ' Stays True unless the SbloccoDataRegMaggioreDataRic setting is "N", its default; only
        ' when True does a date violation become blocking.
        Dim bVerificaSbloccoDataRegistrazione As Boolean = True
        Dim strControlloReverseCharge As String = ""


        ' Both outputs are ByRef, so they are cleared before any early return can leave them
        ' holding a caller's earlier values.
        erroreBloccante = False
        strErrori = ""


        Try
            'Nota:
            'Questo metodo viene chiamato sia per il controllo singolo sia per il controllo su tutte le Reg non confermate

            If PrimaNota_IsLegataConFattElettrPassiva(codditt, datReg, numReg, nomeFattElettrPass, idSdi, bRet) = False Then
                ' When the link lookup itself fails, the registration is treated as having nothing
                ' to compare and passes.
                Return True
            Else

                ' bRet False means no electronic invoice is linked to this registration.
                If bRet = False Then
                    Return True
                Else

                    If CLN__STD.NTSCStr(ocldHhBusF.GetSettingBus("BNCGPRIN", "OPZIONI", ".", "SbloccoDataRegMaggioreDataRic", " ", " ", "N")).ToUpper.Trim = "N" Then
                        bVerificaSbloccoDataRegistrazione = False
                    End If

                    ' With the default "N", a reverse charge causale that meets an invoice with no
                    ' N6 lines asks for confirmation; "B" makes that case blocking and "X" skips
                    ' it.
                    strControlloReverseCharge = CLN__STD.NTSCStr(ocldHhBusF.GetSettingBus("BNCGPRIN", "OPZIONI", ".", "ControlloRevChargeNoN6", " ", " ", "N")).ToUpper.Trim
                    ' Any value other than N, B or X is treated as N.
                    If strControlloReverseCharge.ToUpper.Trim <> "N" AndAlso strControlloReverseCharge.ToUpper.Trim <> "B" AndAlso strControlloReverseCharge.ToUpper.Trim <> "X" Then
                        strControlloReverseCharge = "N"
                    End If

                    ' A failure to read the receipt date is reported without setting
                    ' erroreBloccante, so the user can still go on.
                    If PrimaNota_GetDataScarico(nomeFattElettrPass, idSdi, DataRicezione) = False Then
                        strErrori = "Errore durante la lettura dei dati della fattura elettronica collegata" & vbCrLf & vbCrLf & strErrori
                        Return False
                    End If

                    ' If the invoice has no receipt date, the date check is skipped.
                    If DataRicezione.HasValue Then
                        ' Only calendar days are compared. A registration on 10 March at 09:00
                        ' against a receipt on 10 March at 17:00 gives 0 days and passes; a
                        ' registration on 9 March gives -1 and fails.
                        Dim DataRegChiave As New Date(datReg.Year, datReg.Month, datReg.Day)
                        Dim DataRegFattEletronPass As New Date(DataRicezione.Value.Year, DataRicezione.Value.Month, DataRicezione.Value.Day)
                        Dim dateDiff As TimeSpan = DataRegChiave.Subtract(DataRegFattEletronPass)

                        If dateDiff.TotalDays < 0 Then
                            'La data di registrazione deve essere maggiore o uguale alla data di ricezione della fattura elettronica
                            strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & vbCrLf & _
                                "La data di registrazione deve essere maggiore o uguale alla data di ricezione della fattura elettronica (" & DataRicezione.Value.ToShortDateString & ")" & vbCrLf & vbCrLf & "Procedere comunque?" & strErrori

                            If bVerificaSbloccoDataRegistrazione Then
                                erroreBloccante = True
                            End If

                            Return False
                        End If
                    End If

                    ' Entity is read as the journal entity whose shared dataset supplies the
                    ' PRINOT header and the MOVIVA VAT rows used below.
                    oCleCgPrin = Entity

                    'Se la causale è tra quelle escluse dai controlli non eseguo controlli di coerenza = Ok

                    arrayCausaliKO = ocldHhBusF.FattElettr_Passiva_ListaCausaliNoCheck(codditt)

                    ' A Nothing list means no causale is excluded; a match ends the scan early and
                    ' skips every later step.
                    If arrayCausaliKO IsNot Nothing Then
                        For Each CauStr As Integer In arrayCausaliKO
                            If CauStr = causale Then
                                CausaleKO = True
                                Exit For
                            End If
                        Next
                    End If

                    If CausaleKO Then
                        Return True
                    Else
                        oClsControlliIvaFattElettr = New ClsControlliIvaFattElettr
                        'Passo 1
                        'Verifica della causale Reverse Charge rispetto alle righe con Natura Iva N6 della fattura elettronica

                        If (oCleCgPrin.dsShared.Tables("PRINOT") Is Nothing = False And oCleCgPrin.dsShared.Tables("PRINOT").Rows.Count > 0) Then
                            ' lCausale stays 0 when PRINOT has no rows, and the TABCAUC lookup
                            ' then finds nothing.
                            lCausale = NTSCInt(oCleCgPrin.dsShared.Tables("PRINOT").Rows(0)("pn_causale"))
                        End If

                        Call ocldHhBusF.ValCodiceDb(lCausale, "", "TABCAUC", "0", "", dtTabCau, "", "", "")

                        ' The causale counts as reverse charge only when exactly one table row
                        ' comes back, tb_numregi2 is non-zero and tb_tipmov is not "P".
                        If dtTabCau.Rows.Count = 1 Then
                            bCausaleRevCharsePresente = NTSCInt(dtTabCau.Rows(0)("tb_numregi2")) <> 0 AndAlso NTSCStr(dtTabCau.Rows(0)("tb_tipmov")).ToUpper.Trim <> "P"
                        End If

                        ' The invoice's header id is looked up from its name and idSdi; 0 means no
                        ' stored invoice data, so the method returns True at once.
                        Call ocldHhBusF.GetIDDatiGenerali(nomeFattElettrPass, idSdi, idDatiGenerali, strErrori)

                        If idDatiGenerali = Nothing OrElse idDatiGenerali = 0 Then
                            Return True
                        End If

                        Call ocldHhBusF.GetDatiGenerali(idDatiGenerali, dtDatiGenerali)
                        Call ocldHhBusF.GetDettagli(idDatiGenerali, dtDettagli)
                        Call ocldHhBusF.GetDatiRiepilogo(idDatiGenerali, dtDatiRiepilogo)

                        ' If any of the three invoice tables is missing or empty there is nothing
                        ' to compare, and the registration passes.
                        If (dtDettagli Is Nothing OrElse dtDettagli.Rows.Count = 0) Or (dtDatiGenerali Is Nothing OrElse dtDatiGenerali.Rows.Count = 0) Or (dtDatiRiepilogo Is Nothing OrElse dtDatiRiepilogo.Rows.Count = 0) Then
                            Return True
                        End If

                        ' A null Natura becomes two spaces, so lines without a nature never count
                        ' as N6.
                        Dim foundRowsFE() As DataRow = dtDettagli.Select("substring(isnull(Natura,'  '), 1, 2) = 'N6'")

                        ' The invoice counts as fully reverse charge only when every detail line
                        ' is N6. For example, 3 of 3 lines gives True, while 2 of 3 gives False.
                        If foundRowsFE.Length = dtDettagli.Rows.Count Then
                            UtilizzoReverseCharge = True
                        End If

                        ' Step 1 fails only when the causale is reverse charge and the invoice has
                        ' no N6 line at all; invoices with some N6 lines go on to step 2.
                        If strControlloReverseCharge <> "X" Then
                            If foundRowsFE.Length = 0 Then
                                If bCausaleRevCharsePresente Then

                                    strErrori = "ATTENZIONE: E' stata selezionata una causale Reverse Charge ma nella fattura elettronica collagata non ci sono righe con Natura Iva Reverse Charge (N6)."

                                    If strControlloReverseCharge = "B" Then

                                        erroreBloccante = True

                                    Else

                                        strErrori = strErrori & vbCrLf & vbCrLf & "Procedere comunque?"

                                    End If

                                    Return False

                                End If
                            End If
                        End If

                        'Passo 2
                        'Verifica dell'allineamento tra la causale Reverse Charge e l'utilizzo del Reverse Charge nella fattura elettronica

                        If bCausaleRevCharsePresente = True And UtilizzoReverseCharge = False Then
                            ' Steps 2 and 3 go on only when the causale and the invoice agree: a
                            ' reverse charge causale with an all-N6 invoice, or a normal causale
                            ' with an invoice that is not all N6. Any mismatch passes silently,
                            ' including the no-N6 case that the X setting lets through step 1.
                            Return True
                        End If
                        If bCausaleRevCharsePresente = False And UtilizzoReverseCharge = True Then
                            Return True
                        End If

                        ' For a reverse charge causale, a missing xx_revcharge column, or any
                        ' purchase row ('A') marked 'N', means the rates cannot be compared, so
                        ' the check passes.
                        If bCausaleRevCharsePresente Then
                            'Se una qualsiasi della righe dei movimenti iva ha la colonna xx_revcharge='N'
                            'non può essere aliquota di reverse charge, quindi si esce senza avvisi
                            If oCleCgPrin.dsShared.Tables("MOVIVA").Columns.Contains("xx_revcharge") Then
                                Dim foundRowsMoviva() As DataRow = oCleCgPrin.dsShared.Tables("MOVIVA").Select("mi_tregiva='A' and xx_revcharge = 'N'")
                                If foundRowsMoviva.Length > 0 Then
                                    Return True
                                End If
                            Else
                                Return True
                            End If
                        End If

                        'Passo 3
                        'Verificare il raggruppamento delle aliquote e i valori degli imponibili della registrazione e della fattura elettronica

                        For Each drCOLL As DataRow In oCleCgPrin.dsShared.Tables("MOVIVA").Select("mi_tregiva='A'", "mi_aliqiva")
                            ' The loop takes purchase rows ordered by rate. Under reverse charge
                            ' each registration taxable amount is grouped at rate 0, whatever
                            ' mi_aliqiva holds; otherwise it is grouped under its own rate.
                            If bCausaleRevCharsePresente Then
                                If Not NTSCStr(drCOLL("xx_revcharge")) = "N" Then
                                    ' Judging by the two call patterns, the second amount argument
                                    ' carries the invoice's taxable amount and the third the
                                    ' registration's.
                                    oClsControlliIvaFattElettr.AddImponibile(0, 0, NTSCDec(drCOLL("mi_imponib")))
                                End If
                            Else
                                oClsControlliIvaFattElettr.AddImponibile(NTSCDec(drCOLL("mi_aliqiva")), 0, NTSCDec(drCOLL("mi_imponib")))
                            End If
                        Next

                        ' Invoice summary lines add their taxable amount under their own
                        ' AliquotaIVA, next to the registration amounts added above.
                        For Each drRiep As DataRow In dtDatiRiepilogo.Rows
                            oClsControlliIvaFattElettr.AddImponibile(NTSCDec(drRiep("AliquotaIVA")), NTSCDec(drRiep("ImponibileImporto")), 0)
                        Next

                        'Passo 4
                        'Controlli sull'importo bollo

                        TotaleBollo = NTSCDec(dtDatiGenerali.Rows(0)("ImportoBollo"))

                        ' The stated document total is used only when Divisa is EUR in any letter
                        ' case; otherwise it stays 0 and step 5 rebuilds it from the summary
                        ' lines.
                        If NTSCStr(dtDatiGenerali.Rows(0)("Divisa")).ToLower.Trim = "EUR".ToLower.Trim Then
                            TotaleDocFattElettrEuro = NTSCDec(dtDatiGenerali.Rows(0)("ImportoTotaleDocumento"))

                        End If

                        ' A False result returns whatever message the comparison wrote. A True
                        ' result with text in strErrori means discrepancies were found, and the
                        ' text is wrapped as a confirmation question.
                        If oClsControlliIvaFattElettr.CheckCoerenzaAliquote(TotaleBollo, strErrori) = False Then
                            Return False
                        Else
                            If strErrori.Trim <> "" Then
                                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & "Risultano le seguenti discrepanze tra aliquote/imponibili iva della registrazione Business e della fattura elettronica: " & vbCrLf & strErrori & vbCrLf & vbCrLf & "Confermare comunque la registrazione?"
                                Return False
                            End If
                        End If

                        'Passo 5
                        'Verificare l'importo totale del documento fattura elettronica rispetto all'importo totale della prima nota.

                        If TotaleDocFattElettrEuro = 0 Then
                            ' Each summary line adds taxable amount, tax, accessory expenses and
                            ' rounding; for example 100 + 22 + 0 + 0.01 gives 122.01. The stamp
                            ' duty is not part of this sum.
                            For Each dr As DataRow In dtDatiRiepilogo.Rows
                                TotaleDocFattElettrEuro += NTSCDec(dr("ImponibileImporto")) + NTSCDec(dr("Imposta")) + NTSCDec(dr("SpeseAccessorie")) + NTSCDec(dr("Arrotondamento"))
                            Next
                        End If

                        ' The comparison is exact on Decimal, so a 0.01 difference is enough to
                        ' ask for confirmation.
                        If Not totaleDoc = TotaleDocFattElettrEuro Then
                            strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & _
                             "L'importo della registrazione: " & totaleDoc & "€ differisce da quello della fattura eletronica che è di: " & TotaleDocFattElettrEuro & "€." & vbCrLf & _
                             "Confermare comunque la registrazione?"
                            Return False
                        End If


                        ' Every step passed.
                        Return True
                    End If

                End If

            End If

        Catch ex As Exception
            ' The full exception text goes to the caller as the message; erroreBloccante keeps the
            ' value it had when the exception was raised.
            strErrori = ex.ToString
            bRet = False
        End Try

        ' Reached only through the Catch, since every path inside the Try returns.
        Return bRet

    End Function

    ''' <summary>
    ''' Opens the linked passive invoice for the current company. It returns True only when a link
    ''' exists and rendering succeeds; a missing link shows a message and returns False.
    ''' </summary>
    Public Overridable Function PrimaNota_VisualizzaFattElettrPass(ByVal datReg As Date, ByVal numReg As Integer, ByVal nomeFattElettrPass As String, ByVal idSdi As String) As Boolean

        Dim bRet As Boolean = False
        Dim bOutExistFatt As Boolean = False

        Try
            If PrimaNota_IsLegataConFattElettrPassiva(Entity.strDittaCorrente, datReg, numReg, nomeFattElettrPass, idSdi, bOutExistFatt) = False Then Exit Function
            If bOutExistFatt = False Then
                Call GestMessaggi("", False, "Nessuna fattura elettronica passiva è legata alla registrazione")
                Exit Function
            End If

            If Me.FattElettrPassive_Renderizzazione(nomeFattElettrPass, idSdi) = False Then Exit Function

            bRet = True

        Catch ex As Exception
            Call GestException(ex)
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Same flow as the previous method, but it renders through the Xslt2 path.
    ''' </summary>
    Public Overridable Function PrimaNota_VisualizzaFattElettrPassXslt2(ByVal datReg As Date, ByVal numReg As Integer, ByVal nomeFattElettrPass As String, ByVal idSdi As String) As Boolean

        Dim bRet As Boolean = False
        Dim bOutExistFatt As Boolean = False

        Try
            If PrimaNota_IsLegataConFattElettrPassiva(Entity.strDittaCorrente, datReg, numReg, nomeFattElettrPass, idSdi, bOutExistFatt) = False Then Exit Function
            If bOutExistFatt = False Then
                Call GestMessaggi("", False, "Nessuna fattura elettronica passiva è legata alla registrazione")
                Exit Function
            End If

            If Me.FattElettrPassive_RenderizzazioneXslt2(nomeFattElettrPass, idSdi) = False Then Exit Function

            bRet = True

        Catch ex As Exception
            Call GestException(ex)
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' The invoice name and idSdi start empty and reach the Xslt2 rendering only after passing
    ''' through the link lookup call for this registration.
    ''' </summary>
    Public Overridable Function PrimaNota_VisualizzaFattElettrPassDoc(ByVal datReg As Date, ByVal numReg As Integer) As Boolean

        Dim bRet As Boolean = False
        Dim bOutExistFatt As Boolean = False
        Dim nomeFattElettrPass As String = ""
        Dim idSdi As String = ""

        Try
            If PrimaNota_IsLegataConFattElettrPassiva(Entity.strDittaCorrente, datReg, numReg, nomeFattElettrPass, idSdi, bOutExistFatt) = False Then Exit Function

            If bOutExistFatt = False Then
                Call GestMessaggi("", False, "Nessuna fattura elettronica passiva è legata alla registrazione")
                Exit Function
            End If

            Dim rendSelezionate As String = NTSCStr(ocldHhBusF.GetSettingBus("BNCGSCAD", "OPZIONI", ".", "LANBERIA_FE_PASS_DEFAULT_STAMPA", "", "", "D"))

            If Me.FattElettrPassive_RenderizzazioneXslt2(nomeFattElettrPass, idSdi) = False Then Exit Function

            bRet = True

        Catch ex As Exception
            Call GestException(ex)
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Counts the documents archived for a registration of the current company and returns the
    ''' count in lNumFile.
    ''' </summary>
    Public Function PrimaNota_GetDocArchiviati(ByVal strDatreg As Date, ByVal lNumeroReg As Integer, ByVal strTipoOggetto As String, ByVal lCodCateg As Integer, ByVal strPathSalvataggioDoc As String, ByRef lNumFile As Integer) As Boolean
        Dim oClsBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim strTitoloDispositivo As String = ""

        Try
            ' The count is reset first, so every False return reports 0 files.
            lNumFile = 0
            If Not Test_BusinessFile("PrimaNota_GetDocArchiviati") Then
                Return False
            End If

            '---
            If PrimaNota_CreaArrayValoriChiavi(True, Entity.strDittaCorrente, strDatreg, lNumeroReg, oClsBusSalvataggio) = False Then
                Return False
            End If
            '---

            Dim dicCategorie As New Dictionary(Of Integer, String)
            Dim bIncludeMetadati As Boolean = True
            Dim bMostraFileInDispositivo As Boolean = True
            Dim lstFiles As List(Of String) = Nothing

            ' The search matches every file (both filters are "*") within the requested object
            ' type and category, includes metadata, and fills lstFiles.
            If GetFileRicercaDaSdk("PRIMA_NOTA", strTipoOggetto, "*", "*", oClsBusSalvataggio, lCodCateg, dicCategorie,
                                   strPathSalvataggioDoc, False,
                                   bIncludeMetadati, bMostraFileInDispositivo,
                                   lstFiles, strTitoloDispositivo) = False Then

                Return False

            Else

                lNumFile = lstFiles.Count

            End If

            Return True
        Catch ex As Exception
            Call GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes the row's codditt and km_codart to the article folder viewer, with False as its third
    ''' argument.
    ''' </summary>
    Public Overridable Sub SchedeArticolo_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Try
            Me.Articoli_VisualizzaFascicoloAutomaticoDaToolbar(NTSCStr(drCorrente("codditt")), NTSCStr(drCorrente("km_codart")), False)
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the row's article key to the article archiving action in the same way.
    ''' </summary>
    Public Overridable Sub SchedeArticolo_ArchiviazioneDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Try
            Call Me.Articoli_ArchiviazioneDaToolbar(NTSCStr(drCorrente("codditt")), NTSCStr(drCorrente("km_codart")), False)
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the row's article key to the article document viewer in the same way.
    ''' </summary>
    Public Overridable Sub SchedeArticolo_VisualizzazioneDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Try
            Me.Articoli_VisualizzazioneDaToolbar(NTSCStr(drCorrente("codditt")), NTSCStr(drCorrente("km_codart")), False)
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Printing needs three steps in this order: the barcode info for the article, the overridable
    ''' hook that may change that info, and the barcode string built by objSdk. A failure at any
    ''' step stops the print; only a failure to build the string is shown to the user.
    ''' </summary>
    Public Overridable Sub SchedeArticolo_StampaBarcodeDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim strStringBarcode As String = ""
        Dim strInfoBarcode As String = ""
        Dim strErrori As String = ""

        Try
            If Not Me.EventoPossibile("SchedeArticolo_StampaBarcodeDaToolbar") Then Exit Sub
            '---
            If Me.ocldHhBusF.Articoli_GetInfoPerBarcode(NTSCStr(drCorrente("codditt")), NTSCStr(drCorrente("km_codart")), strInfoBarcode) = False Then
                Exit Sub
            End If


            If SchedeArticolo_IntegraStringaBarcode(drCorrente, strInfoBarcode) = False Then
                Exit Sub
            End If


            If Me.objSdk.CosruisciStringaPerBarcode_Articoli(NTSCStr(drCorrente("km_codart")), strStringBarcode, strErrori) = False Then
                GestMessaggi("", True, strErrori)
                Exit Sub
            End If

            Call Me.StampaBarcode(False, strStringBarcode, "", strInfoBarcode)
            '---

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Extension point: by default it leaves strInfoBarcode unchanged and returns True. An override
    ''' can add to the info through the ByRef argument, or return False to cancel printing. After an
    ''' exception it returns False.
    ''' </summary>
    Public Overridable Function SchedeArticolo_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean
        Try
            'Istruzioni dell’evento
            Return True

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Succeeds only when the entity's personal dataset exists and its PRINOT table has at least
    ''' one row, telling the user which one is missing; after an exception it returns False.
    ''' </summary>
    Public Overridable Function SchedeArticolo_TestEventiBusinessFilePossibili() As Boolean
        Dim oCleCgPart As CLECGPART = Nothing
        Try
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            oCleCgPart = Entity

            If oCleCgPart.dsSharedPers Is Nothing Then
                Call GestMessaggi("", False, "Datatable dati partitario non valorizzato")
                Return False
            End If

            If oCleCgPart.dsSharedPers.Tables("PRINOT").Rows.Count = 0 Then
                Call GestMessaggi("", False, "Occorre selezionare una registrazione")
                Return False
            End If

            '---
            Return True
            '---
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' The row's sc_causale is used as the document category. Two key objects are built for the
    ''' registration, automatic folder building is checked and then run, and the same key object is
    ''' used afterwards to display the folder, so the steps must keep this order.
    ''' </summary>
    Public Overridable Sub StampaScadenzario_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim oClsBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim oClsBusSalvataggioDoc As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim lCodCateg As Integer = 0

        Try
            If Not Me.EventoPossibile("StampaScadenzario_VisualizzaFascicoloAutomaticoDaToolbar") Then Exit Sub

            If Not StampaScadenzario_TestEventiBusinessFilePossibili() Then Exit Sub

            lCodCateg = NTSCInt(drCorrente("sc_causale"))

            If Me.PrimaNota_CreaArrayValoriChiaviFascicolazione(NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("sc_datreg")), NTSCStr(drCorrente("sc_numreg")), oClsBusSalvataggio, oClsBusSalvataggioDoc) = False Then
                Exit Sub
            End If

            If Me.FascicolazioneAutomaticaPossibile(oClsBusSalvataggio, "PRIMA_NOTA", lCodCateg, "", "", True) = False Then
                Exit Sub

            End If

            '---
            If Me.EseguiFascicolazioneAutomatica("PRIMA_NOTA", lCodCateg, "", "", True,
                                             False, True,
                                             oClsBusSalvataggio, oClsBusSalvataggioDoc) = False Then
                Exit Sub
            End If

            Call Me.VisualizzaFascicoloAutomatico("PRIMA_NOTA", oClsBusSalvataggio)
            '---
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Archiving also needs bVisualizzaTastoArchiviazione. Keys are built with False as the first
    ''' argument, whereas the viewing paths pass True. The registry lookup then replaces the default
    ''' extension "0" and title " " before the document is inserted under the row's category.
    ''' </summary>
    Public Overridable Sub StampaScadenzario_ArchiviazioneDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim oClsBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim strEstenzione As String = "0"
        Dim strTitoloArch As String = " "
        Dim lCodCateg As Integer = 0

        Try
            If (Not Me.EventoPossibile("StampaScadenzario_ArchiviazioneDaToolbar")) Or (bVisualizzaTastoArchiviazione = False) Then Exit Sub

            If Not StampaScadenzario_TestEventiBusinessFilePossibili() Then Exit Sub

            lCodCateg = NTSCInt(drCorrente("sc_causale"))

            If Not Me.PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("sc_datreg")), NTSCStr(drCorrente("sc_numreg")), oClsBusSalvataggio) Then
                Exit Sub
            End If

            If Not Me.PrimaNota_CercaInfoRegistro(NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("sc_datreg")), NTSCStr(drCorrente("sc_numreg")), strEstenzione, strTitoloArch) Then
                Exit Sub
            End If

            '---
            Call Me.InserimentoDaSdk("PRIMA_NOTA", lCodCateg, strTitoloArch, strEstenzione, oClsBusSalvataggio)
            '---
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' After the keys are built with True, a custom search for BSCGSTSC narrows them by the row's
    ''' account, date and number, and the viewer then lists every matching PRIMA_NOTA document.
    ''' </summary>
    Public Overridable Sub StampaScadenzario_VisualizzazioneDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim oClsBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me.EventoPossibile("StampaScadenzario_VisualizzazioneDaToolbar") Then Exit Sub

            If Not StampaScadenzario_TestEventiBusinessFilePossibili() Then Exit Sub

            '---
            If Me.PrimaNota_CreaArrayValoriChiavi(True, NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("sc_datreg")), NTSCStr(drCorrente("sc_numreg")), oClsBusSalvataggio) = False Then Exit Sub

            Call Me.GetRicercaPersonalizzata("BSCGSTSC", NTSCStr(drCorrente("codditt")), drCorrente("sc_conto"), NTSCDate(drCorrente("sc_datreg")), NTSCStr(drCorrente("sc_numreg")), oClsBusSalvataggio)

            '---
            Call Me.VisualizzazioneDaSdk("PRIMA_NOTA", "", "*", "*", oClsBusSalvataggio)
            '---
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same order as the article barcode print, but the info comes from the registration's company,
    ''' number and date, and the string is built from the date and number.
    ''' </summary>
    Public Overridable Sub StampaScadenzario_StampaBarcodeDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim strStringBarcode As String = ""
        Dim strInfoBarcode As String = ""
        Dim strErrori As String = ""

        Try
            If Not Me.EventoPossibile("StampaScadenzario_StampaBarcodeDaToolbar") Then Exit Sub
            If Not StampaScadenzario_TestEventiBusinessFilePossibili() Then Exit Sub

            '---
            If Me.ocldHhBusF.PrimaNota_GetInfoPerBarcode(True, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("sc_numreg")),
                                                 NTSCDate(drCorrente("sc_datreg")), 0, "", 0, "", strInfoBarcode) = False Then
                ' Stops silently; any message is left to the info lookup.
                Exit Sub
            End If


            ' The overridable hook may change strInfoBarcode or return False to cancel before the
            ' string is built.
            If StampaScadenzario_IntegraStringaBarcode(drCorrente, strInfoBarcode) = False Then
                Exit Sub

            End If


            ' Taking only the date part drops the time part, so only the calendar day goes
            ' into the barcode.
            If Me.objSdk.CosruisciStringaPerBarcode_PrimaNota(NTSCDate(drCorrente("sc_datreg")).Date, NTSCInt(drCorrente("sc_numreg")), strStringBarcode, strErrori) = False Then
                GestMessaggi("", True, strErrori)
                Exit Sub
            End If

            ' The built string and the info, possibly changed by the hook, go to the printer.
            Call Me.StampaBarcode(False, strStringBarcode, "", strInfoBarcode)
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub
End Class
